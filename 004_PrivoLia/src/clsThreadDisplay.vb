' Shows the frmProcDisp progress form modally on its own thread, so it stays visible while the
' calling thread is busy. DisplayStartProc creates the form and thread and waits until the thread
' runs; DisplayEndProc hides the form on the display thread, then aborts and joins that thread,
' whose Finally in DisplayWait_ctl closes and disposes the form. DispFrm and Disp_Thread are
' shared by both threads, and DisplayEndProc does nothing to the thread unless DisplayStartProc
' ran first on the same instance.
Option Strict On

Public Class clsThreadDisplay

    Private DispFrm As frmProcDisp          ' 表示するフォーム
    Private Disp_Thread As Threading.Thread       ' 表示スレッドオブジェクト

    Public Sub New()
    End Sub

    ' --------------------------------------------------------------------------------
    ' 機能：表示開始
    ' --------------------------------------------------------------------------------
    Public Sub DisplayStartProc()

        DispFrm = New frmProcDisp()                                                         ' 別スレッドで処理を表示するための初期化
        Disp_Thread = New Threading.Thread(New Threading.ThreadStart(AddressOf DisplayWait_ctl))  ' スレッドの初期化

        Try
            Disp_Thread.Start()                                                                  ' スレッドスタートさせてみる
            ' Spins without sleeping, so one core stays busy until the display thread reports
            ' Running.
            While (Disp_Thread.ThreadState <> Threading.ThreadState.Running)                   ' 完全に起動するまで待つ
            End While
            System.Threading.Thread.Sleep(300)                                                   ' 0.3秒停止（スレッドが完全に起動するまで、時間をちょっとつぶしてみる）
            System.Windows.Forms.Application.DoEvents()                                             ' ＯＳに制御を戻す
        Catch exp As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Body of the display thread. ShowDialog blocks here until the form is closed or the thread is
    ''' aborted; when DebugOpe is compiled with another value no form is shown and the thread goes
    ''' straight to the Finally.
    ''' </summary>
    Private Sub DisplayWait_ctl()
        Try
#If DebugOpe = 0 Then
            DispFrm.ShowDialog()                                        ' モーダルで表示（スレッドの中なので）
#End If

        Catch exp As System.Threading.ThreadAbortException              ' スレッドの中止


            Try
                ' Cancels the pending abort so ThreadAbortException is not raised again at the end
                ' of this Catch and the thread finishes normally after the Finally.
                System.Threading.Thread.ResetAbort()               ' スレッドの中止を取り消す

            Catch exp2 As Exception

            End Try

        Catch exp As Exception                                          ' それ以外（どういう状況で出るのかな）

        Finally
            Try

                ' Closing and disposing here runs on the thread that showed the form, which owns
                ' its window.
                DispFrm.Close()                                         ' 画面の破棄

                DispFrm.Dispose()                                       ' 画面の破棄

                DispFrm = Nothing

            Catch exp As Exception

            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Called only through Invoke, so it runs on the display thread.
    ''' </summary>
    Private Sub HideDisp()
        DispFrm.Enabled = False
        DispFrm.Hide()
    End Sub

    ' --------------------------------------------------------------------------------
    ' 機能：表示を消す
    ' 機能：表示ダイアログは、別スレッドで表示されているため、
    ' 機能：別スレッドで実行するときは、気をつけること
    ' --------------------------------------------------------------------------------
    Public Sub DisplayEndProc()

        ' Invoke needs the window handle, which exists only once ShowDialog has created it; before
        ' that the hide step is skipped. Invoke waits until HideDisp has run.
        If IsNothing(DispFrm) = False AndAlso DispFrm.IsHandleCreated Then
            ' フォームは表示スレッドのもの: 隠すのもそのスレッドで (別スレッドからの Hide は Mono で止まる)
            DispFrm.Invoke(New MethodInvoker(AddressOf HideDisp))
        End If

        If (IsNothing(Disp_Thread) = True) Then
            Return
        End If

        If (Disp_Thread.ThreadState <> Threading.ThreadState.Running) Then
        End If

        Try

            ' Abort breaks ShowDialog out on the display thread; Join waits for that thread's
            ' Finally to dispose the form before the fields are cleared.
            Disp_Thread.Abort()                 ' 中止命令
            Disp_Thread.Join()                  ' これをしないとエラーになる
            Disp_Thread = Nothing
            DispFrm = Nothing

        Catch exp As System.Threading.ThreadAbortException              ' スレッドの中止
            System.Threading.Thread.ResetAbort()
        Catch exp As Exception
        Finally
            Try

                DispFrm.Close()                                         ' 画面の破棄

                DispFrm.Dispose()                                       ' 画面の破棄

                DispFrm = Nothing

            Catch exp As Exception

            End Try
        End Try

    End Sub

End Class

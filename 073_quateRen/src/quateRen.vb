' Start-up entry point that refuses to run twice, then refuses to run while a lock file sits
' beside the scheduler database, and finally opens one of two dialogs chosen by the environment
' code. The shared ClsITZ99Z instance is built to read the database path, its connection is closed
' before the lock test, and it is rebuilt before a form opens.
Imports System.IO

Module quateRen
    Public ITZ99Z As ITZP.ClsITZ99Z

    <STAThread()>
    Public Sub Main(ByVal CmdArgs() As String)
        '-----------------------------------------------------------
        'スケジューラ起動中は二重起動不可
        '-----------------------------------------------------------
        If ExistsPrevInstance() Then
            Windows.Forms.MessageBox.Show("このアプリケーションは既に起動しています。")
            Exit Sub
        End If


        '既存のメソッド//////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////
        '-----------------------------------------------------------------------
        '初期クラスのインスタンス生成
        '-----------------------------------------------------------------------
        Dim blnFlg As Boolean
        ITZ99Z = New ITZP.ClsITZ99Z(blnFlg)
        ' Closed before the lock-file test below, so that test runs while this instance holds no
        ' connection through p_oleCon.
        ITZ99Z.p_ITZ09D.p_oleCon.Close()


        '-----------------------------------------------------------------------
        'スケジューラのロックファイル(拡張子ldb)が有るなら起動は何もしない
        '-----------------------------------------------------------------------
        Dim strMdbPath As String = Path.ChangeExtension _
        (ITZ99Z.p_strDBPath, "ldb")
        Dim LkFile As New FileInfo(strMdbPath)

        If LkFile.Exists = True Then
            ITZ99Z.p_ITZ09C.ShowMsgBox _
        (92, "只今スケジューラ起動中です", "iTeran起動")
            Exit Sub
        End If

        ITZ99Z = Nothing
        ' Rebuilt because the earlier instance's connection was closed above.
        ITZ99Z = New ITZP.ClsITZ99Z(blnFlg)


        '-----------------------------------------------------------
        '環境変数が"G"なら現場版を起動
        '-----------------------------------------------------------
        If ITZ99Z.p_strSysEnv = "G" Then
            Dim gm As quateRenGM
            gm = New quateRenGM
            gm.ShowDialog()
            gm.Dispose()
            Exit Sub

            '-----------------------------------------------------------
            '環境変数が"T"なら本社版を起動
            '-----------------------------------------------------------
        ElseIf ITZ99Z.p_strSysEnv = "T" Then
            Dim tm As quateRenTM
            tm = New quateRenTM
            tm.ShowDialog()
            tm.Dispose()
            Exit Sub

        End If
    End Sub

    Private Function ExistsPrevInstance() As Boolean
        Dim flg As Boolean = False
        Try
            ' Counts processes sharing this one's name, so two running copies give a length of 2
            ' and a result of True.
            flg = (Process.GetProcessesByName _
                   (Process.GetCurrentProcess().ProcessName).Length > 1)
        Catch ex As InvalidOperationException
            flg = False
        End Try
        Return flg
    End Function
End Module

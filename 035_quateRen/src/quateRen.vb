' Entry point that asks the process controller whether this program may start, then builds the
' shared ITZ99Z object and opens one of two main menu dialogs based on its environment code. The
' result code of the start check decides the path: continue, mark the process active, repeat the
' check, or show a message and stop the whole process.
Option Strict Off
Option Explicit On 


Module quateRen
    ''' <summary>
    ''' Assigned once in Main before either menu opens, so code reached from the menus can read it
    ''' through this module.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z

    <STAThread()> _
    Public Sub Main(ByVal CmdArgs() As String)
        ' For ITXP010SC
        Dim bFindConfigFile As Boolean
        Dim strProcessID As String
        Dim iResult As Integer
        Dim bRunWithArgmnt As Boolean
        '20061013
        Dim bCheckInEdiMsg As Boolean
        Dim bProcCheckErrMsg As Boolean

        Try
            '01.08.13'自動起動条件処理中の排他起動ばいそう対応
            'ITXP010SC ３重起動のバグを処理　2009/05/28
            '１重起動かどうか判断のための処理
            '2008/10/27
            bRunWithArgmnt = False
            bCheckInEdiMsg = False
            bProcCheckErrMsg = False
            Dim ProcessCtrl As New IT2ProcessCtl.clsProcessCtl

            '２重３重起動を避ける処理
            strProcessID = vbNullString
            ' Any argument at all marks the run as started with an argument; only the first one is
            ' kept, and it also goes to quateRenGM.
            If CmdArgs.Length > 0 Then
                strProcessID = CmdArgs(0)
                bRunWithArgmnt = True
            End If
            iResult = ProcessCtrl.quateRenStartProc(1, bRunWithArgmnt, bCheckInEdiMsg)
            ' Codes other than 5 and 90 fall through to configuration loading, including unlisted
            ' codes.
            If iResult = 10 Then
                '自動起動対応　20130721　タイムアウトまでに自分が起動中のプロセスであることを登録
                ProcessCtrl.setProcessActive("IT1iteran")
                System.Threading.Thread.Sleep(1000)
            ElseIf iResult = 5 Then
                MsgBox("quateRen/AEは既に起動中です", MsgBoxStyle.Information, "quateRen/AE")
                '自動起動対応　20130721　タイムアウトまでに自分が起動中のプロセスであることを登録
                ProcessCtrl.setProcessActive("IT1iteran")
                System.Threading.Thread.Sleep(1000)
                End
            ElseIf iResult = 20 Then
                MsgBox("quateRen/AEの前回起動時に異常終了している可能性があります", MsgBoxStyle.Exclamation, "quateRen/AE")
                '前回強制終了のボタン押されたとき
                bCheckInEdiMsg = True
                ' The check is repeated with the argument flag forced True, and its result is
                ' ignored.
                ProcessCtrl.quateRenStartProc(1, True, False)
            ElseIf iResult = 90 Then
                MsgBox("スケジューラ起動中です", MsgBoxStyle.Information, "quateRen/AE")
                End
            ElseIf iResult = 999 Then
                ' Only the G menu receives this flag; the T menu gets nothing.
                bProcCheckErrMsg = True
            End If

            ITZ99Z = New ITZP.ClsITZ99Z(bFindConfigFile)
            If Not bFindConfigFile Then
            End If

            ' The environment code comes from the object built just above, so it must exist before
            ' a menu is chosen.
            If ITZ99Z.p_strSysEnv = "G" Then
                Dim GM As quateRenGM
                If CmdArgs.Length > 0 Then
                    GM = New quateRenGM(CmdArgs(0))
                Else
                    GM = New quateRenGM()
                End If
                GM.blnProcCheckErrMsg = bProcCheckErrMsg
                GM.ShowDialog()
                ' Forms shown with ShowDialog are not disposed when closed, so Dispose is called
                ' explicitly.
                GM.Dispose()
            ElseIf ITZ99Z.p_strSysEnv = "T" Then
                Dim TM As New quateRenTM
                TM.ShowDialog()
                TM.Dispose()
            Else
                ' Any environment other than G or T returns here without calling
                ' quateRenEndProc, so the end step runs only after a main menu closes.
                Exit Sub
            End If
            '自動起動対応　20130808
            ProcessCtrl.quateRenEndProc(1)
        Catch ex As Exception
            ' End stops the whole process here, so quateRenEndProc is not called after a startup
            ' failure.
            MsgBox("起動時に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "quateRen/AE(quateRen)")
            End
        End Try
    End Sub

End Module

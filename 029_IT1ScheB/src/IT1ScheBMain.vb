' IT1ScheBMain: IT1ScheB.exe の入口。067 SelsaLia が 12 個の引数
' (startFlg chainCode chainName userCode userName jobTimeH jobTimeM jobID jobName jobPrint jobFileOutPath jobqXmlPath)
' で起動する。048 IT2ScheBMain と同じ流れで clsBatchProc.JobProc を実行し、結果 0/1/90 を JOBQ に書いて終了コードで返す。
Module IT1ScheBMain

#Region "定数宣言 "
    Public Const c_MSG_T As Object = "スケジューラ"       'メッセージタイトル
    ' clsBatchProc の ShowMsgBox の区分 (051 ClsITTMR000 の同じ箇所の番号: 91 エラー、4 帳票項目定義・5 帳票定義の読込失敗)
    Public Const treaty30 As Integer = 91
    Public Const fileAccess40 As Integer = 4
    Public Const fileAccess50 As Integer = 5

    ''' <summary>
    ''' This is the placeholder for empty arguments. Every occurrence of DUMMY is removed from each
    ''' argument, so an argument passed as DUMMY becomes an empty string.
    ''' </summary>
    Private Const c_DUMMY As Object = "DUMMY"
#End Region

#Region "変数宣言"
    ''' <summary>
    ''' These public module fields are filled by Main before clsBatchProc.JobProc runs.
    ''' </summary>
    Public startFlg As String
    Public chainCode As String
    Public chainName As String
    Public userCode As String
    Public userName As String
    Public jobTimeH As String
    Public jobTimeM As String
    Public jobID As String
    Public jobName As String
    Public jobPrint As String
    Public jobFileOutPath As String     'Jobファイル出力パス
    Public jobqXmlPath As String        'JOBQXMLファイル格納パス
    Public startDate As Date
#End Region

    Function Main(ByVal CmdArgs() As String) As Integer
        Dim clsHistory As New IT2ScheCommonLib.clsScheduleHistory
        ' The code stays 1 when an exception arrives before a result is known.
        Dim ret As Integer = 1      '終了コード（JOBQの結果コード 0/1/90）
        Try
            ' Fewer than 12 arguments throws into the Catch below. That writes the message to
            ' stderr and returns 1 without writing JOBQ or any history.
            If CmdArgs.Length < 12 Then
                Throw New Exception("ＪＯＢ情報(コマンドライン引数)が不足しています。")
            End If

            '引数格納
            startFlg = CmdArgs(0).Replace(c_DUMMY, "")
            chainCode = CmdArgs(1).Replace(c_DUMMY, "")
            chainName = CmdArgs(2).Replace(c_DUMMY, "")
            userCode = CmdArgs(3).Replace(c_DUMMY, "")
            userName = CmdArgs(4).Replace(c_DUMMY, "")
            jobTimeH = CmdArgs(5).Replace(c_DUMMY, "")
            jobTimeM = CmdArgs(6).Replace(c_DUMMY, "")
            jobID = CmdArgs(7).Replace(c_DUMMY, "")
            jobName = CmdArgs(8).Replace(c_DUMMY, "")
            jobPrint = CmdArgs(9).Replace(c_DUMMY, "")
            jobFileOutPath = CmdArgs(10).Replace(c_DUMMY, "")
            jobqXmlPath = CmdArgs(11).Replace(c_DUMMY, "")

            clsHistory.CHAIN_CODE = chainCode
            clsHistory.CHAIN_NAME = chainName
            clsHistory.USER_CODE = userCode
            clsHistory.USER_NAME = userName

            Dim JobRetCode As String
            ' 自分も数えるので、2 つ以上なら他のジョブが実行中
            Dim pc As New IT2ProcessCtl.clsProcessCtl
            ' Example: counts of 1 and 0 sum to 1, so the job runs. Counts of 1 and 1 sum to 2, so
            ' JobProc is skipped and the result is 90.
            If pc.processCheck("IT1ScheB") + pc.processCheck("IT2ScheB") > 1 Then
                JobRetCode = "90"
                clsHistory.WriteHistoryForiteranMDB("[" & jobName & "]ジョブ：他ジョブ実行中エラー")
            Else
                ' startDate is set only on this branch, so a refused job writes the Date default
                ' as its start time in JOBQ.
                startDate = Now
                If New clsBatchProc().JobProc() Then
                    JobRetCode = "0"
                    clsHistory.WriteHistoryForiteranMDB("[" & jobName & "]ジョブ正常終了")
                Else
                    JobRetCode = "1"
                    clsHistory.WriteHistoryForiteranMDB("[" & jobName & "]ジョブ異常終了")
                End If
            End If
            'JOBQXMLに処理結果を設定
            Dim QlsB As New IT2ScheCommonLib.clsScheduleJobqXml(jobqXmlPath)
            ' JOBQ is written for 0, 1 and 90 alike. An exception from JobProc, a history write or
            ' writeBatch skips the rest and leaves the exit code at 1.
            QlsB.writeBatch(startFlg, chainCode, chainName, userCode, userName, _
                jobTimeH, jobTimeM, jobID, jobName, jobPrint, jobFileOutPath, _
                JobRetCode, startDate, Now)
            ' The exit code equals the JOBQ result code.
            ret = CInt(JobRetCode)
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
        End Try
        Return ret
    End Function

End Module

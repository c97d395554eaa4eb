' Runs one scheduled batch job and records its outcome. Main reads thirteen positional
' command-line arguments into the module's public fields and copies the chain and user fields into
' the history object. It refuses to run while another IT1ScheB or IT2ScheB process is active;
' otherwise it calls clsBatchProc.JobProc. It then logs the outcome, writes it through
' clsScheduleJobqXml.writeBatch, and shows dialogs. The process exit code equals the result code
' written to JOBQXML.
Imports System.Windows.Forms

Module IT2ScheBMain

    '---------------------------------------------------------------------
    '   メインモジュール
    '---------------------------------------------------------------------
    '

#Region "定数宣言 "
    Public Const c_MSG_T As Object = "スケジューラ"       'メッセージタイトル

    ''' <summary>
    ''' Every occurrence of this text is removed from each argument, so an argument passed as
    ''' exactly "DUMMY" arrives as an empty string.
    ''' </summary>
    Private Const c_DUMMY As Object = "DUMMY"
#End Region

#Region "変数宣言"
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
    Public jobFileType As String
    Public jobFileOutPath As String     'Jobファイル出力パス
    Public jobqXmlPath As String        'JOBQXMLファイル格納パス
    Public startDate As Date
    Private clsHistory As New IT2ScheCommonLib.clsScheduleHistory
#End Region

    '処理概要：　JOB実行処理
    '　　　　：　コマンドライン引数をフィールドに設定する。
    '　　　　　　JOB実行処理をコールし、結果によってプロセスの結果をJOBQXMLに更新する。
    '@param　：
    '@return　：
    Function Main(ByVal CmdArgs() As String) As Integer
        'JOB処理制御クラスインスタンス
        Dim QlsB As New IT2ScheCommonLib.clsScheduleJobqXml(jobqXmlPath)
        Dim oBatchProc As New clsBatchProc()
        Dim errFlg As Boolean = False
        Dim ret As Integer = 1      '終了コード（JOBQの結果コード 0/1/90）
        Try
            ' Thirteen arguments are read by position, 0 to 12; any extra ones are ignored.
            If CmdArgs.Length < 13 Then
                Throw New Exception("ＪＯＢ情報(コマンドライン引数)が不足しています。")
            End If

            '引数格納
            startFlg = CStr(CmdArgs.GetValue(0)).Replace(c_DUMMY, "")
            chainCode = CStr(CmdArgs.GetValue(1)).Replace(c_DUMMY, "")
            chainName = CStr(CmdArgs.GetValue(2)).Replace(c_DUMMY, "")
            userCode = CStr(CmdArgs.GetValue(3)).Replace(c_DUMMY, "")
            userName = CStr(CmdArgs.GetValue(4)).Replace(c_DUMMY, "")
            jobTimeH = CStr(CmdArgs.GetValue(5)).Replace(c_DUMMY, "")
            jobTimeM = CStr(CmdArgs.GetValue(6)).Replace(c_DUMMY, "")
            jobID = CStr(CmdArgs.GetValue(7)).Replace(c_DUMMY, "")
            jobName = CStr(CmdArgs.GetValue(8)).Replace(c_DUMMY, "")
            jobPrint = CStr(CmdArgs.GetValue(9)).Replace(c_DUMMY, "")
            jobFileType = CStr(CmdArgs.GetValue(10)).Replace(c_DUMMY, "")
            jobFileOutPath = CStr(CmdArgs.GetValue(11)).Replace(c_DUMMY, "")
            jobqXmlPath = CStr(CmdArgs.GetValue(12)).Replace(c_DUMMY, "")

            ' These are set before any WriteHistoryForIT2History call so that every history entry
            ' carries the chain and user values.
            clsHistory.CHAIN_CODE = chainCode
            clsHistory.CHAIN_NAME = chainName
            clsHistory.USER_CODE = userCode
            clsHistory.USER_NAME = userName

            Dim JobRetCode As String
            ' This process itself is counted, so more than one IT1ScheB/IT2ScheB process means
            ' another job is running.
            Dim pc As New IT2ProcessCtl.clsProcessCtl
            If pc.processCheck("IT1ScheB") + pc.processCheck("IT2ScheB") > 1 Then
                errFlg = True
                'エラー時設定
                JobRetCode = "90"
                MessageBox.Show("他のジョブが実行中のため実行できません" & vbCrLf & _
                    "必要な場合は手動で実行して下さい。", c_MSG_T, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                clsHistory.WriteHistoryForIT2History("[" & jobName & "]ジョブ：他ジョブ実行中エラー")
            Else
                ' startDate is set only on this branch. On the refused path writeBatch receives
                ' the default Date value as its start time.
                startDate = Now

                'JOB実行処理呼び出し
                errFlg = Not oBatchProc.JobProc()
                ' JobProc returns True on success, so errFlg is its negation.
                If errFlg = True Then
                    'エラー時設定
                    JobRetCode = "1"
                    ' An empty ErrMsg after a failure is logged as an exception.
                    If oBatchProc.ErrMsg.Equals(String.Empty) Then
                        ' Both failure entries and the success entry are prefixed with the job
                        ' name in square brackets.
                        clsHistory.WriteHistoryForIT2History("[" & jobName & "]ジョブ異常終了：例外エラー発生")
                    Else
                        clsHistory.WriteHistoryForIT2History("[" & jobName & "]ジョブ異常終了：" & oBatchProc.ErrMsg)
                    End If
                Else
                    '正常終了
                    JobRetCode = "0"
                    clsHistory.WriteHistoryForIT2History("[" & jobName & "]ジョブ正常終了：" & oBatchProc.ErrMsg)
                End If
            End If
            'JOBQXMLに処理結果を設定
            QlsB = New IT2ScheCommonLib.clsScheduleJobqXml(jobqXmlPath)
            ' This is built from the parsed jobqXmlPath. The object created at the top of Main was
            ' constructed before the arguments were read.
            QlsB.writeBatch(startFlg, chainCode, chainName, userCode, userName, _
                jobTimeH, jobTimeM, jobID, jobName, jobPrint, jobFileOutPath, _
                JobRetCode, startDate, Now, jobFileType)
            ' The string result code becomes the exit code, for example "90" gives 90.
            ret = CInt(JobRetCode)

            If errFlg = True Then
                ' On the refused path errFlg is also True, so this dialog follows the earlier
                ' warning.
                MessageBox.Show(oBatchProc.ErrMsg & vbCrLf & _
                    "JOB実行が異常終了しました" & vbCrLf & _
                    "必要な場合は手動で実行して下さい。", c_MSG_T, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Else
                ' The success message is shown only when startFlg is "False", compared
                ' case-insensitively.
                If startFlg.ToUpper = Boolean.FalseString.ToUpper Then
                    MessageBox.Show("JOB実行が正常終了しました", c_MSG_T)
                End If
            End If
        Catch ex As Exception
            ' An exception here skips the JOBQXML write and the history entries not yet made.
            MessageBox.Show(ex.Message, c_MSG_T, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            oBatchProc = Nothing
        End Try
        ' Returns the result code, or 1 when an exception cut Main short.
        Return ret
    End Function
End Module

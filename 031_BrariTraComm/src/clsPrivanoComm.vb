' Reads five arguments (previous result, result code, data ID, input path, next command), copies
' the input into the work area unless the run is NG or in 0200 mode, and appends one row to the
' result XML. It then either writes the end flag or runs the next command. Failure routes still
' record a row and write the end flag.
Option Explicit On 

Public Class clsPrivanoComm

    Public Shared Function Main(ByVal CmdArgs() As String) As Integer

        Dim intRet As Integer
        Dim cls As clsPrivanoCommProc = Nothing

        Try
            cls = New clsPrivanoCommProc
            Dim strResult As String
            Dim strResultCode As String
            Dim strDataKind As String
            Dim strFilePath As String
            Dim strOutFilePath As String = Nothing
            Dim strCommand As String = Nothing

            If CmdArgs.Length < 5 Then
                cls.log(cls.LOG_ERR, "run Parameter Err")
                cls.log(cls.LOG_ERR, "　[1]:Result [2]:ResultCode [3]:DataID [4]:FilePath [6]:PRIVANO nextLoad Command[5]:DebugLevel")
                strResult = "NG"
                strResultCode = Format(cls.ERR_NO_PARAM, "0000")
                strDataKind = "ERROR"
                strFilePath = "ERROR"
                strOutFilePath = "ERROR"
                intRet = cls.ERR_NO_PARAM
            Else
                '正常時は起動パラメータをローカル変数に設定
                strResult = CmdArgs(0)
                strResultCode = CmdArgs(1)
                strDataKind = CmdArgs(2)
                strFilePath = CmdArgs(3)
                strCommand = CmdArgs(4)

                '初期化のモードならば、PRIVANO_ENDファイルの生成
                If strResultCode = "0000" Then
                    cls.MakeResultFile("OK", "0000", "DMY", "Dummy", "Dummy")
                    cls.MakePrivanoEndFile()
                    Return 0
                End If

                '可変項目の処理
                '　・前の処理の結果、NGならメッセージを設定する
                '　・データ回収のモードならば、ファイルコピーを行う
                If strResult = "NG" Then
                    strOutFilePath = "ERROR"
                ElseIf strResultCode = "0200" Then
                    '書き込みモードならファイルコピーはしない
                Else
                    ' procDataMove returns either the copy path or an error code starting with 9,
                    ' for example 9003 when the source file is missing; that code then becomes the
                    ' result code.
                    strOutFilePath = cls.procDataMove(strDataKind, strFilePath)
                    If strOutFilePath = String.Empty Then
                        strResult = "NG"
                        strResultCode = "9002"
                    ElseIf strOutFilePath.Substring(0, 1) = "9" Then
                        strResult = "NG"
                        strResultCode = strOutFilePath
                    End If
                End If
            End If

            '結果ファイルを出力し、NGならACMS_END書き込み後終了
            cls.MakeResultFile(strResult, strResultCode, strDataKind, strOutFilePath, strFilePath)
            If strResult = "NG" Then
                cls.MakePrivanoEndFile()
                Return 1
            Else
                ' An empty or NOCMD command, in any case, ends the run with the end flag; End
                ' stops the process at once.
                If strCommand = "" Or strCommand.ToUpper = "NOCMD" Then
                    cls.MakePrivanoEndFile()
                    End
                    Return 0
                Else
                    ' Otherwise the command is run and waited for; intRet is still 0 here, so the
                    ' exit code is 0 whatever NextRecv returns.
                    cls.NextRecv(strCommand)
                    Return intRet
                End If
            End If

        Catch ex As Exception
            cls.log(cls.LOG_ERR, "Exception!!")
            cls.log(cls.LOG_ERR, "　" & ex.Message)
            cls.log(cls.LOG_ERR, "　" & ex.StackTrace)
            cls.MakePrivanoEndFile()
            cls.MakeResultFile("NG", "9999", "NULL", "NULL", "NULL")
            Return cls.ERR_EXCEPTION
        End Try

    End Function

End Class

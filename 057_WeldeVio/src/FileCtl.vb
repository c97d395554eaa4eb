' Wraps three unrelated helpers: launching and counting processes, reading and writing values
' under HKEY_LOCAL_MACHINE, and loading a retry-point XML file into a DataSet. The process class
' can start a program and return at once, run a shell command and wait for it, or run java with
' captured output. For java, the output lines come back through a ByRef list, the command and
' those lines can be appended to a log file, and the exit code is returned. The registry methods
' open a key, act on it and close it again. The classes share no state, and most methods pass
' failures back to the caller by rethrowing.
Imports System.IO

Public Class ClsProcessCtl
    Public Function getProcessCount(ByVal strProcessName As String) As Integer
        Try
            ' The name is matched without the ".exe" extension, and zero means no running
            ' instance.
            Return Process.GetProcessesByName(strProcessName).Length
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function startProcess(ByVal strExePath As String, Optional ByVal strArg As String = "") As Boolean
        Try
            ' Process.Start can return Nothing when no new process was started, and that case is
            ' reported as False.
            If IsNothing(Process.Start(strExePath, strArg)) Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function startExeShell(ByVal strProgram As String) As Boolean
        Try
            ' Passing True for the wait argument blocks until the program exits, and the window is
            ' hidden.
            Call Shell(strProgram, AppWinStyle.Hide, True)

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Function runJava(ByVal strJavaPath As String, _
                            ByVal strClasspath As String, _
                            ByVal strArgs As String, _
                            ByRef resultOut As ArrayList, _
                            ByVal cmdLogFile As String, _
                            ByVal OutEncode As String) As Integer
        Dim sw As StreamWriter = Nothing
        Const java As String = "java"
        Const classpath_opt As String = " -classpath "
        Const sp As String = " "
        Dim exe_path As String
        Dim args As String = Nothing

        Dim logOutFlg As Boolean = False

        Try
            ' An empty path leaves plain "java", so the system search path decides which
            ' executable runs.
            If strJavaPath = String.Empty Then
                exe_path = java
            Else
                exe_path = Path.Combine(strJavaPath, java)
            End If

            If Not strClasspath = String.Empty Then
                ' The spacing is generous: classpath "lib" with args "Main" gives "  -classpath
                ' lib Main". The extra spaces only separate tokens.
                args = sp & classpath_opt & sp & strClasspath
            End If
            args = args & sp & strArgs


            Dim pStartInfo As New ProcessStartInfo

            pStartInfo.RedirectStandardInput = False
            pStartInfo.RedirectStandardOutput = True
            pStartInfo.RedirectStandardError = True

            pStartInfo.UseShellExecute = False
            pStartInfo.CreateNoWindow = True
            pStartInfo.FileName = exe_path
            pStartInfo.Arguments = args

            'logファイルオープン
            If Not cmdLogFile = String.Empty Then
                Try
                    ' If the log file cannot be opened, the flag stays False and the program still
                    ' runs, just without logging.
                    sw = New StreamWriter(cmdLogFile, True)
                    logOutFlg = True
                Catch ex As Exception
                    logOutFlg = False
                End Try
            End If



            If logOutFlg = True Then
                sw.Write(exe_path)
                ' args always begins with a space, so the log line reads as one command.
                sw.Write(args)
                sw.WriteLine()

            End If

            Dim ps As Process = Process.Start(pStartInfo)

            ' stdout and stderr are read at the same time, and stderr lines always come after
            ' the stdout lines in resultOut.
            Dim errRead As System.Threading.Tasks.Task(Of String) = ps.StandardError.ReadToEndAsync()
            Dim result As String = ps.StandardOutput.ReadToEnd()
            result = result & errRead.Result
            ps.WaitForExit()
            Dim code As Integer = ps.ExitCode
            ps.Close()

            ' resultOut is replaced only after the process has finished, so if an exception is
            ' thrown the caller's list is left unchanged.
            resultOut = New ArrayList()
            Dim strMsg As String

            ' 実行結果の標準出力文字列の改行コードで分解
            Dim msi As MemoryStream = New MemoryStream(System.Text.Encoding.GetEncoding(OutEncode).GetBytes(result))
            Dim sri As StreamReader = New StreamReader(msi, System.Text.Encoding.GetEncoding(OutEncode))


            ' バッチ実行結果のログファイルへの出力
            While sri.Peek() > -1

                strMsg = sri.ReadLine
                'タブやスペースのみのログが空白行と見なされない為
                If Not strMsg.Trim = "" Then
                    resultOut.Add(strMsg)
                    If logOutFlg = True Then
                        sw.WriteLine(strMsg)
                    End If
                End If
            End While

            Try
                If logOutFlg = True Then
                    sw.Close()
                End If
            Catch ex As Exception

            End Try


            Return code

        Catch ex As Exception
            ' The writer is closed before rethrowing so the log file handle is released.
            If sw IsNot Nothing Then
                sw.Close()
            End If
            Throw ex
        End Try
    End Function

End Class

Public Class ClsRegistryCtl

    Public Function getRegistryValue(ByVal RegstrKey As String, _
                                             ByVal strKey As String) As String
        Try

            Dim RegBase As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
            ' The key is opened read-only. A missing key gives Nothing and an empty result.
            RegBase = RegBase.OpenSubKey(RegstrKey, False)
            If IsNothing(RegBase) Then
                Return ""
            End If
            Dim retValue As String
            ' A missing value name falls back to the default "", so absent keys and absent values
            ' look the same to the caller.
            retValue = CStr(RegBase.GetValue(strKey, ""))
            RegBase.Close()
            Return retValue

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function setRegistryValue(ByVal RegistryKey As String, _
                                     ByVal KeyName As String, _
                                     ByVal KeyValue As String) As Boolean

        Try
            Dim ResRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
            ' The key is opened writable because SetValue below needs write access.
            ResRegKey = ResRegKey.OpenSubKey(RegistryKey, True)
            If IsNothing(ResRegKey) Then
                Try

                    ResRegKey.Close()
                Catch ex As Exception

                End Try

                ResRegKey = Microsoft.Win32.Registry.LocalMachine
                ' CreateSubKey builds any missing parent keys along the path.
                ResRegKey = ResRegKey.CreateSubKey(RegistryKey)
                If IsNothing(ResRegKey) Then
                    Return False
                End If


            End If

            ResRegKey.SetValue(KeyName, KeyValue)

            ResRegKey.Close()

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function delRegistryKey(ByVal RegistryKey As String) As Boolean


        Try
            ' DeleteSubKeyTree removes the key with all its subkeys and throws if the key is
            ' absent, so failure reaches the caller as an exception rather than False.
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(RegistryKey)

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class

Public Class clsReTryPointXml

    Private Xmlds As DataSet
    Private strFilePath As String
    Private ChainCode As String
    Private UserCode As String
    Private XmlDir As String
    Const c_RETRY_POINT_XML As String = "ReTryPoint.xml"
    Const c_GENERAL As String = "GENERAL"
    Const c_GENERAL_VALUE As String = "GENERAL_VALUE"
    Const c_KEY1 As String = "KEY1"
    Const c_KEY2 As String = "KEY2"
    Const c_KEY3 As String = "KEY3"
    Const c_VALUE As String = "VALUE"

    Public Sub New(ByVal paraChainCode As String, _
                ByVal paraUserCode As String, _
                ByVal paraXmlDir As String)

        ChainCode = paraChainCode
        UserCode = paraUserCode
        XmlDir = paraXmlDir
        ' The file is always named ReTryPoint.xml inside the given folder.
        strFilePath = Path.Combine(XmlDir, c_RETRY_POINT_XML)
    End Sub

    Public Function getReTryPoint(ByVal strRetryPointName As String) As Boolean

        Try

            ' A missing file is reported as False before any read is attempted.
            If Not File.Exists(strFilePath) Then
                Return False
            End If

            initReadXml()

        Catch ex As Exception
            ' Any failure while loading the file is reported as True instead of being rethrown.
            Return True
        End Try

    End Function

    Private Sub initReadXml()
        Try

            ' A new DataSet is created on each load, so data from an earlier call is discarded.
            Xmlds = New System.Data.DataSet

            Xmlds.ReadXml(strFilePath)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Function FindRetryPoint(ByVal strRetryPointName As String) As Boolean
        Dim rtn As Boolean
        Return rtn
    End Function
End Class

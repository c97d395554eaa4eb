' Gathers environment details for a support form (Windows edition, current user and admin role,
' physical memory, and install version and folder from the registry or XML) and handles
' support-tool file work. That work covers loading or creating a settings XML, listing database
' files, tar compression through clsTar, and splitting or rejoining files in numbered parts. Most
' methods catch every exception, show its message and stack trace in a message box, and return a
' fallback such as strGetErr, "Unknown Windows" or False instead of throwing. State passes through
' form fields: strMyPath is the base for the XML and mdb paths, and getCommonData runs
' getDeskTopPath, then getMDBFileList, then readXml, which fills the path, message and division
' fields. DivisionFile names its parts with "_C" and a zero-based index, the same naming
' UnitingFile looks for when joining.
Imports System.IO
Imports Microsoft.Win32
Imports System.Security.Principal
Imports System.Threading
Imports System.Management
Imports IT2Compress

Partial Public Class FrmV7Support
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a readable Windows name from GetVersionEx. Platform id 1 goes through the 95/98/Me
    ''' branch and 2 through the NT branch, keyed on major and minor version. Any combination not
    ''' matched stays "Unknown Windows", and an exception is shown and also yields "Unknown
    ''' Windows".
    ''' </summary>
    Private Function getOS() As String
        Try

            Dim osVerInfo As New OSVERSIONINFOEX()

            ' The first call uses a size of 156. If GetVersionEx returns 0, the size is lowered to
            ' 148 and the call repeated, but nret keeps the 0, so the NT 4 branch later knows the
            ' product fields were not filled.
            osVerInfo.dwOSVersionInfoSize = 156

            Dim nret As Integer
            nret = GetVersionEx(osVerInfo)
            If nret = 0 Then
                osVerInfo.dwOSVersionInfoSize = 148
                GetVersionEx(osVerInfo)
            End If

            Dim strName As String = "Unknown Windows"
            Select Case osVerInfo.dwPlatformId
                Case 1
                    If osVerInfo.dwMajorVersion = 4 Then
                        Select Case osVerInfo.dwMinorVersion
                            Case 0
                                strName = "Windows 95"
                            Case 10
                                ' Spaces are stripped before comparing, so a service-pack string
                                ' of " A " counts as "A" and selects Second Edition; an empty or
                                ' any other string gives plain Windows 98.
                                If osVerInfo.szCSDVersion.Length <= 0 Or osVerInfo.szCSDVersion.Replace(" ", "") <> "A" Then
                                    strName = "Windows 98"
                                Else
                                    strName = "Windows 98 Second Edition"
                                End If
                            Case 90
                                strName = "Windows Me"
                        End Select
                    End If
                    Exit Select
                Case 2
                    If osVerInfo.dwMajorVersion = 4 Then
                        'Windows NT4 over
                        strName = "Windows NT 4.0"
                        ' Only when the first call succeeded: product type 1 gives Workstation,
                        ' otherwise suite-mask bit 2 picks the Enterprise server name, and
                        ' anything else is plain Server.
                        If nret <> 0 Then
                            'When success
                            If osVerInfo.wProductType = 1 Then
                                strName += " Workstation"
                            ElseIf (osVerInfo.wSuiteMask And 2) = 2 Then
                                strName += " Server Enterprise Edition"
                            Else
                                strName += " Server"
                            End If
                        Else
                            'Fail to getting product information
                            Try
                                'Product information is got to registry
                                Const strKey As String = "SYSTEM\CurrentControlSet\Control\ProductOptions"

                                ' Fallback when the first call failed: ProductType "WINNT" in any
                                ' case means Workstation, otherwise the ProductSuite multi-string
                                ' list is scanned for "ENTERPRISE". A missing key or value raises
                                ' inside this Try and is swallowed, leaving the name as "Windows
                                ' NT 4.0".
                                Dim objKey As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strKey)

                                Dim strTmp As String
                                strTmp = CType(objKey.GetValue("ProductType"), String)
                                Dim arTmp As String() = CType(objKey.GetValue("ProductSuite"), String())
                                objKey.Close()

                                If strTmp.ToUpper() = "WINNT" Then
                                    strName += " Workstation"
                                Else
                                    Dim bEnt As Boolean = False
                                    For Each product As String In arTmp
                                        If product.ToUpper() = "ENTERPRISE" Then
                                            bEnt = True
                                            Exit For
                                        End If
                                    Next
                                    If bEnt Then
                                        strName += " Server Enterprise Edition"
                                    Else
                                        strName += " Server"
                                    End If
                                End If
                            Catch
                                'Do Nothing
                            End Try
                        End If
                    ElseIf osVerInfo.dwMajorVersion = 5 Then
                        'Windows 2000 over
                        Select Case osVerInfo.dwMinorVersion
                            Case 0
                                ' Product type 1 is tested first; then bit 128 is tested before
                                ' bit 2, so a mask with both bits set (130) yields Datacenter
                                ' Server rather than Advanced Server.
                                strName = "Windows 2000"
                                'Windows 2000
                                If osVerInfo.wProductType = 1 Then
                                    strName += " Professional"
                                ElseIf (osVerInfo.wSuiteMask And 128) = 128 Then
                                    strName += " Datacenter Server"
                                ElseIf (osVerInfo.wSuiteMask And 2) = 2 Then
                                    strName += " Advanced Server"
                                Else
                                    strName += " Server"
                                End If
                            Case 1
                                ' Only bit 512 is consulted here; every other mask, including
                                ' server-style bits, is reported as Professional.
                                strName = "Windows XP"
                                'Windows XP
                                If (osVerInfo.wSuiteMask And 512) = 512 Then
                                    strName += " Home Edition"
                                Else
                                    strName += " Professional"
                                End If
                            Case 2
                                ' Checks run in the order 128, 2, 1024, so the first matching bit
                                ' decides the edition, and a mask with none of them reports
                                ' Standard Edition.
                                strName = "Windows Server 2003"
                                'Windows Server 2003
                                If (osVerInfo.wSuiteMask And 128) = 128 Then
                                    strName += " Datacenter Edition"
                                ElseIf (osVerInfo.wSuiteMask And 2) = 2 Then
                                    strName += " Enterprise Edition"
                                ElseIf (osVerInfo.wSuiteMask And 1024) = 1024 Then
                                    strName += " Web Edition"
                                Else
                                    strName += " Standard Edition"
                                End If
                        End Select
                    ElseIf osVerInfo.dwMajorVersion = 6 Then
                        ' A minor version above 3 under major 6, or above 0 under major 10, leaves
                        ' the default name.
                        Select Case osVerInfo.dwMinorVersion
                            Case 0
                                strName = "Windows Vista"
                            Case 1
                                strName = "Windows 7"
                            Case 2
                                strName = "Windows 8"
                            Case 3
                                strName = "Windows 8.1"
                        End Select
                    ElseIf osVerInfo.dwMajorVersion = 10 Then
                        Select Case osVerInfo.dwMinorVersion
                            Case 0
                                strName = "Windows 10"
                        End Select
                    End If
                    Exit Select
            End Select
            Return strName

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return "Unknown Windows"
        End Try

    End Function


    ''' <summary>
    ''' reInfo "usr" returns the identity name and "role" returns 有 or 無 for membership in the
    ''' built-in Administrators role; any other value returns strGetErr unchanged.
    ''' </summary>
    Private Function getUser(ByVal reInfo As String) As String
        Try
            Dim strRe As String = strGetErr

            Dim domain As System.AppDomain
            'スレッドのプリンシパルの設定にWindowsPrincipalオブジェクトを使うよう要求
            domain = System.AppDomain.CurrentDomain
            ' The policy is set before Thread.CurrentPrincipal is read so that the principal is a
            ' WindowsPrincipal; otherwise the DirectCast below would throw and end in the Catch.
            domain.SetPrincipalPolicy(
                System.Security.Principal.PrincipalPolicy.WindowsPrincipal)

            'Windowsプリンシパルオブジェクトの取得
            Dim p As System.Security.Principal.WindowsPrincipal
            p = DirectCast(Thread.CurrentPrincipal,  _
                WindowsPrincipal)


            'p.Identity.Name = 
            '    現在のユーザー名（ユーザー名@ドメイン名の形式）が表示される

            Select Case reInfo
                Case "usr"
                    strRe = p.Identity.Name
                Case "role"
                    '管理者の役割を持っているか調べる
                    If p.IsInRole( _
                        System.Security.Principal.WindowsBuiltInRole. _
                        Administrator) Then
                        strRe = "有"
                    Else
                        strRe = "無"
                    End If
            End Select


            Return strRe

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return strGetErr
        End Try
    End Function

    ''' <summary>
    ''' Queries WMI Win32_OperatingSystem, whose TotalVisibleMemorySize is in kilobytes, so dividing
    ''' by 1024 gives megabytes. Example: 8388608 gives "8192MB"; 4194303 gives 4095.999, which the
    ''' Integer conversion rounds to "4096MB".
    ''' </summary>
    Private Function getMem() As String
        Try
            Dim strRe As String = strGetErr

            Dim managementClass As ManagementClass = New ManagementClass("Win32_OperatingSystem")
            Dim managementObjectCollection As ManagementObjectCollection = managementClass.GetInstances()
            Dim managementObject As ManagementObject = New ManagementObject()
            ' Each instance overwrites strRe, so the last one returned decides the result, and an
            ' empty collection leaves strGetErr.
            For Each managementObject In managementObjectCollection
                strRe = CType(CType(managementObject("TotalVisibleMemorySize").ToString(), Double) / 1024, Integer).ToString() & "MB"
            Next

            Return strRe

        Catch ex As NotImplementedException
            'WMI の無い環境（Mono）
            Return strGetErr
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return strGetErr
        End Try

    End Function

    ''' <summary>
    ''' Reads INSTALL_VERSION for "Ver" or INSTALL_DIR for "Dir" from strRegKey under
    ''' HKEY_LOCAL_MACHINE, opened read-only; a missing key returns strGetErr.
    ''' </summary>
    Private Function getInfoReg(ByVal reInfo As String) As String
        Try
            Dim regKey As RegistryKey
            regKey = Microsoft.Win32.Registry.LocalMachine
            regKey = regKey.OpenSubKey(strRegKey, False)

            Dim re As String = Nothing
            If IsNothing(regKey) Then
                re = strGetErr
            Else
                Select Case reInfo
                    Case "Ver"
                        re = CType(regKey.GetValue("INSTALL_VERSION"), String)
                    Case "Dir"
                        re = CType(regKey.GetValue("INSTALL_DIR"), String)
                End Select
                ' In Visual Basic a Nothing string compares equal to String.Empty, so a missing
                ' value, an unrecognised reInfo and an empty value all become strGetErr.
                If re = String.Empty Then
                    re = strGetErr
                End If
                regKey.Close()
            End If

            Return re

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return strGetErr
        End Try
    End Function

    Private Sub btnOpeniTERAN_Dir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpeniTERAN_Dir.Click
        ' The path is wrapped in quotes so a folder containing spaces reaches Explorer as one
        ' argument, and /root makes that folder the top of the view.
        Shell("explorer /root,""" & lblInstallPath.Text & """", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' Returns the folder of the calling assembly, cut back before the last "bin" when it appears
    ''' after the first character. Example: "C:\app\bin\Debug" has "bin" at index 7, and Mid with
    ''' length 6 returns "C:\app", with no trailing separator.
    ''' </summary>
    Private Function getMypath() As String
        Try
            Dim mypath As String
            mypath = System.IO.Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly.Location).FullName
            If mypath.LastIndexOf("bin") > 0 Then
                mypath = Mid(mypath, 1, mypath.LastIndexOf("bin") - 1)
            End If
            Return mypath

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return strGetErr
        End Try

    End Function
    Private Sub btnOpenSupport_Dir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenSupport_Dir.Click
        ' Same Explorer call as the install-folder button, using the support path label instead.
        Shell("explorer /root,""" & lblSupportPath.Text & """", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' The AE file is checked first and wins when both exist; it supplies VERSION from row 0 of the
    ''' table named by c_BASIC_INFO. Otherwise the V5 file's first table is searched for the row
    ''' whose Kubun is VERSION, and its Value column is returned. With neither file, strGetErr is
    ''' returned.
    ''' </summary>
    Private Function getVerXml() As String
        Try
            Dim strVer As String = strGetErr
            Dim dstmp As New DataSet

            If File.Exists(strMyPath + strXmlPath_AE) Then
                'Ae2
                dstmp.ReadXml(strMyPath + strXmlPath_AE)
                strVer = dstmp.Tables(c_BASIC_INFO).Rows(0)("VERSION")
            ElseIf File.Exists(strMyPath + strXmlPath) Then
                'V5
                dstmp.ReadXml(strMyPath + strXmlPath)

                Dim dr() As DataRow
                dr = dstmp.Tables(0).Select("Kubun='VERSION'")

                ' A V5 file without a VERSION row returns strGetErr.
                If dr.Length > 0 Then
                    strVer = dr(0)("Value")
                End If
            Else
                'ERROR
                strVer = strGetErr
            End If

            Return strVer

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return strGetErr
        End Try

    End Function

    ''' <summary>
    ''' A desktop-path failure stops everything with False, while an mdb listing failure only
    ''' reveals the error label. readXml runs last and its result is not checked, so this returns
    ''' True even when the settings could not be read.
    ''' </summary>
    Private Function getCommonData() As Boolean
        Try
            If Not getDeskTopPath() Then
                MsgBox("DeskTopPath取得エラー", MsgBoxStyle.Exclamation, "サポートツール")
                Return False
            End If

            If Not getMDBFileList() Then
                lblErrMDBInfo.Text = "MDB情報取得エラー"
                lblErrMDBInfo.Visible = True
            End If

            readXml()

            Return True

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Stores the desktop folder in the field strDeskTopPath as a side effect, and an empty path
    ''' returns False.
    ''' </summary>
    Private Function getDeskTopPath() As Boolean
        Try

            strDeskTopPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)

            If strDeskTopPath <> String.Empty Then
                Return True
            End If

            Return False

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Adds the name, without folder, of each .mdb file in strMyPath\mdb to strMDBFileList. Nothing
    ''' here clears the list first, so each call appends again. A missing folder throws and returns
    ''' False.
    ''' </summary>
    Private Function getMDBFileList() As Boolean
        Try

            Dim dirMdb As DirectoryInfo

            dirMdb = New DirectoryInfo(strMyPath + "\mdb")

            Dim dinfMdb() As FileInfo
            Dim finfMdb As FileInfo
            dinfMdb = dirMdb.GetFiles("*.mdb")

            For Each finfMdb In dinfMdb
                strMDBFileList.Add(finfMdb.Name())
            Next

            Return True

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' A missing settings file is first generated by makeXml, so a fresh install reads the defaults
    ''' written there. Each section comes from row 0 of its table, and a missing table, row or
    ''' column throws and returns False after the message box.
    ''' </summary>
    Private Function readXml() As Boolean
        Try
            Dim dsSupport As New DataSet

            'Xml読込
            If Not File.Exists(strMyPath + strSupportXmlPath) Then
                If Not makeXml() Then
                    MsgBox("CaltaLin.xml作成失敗", MsgBoxStyle.Exclamation, "サポートツール")
                    Return False
                End If
            End If

            dsSupport.ReadXml(strMyPath + strSupportXmlPath)

            'Xml：Top
            lblSupportTop.Text = dsSupport.Tables("SupportTop").Rows(0)("Top")

            'Xml：Path
            strMdbPath = dsSupport.Tables("SupportPath").Rows(0)("MdbPath")
            strLogPath = dsSupport.Tables("SupportPath").Rows(0)("LogPath")
            strExpPath = dsSupport.Tables("SupportPath").Rows(0)("ExpPath")
            strCheckPath = dsSupport.Tables("SupportPath").Rows(0)("CheckPath")
            strImpPath = dsSupport.Tables("SupportPath").Rows(0)("ImpPath")


            'Xml:Mes
            strMsg1 = dsSupport.Tables("SupportMsg").Rows(0)("Msg1")
            strMsg2 = dsSupport.Tables("SupportMsg").Rows(0)("Msg2")
            strMsg3 = dsSupport.Tables("SupportMsg").Rows(0)("Msg3")
            strMsg4 = dsSupport.Tables("SupportMsg").Rows(0)("Msg4")
            strMsg5 = dsSupport.Tables("SupportMsg").Rows(0)("Msg5")
            strMsg6 = dsSupport.Tables("SupportMsg").Rows(0)("Msg6")
            strMsg7 = dsSupport.Tables("SupportMsg").Rows(0)("Msg7")
            strMsg8 = dsSupport.Tables("SupportMsg").Rows(0)("Msg8")

            ' The DivisionFile table is optional, and makeXml never writes it, so a freshly
            ' generated file always leaves divOn False.
            If dsSupport.Tables.Contains("DivisionFile") Then
                divOn = dsSupport.Tables("DivisionFile").Rows(0)("USED")
            Else
                divOn = False
            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes three one-row tables (SupportTop, SupportPath and SupportMsg) into a data set named
    ''' strSupportXmlName, with "default" for each path and empty strings for the eight messages.
    ''' The table and column names must match those readXml reads.
    ''' </summary>
    Private Function makeXml() As Boolean
        Try
            Dim dsSupport As New DataSet
            Dim dt As New DataTable
            Dim dr As DataRow

            dsSupport.DataSetName = strSupportXmlName

            'Xml作成：Top
            dt = dsSupport.Tables.Add()
            dt.TableName = "SupportTop"
            dt.Columns.Add("Top")
            dr = dt.NewRow()
            dr("Top") = "システムサポート"
            dt.Rows.Add(dr)
            dt.AcceptChanges()

            'Xml作成：Path
            dt = dsSupport.Tables.Add()
            dt.TableName = "SupportPath"
            dt.Columns.Add("MdbPath")
            dt.Columns.Add("LogPath")
            dt.Columns.Add("ExpPath")
            dt.Columns.Add("CheckPath")
            dt.Columns.Add("ImpPath")
            dr = dt.NewRow()
            dr("MdbPath") = "default"
            dr("LogPath") = "default"
            dr("ExpPath") = "default"
            dr("CheckPath") = "default"
            dr("ImpPath") = "default"
            dt.Rows.Add(dr)
            dt.AcceptChanges()

            'Xml作成：Mes
            dt = dsSupport.Tables.Add()
            dt.TableName = "SupportMsg"
            dt.Columns.Add("Msg1")
            dt.Columns.Add("Msg2")
            dt.Columns.Add("Msg3")
            dt.Columns.Add("Msg4")
            dt.Columns.Add("Msg5")
            dt.Columns.Add("Msg6")
            dt.Columns.Add("Msg7")
            dt.Columns.Add("Msg8")
            dr = dt.NewRow()
            dr("Msg1") = ""
            dr("Msg2") = ""
            dr("Msg3") = ""
            dr("Msg4") = ""
            dr("Msg5") = ""
            dr("Msg6") = ""
            dr("Msg7") = ""
            dr("Msg8") = ""
            dt.Rows.Add(dr)
            dt.AcceptChanges()

            '1ファイルだけでxml生成！！
            dsSupport.WriteXml(strMyPath + strSupportXmlPath)

            Return True

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Wraps clsTar for one input file; any nonzero code from TarCompressOneFile and any exception
    ''' both give False, so callers only see success or failure.
    ''' </summary>
    Private Function CompressionFile(ByVal rootPath As String, _
                                     ByVal outFile As String, _
                                     ByVal inFile As String) As Boolean

        Try
            Dim retMeg As Integer = (New clsTar(rootPath)).TarCompressOneFile(outFile, inFile)
            If retMeg <> 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern, but passes an ArrayList of inputs to TarCompressMultiFile; the overload is
    ''' chosen by the declared type of inFile.
    ''' </summary>
    Private Function CompressionFile(ByVal rootPath As String, _
                                     ByVal outFile As String, _
                                     ByVal inFile As ArrayList) As Boolean

        Try
            Dim retMeg As Integer = (New clsTar(rootPath)).TarCompressMultiFile(outFile, inFile)
            If retMeg <> 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Expands inFile through a clsTar built on rootPath; a nonzero return or an exception gives
    ''' False.
    ''' </summary>
    Private Function DeCompressionFile(ByVal rootPath As String, _
                                       ByVal inFile As String) As Boolean

        Try

            Dim retMeg As Integer = (New clsTar(rootPath)).TarExpand(inFile)
            If retMeg <> 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Splits a file into parts named FilePath_C0, FilePath_C1 and so on, each up to DiviSize
    ''' bytes, leaving the source file in place. Example: 2500 bytes with DiviSize 1000 gives _C0
    ''' and _C1 of 1000 bytes and _C2 of 500. An empty file writes no parts and returns True.
    ''' </summary>
    Private Function DivisionFile(ByVal FilePath As String, ByVal DiviSize As Integer) As Boolean
        Dim r As BinaryReader = Nothing
        Dim w As System.IO.FileStream = Nothing
        Try
            Dim lst As Integer = 0
            Dim FileLength As System.IO.FileInfo = New System.IO.FileInfo(FilePath)

            ' The length is converted to Integer, so a file of 2 GB or more raises an overflow and
            ' ends in the Catch with False.
            Dim LengthRead As Integer = CType(FileLength.Length, Integer)

            r = New BinaryReader(New FileStream(FilePath, FileMode.Open))

            While LengthRead > 0
                Dim wfilename As String = FilePath & "_C" & CType(lst, String)
                w = New FileStream(wfilename, System.IO.FileMode.Create, System.IO.FileAccess.Write)

                Dim rc As Byte() = r.ReadBytes(DiviSize)

                w.Write(rc, 0, rc.Length)
                w.Close()

                ' The count goes down by the bytes actually read, so the last, shorter part ends
                ' the loop.
                LengthRead = LengthRead - rc.Length
                lst = lst + 1
            End While

            r.Close()


            Return True

        Catch ex As Exception
            ' Closing here releases handles left open when a read or write throws mid-loop.
            If w IsNot Nothing Then w.Close()
            If r IsNot Nothing Then r.Close()
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Accepts the path of any part and strips from the last "_C" to get the original name,
    ''' returned through outFileName. It then appends parts from _C0 upward until a number is
    ''' missing. Example: "D:\w\log.tar_C2" gives the prefix "D:\w\log.tar_C" and the output
    ''' "D:\w\log.tar".
    ''' </summary>
    Private Function UnitingFile(ByVal strInFilePath As String, ByRef outFileName As String) As Boolean
        Dim w As System.IO.FileStream = Nothing
        Dim r As BinaryReader = Nothing

        Try
            Dim lst As Integer = 0
            Dim timename As String


            Dim tmpLngth As Integer = strInFilePath.LastIndexOf("_C")
            Dim outFileLngth As Integer = tmpLngth + 2

            If tmpLngth = -1 Then
                MsgBox("分割ファイルの何れか一つを選択してください" & vbCrLf & vbCrLf & strInFilePath, MsgBoxStyle.Exclamation, "サポートツール")
                Return False
            End If

            timename = strInFilePath.Substring(0, outFileLngth)

            outFileName = strInFilePath.Substring(0, tmpLngth)

            ' Requiring a _C1 part rejects a path that has the suffix but only one part, and
            ' outFileName has already been set when this returns False.
            If Not System.IO.File.Exists(timename & CType("1", String)) Then
                MsgBox("対象のファイルは分割されていません" & vbCrLf & vbCrLf & strInFilePath, MsgBoxStyle.Exclamation, "サポートツール")
                Return False
            End If

            ' FileMode.Create overwrites any existing file with the output name before a single
            ' part is read.
            w = New FileStream(outFileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)

            ' Joining stops at the first gap, so parts numbered after a missing one are ignored.
            While System.IO.File.Exists(timename & CType(lst, String))
                r = New BinaryReader(New FileStream(timename & CType(lst, String), FileMode.Open))

                Dim FileLength As System.IO.FileInfo = New System.IO.FileInfo(timename & CType(lst, String))
                Dim LengthRead As Integer = CType(FileLength.Length, Integer)

                w.Write(r.ReadBytes(LengthRead), 0, CType(FileLength.Length, Integer))
                r.Close()
                lst = lst + 1

            End While

            w.Close()


            Return True

        Catch ex As Exception
            If r IsNot Nothing Then r.Close()
            If w IsNot Nothing Then w.Close()
            MsgBox("ファイル結合に失敗しました" & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Splits text at the first colon: reValue 0 returns the text before it, any other value
    ''' returns the text after it, and text without a colon is returned unchanged. Example:
    ''' "01:Alpha" gives "01" for 0 and "Alpha" otherwise. An exception shows a message box and
    ''' returns Nothing.
    ''' </summary>
    Private Function CodeListValue(ByVal strText As String, ByVal reValue As Integer) As String
        Try
            Dim strRe As String = String.Empty
            Dim intPosi As Integer
            Dim strTmp As String

            intPosi = strText.ToString.IndexOf(":")

            If intPosi <> -1 Then
                If reValue = 0 Then
                    '値部を取得
                    strTmp = strText.Substring(intPosi + 1)
                    strRe = strText.Replace(":" & strTmp, "")
                Else
                    '項目名を取得
                    strTmp = strText.Substring(0, intPosi)
                    strRe = strText.Replace(strTmp & ":", "")
                End If
            Else
                strRe = strText
            End If

            Return strRe
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Resets the resend screen to a locked state: the password box is emptied, the password button
    ''' is enabled and the settings group is disabled. It returns False only if setting a control
    ''' property throws.
    ''' </summary>
    Private Function dispSendEdit() As Boolean
        Try
            'パスワードをクリア
            txtPassWord.Text = String.Empty
            'パスワード変更
            btnPassword.Enabled = True
            '入力項目無効
            GrpReSendSetting.Enabled = False

            Return True

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "再送信設定")
            Return False
        End Try
    End Function

End Class

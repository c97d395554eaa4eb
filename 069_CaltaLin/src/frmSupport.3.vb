' Gathers support and environment details for the support form and provides helper routines for
' its file handling. The basic-information functions read the OS version, the current user and
' admin role, physical memory, install registry values and the product version from XML, each
' returning strGetErr or a fallback text on failure. getCommonData must run early because it fills
' the desktop path, the MDB list and the path and message fields from the support XML, which other
' code reads. The tar, split and join helpers work on files named with a "_C" plus counter suffix.
' The OEM routines switch labels, images and the toolbar when the AE XML marks the system as OEM.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32
Imports IT2Compress
Imports IT2Utility

Partial Public Class FrmSupport
    Inherits System.Windows.Forms.Form

#Region "基本情報取得関数"

    ''' <summary>
    ''' Builds a readable Windows edition name from GetVersionEx, using dwPlatformId 1 for the 9x
    ''' family and 2 for the NT family, and returns "Unknown Windows" for any major or minor pair
    ''' not listed below.
    ''' </summary>
    Private Function getOS() As String

        Try

            Dim tinOs As Integer
            Dim osinfo As OSVERSIONINFOEX
            osinfo = New OSVERSIONINFOEX
            ' The larger structure size is tried first so that wProductType and wSuiteMask get
            ' filled. If that call returns 0, it retries with the smaller size, and tinOs stays 0
            ' so later code knows those extended fields cannot be relied on.
            osinfo.dwOSVersionInfoSize = 156
            tinOs = GetVersionEx(osinfo)
            If tinOs = 0 Then
                osinfo.dwOSVersionInfoSize = 148
                GetVersionEx(osinfo)
            End If
            Dim strResult As String = "Unknown Windows"

            Select Case osinfo.dwPlatformId
                Case 1
                    If osinfo.dwMajorVersion = 4 Then
                        Select Case osinfo.dwMinorVersion
                            Case 0
                                strResult = "Windows 95"
                            Case 10
                                'MajorVersion, MinorVersion をみても98/98SEの区別がつかないので
                                'CSDVersionの値で判断する
                                If osinfo.szCSDVersion.Length > 0 _
                                    And osinfo.szCSDVersion.Replace(" ", "") = "A" Then
                                    strResult = "Windows 98 Second Edition"
                                Else
                                    strResult = "Windows 98"
                                End If
                            Case 90
                                strResult = "Windows Me"
                        End Select
                    End If

                Case 2
                    If osinfo.dwMajorVersion = 4 Then
                        strResult = "Windows NT 4.0"
                        ' The extended fields are only trusted when the first call succeeded;
                        ' otherwise the edition is read from the ProductOptions registry values
                        ' below.
                        If tinOs <> 0 Then
                            'OsInfo構造体でOS判断
                            If osinfo.wProductType = 1 Then
                                strResult = strResult & " Workstation"
                            ElseIf (osinfo.wSuiteMask And 2) = 2 Then
                                strResult = strResult & " Server Enterprise Edition"
                            Else
                                strResult = strResult & " Server"
                            End If
                        Else
                            'レジストリキーでOS判断
                            Try
                                Const ProductOptions As String = "SYSTEM\CurrentControlSet\Control\ProductOptions"
                                ' A ProductType of "WINNT" means Workstation; any other type is a
                                ' server, and it counts as Enterprise only if "ENTERPRISE" appears
                                ' in the ProductSuite list. Any failure here is swallowed, which
                                ' leaves the bare "Windows NT 4.0" text.
                                Dim productKey As RegistryKey = _
                                  Registry.LocalMachine.OpenSubKey(ProductOptions)
                                Dim productType As String = _
                                  productKey.GetValue("ProductType")
                                Dim productSuite As String() = _
                                CType(productKey.GetValue("ProductSuite"), String())
                                productKey.Close()

                                If productType.ToUpper() = "WINNT" Then
                                    strResult = strResult & " Workstation"
                                Else
                                    Dim enterprise As Boolean = False
                                    For Each suite As String In productSuite
                                        If suite.ToUpper() = "ENTERPRISE" Then
                                            enterprise = True
                                            Exit For
                                        End If
                                    Next
                                    If enterprise = True Then
                                        strResult = strResult & " Server Enterprise Edition"
                                    Else
                                        strResult = strResult & " Server"
                                    End If
                                End If
                            Catch
                            End Try
                        End If
                    ElseIf osinfo.dwMajorVersion = 5 Then
                        Select Case osinfo.dwMinorVersion
                            Case 0
                                strResult = "Windows 2000"
                                ' wProductType 1 is treated as a workstation edition. Suite bit
                                ' 128 is checked before bit 2, so a mask that has both is reported
                                ' as Datacenter.
                                If osinfo.wProductType = 1 Then
                                    strResult = strResult & " Professional"
                                ElseIf (osinfo.wSuiteMask And 128) _
                                    = 128 Then
                                    strResult = strResult & " Datacenter Server"
                                ElseIf (osinfo.wSuiteMask And 2) _
                                    = 2 Then
                                    strResult = strResult & " Advanced Server"
                                Else
                                    strResult = strResult & " Server"
                                End If

                            Case 1
                                strResult = "Windows XP"
                                'Home Editionであることを確認している
                                If (osinfo.wSuiteMask And 512) _
                                    = 512 Then
                                    strResult = strResult & " Home Edition"
                                Else
                                    strResult = strResult & " Professional"
                                End If

                            Case 2
                                strResult = "Windows Server 2003"
                                ' Checks run in priority order: bit 128 (Datacenter), bit 2
                                ' (Enterprise), then bit 1024 (Web). Standard Edition is what
                                ' remains when none of these is set.
                                If (osinfo.wSuiteMask And 128) _
                                    = 128 Then
                                    strResult = strResult & " Datacenter Edition"
                                ElseIf (osinfo.wSuiteMask And 2) _
                                     = 2 Then
                                    strResult = strResult & " Enterprise Edition"
                                ElseIf (osinfo.wSuiteMask And 1024) = 1024 Then
                                    strResult = strResult & " Web Edition"
                                Else
                                    strResult = strResult & " Standard Edition"
                                End If
                        End Select
                    ElseIf osinfo.dwMajorVersion = 6 Then
                        Select Case osinfo.dwMinorVersion
                            Case 0
                                strResult = "Windows Vista"
                            Case 1
                                strResult = "Windows 7"
                            Case 2
                                strResult = "Windows 8"
                            Case 3
                                strResult = "Windows 8.1"
                        End Select
                    ElseIf osinfo.dwMajorVersion = 10 Then
                        Select Case osinfo.dwMinorVersion
                            Case 0
                                strResult = "Windows 10"
                        End Select
                    End If
            End Select

            Return strResult
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return "Unknown Windows"
        End Try
    End Function

    ''' <summary>
    ''' Returns the current Windows account name for "usr", or 有/無 for "role" depending on
    ''' membership of the built-in Administrators role. Any other argument returns strGetErr
    ''' unchanged.
    ''' </summary>
    Private Function getUser(ByVal reInfo As String) As String
        Try
            '******************************************************
            'ArgV::reInfo	:usr(User)/role(Role)		:String
            'Return			Success	: 値
            'Return			Failed	: strGetErr
            '******************************************************
            Dim strRet As String = strGetErr
            ' Setting the principal policy makes Thread.CurrentPrincipal a WindowsPrincipal, which
            ' the CType below relies on.
            AppDomain.CurrentDomain.SetPrincipalPolicy(System.Security.Principal.PrincipalPolicy.WindowsPrincipal)
            Dim InfoPrincipal As System.Security.Principal.WindowsPrincipal = _
            CType(Thread.CurrentPrincipal, System.Security.Principal.WindowsPrincipal)

            Select Case reInfo
                Case "usr"
                    strRet = InfoPrincipal.Identity.Name
                Case "role"
                    ' System.Security.Principal.WindowsBuiltInRole列挙体で調べる
                    If InfoPrincipal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then
                        strRet = "有"
                    Else
                        strRet = "無"
                    End If
            End Select

            Return strRet
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return strGetErr
        End Try
    End Function

    ''' <summary>
    ''' Reads TotalVisibleMemorySize (in kilobytes) from WMI and converts it to megabytes. If there
    ''' are several instances, the last one wins; if there are none, the result is strGetErr.
    ''' Example: 8388608 / 1024 gives "8192MB".
    ''' </summary>
    Private Function getMem() As String
        Try
            Dim strConString As String = strGetErr
            Dim wmi As New System.Management.ManagementClass("Win32_OperatingSystem")
            Dim queryCollection As System.Management.ManagementObjectCollection = wmi.GetInstances()
            Dim m As New System.Management.ManagementObject

            For Each m In queryCollection
                Dim totalPhysicalMemory As String = m("TotalVisibleMemorySize").ToString()

                'これが物理メモリ量(変換する単位によって数字が異なることに注意)
                strConString = CInt(CDbl(totalPhysicalMemory) / 1024).ToString() & "MB"

            Next

            Return strConString
        Catch ex As NotImplementedException
            'WMI の無い環境（Mono）
            Return strGetErr
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return strGetErr
        End Try
    End Function

    ''' <summary>
    ''' Reads INSTALL_VERSION ("Ver") or INSTALL_DIR ("Dir") from the strRegKey key under HKLM,
    ''' opened read-only. A missing key returns strGetErr.
    ''' </summary>
    Private Function getInfoReg(ByVal reInfo As String) As String
        Try

            Dim ReadKey As Microsoft.Win32.RegistryKey
            ReadKey = Microsoft.Win32.Registry.LocalMachine
            ReadKey = ReadKey.OpenSubKey(strRegKey, False)

            If IsNothing(ReadKey) = True Then
                Return strGetErr
            Else
                Dim ReadValue As String
                Select Case reInfo
                    Case "Ver"
                        ReadValue = ReadKey.GetValue("INSTALL_VERSION")
                    Case "Dir"
                        ReadValue = ReadKey.GetValue("INSTALL_DIR")
                End Select
                ' A missing value, or an unknown reInfo, leaves ReadValue as Nothing. VB compares
                ' Nothing as equal to String.Empty, so both cases return strGetErr.
                If ReadValue = String.Empty Then
                    ReadValue = strGetErr
                End If
                ReadKey.Close()
                Return ReadValue
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return strGetErr
        End Try

    End Function

#End Region

#Region "イベント"

    ''' <summary>
    ''' Opens Explorer rooted at the install path shown on the form. Shell does not wait for
    ''' Explorer to exit.
    ''' </summary>
    Private Sub btnOpeniTERAN_Dir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpeniTERAN_Dir.Click
        Shell("explorer /root," & lblInstallPath.Text, AppWinStyle.NormalFocus, False, -1)
    End Sub

#End Region

#Region "基本情報"

    ''' <summary>
    ''' Returns the folder of the calling assembly. If the path contains "bin" after its first
    ''' character, everything from the separator before the last "bin" onward is cut. Example:
    ''' "C:\App\bin\Debug" gives index 7 and Mid(…,1,6), which is "C:\App".
    ''' </summary>
    Private Function getMypath() As String
        Try
            Dim myPath As String = System.IO.Directory.GetParent( _
            Assembly.GetCallingAssembly().Location).FullName
            If myPath.LastIndexOf("bin") > 0 Then
                myPath = Mid(myPath, 1, myPath.LastIndexOf("bin") - 1)
            End If
            Return myPath
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return strGetErr
        End Try
    End Function

    Private Sub btnOpenSupport_Dir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpenSupport_Dir.Click
        Shell("explorer /root," & lblSupportPath.Text, AppWinStyle.NormalFocus, False, -1)
    End Sub

    ''' <summary>
    ''' Reads the product version, preferring the AE XML, where it takes row 0's VERSION column of
    ''' the c_BASIC_INFO table. Otherwise it takes the Value of the first row with Kubun='VERSION'
    ''' in the first table of the standard XML. It returns strGetErr if neither file exists or no
    ''' row matches.
    ''' </summary>
    Private Function getVerXml() As String
        Try
            Dim ds As New DataSet
            Dim strReRet As String = strGetErr
            'AE版ならば
            If File.Exists(strMyPath & strXmlPath_AE) Then

                ds.ReadXml(strMyPath & strXmlPath_AE)
                strReRet = ds.Tables(c_BASIC_INFO).Rows(0)("VERSION")

                '100Mのままならば
            ElseIf File.Exists(strMyPath & strXmlPath) Then
                ds.ReadXml(strMyPath & strXmlPath)

                Dim drs() As DataRow = ds.Tables(0).Select("Kubun='VERSION'")

                If drs.Length > 0 Then
                    strReRet = drs(0)("Value")
                End If

            Else
                Return strGetErr
            End If

            Return strReRet
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return strGetErr
        End Try
    End Function

#End Region

#Region "共通関数"

    ''' <summary>
    ''' Loads shared data in a fixed order. A missing desktop path aborts with False, while an MDB
    ''' listing failure only reveals an error label. readXml's result is not checked, so this
    ''' returns True even if the support XML could not be read.
    ''' </summary>
    Private Function getCommonData() As Boolean

        Try

            If getDeskTopPath() = False Then
                MsgBox("DeskTopPath取得エラー", MsgBoxStyle.Exclamation, "サポートツール")
                Return False
            End If

            If getMDBFileList() = False Then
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

    Private Function getDeskTopPath() As Boolean
        Try
            strDeskTopPath = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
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
    ''' Appends the name of each *.mdb file in the "mdb" subfolder to strMDBFileList. The list is
    ''' not cleared here, so repeated calls add the names again. A missing folder throws and gives
    ''' False.
    ''' </summary>
    Private Function getMDBFileList() As Boolean
        Try
            'mdb参照
            Dim di As DirectoryInfo = New DirectoryInfo(strMyPath & "\mdb")
            For Each fi As FileInfo In di.GetFiles("*.mdb")
                strMDBFileList.Add(fi.Name)
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the support XML with defaults if it does not exist, then copies row 0 of each table
    ''' into the label and the path and message fields. A missing table or column throws after some
    ''' fields may already be set, and the function then returns False.
    ''' </summary>
    Private Function readXml() As Boolean
        Try
            Dim ds As New DataSet

            If Not File.Exists(strMyPath & strSupportXmlPath) Then
                If makeXml() = False Then
                    MsgBox("CaltaLin.xml作成失敗", MsgBoxStyle.Exclamation, "サポートツール")
                    Return False
                End If
            End If

            ds.ReadXml(strMyPath & strSupportXmlPath)

            lblSupportTop.Text = ds.Tables("SupportTop").Rows(0)("Top")

            strMdbPath = ds.Tables("SupportPath").Rows(0)("MdbPath")
            strLogPath = ds.Tables("SupportPath").Rows(0)("LogPath")
            strExpPath = ds.Tables("SupportPath").Rows(0)("ExpPath")
            strCheckPath = ds.Tables("SupportPath").Rows(0)("CheckPath")
            strImpPath = ds.Tables("SupportPath").Rows(0)("ImpPath")
            strMsg1 = ds.Tables("SupportMsg").Rows(0)("Msg1")
            strMsg2 = ds.Tables("SupportMsg").Rows(0)("Msg2")
            strMsg3 = ds.Tables("SupportMsg").Rows(0)("Msg3")
            strMsg4 = ds.Tables("SupportMsg").Rows(0)("Msg4")
            strMsg5 = ds.Tables("SupportMsg").Rows(0)("Msg5")
            strMsg6 = ds.Tables("SupportMsg").Rows(0)("Msg6")
            strMsg7 = ds.Tables("SupportMsg").Rows(0)("Msg7")
            strMsg8 = ds.Tables("SupportMsg").Rows(0)("Msg8")

            Return True
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the default support XML that readXml expects. The table and column names here must
    ''' match those read there, and each table holds exactly one row. Paths default to "default" and
    ''' all eight messages default to empty text.
    ''' </summary>
    Private Function makeXml() As Boolean
        Try

            Dim ds As New DataSet
            Dim dt As New DataTable
            Dim dr As DataRow

            ' The DataSet name becomes the root element of the written XML.
            ds.DataSetName = strSupportXmlName

            dt = ds.Tables.Add
            dt.TableName = "SupportTop"
            dt.Columns.Add("Top")
            dr = dt.NewRow
            dr("Top") = "システムサポート"
            dt.Rows.Add(dr)
            dt.AcceptChanges()

            dt = ds.Tables.Add
            dt.TableName = "SupportPath"
            dt.Columns.Add("MdbPath")
            dt.Columns.Add("LogPath")
            dt.Columns.Add("ExpPath")
            dt.Columns.Add("CheckPath")
            dt.Columns.Add("ImpPath")
            dr = dt.NewRow
            dr("MdbPath") = "default"
            dr("LogPath") = "default"
            dr("ExpPath") = "default"
            dr("CheckPath") = "default"
            dr("ImpPath") = "default"
            dt.Rows.Add(dr)
            dt.AcceptChanges()

            dt = ds.Tables.Add
            dt.TableName = "SupportMsg"
            dt.Columns.Add("Msg1")
            dt.Columns.Add("Msg2")
            dt.Columns.Add("Msg3")
            dt.Columns.Add("Msg4")
            dt.Columns.Add("Msg5")
            dt.Columns.Add("Msg6")
            dt.Columns.Add("Msg7")
            dt.Columns.Add("Msg8")
            dr = dt.NewRow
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


            ds.WriteXml(strMyPath & strSupportXmlPath)

            Return True
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tars a single file through clsTar rooted at rootPath. Any nonzero return code from clsTar is
    ''' reported as False; exceptions are shown and also give False.
    ''' </summary>
    Private Function CompressionFile(ByVal rootPath As String, ByVal outFile As String, ByVal inFile As String) As Boolean
        Try
            Dim clsTar As New clsTar(rootPath)
            If clsTar.TarCompressOneFile(outFile, inFile) <> 0 Then
                Return False
            End If

            Return True
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same as the single-file overload, but passes a list of files to the multi-file tar call.
    ''' </summary>
    Private Function CompressionFile(ByVal rootPath As String, ByVal outFile As String, ByVal inFile As ArrayList) As Boolean
        Try
            Dim clsTar As New clsTar(rootPath)
            If clsTar.TarCompressMultiFile(outFile, inFile) <> 0 Then
                Return False
            End If

            Return True
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Expands a tar file through clsTar rooted at rootPath. A nonzero return code gives False.
    ''' </summary>
    Private Function DeCompressionFile(ByVal rootPath As String, ByVal inFile As String) As Boolean
        Try
            Dim clsTar As New clsTar(rootPath)
            If clsTar.TarExpand(inFile) <> 0 Then
                Return False
            End If

            Return True
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits a file into pieces of DiviSize bytes named FilePath_C0, _C1 and so on, leaving the
    ''' source file in place. Example: a 25 MB file with a 10 MB size gives _C0 (10 MB), _C1 (10 MB)
    ''' and _C2 (5 MB).
    ''' </summary>
    Private Function DivisionFile(ByVal FilePath As String, ByVal DiviSize As Integer) As Boolean
        Try
            Dim iCount As Integer = 0
            Dim flInfo As New IO.FileInfo(FilePath)
            Dim iFileSize As Integer = flInfo.Length
            Dim bytResults As Byte()

            Using brReader As New BinaryReader(New FileStream(FilePath, IO.FileMode.Open))
            Do While iFileSize > 0
                'ファイル生成
                Dim outFline As String = FilePath & "_C" & CStr(iCount)
                Using outFile As New FileStream(outFline, FileMode.Create, FileAccess.Write)
                '指定の№に分割サイズ分のファイル読み込み
                bytResults = brReader.ReadBytes(DiviSize)
                'ファイルに書き込み
                outFile.Write(bytResults, 0, bytResults.Length)
                outFile.Close()
                End Using
                'サイズ減算
                iFileSize = iFileSize - bytResults.Length
                iCount = iCount + 1
            Loop


            brReader.Close()
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rejoins pieces made by DivisionFile, starting from any one of them. outFileName returns the
    ''' path without its suffix, and that file is overwritten.
    ''' </summary>
    Private Function UnitingFile(ByVal strInFilePath As String, ByRef outFileName As String) As Boolean
        Try
            Dim iCount As Integer = 0

            Dim intRes As Integer = strInFilePath.LastIndexOf("_C")
            If intRes = -1 Then
                MsgBox("分割ファイルの何れか一つを選択してください" & vbCrLf & vbCrLf & strInFilePath, MsgBoxStyle.Exclamation, "サポートツール")
                Return False
            End If

            ' Example: "D:\x.tar_C3" gives strFileName "D:\x.tar_C" and outFileName "D:\x.tar".
            ' The last "_C" in the path is the one used.
            Dim strFileName As String = strInFilePath.Substring(0, intRes + 2)

            outFileName = strInFilePath.Substring(0, intRes)

            ' A _C1 piece must exist, so a single unsplit piece is refused.
            If Not File.Exists(strFileName & "1") Then
                MsgBox("対象のファイルは分割されていません" & vbCrLf & vbCrLf & strInFilePath, MsgBoxStyle.Exclamation, "サポートツール")
                Return False
            End If

            Using outFile As New FileStream(outFileName, FileMode.Create, FileAccess.Write)

            Do While True

                ' Pieces are appended in counter order starting at 0. The first missing number
                ' ends the join, so any pieces after a gap are ignored.
                If Not File.Exists(strFileName & iCount) Then
                    GoTo All_End
                End If

                'ファイル生成
                Using brReader As New BinaryReader(New FileStream(strFileName & iCount, IO.FileMode.Open))
                Dim fi As New System.IO.FileInfo(strFileName & iCount)

                'ファイルに書き込み
                outFile.Write(brReader.ReadBytes(CInt(fi.Length)), 0, CInt(fi.Length))
                brReader.Close()
                End Using
                iCount = iCount + 1
            Loop

All_End:

            outFile.Close()
            End Using

            Return True
        Catch ex As Exception
            MsgBox("ファイル結合に失敗しました" & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits "left:right" text at the first colon. It returns the left part when reValue is 0 and
    ''' the right part otherwise; text without a colon comes back as is. Example: "01:Tokyo" gives
    ''' "01" for 0 and "Tokyo" for 1.
    ''' </summary>
    Private Function CodeListValue(ByVal strText As String, ByVal reValue As Integer) As String
        Try
            Dim strRevalue As String = String.Empty
            Dim seplitRes As String
            Dim intSep As Integer = strText.ToString.IndexOf(":")
            If Not intSep = -1 Then
                If reValue = 0 Then
                    seplitRes = strText.Substring(intSep + 1)
                    strRevalue = strText.Replace(":" & seplitRes, "")
                Else
                    seplitRes = strText.Substring(0, intSep)
                    strRevalue = strText.Replace(seplitRes & ":", "")
                End If
            Else
                strRevalue = strText
            End If

            Return strRevalue

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' Both the toolbar exit button and the form's closing path dispose the form directly.
    ''' </summary>
    Private Sub ctlToolBar_Exit_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        Me.Dispose()
    End Sub
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Me.Dispose()
    End Sub

#End Region

#Region "OEM対応"
    ''' <summary>
    ''' Applies OEM branding only when getOemFlg reports flag 1: it shared values, the icon and
    ''' background, and replaces the label texts, link and toolbar images. Errors are swallowed, so
    ''' the form keeps its normal look.
    ''' </summary>
    Private Sub setOEM()
        Try
            getOemFlg()

            If SystemOemFlg = 1 Then
                setCommonValue()

                setOemPropaty()

                Label25.Text = "内部バージョン"
                lblOEM1.Visible = True
                lblOEM1.Text = "●本製品に関するお問い合わせについて" & vbCrLf & vbCrLf & _
                                        "有償保守サービスにご加入のお客様を対象として「ＡＢＣサポートセンター」にて、" & vbCrLf & _
                                        "ページ・電話のいずれかの方法でお問い合わせを受け付けています。それぞれのお問" & vbCrLf & _
                                        "い合わせ方法については、別途お送りしている書面に記載されていますのでそちらを" & vbCrLf & _
                                        "ご確認ください。尚、お問い合わせ受付時には製品名・バージョン・シリアル番号が" & vbCrLf & _
                                        "必要となります。"
                lblOEM2.Visible = True
                lblOEM2.Text = "●有償サービスのご加入について" & vbCrLf & vbCrLf & _
                                        "既に製品をご購入のお客様でも、ご加入いただくことが可能です。"
                lblOEM3.Visible = True
                lblOEM3.Text = "詳しくは、"
                LinkLabel1.Visible = True
                LinkLabel1.Text = "http://www.oem-partner.example/edi/support/sp.html"
                lblOEM4.Visible = True
                lblOEM4.Text = "をご覧ください。"
                ctlToolBar_Exit.ImageList = oemImageList
                ToolBar_Exit.ImageIndex = 0

            End If


        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Starts the link text through the shell so the system's default handler opens it. Failures
    ''' are ignored.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try
            Process.Start(LinkLabel1.Text.Trim)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Takes the OEM flag from row 0 of the c_OEM_SYSTEM table in the AE XML, or 0 when that file
    ''' is absent. It then sets the panel, background and icon image paths under the wk folder. If
    ''' the XML read throws, those paths are not set.
    ''' </summary>
    Private Sub getOemFlg()
        Try
            Dim ds As New DataSet

            If File.Exists(strMyPath & strXmlPath_AE) Then

                ds.ReadXml(strMyPath & strXmlPath_AE)
                SystemOemFlg = ds.Tables(c_OEM_SYSTEM).Rows(0)(c_TYPE)
            Else
                SystemOemFlg = 0
            End If

            ctlPanelPic = strMyPath & "\wk\XyBBack.gif"
            frmPanelPic = strMyPath & "\wk\XgBack.gif"
            iconPic = strMyPath & "\wk\ico2_zebisys.ico"

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Checks the flag again so that calling this on its own does nothing on non-OEM systems. It
    ''' passes the form's icon, background and panel to setOEMProperty.
    ''' </summary>
    Private Sub setOemPropaty()

        Try

            If SystemOemFlg = 1 Then

                setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
            End If

        Catch ex As Exception

        End Try


    End Sub

#End Region

End Class

' Finds the NEO installation under InstallFolder and reads and writes its communication and flow
' XML files through clsNeoSetXml, with the shared clsNeoSetInfo passed to the constructor as the
' object both sides fill and read. Communication settings are kept per user as SystemName_User.xml
' in Settings\JX\Work, and one of them is copied into Settings\JX as the only active definition
' there. Flow settings are one file per flow name in Settings\Afp. The two read methods run
' checkNeoInstall first and return its nonzero code, while the write methods do no such check.
' Most methods wrap failures in NeoCtlException.
Imports System.IO

Public Class clsNeoSetInterface
    ''' <summary>
    ''' Shared with the caller, so fields set here, such as NeoUser, and fields filled by
    ''' clsNeoSetXml are visible to the caller afterwards.
    ''' </summary>
    Private NeoInfo As clsNeoSetInfo

    ''・・・ｺﾝｽﾄﾗｸﾀ・・・
    Sub New(ByRef paraNeoInfo As clsNeoSetInfo)
        NeoInfo = paraNeoInfo
    End Sub

    ''' <summary>
    ''' NEOのインストールチェックを行うメソッド
    ''' </summary>
    ''' <returns>0 正常終了</returns>
    ''' <remarks>すでにインストール済みかを確認する</remarks>
    Public Function checkNeoInstall() As Integer
        Try
            ' Return codes: 201 no info object, 202 empty folder, 203 folder missing, 101 program
            ' file missing, 0 installed. A Nothing InstallFolder also gives 202, because VB string
            ' comparison treats Nothing as equal to String.Empty.
            If IsNothing(NeoInfo) Then Return 201
            If NeoInfo.InstallFolder = String.Empty Then Return 202
            If Not Directory.Exists(NeoInfo.InstallFolder) Then Return 203

            ' For example, InstallFolder "C:\Neo" gives "C:\Neo\NeoJxClient.exe".
            Dim filepath As String = Path.Combine(NeoInfo.InstallFolder, NeoInfo.NeoProgramFileName)
            If Not File.Exists(filepath) Then Return 101

            Return 0
        Catch ex As Exception
            Throw New NeoCtlException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' NEOの設定情報（全て）の設定を行うメソッド
    ''' </summary>
    ''' <remarks>NEOの設定を行う</remarks>
    Public Function setNeoAllSettingInfo() As Integer

        ' Communication is written before flows, so if the first step throws, no flow file is
        ' written. Neither step checks the installation first.
        Try

            ''通信設定
            setNeoCommSettingInfo()

            ''フロー設定
            setNeoFlowSettingInfo()

            Return 0

        Catch ex As Exception
            Throw New NeoCtlException(ex.Message)
        End Try

    End Function

    Public Function setNeoCommSettingInfo() As Integer

        ' With SystemName "SYS" and User "U01", NeoUser becomes "SYS_U01" and the file is
        ' InstallFolder\Settings\JX\Work\SYS_U01.xml, the same path getNeoSettingInfo reads back.
        Try
            ''通信情報設定用　XML作成
            Dim xml As New clsNeoSetXml(NeoInfo)

            'NeoInfo.UserをUserごとに作成しなければならない
            'NeoUser(Infoのユーザー)入れ替え
            NeoInfo.NeoUser = NeoInfo.SystemName + "_" + NeoInfo.User
            'NEOの設定(通信情報)は固定のファイル名　valueのUSerのものをパスを作成し渡す
            Dim xmlPath As String = Path.Combine(getNeoCommInfoWorkDir, NeoInfo.NeoUser & ".xml")

            ' CreateDirectory also creates any missing parents, such as Settings\JX, and does
            ' nothing if the folder already exists.
            If Not Directory.Exists(getNeoCommInfoWorkDir) Then
                Directory.CreateDirectory(getNeoCommInfoWorkDir)
            End If

            xml.settingCommXml(xmlPath)

            Return 0
        Catch ex As Exception
            Throw New NeoCtlException(ex.Message)
        End Try

    End Function

    Public Function setNeoFlowSettingInfo() As Integer

        Try

            ''フロー情報設定用　XML作成
            Dim xml As New clsNeoSetXml(NeoInfo)
            ' Recomputed here as well, so the flow step sees the same NeoUser whether or not
            ' setNeoCommSettingInfo ran first.
            NeoInfo.NeoUser = NeoInfo.SystemName + "_" + NeoInfo.User

            ' One file per flow key. The reads use the pattern SystemName_*, so only flows whose
            ' names start with that prefix are read back later.
            For Each flowName As String In NeoInfo.getFlowNameAll
                ''１フロー情報
                Dim flowDefine As clsNeoSetInfo.FLOW_DEFINE = NeoInfo.getFlowDefine(flowName)
                ''NEOの設定(フロー情報)は固定のファイル名
                Dim xmlPath As String = Path.Combine(getNeoFlowInfoDir, flowName + ".xml")

                xml.settingFlowXml(xmlPath, flowDefine.AnyFilePath)
            Next

            Return 0

        Catch ex As Exception
            Throw New NeoCtlException(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Reads one user's communication file, then every flow file for this system, into NeoInfo. Any
    ''' nonzero install code is returned before files are touched.
    ''' </summary>
    Public Function getNeoSettingInfo(ByVal User As String) As Integer
        Try
            Dim ret As Integer

            Dim xml As New clsNeoSetXml(NeoInfo)
            ret = checkNeoInstall()
            If ret <> 0 Then Return ret

            'NeoInfo.UserをUserごとに作成しなければならない
            Dim xmlPath As String = Path.Combine(getNeoCommInfoWorkDir, NeoInfo.SystemName + "_" + User + ".xml")
            ' When the user has no file yet, only User and NeoUser are set, so a later
            ' setNeoCommSettingInfo writes this same path, and no communication fields are parsed.
            If Not File.Exists(xmlPath) Then
                NeoInfo.User = User
                NeoInfo.NeoUser = NeoInfo.SystemName + "_" + User
                ret = 10
            Else
                xml.AnalysisCommXml(xmlPath)
            End If

            'フロー情報
            For Each ff As String In Directory.GetFiles(getNeoFlowInfoDir, NeoInfo.SystemName + "_*")
                ' With SystemName "SYS", files such as SYS_order.xml match. A missing Settings\Afp
                ' folder makes GetFiles throw, which surfaces as NeoCtlException.
                xml.AnalysisFlowXml(ff)                   ''フロー情報構造体へ解析
            Next

            Return 0
        Catch ex As Exception
            Throw New NeoCtlException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same flow scan as getNeoSettingInfo, without touching communication settings.
    ''' </summary>
    Public Function getNeoAnyFlowSettingInfo() As Integer

        Try
            Dim ret As Integer

            Dim xml As New clsNeoSetXml(NeoInfo)
            ret = checkNeoInstall()
            If ret <> 0 Then Return ret

            '汎用フロー情報
            For Each ff As String In Directory.GetFiles(getNeoFlowInfoDir, NeoInfo.SystemName + "_*")
                xml.AnalysisFlowXml(ff)                   ''汎用フロー情報構造体へ解析
            Next

            Return 0

        Catch ex As Exception
            Throw New NeoCtlException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 通信情報をWorkからSettingにコピーするメソッド
    ''' BMS予約送信用
    ''' </summary>
    ''' <param name="strCommInfoWorkFilePath">Workディレクトリ上の通信情報ファイル（フルパス）</param>
    Public Sub copyCommInfoWork2Setting(ByVal strCommInfoWorkFilePath As String)
        ' Read-only flags are cleared first because File.Delete fails on a read-only file. Only
        ' .xml files directly in Settings\JX are deleted, and the Work subfolder is not searched.
        ' Afterwards the folder holds just the copied definition. If the Work file is missing,
        ' nothing is deleted; if the copy fails otherwise, the folder is left with no definition.
        ' Errors are shown in a message box and then rethrown.
        Try
            If Not File.Exists(strCommInfoWorkFilePath) Then Throw New FileNotFoundException(strCommInfoWorkFilePath)
            Me.RemoveReadonlyAttribute(getNeoCommInfoDir)

            '通信情報ディレクトリ（結局はSettingディレクトリ）内のファイルを一旦全て削除
            For Each filepath As String In Directory.GetFiles(getNeoCommInfoDir, "*.xml")
                File.Delete(filepath)
            Next
            'Workの通信情報ファイルを通信情報ディレクトリにコピー
            File.Copy(strCommInfoWorkFilePath, Path.Combine(getNeoCommInfoDir, Path.GetFileName(strCommInfoWorkFilePath)), True)
        Catch ex As IOException
            MsgBox("【IOException】" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Throw ex
        Catch ex As Exception
            MsgBox("【Exception】" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Removes every active definition from Settings\JX without copying a replacement. Files in the
    ''' Work subfolder are kept because the search covers the top level only.
    ''' </summary>
    Public Sub deleteCommInfoWork2Setting(ByVal strCommInfoWorkFilePath As String)
        Try
            Me.RemoveReadonlyAttribute(getNeoCommInfoDir)

            '通信情報ディレクトリ（結局はSettingディレクトリ）内のファイルを一旦全て削除
            For Each filepath As String In Directory.GetFiles(getNeoCommInfoDir, "*.xml")
                File.Delete(filepath)
            Next

        Catch ex As IOException
            MsgBox("【IOException】" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Throw ex
        Catch ex As Exception
            MsgBox("【Exception】" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' ユーザーIDのCommInfoをWorkからSettingにコピーするメソッド
    ''' 一般送信用
    ''' </summary>
    Public Sub copyCommINfoWork2SettingFromUser(ByVal User As String)
        Try
            ' Builds the same SystemName_User.xml path used when the file was written. A user with
            ' no Work file ends in a FileNotFoundException after the message box.
            Dim xmlPath As String = Path.Combine(getNeoCommInfoWorkDir, NeoInfo.SystemName + "_" + User + ".xml")
            copyCommInfoWork2Setting(xmlPath)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Walks the whole tree depth-first. An item that was read-only has its attributes set to
    ''' Normal, which also drops other flags such as Hidden. Items that are not read-only are left
    ''' unchanged.
    ''' </summary>
    Public Sub RemoveReadonlyAttribute(ByVal dirPath As String)
        Try
            '指定されたディレクトリ以下のすべてのフォルダとファイルのReadOnly属性を解除する
            Dim di As New DirectoryInfo(dirPath)
            '読み取り専用が設定されていればそれを解除
            If (di.Attributes And FileAttributes.ReadOnly) = _
                    FileAttributes.ReadOnly Then
                di.Attributes = FileAttributes.Normal
            End If
            'ディレクトリ内のすべてのファイルの読み取り専用を解除
            Dim fi As FileInfo
            For Each fi In di.GetFiles()
                '読み取り専用属性がある時は、これを解除する
                If (fi.Attributes And FileAttributes.ReadOnly) = _
                        FileAttributes.ReadOnly Then
                    fi.Attributes = FileAttributes.Normal
                End If
            Next fi

            'サブディレクトリに対して再帰的に呼び出す
            For Each subdi As String In Directory.GetDirectories(dirPath)
                RemoveReadonlyAttribute(subdi)
            Next subdi

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 通信設定の重複チェック
    ''' </summary>
    Public Function checkRepetition(ByVal URL As String, ByVal userURI As String, ByVal userSpec As String _
                                    , ByVal selfURI As String, ByVal selfSpec As String, ByRef UserID As String) As Boolean
        ' Returns False and sets UserID to the owner of the first active definition in Settings\JX
        ' whose five values all equal the arguments. Returns True, leaving UserID unchanged, when
        ' none match. Files in the Work subfolder are not compared.
        Try

            'NeoInfoの再構築
            Dim neoInfoWrk As New clsNeoSetInfo
            ' Parsing goes into a separate instance so the shared NeoInfo keeps its own host and
            ' user fields. Only these fields are carried over, and the rest keep their defaults.
            neoInfoWrk.SystemName = NeoInfo.SystemName
            neoInfoWrk.NeoVersion = NeoInfo.NeoVersion
            neoInfoWrk.NeoUser = NeoInfo.NeoUser
            neoInfoWrk.NeoProgramFileName = NeoInfo.NeoProgramFileName
            neoInfoWrk.NeoFlowInfoDir = NeoInfo.NeoFlowInfoDir
            neoInfoWrk.NeoCommInfoDir = NeoInfo.NeoCommInfoDir
            neoInfoWrk.InstallFolder = NeoInfo.InstallFolder
            neoInfoWrk.DataFileFolder = NeoInfo.DataFileFolder

            Dim files() As String = Directory.GetFiles(getNeoCommInfoDir, "*.xml")     ''通信設定ファイル読み込み
            ''通信設定データのURL取得
            For i As Integer = 0 To files.Length - 1
                Dim xml As New clsNeoSetXml(neoInfoWrk)                   ''xmlアクセス用構造体
                xml.AnalysisCommXml(files(i))                    ''通信設定情報構造体へ解析
                ' All five values must match. A match on the host URL alone does not count as a
                ' duplicate.
                If URL = neoInfoWrk.HostURL AndAlso userURI = neoInfoWrk.UserURI AndAlso userSpec = neoInfoWrk.UserSpecification AndAlso selfURI = neoInfoWrk.SelfURI AndAlso selfSpec = neoInfoWrk.SelfSpecification Then
                    UserID = neoInfoWrk.User
                    Return False
                End If
            Next i

            Return True

        Catch ex As Exception
            Throw ex

        End Try
    End Function


    ''' <summary>
    ''' For example, "C:\Neo" gives "C:\Neo\Settings\JX". A Nothing InstallFolder makes Path.Combine
    ''' throw ArgumentNullException.
    ''' </summary>
    Private Function getNeoCommInfoDir() As String

        Try
            Return IO.Path.Combine(NeoInfo.InstallFolder, NeoInfo.NeoCommInfoDir)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Gives InstallFolder\Settings\JX\Work by default, the folder holding one communication file
    ''' per user.
    ''' </summary>
    Private Function getNeoCommInfoWorkDir() As String

        Try
            Return IO.Path.Combine(NeoInfo.InstallFolder, NeoInfo.NeoCommInfoWorkDir)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Gives InstallFolder\Settings\Afp by default, the folder both written and scanned for flow
    ''' files.
    ''' </summary>
    Private Function getNeoFlowInfoDir() As String

        Try
            Return IO.Path.Combine(NeoInfo.InstallFolder, NeoInfo.NeoFlowInfoDir)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class

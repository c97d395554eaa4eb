' Gathers the paths and data the version-up tool shares. The constructor derives the tool,
' setting-file, installer and log paths from the start-up and temp folders, and reads the install
' folder from the registry. getRegistChainInfo opens quateren.mdb under that install folder and
' fills HTChain, so InstallDirectory must be set first. DispErrMsg reads messages from SetXml,
' while WriteLog and WriteLogEmpty append to the log. Logging and message look-up swallow every
' error.
Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' バージョンアップツールの共通情報: ツールのフォルダ、設定ファイル (IT2verup.xml)、インストールフォルダ、
''' 登録チェーン、ユーザ選択機能、ログ出力。
''' </summary>
Public Class clsCommonInfo

    Private Const c_REG_KEY As String = "SOFTWARE\EVRIFEN\QUATEREN"
    Private Const c_SET_XML As String = "IT2verup.xml"
    Private Const c_LOG_FILE As String = "IT2verup.log"
    ''' <summary>
    ''' Relative to InstallDirectory; it is combined with it only when the chain list is read.
    ''' </summary>
    Private Const c_QUATEREN_MDB As String = "mdb\quateren.mdb"

    ''' <summary>ツールのフォルダ (verup\, neoFile\, etcPG\ を持つ)</summary>
    Public RootPath As String
    ''' <summary>設定ファイル IT2verup.xml のパス</summary>
    Public PatternSetXml As String
    ''' <summary>設定ファイル</summary>
    Public SetXml As New clsVerupXml
    ''' <summary>インストールフォルダ (レジストリ INSTALL_DIR、開始画面で選び直し)</summary>
    Public InstallDirectory As String
    ''' <summary>外部プログラム (etcPG, .NET インストーラ) のフォルダ</summary>
    Public EtcProgram As String
    ''' <summary>.NET Framework 3.5 インストーラ</summary>
    Public ProgramParh As String
    ''' <summary>ユーザ選択機能ファイル (conf\quateRenFunctional.xml) とその内容</summary>
    Public userFuncXMLPath As String
    Public dsUserFunc As DataSet
    ''' <summary>登録済みチェーン (コード → 名称)</summary>
    Public HTChain As New Hashtable

    Private logPath As String

    Public Sub New()
        RootPath = Application.StartupPath
        PatternSetXml = Path.Combine(RootPath, c_SET_XML)
        EtcProgram = Path.Combine(RootPath, clsVerupXml.c_etcPG)
        ProgramParh = Path.Combine(EtcProgram, "dotnetfx35.exe")
        ' The log goes to the user's temp folder and is appended to across runs, never truncated.
        logPath = Path.Combine(Path.GetTempPath(), c_LOG_FILE)
        InstallDirectory = String.Empty
        Try
            ' The key is opened read-only; a missing key, a missing value or any registry error
            ' leaves InstallDirectory empty.
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(c_REG_KEY, False)
                If key IsNot Nothing Then InstallDirectory = CStr(key.GetValue("INSTALL_DIR", String.Empty))
            End Using
        Catch ex As Exception
            InstallDirectory = String.Empty
        End Try
    End Sub

    ''' <summary>ログ出力 (isError: エラー行)</summary>
    Public Sub WriteLog(ByVal msg As String, Optional ByVal isError As Boolean = False)
        Try
            ' Each line holds a timestamp, then " [ERR] " for errors or a single space, the
            ' message and CRLF; a failed write is ignored so logging never stops the tool.
            File.AppendAllText(logPath, Now.ToString("yyyy/MM/dd HH:mm:ss") & If(isError, " [ERR] ", " ") & msg & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>ログに空行 (起動ごとの区切り)</summary>
    Public Sub WriteLogEmpty()
        Try
            File.AppendAllText(logPath, vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>インストール済みのチェーン (quateren.mdb の ITMBST) を HTChain に読む</summary>
    Public Sub getRegistChainInfo()
        ' Clearing first means a failed open leaves an empty table rather than the previous
        ' chains.
        HTChain.Clear()
        Dim db As New TelteVik.clsdbctl(Path.Combine(InstallDirectory, c_QUATEREN_MDB))
        If Not db.DBOpen() Then
            WriteLog("チェーン情報取得不可：" & db.ERR_MSG, True)
            Return
        End If
        Try
            If db.OpenReader(db.p_oleRdr, "SELECT BST_SYA_CD, BST_BST_NM FROM ITMBST WHERE BST_DATA_KBN = '0'") Then
                While db.p_oleRdr.Read()
                    ' Assigning through the indexer means a duplicate code keeps the last name
                    ' read instead of throwing.
                    HTChain(db.GetString(db.p_oleRdr, "BST_SYA_CD")) = db.GetString(db.p_oleRdr, "BST_BST_NM")
                End While
                db.p_oleRdr.Close()
            End If
        Finally
            ' Finally closes the database even when reading throws, but the exception still
            ' reaches the caller.
            db.DBClose()
        End Try
    End Sub

    ''' <summary>設定ファイル MSG のメッセージ (無ければ空文字)</summary>
    Public Function DispErrMsg(ByVal id As String) As String
        Try
            Dim rows As DataRow() = SetXml.errMsgDs
            ' Only the first row is used; no rows, no column named id, or any error yields an
            ' empty string.
            If rows Is Nothing OrElse rows.Length = 0 OrElse Not rows(0).Table.Columns.Contains(id) Then Return String.Empty
            Return rows(0)(id).ToString
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

End Class

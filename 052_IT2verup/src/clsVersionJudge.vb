' Reads the VERSION of the first BASIC_INFO row from the installed system XML under
' cInfo.InstallDirectory. It logs that version beside the tool version from cInfo.SetXml and turns
' the pair into one of the codes in the class summary. An empty install directory, a missing file
' or any exception while reading gives -1.
Imports System.IO

''' <summary>
''' バージョン判定: インストール済みのバージョン (IT2System.xml) とツールのバージョン (IT2verup.xml) を比べる。
''' 0 = 新しい版 (重要更新項目から), 1 = 同じ版 (ユーザ選択機能のみ), 9 = インストール済みの方が新しい, -1 = 判定できない (開始画面へ)
''' </summary>
Public Class clsVersionJudge

    Private cInfo As clsCommonInfo
    ''' <summary>インストール済みのバージョン</summary>
    Public InstVersion As String = String.Empty

    Public Sub New(ByVal commInfo As clsCommonInfo)
        cInfo = commInfo
    End Sub

    Public Function JudgeVersion() As Integer
        Try
            If cInfo.InstallDirectory = String.Empty Then Return -1
            Dim sysFile As String = Path.Combine(cInfo.InstallDirectory, cInfo.SetXml.getSystemFile)
            If Not File.Exists(sysFile) Then Return -1
            Dim ds As New DataSet
            ds.ReadXml(sysFile)
            ' Only row 0 is read; a missing table, row or column throws, and the Catch turns that
            ' into -1.
            InstVersion = CStr(ds.Tables("BASIC_INFO").Rows(0).Item("VERSION"))
            cInfo.WriteLog("インストールバージョン：" & InstVersion & " ツールバージョン：" & cInfo.SetXml.getVersion)
            ' The ordering test runs first, so 9 wins before equality is checked.
            If FrmStart.compareVersion(InstVersion, cInfo.SetXml.getVersion) > 0 Then Return 9
            ' Equality is a plain string comparison, so two different strings that compareVersion
            ' does not rank installed-higher both fall through to 0.
            If InstVersion = cInfo.SetXml.getVersion Then Return 1
            Return 0
        Catch ex As Exception
            cInfo.WriteLog("バージョン判定エラー：" & ex.Message, True)
            Return -1
        End Try
    End Function

End Class

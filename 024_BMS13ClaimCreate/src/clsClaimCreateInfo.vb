' Holds the invoice-creation settings for one chain. GetSettingInfo must run before SettingCheck,
' because the check only inspects the fields that the read fills in. A missing file is not an
' error: it leaves USED False, and SettingCheck then passes. When either method returns False,
' ERR_MSG holds the reason. clsDBControl later takes ShareInfo, ENGINE_NAME and the SQL IDs from
' this object.
Imports IT2ShareInfo

''' <summary>
''' 請求書作成（BMS13）の設定。チェーンの設定フォルダの GN_ClaimCreate.xml（clsGeneralXml の形式）を読む：
''' USED（TRUE で請求書作成を使う）、ENGINE_NAME（エンジン）、SOURCE_SQL_ID（元データの SQL_ID、複数可）、
''' INSERT_SQL_ID（請求元データを書く表の SQL_ID）。ファイルの無いチェーンは請求書作成を使わない。
''' </summary>
Public Class clsClaimCreateInfo

    Private Const SETTING_FILE As String = "GN_ClaimCreate.xml"

    ''' <summary>共有情報（clsDBControl がエンジンとチェーン・ユーザーを取る）</summary>
    Public ReadOnly ShareInfo As clsShareInfo
    Public USED As Boolean = False
    Public ENGINE_NAME As String = String.Empty
    Public SOURCE_SQL_ID As New List(Of String)
    Public INSERT_SQL_ID As String = String.Empty
    Public ERR_MSG As String = String.Empty

    Public Sub New(ByVal info As clsShareInfo)
        ShareInfo = info
    End Sub

    ''' <summary>設定ファイルを読む。ファイルが無ければ USED = False で True、読めなければ False。</summary>
    Public Function GetSettingInfo() As Boolean
        Dim path As String = System.IO.Path.Combine(ShareInfo.DIR_CHAIN_XML, SETTING_FILE)
        ' USED and the source list are reset before the file check, so rereading for a chain
        ' without the file does not keep earlier values.
        USED = False
        SOURCE_SQL_ID.Clear()
        If Not System.IO.File.Exists(path) Then Return True

        Dim gn As New WeldeVio.clsGeneralXml(path)
        If Not gn.initReadXml() Then
            ERR_MSG = gn.ERR_MSG
            Return False
        End If
        ' The comparison ignores case. Any value other than TRUE disables creation.
        USED = (gn.getValue("USED").ToUpper = "TRUE")
        ENGINE_NAME = gn.getValue("ENGINE_NAME")
        INSERT_SQL_ID = gn.getValue("INSERT_SQL_ID")
        Dim rows() As DataRow = Nothing
        If gn.getDataRowAry(rows, "SOURCE_SQL_ID") AndAlso rows IsNot Nothing Then
            For Each r As DataRow In rows
                ' Blank SOURCE_SQL_ID entries are skipped, so an all-blank list fails
                ' SettingCheck.
                If CStr(r("VALUE")) <> String.Empty Then SOURCE_SQL_ID.Add(CStr(r("VALUE")))
            Next
        End If
        Return True
    End Function

    ''' <summary>使う設定のとき、エンジンと SQL_ID が揃っているか。使わない設定なら True。</summary>
    Public Function SettingCheck() As Boolean
        If Not USED Then Return True
        If ENGINE_NAME = String.Empty OrElse INSERT_SQL_ID = String.Empty OrElse SOURCE_SQL_ID.Count = 0 Then
            ERR_MSG = SETTING_FILE & " に ENGINE_NAME / SOURCE_SQL_ID / INSERT_SQL_ID がありません"
            Return False
        End If
        ' The named engine must be registered in DBECTL, not just present in the file.
        If ShareInfo.DBECTL Is Nothing OrElse ShareInfo.DBECTL.getEngine(ENGINE_NAME) Is Nothing Then
            ERR_MSG = "エンジン " & ENGINE_NAME & " がありません"
            Return False
        End If
        Return True
    End Function

End Class

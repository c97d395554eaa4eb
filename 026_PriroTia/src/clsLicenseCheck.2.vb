' Reads and writes license values and registration dates under HKEY_LOCAL_MACHINE at strKeyReg.
' Chain values go in a subkey per chain code, and BMS and Daisharin values go in strKeyReg itself.
' The getters share getRegValue, which opens keys read-only and tells a missing key (Nothing)
' apart from a missing value (""). The license setters create the key when it is absent.
' setRegistryInfo_ChainRegistDate only opens an existing chain key and returns Nothing when there
' is none.
Imports Microsoft.Win32

' clsLicenseCheck のレジストリアクセス（HKLM の strKeyReg 以下）
' チェーンの値は <strKeyReg>\<チェーンコード>、BMS・オプションの値は <strKeyReg> に置く。
Partial Public Class clsLicenseCheck

    ''' <summary>チェーン登録日（暗号化済）。チェーンのキーが無ければ Nothing、未登録日なら ""。</summary>
    Public Function getRegistryInfo_ChainRegistDate(ByVal strChainCode As String) As String
        Return getRegValue(strKeyReg & "\" & strChainCode, c_INITDATE)
    End Function

    ''' <summary>今日をチェーン登録日として書き、その値を返す。チェーンのキーが無ければ Nothing。</summary>
    Public Function setRegistryInfo_ChainRegistDate(ByVal strChainCode As String) As String
        ' The key is opened writable but never created here, so a chain key must already exist
        ' before its registration date can be stored, for example one made by setChainLicense.
        Using objReg As RegistryKey = Registry.LocalMachine.OpenSubKey(strKeyReg & "\" & strChainCode, True)
            If objReg Is Nothing Then Return Nothing
            Dim strDate As String = EncodeDate()
            objReg.SetValue(c_INITDATE, strDate)
            Return strDate
        End Using
    End Function

    Public Function getRegistryInfo_ChainLicense(ByVal strChainCode As String) As String
        Return getRegValue(strKeyReg & "\" & strChainCode, c_PASSWORD)
    End Function

    Public Function getRegistryInfo_BmsLicense() As String
        Return getRegValue(strKeyReg, c_BMS_LICENSE_KEY)
    End Function

    Public Function getRegistryInfo_DaisharinLicense() As String
        Return getRegValue(strKeyReg, c_DAISHARIN_LICENSE_KEY)
    End Function

    Public Sub setChainLicense(ByVal strChainCode As String, ByVal strLicenseKey As String)
        ' CreateSubKey opens the key when it exists and creates it otherwise. Failures such as
        ' missing rights to HKLM reach the caller as exceptions.
        Using objReg As RegistryKey = Registry.LocalMachine.CreateSubKey(strKeyReg & "\" & strChainCode)
            objReg.SetValue(c_PASSWORD, strLicenseKey)
        End Using
    End Sub

    Public Sub setBmsLicense(ByVal strLicenseKey As String)
        Using objReg As RegistryKey = Registry.LocalMachine.CreateSubKey(strKeyReg)
            objReg.SetValue(c_BMS_LICENSE_KEY, strLicenseKey)
            ' A BMS license also stores today's encoded date beside the key; setDaisharinLicense
            ' stores no date.
            objReg.SetValue(c_BMS_LICENSE_DATE, EncodeDate())
        End Using
    End Sub

    Public Sub setDaisharinLicense(ByVal strLicenseKey As String)
        Using objReg As RegistryKey = Registry.LocalMachine.CreateSubKey(strKeyReg)
            objReg.SetValue(c_DAISHARIN_LICENSE_KEY, strLicenseKey)
        End Using
    End Sub

    ''' <summary>キーが無ければ Nothing、値が無ければ ""。</summary>
    Private Function getRegValue(ByVal strSubKey As String, ByVal strName As String) As String
        Using objReg As RegistryKey = Registry.LocalMachine.OpenSubKey(strSubKey, False)
            If objReg Is Nothing Then Return Nothing
            ' The "" default covers an absent value, and CStr turns whatever type is stored into
            ' text.
            Return CStr(objReg.GetValue(strName, ""))
        End Using
    End Function

End Class

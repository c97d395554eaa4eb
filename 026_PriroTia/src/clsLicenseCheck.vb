' Tracks a 30-day trial per chain and checks the license keys for chains, BMS and Daisharin. For
' the trial, checkChainTrialLimit calls getChainRegistDate. That method reads the chain's stored
' registration string, writes one for today if it is empty, and decodes it. checkTrialDate then
' accepts only a date that is not in the future and whose 30-day limit has not passed. A chain's
' key is derived from its code, while the other two keys are fixed literals. Stored dates are the
' yyyyMMdd digits written in hex and reversed; EncodeDate and DecodeDate convert both ways.
' strKeyReg holds the root key path chosen by the constructor.
Imports Microsoft.Win32

Partial Public Class clsLicenseCheck

#Region "変数及び定数の宣言"
    Private Const c_INITDATE As String = "INITDATE"
    Private Const c_PASSWORD As String = "PASSWORD"
    Private Const c_BMS_LICENSE_KEY As String = "BMS_LICENSE_KEY"
    Private Const c_BMS_LICENSE_DATE As String = "BMS_LICENSE_DATE"
    Private Const c_DAISHARIN_LICENSE_KEY As String = "DAISHARIN_LICENSE_KEY"
#End Region

#Region "デフォルトコンストラクタ"
    ''' <summary>
    ''' The parameterless form sets a fixed default root path, and the other form takes the caller's
    ''' path as is.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        strKeyReg = "SOFTWARE\EVRIFEN\QUATEREN"
    End Sub

    Public Sub New(ByVal strRegRoot As String)
        MyBase.New()
        strKeyReg = strRegRoot
    End Sub

#End Region

#Region "チェーン試用期限チェック"
    ''' <summary>
    ''' LimitDate is filled with the registration date plus 30 days before the check runs. Callers
    ''' get the limit even when the result is False.
    ''' </summary>
    Public Function checkChainTrialLimit(ByVal strChainCode As String, ByRef LimitDate As Date) As Boolean
        Try
            Dim registDate As Date = getChainRegistDate(strChainCode)
            LimitDate = getTrialLimitDate(registDate)
            Return checkTrialDate(registDate)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getChainRegistDate(ByVal strChainCode As String) As Date
        Try
            Dim registDate As String = getRegistryInfo_ChainRegistDate(strChainCode)
            ' Nothing means the chain has no entry, which is an error. An empty string means the
            ' entry has no date yet, so today's encoded date is stored and the trial starts now.
            If IsNothing(registDate) = True Then
                Throw New Exception("該当チェーンのレジストリ登録が正しく行われていません。")
            End If
            If registDate = "" Then
                registDate = setRegistryInfo_ChainRegistDate(strChainCode)
                If IsNothing(registDate) = True Then
                    Throw New Exception("該当チェーンのレジストリ登録が正しく行われていません。")
                End If
            End If
            ' DecodeDate never throws. An undecodable string becomes the default DateTime, whose
            ' limit is long past, so checkTrialDate returns False.
            Return DecodeDate(registDate)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "試用期間のチェック"

    Private Function checkTrialDate(ByVal InputDate As Date) As Boolean
        Try
            ' A stored date later than the current time fails the check.
            If DateTime.Compare(InputDate, Now) > 0 Then
                Return False
            End If
            Dim LimitDate As Date
            LimitDate = getTrialLimitDate(InputDate)
            ' The decoded date has a midnight time, so the trial ends at 00:00 thirty days after
            ' registration.
            If DateTime.Compare(LimitDate, Now) < 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function getTrialLimitDate(ByVal InputDate As Date) As Date
        Try
            ' Both checkChainTrialLimit and checkTrialDate use this fixed 30-day length.
            Return InputDate.AddDays(30)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "ライセンスキーのチェック"
    Public Function ChainLicenseCheck(ByVal strChainCode As String) As Boolean
        Try
            ' The key stored for the chain must equal the key derived from the chain code.
            Return ValidatePassword(strChainCode, getRegistryInfo_ChainLicense(strChainCode))
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ValidatePassword(ByVal strChainCode As String, ByVal strPassword As String) As Boolean
        Try
            If strPassword = String.Empty Then Return False
            If strChainCode = String.Empty Then Return False
            Dim intCntLoop As Integer
            Dim intResult As Integer = 0
            ' Sums the character codes, then computes 3 × sum + 7 in hex. For example, "AB" gives
            ' 65 + 66 = 131, then 3 × 131 + 7 = 400, which is hex 190, padded to "0190".
            For intCntLoop = 1 To Len(strChainCode)
                intResult = intResult + Asc(Mid(strChainCode, intCntLoop, 1))
            Next
            Dim LicenseKey As Long
            LicenseKey = intResult * 3
            LicenseKey = LicenseKey + 7
            ' Right keeps only the last four hex digits, so values above FFFF lose their upper
            ' digits. Shorter results are zero-padded on the left.
            Dim Password As String = Right(Hex(LicenseKey), 4)
            If Password.Length < 4 Then
                Password = Password.PadLeft(4, "0"c)
            End If
            If Password = strPassword Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Unlike the other checks, any exception here, such as Integer overflow on a very long
            ' code, yields False instead of being rethrown.
            Return False
        End Try
    End Function

    Public Function BmsLicenseCheck() As Boolean
        Try
            Return ValidateBmsPassword(getRegistryInfo_BmsLicense())
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ValidateBmsPassword(ByVal strPassword As String) As Boolean
        Try
            ' The key must equal a fixed literal exactly.
            If strPassword = "quateren_ae_bms" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function DaisharinLicenseCheck() As Boolean
        Try
            Return ValidateDaisharinPassword(getRegistryInfo_DaisharinLicense())
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ValidateDaisharinPassword(ByVal strPassword As String) As Boolean
        Try
            ' The key must equal a fixed numeric literal exactly.
            If strPassword = "232309" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "日付エンコード・デコード"
    Private Function DecodeDate(ByVal paraStr As String) As Date
        Try
            Dim strTemp As String
            ' Undoes EncodeDate by reversing the string and reading it as hex. Six digits become
            ' yy/MM/dd and eight become yyyy/MM/dd. Any other length reaches CDate unformatted;
            ' for example, "C3" reverses to "3C", which is 60.
            Dim chaTemp() As Char = CType(paraStr, Char())
            Array.Reverse(chaTemp)
            strTemp = New String(chaTemp)
            Dim lonWork As Long
            lonWork = CLng(Val("&H" & strTemp))
            strTemp = CStr(lonWork)
            If strTemp.Length = 6 Then
                strTemp = Mid(strTemp, 1, 2) & "/" & Mid(strTemp, 3, 2) & "/" & Mid(strTemp, 5)
            ElseIf strTemp.Length = 8 Then
                strTemp = Mid(strTemp, 1, 4) & "/" & Mid(strTemp, 5, 2) & "/" & Mid(strTemp, 7)
            End If
            DecodeDate = CDate(strTemp)
        Catch ex As Exception
            DecodeDate = New DateTime()
        End Try
    End Function

    Private Function EncodeDate() As String
        Dim strTemp As String
        ' The eight date digits are read as one decimal number, written in hex and reversed, and
        ' DecodeDate runs these steps backwards.
        strTemp = Format(Now, "yyyyMMdd")
        Dim lonWork As Long
        lonWork = CLng(strTemp)
        strTemp = Hex(lonWork)
        Dim chaTemp() As Char = CType(strTemp, Char())
        Array.Reverse(chaTemp)
        strTemp = New String(chaTemp)
        EncodeDate = strTemp
    End Function

#End Region

#Region "レジストリアクセス"
    Dim strKeyReg As String
#End Region

End Class

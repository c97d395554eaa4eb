' Checks the trial and license rules of clsLicenseCheck against a registry root under
' HKEY_LOCAL_MACHINE. A new root is made for each test instance and deleted on Dispose.
' RegisterChain creates a chain key as installation would, optionally with a registration date in
' the encoded form the checker reads.
Imports Microsoft.Win32
Imports Xunit

' 連携先の試用期間（30日）とライセンスキーの拒否（テスト用のレジストリルート）
Public Class PriroTiaTests
    Implements IDisposable

    ''' <summary>
    ''' A new GUID per instance keeps the tests apart from each other and from any real keys.
    ''' </summary>
    Private ReadOnly root As String = "SOFTWARE\T1TEST_" & Guid.NewGuid.ToString("N")
    Private ReadOnly lic As New PriroTia.clsLicenseCheck(root)

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Passing False lets Dispose succeed when a test never created the root.
        Registry.LocalMachine.DeleteSubKeyTree(root, False)
    End Sub

    '連携先の登録（インストール時にできるキー）。INITDATE を与えれば登録日も入れる
    Private Sub RegisterChain(ByVal chain As String, Optional ByVal initDate As Date? = Nothing)
        Using k = Registry.LocalMachine.CreateSubKey(root & "\" & chain)
            If initDate.HasValue Then
                ' The date's yyyyMMdd digits are read as a number, written in hexadecimal and
                ' reversed, so a hex form "1A2B" would be stored as "B2A1".
                Dim hex As Char() = Conversion.Hex(CLng(Format(initDate.Value, "yyyyMMdd"))).ToCharArray
                Array.Reverse(hex)
                k.SetValue("INITDATE", New String(hex))
            End If
        End Using
    End Sub

    <Fact>
    Public Sub NewChainStartsA30DayTrial()
        RegisterChain("9999")
        Dim limit As Date
        Assert.True(lic.checkChainTrialLimit("9999", limit))
        ' Without INITDATE, the first check records today as the registration date, so the limit
        ' is today plus 30 days.
        Assert.Equal(Today.AddDays(30), limit.Date)
        '登録日が書かれ、次も同じ期限
        Assert.False(String.IsNullOrEmpty(lic.getRegistryInfo_ChainRegistDate("9999")))
        Dim limit2 As Date
        Assert.True(lic.checkChainTrialLimit("9999", limit2))
        Assert.Equal(limit, limit2)
    End Sub

    <Fact>
    Public Sub TrialEndsAfter30DaysAndFutureDateIsRefused()
        ' A registration 31 days back is past the 30-day trial, and a date 2 days ahead is refused
        ' as well.
        RegisterChain("1111", Today.AddDays(-31))
        Dim limit As Date
        Assert.False(lic.checkChainTrialLimit("1111", limit))
        RegisterChain("2222", Today.AddDays(2))
        Assert.False(lic.checkChainTrialLimit("2222", limit))
    End Sub

    <Fact>
    Public Sub UnregisteredChainIsAnError()
        Dim limit As Date
        ' Without the chain key the check throws rather than returning False.
        Assert.ThrowsAny(Of Exception)(Function() lic.checkChainTrialLimit("3333", limit))
    End Sub

    <Fact>
    Public Sub WrongKeysAreRefused()
        RegisterChain("9999")
        ' A missing chain key, a wrong chain key, wrong or missing product keys and an empty
        ' password are each refused.
        Assert.False(lic.ChainLicenseCheck("9999"))
        lic.setChainLicense("9999", "ZZZZ")
        Assert.False(lic.ChainLicenseCheck("9999"))
        Assert.False(lic.BmsLicenseCheck())
        lic.setBmsLicense("wrong")
        Assert.False(lic.BmsLicenseCheck())
        Assert.False(lic.DaisharinLicenseCheck())
        Assert.False(lic.ValidatePassword("9999", ""))
    End Sub

End Class

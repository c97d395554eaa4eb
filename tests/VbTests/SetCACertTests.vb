' Checks the certificate-registration executable by running a copy of it under mono in a temporary
' folder next to one DER certificate file, then reading the LocalMachine X509 stores. Both tests
' write the same embedded certificate as testca.cer, wait for the process, require exit code 0 and
' check store contents. Each Finally block removes the certificate from every store the test
' looked at and deletes the folder, so the machine stores are left as they were and the tests can
' be rerun. The second test passes "rootcerts" to NewTempDir and checks that the certificate goes
' to the intermediate store and not to Root.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports Xunit

Public Class SetCACertTests

    ''' <summary>テスト用の自己署名証明書 (SetCACert のテスト用 CA)</summary>
    Private Const TestCer As String = "MIICHjCCAYegAwIBAgIUD9HaUydKVsdGAaiKs/UMPiSSEkswDQYJKoZIhvcNAQELBQAwIDEeMBwGA1UEAwwVVDExIFNldENBQ2VydCBUZXN0IENBMCAXDTI2MTIxNDIwMTg1NVoYDzIxMjYxMTIwMjAxODU1WjAgMR4wHAYDVQQDDBVUMTEgU2V0Q0FDZXJ0IFRlc3QgQ0EwgZ8wDQYJKoZIhvcNAQEBBQADgY0AMIGJAoGBAOZbSv5scDk63aJcJ71wDsUZaz/BPolvoim/4MjG0nNUW84fMuh8vppVIB0fwRSCZEY31DHw9cl2bnsz8I3QlU4k+/MF7r6sdBn+DEAvW39h5ys8Tz88Jb2+8eJRcJ7pOWNDGxouL+2PdfAPQRyMcZyYjyTfAd6RwRawm2tbml4RAgMBAAGjUzBRMB0GA1UdDgQWBBS8tCi36a1/CBqAB9iA1gzXTvdzmTAfBgNVHSMEGDAWgBS8tCi36a1/CBqAB9iA1gzXTvdzmTAPBgNVHRMBAf8EBTADAQH/MA0GCSqGSIb3DQEBCwUAA4GBANoPt89WhVgsPUmP3+4fU/916kKn/cpTQXhUKcoAuQVYqG2Md0Fn+++x3flNrdl2B9l064pjqbm0NIvAW/Sl1MecJnpm3Fvs4MJtq3nmjwf1Coh6boDcxAEIEDoPg+rgCvAK2+KJcsFLzBXyUWAi9h+HYGtHZEuR0yhu8uXCM6lT"

    ''' <summary>証明書登録: exe の横の *.cer を LocalMachine の中間証明機関ストアに入れる (終了コード 0)</summary>
    <Fact>
    Public Sub RegistersTheCertificatesBesideTheExe()
        Dim dir As String = ToolTest.NewTempDir("cert")
        ' The executable is copied beside the certificate because the test relies on the tool
        ' picking up .cer files from its own folder.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SetCACert.exe"), Path.Combine(dir, "SetCACert.exe"))
        Dim der As Byte() = Convert.FromBase64String(TestCer)
        File.WriteAllBytes(Path.Combine(dir, "testca.cer"), der)
        ' Built from the same bytes as the file, so Contains and Remove below match the
        ' certificate the tool imported.
        Dim cert As New X509Certificate2(der)
        Dim store As New X509Store(StoreName.CertificateAuthority, StoreLocation.LocalMachine)
        Try
            ' The path is quoted so spaces in the temp path survive, and stdout is redirected so
            ' the tool's output can be shown in assertion messages.
            Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(dir, "SetCACert.exe") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' Reading all output before WaitForExit keeps the child from blocking on a full output
            ' pipe.
            Dim outText As String = p.StandardOutput.ReadToEnd()
            ' A 60000 ms limit turns a hung tool into a test failure.
            Assert.True(p.WaitForExit(60000))
            Assert.True(p.ExitCode = 0, outText)
            store.Open(OpenFlags.ReadWrite)
            Assert.True(store.Certificates.Contains(cert), outText)
        Finally
            ' Runs even when an assertion failed, so the store is opened again here before the
            ' certificate is removed.
            store.Open(OpenFlags.ReadWrite)
            If store.Certificates.Contains(cert) Then store.Remove(cert)
            store.Close()
            ' Recursive delete also removes the copied executable and the .cer file.
            Directory.Delete(dir, True)
        End Try
    End Sub

    ''' <summary>置き場のフォルダ名に root があっても、ファイル名に ROOT のない証明書はルートストアに入れない</summary>
    <Fact>
    Public Sub AFolderNamedRootDoesNotMakeTheCertificateARoot()
        Dim dir As String = ToolTest.NewTempDir("rootcerts")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SetCACert.exe"), Path.Combine(dir, "SetCACert.exe"))
        Dim der As Byte() = Convert.FromBase64String(TestCer)
        File.WriteAllBytes(Path.Combine(dir, "testca.cer"), der)
        Dim cert As New X509Certificate2(der)
        Dim ca As New X509Store(StoreName.CertificateAuthority, StoreLocation.LocalMachine), root As New X509Store(StoreName.Root, StoreLocation.LocalMachine)
        Try
            Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(dir, "SetCACert.exe") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim outText As String = p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(60000))
            Assert.True(p.ExitCode = 0, outText)
            root.Open(OpenFlags.ReadWrite)
            ' The folder name must not send the certificate to Root.
            Assert.False(root.Certificates.Contains(cert), outText)
            ca.Open(OpenFlags.ReadWrite)
            Assert.True(ca.Certificates.Contains(cert), outText)
        Finally
            ' Both stores are cleaned, so a failed assertion on either one leaves neither store
            ' holding the test certificate.
            For Each s As X509Store In {ca, root}
                s.Open(OpenFlags.ReadWrite)
                If s.Certificates.Contains(cert) Then s.Remove(cert)
                s.Close()
            Next
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class

' Installs every .cer file in the folder holding this program's assembly into the local machine
' certificate stores. Files whose name contains "ROOT" in any case go to the trusted root store,
' and all others go to the intermediate CA store. Main returns 0 on success, or 255 after logging
' the first exception, which stops the remaining files.
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports System.Reflection
Module Module1

    Function Main() As Integer
        Dim strCertFile As String
        Dim cert As X509Certificate2
        Dim store As X509Store
        Try
            Main = 0
            Console.WriteLine("証明書登録処理開始")
            For Each strCertFile In Directory.GetFiles(getMyPath, "*.cer")

                '各証明書をロード
                cert = New X509Certificate2(strCertFile)
                '証明書の種類により格納先を変更
                If Path.GetFileName(strCertFile).ToUpper.IndexOf("ROOT") < 0 Then
                    ' IndexOf returns -1 when "ROOT" is absent, so a file like subca.cer lands
                    ' here.
                    store = New X509Store(StoreName.CertificateAuthority, StoreLocation.LocalMachine)
                Else
                    ' The test covers the file name only, so folder names do not
                    ' decide the store.
                    store = New X509Store(StoreName.Root, StoreLocation.LocalMachine)
                End If

                '証明書登録
                Console.WriteLine("**" & strCertFile & "登録処理 START")
                store.Open(OpenFlags.ReadWrite)
                ' Rerunning skips certificates already installed instead of adding them again.
                If store.Certificates.Contains(cert) Then
                    Console.WriteLine("**" & strCertFile & "登録済!!")
                Else
                    store.Add(cert)
                End If
                store.Close()
                Console.WriteLine("**" & strCertFile & "登録処理 OK!!")

                '不要オブジェクトの開放
                store = Nothing
                cert = Nothing

            Next
            Console.WriteLine("証明書登録処理終了")
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Console.WriteLine(ex.StackTrace)
            Main = &HFF
        End Try

    End Function

    Function getMyPath() As String
        getMyPath = Assembly.GetCallingAssembly.Location
        ' Location is the assembly's file path, so its parent is the folder the certificates are
        ' read from.
        getMyPath = Directory.GetParent(getMyPath).FullName
    End Function

End Module

''' <summary>
''' Stores and checks a license password in the local-machine registry, under one subkey per key
''' code. SetLicenseInfo writes the PASSWORD value. GetLicenseInfo reads it back together with an
''' INITDATE value: it seeds INITDATE on first use through EncodeDate, decodes it with DecodeDate
''' and tests the password with ValidatePassword. GetLicenseInfo reports its outcome as an integer
''' code instead of a Boolean: 0 for a matching password, and other values for a missing key, an
''' error or the state of the period after the base date.
''' </summary>
Public Class clsLicense

#Region "定数定義"

    ''' <summary>
    ''' Base registry path under HKEY_LOCAL_MACHINE; each key code gets its own subkey beneath it.
    ''' </summary>
    Private Const strKeyReg As String = "SOFTWARE\FIP\QUATEREN"

#End Region

#Region "Subルーチン"

    '************************************
    '* ライセンス情報登録
    '************************************
    Friend Function SetLicenseInfo(ByVal strKeyCode As String, _
                                    ByVal strPassWd As String) As Boolean
        Try
            Dim objReg As Microsoft.Win32.RegistryKey
            Dim strSubKey As String
            ' An empty code is rejected here, so the subkey path below is always built before use.
            If strKeyCode = String.Empty Then
                Return False
            End If

            If strKeyCode <> String.Empty Then
                strSubKey = strKeyReg & "\" & strKeyCode
            End If

            ' OpenSubKey does not create the key. If the key is absent, objReg is Nothing,
            ' SetValue throws, and the Catch shows the message and returns False.
            objReg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strSubKey, True)
            objReg.SetValue("PASSWORD", strPassWd)
            objReg.Close()
            Return True
        Catch ex As Exception
            MsgBox("ライセンス登録に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                MsgBoxStyle.Exclamation, "quateRen")
            Return False
        End Try
    End Function

#End Region

#Region "Functionルーチン"

    ''************************************
    ''* キー日付取得
    ''************************************
    Public Function GetLicenseInfo(ByVal strKeyCode As String) As Integer
        Try
            Dim objReg As Microsoft.Win32.RegistryKey
            Dim strSubKey As String
            Dim strRegVal As String
            Dim dtStart As Date
            Dim dtKey As Date
            ' Holds sixty days, whatever the name says. It is the fallback offset from now when
            ' INITDATE cannot be decoded.
            Dim spanOneMonth As TimeSpan
            '調整
            spanOneMonth = New TimeSpan(60, 0, 0, 0, 0)

            If strKeyCode <> String.Empty Then
                strSubKey = strKeyReg & "\" & strKeyCode
            End If
            objReg = Microsoft.Win32.Registry.LocalMachine
            ' Returns Nothing when the subkey does not exist, which is reported as code 200.
            objReg = objReg.OpenSubKey(strSubKey, True)
            'レジストリが存在しない
            If IsNothing(objReg) Then
                Return 200
            End If
            ' A missing INITDATE comes back as Nothing. VB's string comparison treats Nothing as
            ' equal to String.Empty, so the ElseIf branch seeds the value with today's encoded
            ' date.
            strRegVal = objReg.GetValue("INITDATE")
            If IsDBNull(strRegVal) Then
                strRegVal = EncodeDate()
                objReg.SetValue("INITDATE", strRegVal)
            ElseIf strRegVal = String.Empty Then
                strRegVal = EncodeDate()
                objReg.SetValue("INITDATE", strRegVal)
            End If
            dtStart = DecodeDate(strRegVal)
            '時間変換に失敗したら起動日時を設定
            If IsNothing(dtStart) Then
                objReg.SetValue("INITDATE", EncodeDate())

                '現在日から約2ヶ月前を開始日とする
                dtStart = Now
                dtStart = dtStart.Subtract(spanOneMonth)
            End If
            ' dtKey keeps the base date. dtStart then becomes the base date plus one month, the
            ' end of the allowed period.
            dtKey = dtStart
            'ベース日に1ヶ月を加算
            dtStart = dtStart.AddMonths(1)

            strRegVal = objReg.GetValue("PASSWORD")

            ' Codes other than 0 are returned only when the stored password does not match the key
            ' code.
            If ValidatePassword(strKeyCode, strRegVal) = False Then
                'ベース日が現在日より後の場合はエラーとする
                'レジストリが改ざんされた場合を想定
                If dtKey > Now Then
                    ' A base date later than now is treated as a tampered registry value.
                    Return 101
                End If
                '現在日がベース日を超えている場合は期限切れ
                If dtStart < Now Then
                    Return 100
                End If
                ' Returns the length of the one-month span in days (28 to 31), which falls in the
                ' 1 to 100 range that the form treats as an unaccepted key.
                Return dtStart.Subtract(dtKey).Days
            End If
            Return 0
        Catch ex As Exception
            MsgBox("ライセンス確認に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                MsgBoxStyle.Exclamation, "quateRen")
            ' 250 marks an unexpected failure; the message box has already been shown above.
            Return 250
        End Try
    End Function

    ''************************************
    ''* パスワード日付設定
    ''************************************
    Private Function DecodeDate(ByVal paraStr As String) As Date
        Try
            Dim strVal As String
            Dim dtVal As Date
            Dim tmp() As Char

            ' The stored text is reversed first, which undoes the reversal made by EncodeDate.
            tmp = CType(paraStr, Char())
            Array.Reverse(tmp)
            strVal = New String(tmp)

            ' Reads the reversed text as hexadecimal and turns it back into decimal digits. Six
            ' digits are then split 2/2/2 and eight digits 4/2/2 before CDate parses them.
            strVal = CLng(Val("&H" & strVal))
            If strVal.Length = 6 Then
                strVal = Mid(strVal, 1, 2) & "/" & Mid(strVal, 3, 2) _
                                            & "/" & Mid(strVal, 5)
            ElseIf strVal.Length = 8 Then
                strVal = Mid(strVal, 1, 4) & "/" & Mid(strVal, 5, 2) _
                                             & "/" & Mid(strVal, 7)

            End If
            dtVal = CDate(strVal)

            Return dtVal
        Catch ex As Exception
            ' Returning Nothing from a Date function yields the default Date value, not a null
            ' reference.
            Return Nothing
        End Try
    End Function

    ''************************************
    ''* パスワード作成
    ''************************************
    Private Function EncodeDate() As String
        Dim Ret As String
        Dim tmp() As Char
        ' Writes today's date as a yyyyMMdd number in hexadecimal and reverses its characters, so
        ' a hex string "1A2B" is stored as "B2A1".
        tmp = CType(Hex(CLng(Format(Now, "yyyyMMdd"))), Char())
        Array.Reverse(tmp)
        Ret = New String(tmp)
        Return Ret
    End Function

    ''************************************
    ''* パスワード検証
    ''************************************
    Friend Function ValidatePassword(ByVal strKeyCode As String, _
                                ByVal paraRegVal As String) As Boolean
        Try
            Dim intTmp As Integer
            Dim intCount As Integer
            Dim intValue As Long
            Dim strValue As String

            If paraRegVal = String.Empty Then
                Return False
            End If

            If strKeyCode = String.Empty Then
                Return False
            End If
            intCount = 0
            ' Adds up the character codes of the key code. The expected password depends only on
            ' this sum, so key codes with equal sums share a password.
            For intTmp = 1 To Len(strKeyCode)
                intCount = intCount + Asc(Mid(strKeyCode, intTmp, 1))
            Next

            ' Worked example: key code "AB" gives 65 + 66 = 131, then 131 × 3 + 7 = 400, and
            ' Hex(400) = "190".
            intValue = intCount * 3 + 7L

            ' Keeps the last four hex digits and left-pads shorter results with zeros, so "190"
            ' becomes "0190". The expected value is always four uppercase hex characters, and the
            ' comparison below is exact.
            strValue = Right(Hex(intValue), 4)
            If strValue.Length < 4 Then
                strValue = strValue.PadLeft(4, "0")
            End If

            If strValue = paraRegVal Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class

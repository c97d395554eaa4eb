' Carries the settings of one transfer in public fields and offers Shift_JIS decoding, hex
' conversion and per-chain code conversion of whole files. The fields hold plain values, and no
' method here reads or writes them. All four CustomEncode methods funnel into LPblnEncode and
' differ only in the direction labels they pass. CustomEncodeS converts DEFAULT to CUSTOM, and the
' other three convert CUSTOM to DEFAULT. LPblnEncode locates the conversion table from the ITZ09E
' XML folder and chain ID, then hands the file work to ClsHTTP.
Option Strict Off
Option Explicit On

''' <summary>
''' 通信制御の共有情報と共通関数。ClsITB011 が作り、各プロトコルの
''' 処理クラス(ClsITB021/031/041/051/061)に渡す。呼出し側は strFileID / strProcMode / strReRunMode を
''' 設定し、処理後に strFilePath / strProtocol / lngCMHNO を読む。
''' </summary>
Public Class ClsITB099
    Private Const c_XmlEncod As String = "ITCTENCD.xml"     'XML文字コード変換情報

    Public strAppPath As String         '通信プログラムのフォルダ(Z_TCP.EXE / J_MODULE.EXE / RWCLreq.exe)
    Public strAppVer As String          '通信プログラムのバージョン
    Public strFileID As String          'ファイルID
    Public strProcMode As String        '処理モード SND:送信 RCV:受信
    Public strReRunMode As String       'R:再送受信
    Public strFilePath As String        '送受信ファイルのパス
    Public strProtocol As String        'プロトコル HTTPS / JCA / ZTCP / ROS3 / JX_NEO / FILE
    Public lngCMHNO As Long             '通信管理番号(ITCCMH)

    ''' <summary>バイト列を文字列に(Shift_JIS)</summary>
    Public Function BArrayToStr(ByVal bytData() As Byte) As String
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetString(bytData)
    End Function

    ''' <summary>バイト列を文字列に(Shift_JIS)、最初の NUL まで</summary>
    Public Function BArrayToNStr(ByVal bytData() As Byte) As String
        ' IndexOf finds the first zero byte, and with none the whole array is decoded, so bytes 41
        ' 42 00 43 give "AB" and 41 42 also give "AB".
        Dim intLen As Integer = Array.IndexOf(bytData, CByte(0))
        If intLen < 0 Then intLen = bytData.Length
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetString(bytData, 0, intLen)
    End Function

    ''' <summary>先頭 intLen バイトを 16 進 2 桁ずつの文字列に</summary>
    Public Function BArrayToHex(ByVal bytData() As Byte, ByVal intLen As Integer) As String
        Dim sb As New System.Text.StringBuilder
        ' Math.Min keeps the loop inside the array, so an intLen of 0 or less yields an empty
        ' string, and {0x0A, 0xFF} with intLen 5 gives "0AFF".
        For i As Integer = 0 To Math.Min(intLen, bytData.Length) - 1
            sb.Append(bytData(i).ToString("X2"))
        Next
        Return sb.ToString
    End Function

    ''' <summary>16 進 2 桁の文字列を 1 バイトに(空や NUL は 0)</summary>
    Public Function change_to_hex(ByVal strHex As String) As Byte
        ' Appending String.Empty turns Nothing into an empty string before NUL characters are
        ' removed and spaces trimmed, so " 1F" gives 31, while text that is not hex makes
        ' Convert.ToByte throw.
        strHex = Replace(strHex & String.Empty, ControlChars.NullChar, "").Trim
        If strHex = String.Empty Then Return 0
        Return Convert.ToByte(strHex, 16)
    End Function

    '*** 文字コード変換(NSK 版): チェーンの ITCTENCD.xml の対応表でバイト単位に変換する ***
    ''' <summary>送信ファイル: 標準コード → 相手先コード</summary>
    Public Function CustomEncodeS(ByVal ITZ09E As ITZP.ClsITZ09E, ByVal strInFile As String, ByVal strOutFile As String) As Boolean
        Return LPblnEncode(ITZ09E, strInFile, "DEFAULT", strOutFile, "CUSTOM")
    End Function

    ''' <summary>受信ファイル(価格配信): 相手先コード → 標準コード</summary>
    Public Function CustomEncodeK(ByVal ITZ09E As ITZP.ClsITZ09E, ByVal strInFile As String, ByVal strOutFile As String) As Boolean
        Return LPblnEncode(ITZ09E, strInFile, "CUSTOM", strOutFile, "DEFAULT")
    End Function

    ''' <summary>受信ファイル(在庫配信): 相手先コード → 標準コード</summary>
    Public Function CustomEncodeJ(ByVal ITZ09E As ITZP.ClsITZ09E, ByVal strInFile As String, ByVal strOutFile As String) As Boolean
        Return LPblnEncode(ITZ09E, strInFile, "CUSTOM", strOutFile, "DEFAULT")
    End Function

    ''' <summary>受信ファイル(新商配信): 相手先コード → 標準コード</summary>
    Public Function CustomEncodeS_IN(ByVal ITZ09E As ITZP.ClsITZ09E, ByVal strInFile As String, ByVal strOutFile As String) As Boolean
        Return LPblnEncode(ITZ09E, strInFile, "CUSTOM", strOutFile, "DEFAULT")
    End Function

    Private Function LPblnEncode(ByVal ITZ09E As ITZP.ClsITZ09E, ByVal strInFile As String, ByVal strInCode As String, _
                                 ByVal strOutFile As String, ByVal strOutCode As String) As Boolean
        ' The table path is XML folder, then chain ID, then ITCTENCD.xml, so each chain reads its
        ' own table; the Boolean comes straight from ClsHTTP.CustomEncode, and the Using block
        ' disposes the object even when the call throws.
        Dim strTable As String = System.IO.Path.Combine(System.IO.Path.Combine(ITZ09E.p_strXMLPath, ITZ09E.p_strChainID), c_XmlEncod)
        Using objHTTP As New HTTPLIB.ClsHTTP
            Return objHTTP.CustomEncode(strTable, strInFile, strInCode, strOutFile, strOutCode)
        End Using
    End Function
End Class

Imports Microsoft.VisualBasic

''' <summary>
'''通信処理の処理結果コード定数定義クラス
'''</summary>
'''<remarks></remarks>
Public Class clsCommunicationResultCode

#Region " 通信処理結果コード定数定義"
    ''' <summary>
    ''' Leading digit for codes that apply to no single protocol. Codes are built by string
    ''' concatenation, and callers turn them into numbers with CInt, so every piece must stay digits
    ''' only; for example "9" &amp; "9909" = "99909".
    ''' </summary>
    Private Const ALL_PROTCOL = "9"
    ''' <summary>ProtocolNoの未設定をセット 戻り値は99909</summary>
    ''' <remarks></remarks>
    Public Const NOT_SETTING As String = ALL_PROTCOL & NO_SETTING

    ''' <summary>EXCEPTION_ERR 例外発生時 戻り値は9999</summary>
    ''' <remarks></remarks>
    Public Const EXCEPTION_ERR = ALL_PROTCOL & "999"

    ''' <summary>
    ''' Shared "not selected" tail. With a protocol digit in front it gives 19909, 29909 or 99909.
    ''' </summary>
    Private Const NO_SETTING As String = "9909"
    ''' <summary>共通 データ０件時 戻り値000</summary>
    ''' <remarks></remarks>
    Public Const NO_DATA As String = "0" & "00"

#Region " ファイルの場合  戻り値 7●●●●  "
    ''' <summary>
    ''' File codes are 7, then 2 for receive or 4 for send, then 1 and "00" for success or the "000"
    ''' no-data tail, for example 7 &amp; 2 &amp; 1 &amp; 00 = 72100.
    ''' </summary>
    Private Const FILE_PROTOCOL = "7"
    ''' <summary>受信ファイル０件時 戻り値72000</summary>
    ''' <remarks></remarks>
    Public Const FILE_NO_DATA As String = FILE_PROTOCOL & "2" & NO_DATA

    ''' <summary>受信処理ファイルの場合 戻り値72100</summary>
    ''' <remarks></remarks>
    Public Const FILE_OK_COMM As String = FILE_PROTOCOL & "2" & "1" & "00"

    ''' <summary>送信処理ファイルの場合 戻り値 74100</summary>
    ''' <remarks></remarks>
    Public Const FILE_SEND_OK_COMM As String = FILE_PROTOCOL & "4" & "1" & "00"
#End Region

#Region " ACMSの場合 戻り値1●●●●  "
    ''' <summary>
    ''' PRIVANO codes follow the same layout with leading digit 1, and 99 &amp; 01 or 99 &amp; 02 for
    ''' setup failures, for example 19901.
    ''' </summary>
    Private Const PRIVANO_PROTOCOL = "1"
    ''' <summary>ACMSプロトコルが通信設定で選択されていない場合 戻り値19909</summary>
    ''' <remarks></remarks>
    Public Const PRIVANO_NO_SETTING As String = PRIVANO_PROTOCOL & NO_SETTING

    ''' <summary>ACMSデータ0件時 戻り値12000</summary>
    ''' <remarks></remarks>
    Public Const PRIVANO_NO_DATA As String = PRIVANO_PROTOCOL & "2" & NO_DATA

    ''' <summary>ACMS処理に成功した場合 戻り値12100</summary>
    ''' <remarks></remarks>
    Public Const PRIVANO_OK_COMM As String = PRIVANO_PROTOCOL & "2" & "1" & "00"


    ''' <summary>ACMSがインストールされていない場合 戻り値19901</summary>
    ''' <remarks></remarks>
    Public Const PRIVANO_NOT_INSTALL As String = PRIVANO_PROTOCOL & "99" & "01"

    ''' <summary>ACMSのユーザ情報が設定されていない場合 戻り値19902</summary>
    ''' <remarks></remarks>
    Public Const PRIVANO_USER_NO_SETTING As String = PRIVANO_PROTOCOL & "99" & "02"
#End Region

#Region " ジャストの場合 戻り値2●●●●  "
    ''' <summary>
    ''' The same layout again with leading digit 2, for example 2 &amp; 4 &amp; 000 = 24000 for no
    ''' data to send.
    ''' </summary>
    Private Const JXC_PROTOCOL = "2"
    ''' <summary>ジャストプロトコル未選択時 戻り値29909</summary>
    ''' <remarks></remarks>
    Public Const JXC_NO_SETTING = JXC_PROTOCOL & NO_SETTING

    ''' <summary>ジャストデータ0件(受信)時 戻り値22000</summary>
    ''' <remarks></remarks>
    Public Const JXC_RecvNO_DATA As String = JXC_PROTOCOL & "2" & NO_DATA

    ''' <summary>ジャストデータ受信成功時 戻り値22100</summary>
    ''' <remarks></remarks>
    Public Const JXC_RecvOK_COMM As String = JXC_PROTOCOL & "2" & "1" & "00"

    ''' <summary>ジャスト(DB)データ0件(送信)時 戻り値24000</summary>
    ''' <remarks></remarks>
    Public Const JXC_SendNO_DATA As String = JXC_PROTOCOL & "4" & NO_DATA

    ''' <summary>ジャストデータ送信成功時 戻り値24100</summary>
    ''' <remarks></remarks>
    Public Const JXC_SendOK_COMM As String = JXC_PROTOCOL & "4" & "1" & "00"

    ''' <summary>ジャストがインストールされていない場合 戻り値29901</summary>
    ''' <remarks></remarks>
    Public Const JXC_NOT_INSTALL = JXC_PROTOCOL & "99" & "01"

    ''' <summary>ジャストのユーザ情報が設定されていない場合 戻り値29902</summary>
    ''' <remarks></remarks>
    Public Const JXC_USER_NO_SETTING = JXC_PROTOCOL & "99" & "02"
#End Region

#End Region


End Class

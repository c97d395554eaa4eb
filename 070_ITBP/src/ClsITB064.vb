Option Strict On
Option Explicit On

''' <summary>
''' 通信における各種結果コードの定義を行います。
''' </summary>
''' <remarks></remarks>
Public Class ClsITB064
    ''' <summary>
    ''' A code is a protocol prefix (7 file, 1 PRIVANO, 2 J-Xchange), then 2 for receive or 4 for send,
    ''' then 100 for success or NO_DATA "000". Examples: JXC_SendOK_COMM is "2"&amp;"4100" =
    ''' "24100", and PRIVANO_NO_DATA is "1"&amp;"2"&amp;"000" = "12000". Setup errors use 9909, 9901
    ''' and 9902 after the prefix. FILE_SEND_OK_COMM spells "7" directly, so it does not follow a
    ''' change to FILE_PROTOCOL.
    ''' </summary>
    Private Const ALL_PROTCOL = "9"

    ''' <summary>
    ''' 通信設定なしを表す文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const NOT_SETTING As String = "99909"

    ''' <summary>
    ''' 例外エラーメッセージを表す文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const EXCEPTION_ERR As String = "9999"

    ''' <summary>
    ''' NOT_SETTING "99909" is prefix "9" followed by this "9909". PRIVANO_NO_SETTING and
    ''' JXC_NO_SETTING repeat the literal rather than using this constant.
    ''' </summary>
    Private Const NO_SETTING As String = "9909"

    ''' <summary>
    ''' データなしを表す文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const NO_DATA As String = "000"

    ''' <summary>
    ''' ファイル転送で利用するコード群の共通頭文字列です。
    ''' </summary>
    ''' <remarks></remarks>
    Private Const FILE_PROTOCOL = "7"

    ''' <summary>
    ''' ファイルにてデータが受信できなかったことを表す文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FILE_NO_DATA = FILE_PROTOCOL & "2" & NO_DATA

    ''' <summary>
    ''' ファイル通信にて正常にファイルを受信した場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FILE_OK_COMM = FILE_PROTOCOL & "2100"

    ''' <summary>
    ''' ファイル通信にて正常にファイルを送信した場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FILE_SEND_OK_COMM = "7" & "4100"

    ''' <summary>
    ''' ACMS通信で利用するコード群の共通頭文字列です。
    ''' </summary>
    ''' <remarks></remarks>
    Private Const PRIVANO_PROTOCOL = "1"

    ''' <summary>
    ''' ACMS通信を定めていない場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PRIVANO_NO_SETTING = PRIVANO_PROTOCOL & "9909"

    ''' <summary>
    ''' ACMSにてデータが受信できなかった場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PRIVANO_NO_DATA = PRIVANO_PROTOCOL & "2" & NO_DATA

    ''' <summary>
    ''' ACMS通信によって正常にデータを送受信できた場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PRIVANO_OK_COMM As String = PRIVANO_PROTOCOL & "2100"

    ''' <summary>
    ''' ACMS通信環境が正しく構築されていない場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PRIVANO_NOT_INSTALL As String = PRIVANO_PROTOCOL & "9901"

    ''' <summary>
    ''' ACMSユーザ情報が正しく設定されていない場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PRIVANO_USER_NO_SETTING As String = PRIVANO_PROTOCOL & "9902"

    ''' <summary>
    ''' J-Xchange通信で利用するコード群の共通頭文字列です。
    ''' </summary>
    ''' <remarks></remarks>
    Private Const JXC_PROTOCOL As String = "2"

    ''' <summary>
    ''' J-Xchange通信を定めていない場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const JXC_NO_SETTING = JXC_PROTOCOL & "9909"

    ''' <summary>
    ''' J-Xchange通信にてデータが受信できなかった場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const JXC_RecvNO_DATA As String = JXC_PROTOCOL & "2" & NO_DATA

    ''' <summary>
    ''' J-Xchange通信によって正常にデータを受信できた場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const JXC_RecvOK_COMM = JXC_PROTOCOL & "2100"

    ''' <summary>
    ''' J-Xchange通信にてデータが送信できなかった場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const JXC_SendNO_DATA As String = JXC_PROTOCOL & "4" & NO_DATA

    ''' <summary>
    ''' J-Xchange通信によって正常にデータを送信できた場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const JXC_SendOK_COMM = JXC_PROTOCOL & "4100"

    ''' <summary>
    ''' J-Xchange通信環境が正しく構築されていない場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const JXC_NOT_INSTALL As String = JXC_PROTOCOL & "9901"

    ''' <summary>
    ''' J-Xchange用ユーザに必要な情報が正しく設定されていない場合の文字列定数です。
    ''' </summary>
    ''' <remarks></remarks>
    Public Const JXC_USER_NO_SETTING As String = JXC_PROTOCOL & "9902"


End Class

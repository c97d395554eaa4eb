Option Strict On
Option Explicit On

Imports System.IO

''' <summary>
''' Carries the request (P_ fields) into a communication class and the overall outcome (R_
''' fields) back to the caller, with one COMM_RESULT per file. The communication classes fill
''' each result's ERR_FLG from a success flag, so False marks a failed file.
''' </summary>
Public Class clsCommunicationInfo

#Region "メンバー変数"
    Public COMM_RESULT_CODE_LIST As clsCommunicationResultCode

#End Region

#Region "クラス変数"
#Region "★ プロトコル"
    'JXACMS
    Public Const PROTOCOL_JX_PRIVANO As String = "JX_PRIVANO"
    'JXARGO
    Public Const PROTOCOL_JX_ARGO As String = "JX_ARGO"
    'JXNEO
    Public Const PROTOCOL_JX_NEO As String = "JX_NEO"
    'HTTPS
    Public Const PROTOCOL_HTTPS As String = "HTTPS"
    '全銀TCP
    Public Const PROTOCOL_ZENT As String = "ZENT"
    'JCA
    Public Const PROTOCOL_JCA As String = "JCA"
    'FILE
    Public Const PROTOCOL_FILE As String = "FILE"
    'TRANS
    Public Const PROTOCOL_TRANS As String = "TRANS"

#End Region

#Region "★ 共通プロパティ"
    'プロトコル
    Public P_PROTOCOL As String
    '受信送信IDターン	R/S
    Public P_RCV_SND As String
    'ユーザーコード16＋4
    Public P_USER_CODE As String
    'ユーザー名
    Public P_USER_NAME As String
    '組織コード13
    Public P_CHAIN_CODE As String
    '組織名
    Public P_CHAIN_NAME As String
    'XMLディレクトリパス
    Public P_XML_DIR As String
    'UP対象ファイルパス
    Public P_DATA_FILE As String
    'DL対象データID
    Public P_DATA_KIND As String

    '処理開始日時
    Public R_PROC_START_DATE As Date '共通
    '処理終了日時
    Public R_PROC_END_DATE As Date '共通
    '処理終了メッセージ
    Public R_PROC_ERR_MSG As String '共通
    'エラーフラグ
    Public R_PROC_ERR_FLG As Boolean '共通
    '処理ファイル件数
    Public R_FILE_COUNT As Decimal
    '処理終了コード
    Public R_PROC_END_CODE As String '共通

#End Region

#Region "★ 通信関数"
    ''' <summary>
    ''' Starts with one empty slot. addResult keeps the array one element longer than
    ''' R_FILE_COUNT, so only entries 0 to R_FILE_COUNT - 1 hold results.
    ''' </summary>
    Public RESULT(0) As COMM_RESULT '結果情報
#End Region

#End Region

#Region "内部クラス"

    '結果情報
    Public Structure COMM_RESULT
        '処理終了コード
        Public END_CODE As String '共通
        'データ種別		
        Public FILE_DATA_KIND As String
        'ファイルサイズ	（バイト）
        Public FILE_SIZE As Decimal
        'ファイルパス
        Public FILE_PATH As String
        '取引NO数
        Public TRADE_NO_COUNT As Decimal '結果情報取引NO数
        'データレコード数
        Public RECORD_COUNT As Decimal '結果情報データレコード数
        '終了時間
        Public END_DATE As Date '共通
        'エラーの有無	0:エラー無 1:一部エラー 値は結果の方にセット
        Public ERR_FLG As Boolean '結果情報エラーフラグ
        'エラー取引NO数
        Public ERR_TRADE_NO_COUNT As Decimal '結果情報エラー取引NO数
        'エラーデータレコード数
        Public ERR_RECORD_COUNT As Decimal '結果情報エラーデータレコード数
        'エラーメッセージ
        Public ERR_MESSAGE As String '結果情報エラー文言
        '商品マスター登録件数
        Public INPUT_P_COUNT As Decimal '商品マスター登録件数
        'コードマスター登録件数
        Public INPUT_C_COUNT As Decimal 'コードマスター登録件数
        '商品マスター更新件数
        Public UPDATE_P_COUNT As Decimal '商品マスター更新件数
        'コードマスター更新件数
        Public UPDATE_C_COUNT As Decimal 'コードマスター更新件数
        '商品マスターエラー件数
        Public ERROR_P_COUNT As Decimal '商品マスターエラー件数
        'コードマスターエラー件数
        Public ERROR_C_COUNT As Decimal 'コードマスターエラー件数
        'レベル
        '1:本部
        '2:グループ
        '3:テナント
        Public LEVEL As Decimal
        '関連ユーザー情報の抽出有無
        '関連ユーザー情報を抽出対象とする場合True,しない場合False
        Public RELATION_USER_FLG As Boolean '共通
    End Structure

#End Region

#Region "★ コンパイル不具合対応"
    ''' <summary>
    ''' Returns the folder of the assembly whose code calls this method, not the folder of the
    ''' running executable. The relative ..\wk and ..\ACMSliteNeo paths are resolved from it.
    ''' </summary>
    Public Function getMyPath() As String
        Dim myAsm As System.Reflection.Assembly
        Dim myAsmFullPath As String

        myAsm = System.Reflection.Assembly.GetCallingAssembly()
        myAsmFullPath = myAsm.Location
        getMyPath = Directory.GetParent(myAsmFullPath).FullName
    End Function
#End Region

    ''' <summary>
    ''' Appends one file result. With R_FILE_COUNT at 2, the count becomes 3, the array is
    ''' resized to upper bound 3, and the result lands at index 2.
    ''' </summary>
    Public Sub addResult(ByVal paraCommResult As COMM_RESULT)
        Me.R_FILE_COUNT += 1
        ReDim Preserve Me.RESULT(Convert.ToInt32(Me.R_FILE_COUNT))
        Me.RESULT(Convert.ToInt32(Me.R_FILE_COUNT - 1)) = paraCommResult
    End Sub

    Public Sub New()
        Me.COMM_RESULT_CODE_LIST = New clsCommunicationResultCode

    End Sub
End Class

Option Strict On
Option Explicit On

''' <summary>
''' 業務系アプリケーションからのインターフェースである、送受信クラスの親クラスです。
''' </summary>
''' <remarks></remarks>
Public Class ClsITB063

    ''' <summary>
    ''' These are the values for P_PROTOCOL.
    ''' </summary>
    Public Const PROTOCOL_JX_PRIVANO As String = "JX_PRIVANO"

    Public Const PROTOCOL_JX_ARGO As String = "JX_ARGO"

    ''' <summary>
    ''' その他、FREXCHANGE(FLX)、
    ''' MF-EXCHANGE(MFX)、JAPAN-EXCHANGE(JPX)等（J-Xchaneg(NEO)）
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PROTOCOL_JX_NEO As String = "JX_NEO"

    ''' <summary>
    ''' インターネット通信
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PROTOCOL_HTTPS As String = "HTTPS"

    ''' <summary>
    ''' インターネット通信
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PROTOCOL_ZENT As String = "ZENT"

    ''' <summary>
    ''' インターネット通信
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PROTOCOL_JCA As String = "JCA"

    ''' <summary>
    '''  FTP通信
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PROTOCOL_FILE As String = "FILE"

    ''' <summary>
    ''' ローカルデータ連携が行われるプロトコルファイルの接頭文字列
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PROTOCOL_TRANS As String = "TRANS"

    ''' <summary>
    ''' 通信コード表クラスのインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Public COMM_RESULT_CODE_LIST As ClsITB064

    ''' <summary>
    ''' 通信プロトコルを設定します
    ''' </summary>
    ''' <remarks></remarks>
    Public P_PROTOCOL As String

    ''' <summary>
    ''' 送受信区分を設定します[R]受信、[S]送信
    ''' </summary>
    ''' <remarks>受信の場合は省略可</remarks>
    Public P_RCV_SND As String

    ''' <summary>
    ''' ユーザコードを設定します
    ''' </summary>
    ''' <remarks></remarks>

    Public P_USER_CODE As String

    ''' <summary>
    ''' ユーザ名を設定します
    ''' </summary>
    ''' <remarks></remarks>
    Public P_USER_NAME As String

    ''' <summary>
    ''' チェーンコードを設定します
    ''' </summary>
    ''' <remarks></remarks>
    Public P_CHAIN_CODE As String

    ''' <summary>
    ''' チェーン名を設定します
    ''' </summary>
    ''' <remarks></remarks>
    Public P_CHAIN_NAME As String

    ''' <summary>
    ''' XMLの保存ディレクトリを設定します
    ''' </summary>
    ''' <remarks></remarks>
    Public P_XML_DIR As String

    ''' <summary>
    ''' データ保存ディレクトリを設定します
    ''' </summary>
    ''' <remarks></remarks>
    Public P_DATA_FILE As String

    ''' <summary>
    ''' データ種別を設定します
    ''' </summary>
    ''' <remarks></remarks>
    Public P_DATA_KIND As String

    ''' <summary>
    ''' 処理開始時間を返します
    ''' </summary>
    ''' <remarks></remarks>
    Public R_PROC_START_DATE As Date

    ''' <summary>
    ''' 処理終了時間を返します
    ''' </summary>
    ''' <remarks></remarks>
    Public R_PROC_END_DATE As Date

    ''' <summary>
    ''' 処理時のエラーメッセージを返します
    ''' </summary>
    ''' <remarks></remarks>
    Public R_PROC_ERR_MSG As String

    ''' <summary>
    ''' 処理時のエラーフラグを返します(TRUEエラー無、FALSEエラー有)
    ''' </summary>
    ''' <remarks></remarks>
    Public R_PROC_ERR_FLG As Boolean

    ''' <summary>
    ''' ファイル数を返します
    ''' </summary>
    ''' <remarks></remarks>
    Public R_FILE_COUNT As Decimal

    ''' <summary>
    ''' 終了コード
    ''' </summary>
    ''' <remarks></remarks>
    Public R_PROC_END_CODE As String

    ''' <summary>
    ''' データファイルの情報を構造体配列に設定します
    ''' </summary>
    ''' <remarks></remarks>
    Public RESULT() As COMM_RESULT

    ''' <summary>
    ''' データの結果を構造体で保持するためのメンバー宣言
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure COMM_RESULT
        '' 終了コードを表す文字列
        Public END_CODE As String
        '' データの種別
        Public FILE_DATA_KIND As String
        '' ~~Byte
        Public FILE_SIZE As Decimal
        '' データファイルのパス
        Public FILE_PATH As String
        '' 取引NO数
        Public TRADE_NO_COUNT As Decimal
        '' レコード数
        Public RECORD_COUNT As Decimal
        '' 処理終了日時
        Public END_DATE As Date
        '' エラーフラグ
        Public ERR_FLG As Boolean
        '' エラー取引NO数
        Public ERR_TRADE_NO_COUNT As Decimal
        '' エラーレコード数
        Public ERR_RECORD_COUNT As Decimal
        '' エラーメッセージ
        Public ERR_MESSAGE As String

        Public INPUT_P_COUNT As Decimal             '' 取込ヘッダー件数
        Public INPUT_C_COUNT As Decimal             '' 取込明細件数

        Public UPDATE_P_COUNT As Decimal            '' 登録ヘッダー件数
        Public UPDATE_C_COUNT As Decimal            '' 登録明細件数

        Public ERROR_P_COUNT As Decimal             '' エラーヘッダー件数
        Public ERROR_C_COUNT As Decimal             '' エラー明細件数

        Public LEVEL As Decimal                     '' 印字時の改行フラグ

        Public RELATION_USER_FLG As Boolean         '' 他ユーザ情報フラグ(マルチユーザー用 True時は通信クラス内で通信実施)
    End Structure

    ''' <summary>
    ''' R_PROC_ERR_FLG starts False, which by its definition means an error, until a send or receive
    ''' sets it.
    ''' </summary>
    Public Sub New()
        ' RESULT starts with one empty slot while R_FILE_COUNT is 0. The array always has one more
        ' element than R_FILE_COUNT, so loop to R_FILE_COUNT - 1 rather than to RESULT's upper
        ' bound.
        ReDim RESULT(0)
        ' 通信クラスコードの初期化
        COMM_RESULT_CODE_LIST = New ClsITB064

    End Sub

    ''' <summary>
    ''' 通信の結果を格納します
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub addResult(ByVal paraCommResult As COMM_RESULT)

        ' On the first add the count becomes 1, RESULT is resized to indexes 0 and 1, and the
        ' result goes into RESULT(0). The last slot always holds default values.
        R_FILE_COUNT += 1

        '' データ数分行数確保
        ReDim Preserve RESULT(CInt(R_FILE_COUNT))

        '' データセット
        RESULT(CInt(R_FILE_COUNT - 1)) = paraCommResult

    End Sub


    ''' <summary>
    ''' ファイルが保存されているパスを返します
    ''' </summary>
    ''' <returns>通信制御クラスが置かれているパス</returns>
    ''' <remarks></remarks>
    Public Function getMyPath() As String

        ' GetCallingAssembly gives the assembly of the method calling getMyPath, so the folder
        ' returned depends on the caller.
        Return IO.Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly.Location).FullName

    End Function
End Class

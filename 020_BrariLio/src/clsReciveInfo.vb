''' <summary>
''' Input, timing and per-file results of one receive job.
''' </summary>
Public Class clsReciveInfo
#Region "変数の定義"
    '入力データ
    Public COMM_END_CODE As String      '通信終了コード 00000:正常 それ以外:異常
    Public P_USER_CODE As String        '担当者コード
    Public P_CHAIN_CODE As String       '要求元チェーン

    '処理情報
    Public PROC_START_DATE As DateTime  '開始日時
    Public PROC_END_DATE As DateTime    '終了日時
    Public IN_INPUT_PROC_COUNT As Decimal   'INPUT_PROCテーブルに格納された件数

    '処理結果
    Public INPUT_PROC() As PROC_RESULT

    ''' <summary>
    ''' Per-file result pairing the processed file's path with its error message.
    ''' </summary>
    Public Structure PROC_RESULT
        Public PROC_FILE_PATH As String     '処理対象ファイルパス名
        Public PROC_ERR_MSG As String       '処理エラー

    End Structure
#End Region

End Class

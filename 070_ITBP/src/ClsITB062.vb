' Wraps the CylaNor NEO library to load a user's NEO settings and to run receive and send
' sessions, reporting the outcome into the ClsITB063 instance passed to the constructor. The
' constructor stores that object and fills NeoSetInfo with the install and work folders, creating
' the work folder if needed. initNeo reads the user's settings through NeoSet; NeoReceive and
' NeoSend use neither NeoSet nor NeoSetInfo. Instead, each builds a fresh NeoCtlInfo with the same
' folders and system name and calls NeoRun. Each then copies the result code, end date and success
' flag into ComInfo and appends COMM_RESULT entries through addResult.
Option Strict On
Option Explicit On

''' <summary>
''' J-Xchange/NEO通信をサポートするクラスです。
''' </summary>
''' <remarks></remarks>
Public Class ClsITB062

#Region " メンバ宣言 "
    ''' <summary>
    ''' NEOの設定を行う場合に用いるNEO設定情報クラスのインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Private NeoSetInfo As CylaNor.clsNeoSetInfo

    ''' <summary>
    ''' NEOの設定クラスのインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Private NeoSet As CylaNor.clsNeoSetInterface

    ''' <summary>
    ''' NEO制御情報クラスのインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Private NeoCtlInfo As CylaNor.clsNeoCtlInfo

    ''' <summary>
    ''' NEO制御クラスのインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Private NeoCtlProc As CylaNor.clsNeoCtlInterface

    '' 2025/4/22 ComInfoを追加
    Private ComInfo As ITBP.ClsITB063
#End Region

    ''' <summary>
    ''' NEO制御情報クラスを返します
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property NEO_CTL_INFO() As CylaNor.clsNeoCtlInfo
        Get
            ' Nothing until NeoReceive or NeoSend has run; each of those calls replaces it, so it
            ' reflects only the latest session.
            Return NeoCtlInfo
        End Get
    End Property

    ''' <summary>
    ''' J-Xchange/NEO通信サポートクラスのインスタンスを返します
    ''' </summary>
    ''' <param name="paraCommInfo">業務系アプリケーションから引き渡される通信情報クラスのインスタンス</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraCommInfo As ClsITB063)
        '' 通信情報クラスのインスタンスをセット
        ComInfo = paraCommInfo
        '' ディレクトリパスの設定
        setNeoSetInfo()

    End Sub

    ''' <summary>
    ''' NEO設定情報クラスをインスタンス化し、基本項目を設定します
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setNeoSetInfo()
        ' Paths are relative to getMyPath's folder, and Uri.LocalPath resolves the "..". For
        ' example, C:\app\bin gives C:\app\ACMSliteNeo.
        Try

            '' NEO設定情報クラスのインスタンス化
            NeoSetInfo = New CylaNor.clsNeoSetInfo

            '' NEOインストールフォルダ情報の設定
            NeoSetInfo.InstallFolder = New Uri(IO.Path.Combine(ComInfo.getMyPath, "..\ACMSliteNeo")).LocalPath

            '' システムコード
            NeoSetInfo.SystemName = "ITRN"

            '' Neoバージョン
            NeoSetInfo.NeoVersion = "1.0.0.0"

            '' データ保存先の設定
            NeoSetInfo.DataFileFolder = New Uri(IO.Path.Combine(ComInfo.getMyPath, "..\wk\data\NeoWork")).LocalPath

            ' Directory.CreateDirectory also creates any missing parent folders, so the whole
            ' wk\data\NeoWork chain appears on first use.
            If IO.Directory.Exists(NeoSetInfo.DataFileFolder) = False Then
                IO.Directory.CreateDirectory(NeoSetInfo.DataFileFolder)
            End If

        Catch ex As Exception

            ' Any failure in resolving the paths or creating the folder leaves the constructor, so
            ' no instance is returned.
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' NEO設定に関してマニフェストファイル情報で初期化します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Function initNeo() As Integer

        ' The user key is chain code, underscore, then user code; for example, chain "C01" and
        ' user "U9" give "C01_U9". The same key is set on NeoSetInfo and passed to
        ' getNeoSettingInfo.
        Try

            '' ユーザーコード(チェーンコード_スタッフコード) 2007.10.18 
            NeoSetInfo.User = ComInfo.P_CHAIN_CODE & "_" & ComInfo.P_USER_CODE

            '' NEO設定クラスのインスタンス化
            NeoSet = New CylaNor.clsNeoSetInterface(NeoSetInfo)

            ' 設定情報を読み込む
            '' 2025/4/22　修正
            NeoSet.getNeoSettingInfo(NeoSetInfo.User)

            ' J-流通対応で設定内容がない時は処理をエラーにする
            If NeoSetInfo.getReceiveDataIDAll().Count = 0 Then
                ' 201 is returned when the loaded settings contain no receive data IDs; exceptions
                ' from loading still propagate.
                Return 201
            End If

            ' 0 means at least one receive data ID was found.
            Return 0

        Catch ex As Exception

            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' NEOを経由してデータを受信します。
    ''' </summary>
    ''' <returns>NEO制御クラスの実行(NeoRun)からの戻り値(0正常終了,99異常終了)</returns>
    ''' <remarks></remarks>
    Public Function NeoReceive(Optional ByVal dataID As String = "") As Integer

        ' dataID picks the mode. Empty or Nothing (VB's = treats Nothing as equal to String.Empty)
        ' and IDs starting with Z both run with a blank receive ID; any other ID is passed through
        ' unchanged.
        Try
            ''データファイルの情報を構造体配列で保持するクラス
            Dim tmp_RESULT As ClsITB063.COMM_RESULT = Nothing

            ' Holds NeoRun's return value, which is passed back to the caller as is.
            Dim retStatNum As Integer

            '' 通信制御情報クラスのインスタンス化
            NeoCtlInfo = New CylaNor.clsNeoCtlInfo

            '' NEOインストールフォルダ情報の設定
            NeoCtlInfo.InstallFolder = New Uri(IO.Path.Combine(ComInfo.getMyPath, "..\ACMSliteNeo")).LocalPath

            '' システムコード
            NeoCtlInfo.SystemName = "ITRN"

            '' データ保存先の設定
            NeoCtlInfo.DataFileFolder = New Uri(IO.Path.Combine(ComInfo.getMyPath, "..\wk\data\NeoWork")).LocalPath

            '' 処理内容: [1]受信のみ、[2]送信のみ、[3]送受信    ※[1]受信のみ....NEO利用側から受信のみ要

            '受信IDが無ければ、全量受信、IDの先頭がZなら受信マスター全量受信(2013/7/4時点)
            ' 空文字はNeoReceive("")と明示的に引数指定されている場合のこと 2025/4/22 修正
            If dataID = String.Empty Then
                ' Empty dataID uses ProcessType 0 with PR_RecvDataID left as "".
                NeoCtlInfo.ProcessType = 0

            ElseIf dataID.Substring(0, 1).ToUpper = "Z" Then
                ' The check ignores case, so "zM01" and "ZM01" both land here.
                NeoCtlInfo.ProcessType = 0
                ' The ID is blanked so a Z-prefixed call sends the same request as an empty one,
                ' e.g. "Z01" ends with ProcessType 0 and PR_RecvDataID "".
                dataID = ""

            Else
                ' Any non-empty ID not starting with Z, e.g. "R01", runs with ProcessType 1 and
                ' that ID.
                NeoCtlInfo.ProcessType = 1
            End If

            '' ユーザーコード(チェーンコード_スタッフコード) 2007.10.18 
            NeoCtlInfo.PR_User = ComInfo.P_CHAIN_CODE & "_" & ComInfo.P_USER_CODE

            '' 受信データID(ユーザーコード)
            NeoCtlInfo.PR_RecvDataID = dataID

            '' NEO制御クラスのインスタンス化
            NeoCtlProc = New CylaNor.clsNeoCtlInterface(NeoCtlInfo)

            ' NEO通信を実行する
            retStatNum = NeoCtlProc.NeoRun()

            '' 処理終了時間の設定
            ComInfo.R_PROC_END_CODE = NeoCtlInfo.RS_ResultCode
            ' These ComInfo fields are overwritten on every call, so they describe only the most
            ' recent session.
            ComInfo.R_PROC_END_DATE = NeoCtlInfo.RS_ProcEndDate

            '' 処理終了時エラーフラグの設定(0:正常、1:エラー)
            ComInfo.R_PROC_ERR_FLG = CBool(NeoCtlInfo.success)
            ' R_PROC_ERR_FLG holds CBool(success), so True means no error; the message is set only
            ' on failure, joining the system error and the NEO error with a blank line. Otherwise
            ' R_PROC_ERR_MSG is not touched.
            If ComInfo.R_PROC_ERR_FLG = False Then

                '' エラー内容の設定
                ComInfo.R_PROC_ERR_MSG = NeoCtlInfo.RS_SystemErrorMsg & vbCrLf & vbCrLf & NeoCtlInfo.RS_NeoErrorMessage

            End If

            '' ファイル情報をデータセット
            Dim tmp_fileResult As CylaNor.clsNeoCtlInfo.FILE_RESULT

            ' The structure is reset before each use, so fields this method never sets, such as
            ' TRADE_NO_COUNT or RECORD_COUNT, stay at their defaults.
            tmp_RESULT = Nothing

            '' 受信件数結果配列が存在する場合
            If IsNothing(NeoCtlInfo.fileResultAryLst) = False Then

                '' 受信件数結果配列の合計数分繰り返す
                For i As Integer = 0 To NeoCtlInfo.fileResultAryLst.Count - 1

                    ' Every file entry the session produced is recorded, whatever NeoRun returned.
                    tmp_fileResult = DirectCast(NeoCtlInfo.fileResultAryLst.Item(i), CylaNor.clsNeoCtlInfo.FILE_RESULT)

                    '' データセットの内容を初期化(NOTHING)
                    tmp_RESULT = Nothing

                    ' The copy target is named from FileDataID followed directly by FileNo under
                    ' wk\data beside the assembly folder; for example, "R01" and "3" give
                    ' "...\wk\data\R013". An existing file of that name is overwritten by the copy
                    ' below.
                    Dim destination As String = IO.Path.Combine(ComInfo.getMyPath, "..\wk\data\" & tmp_fileResult.FileDataID & tmp_fileResult.FileNo)

                    '' 通信制御クラスへコピー
                    IO.File.Copy(tmp_fileResult.InFile, destination, True)

                    '' コピー先ファイルパスの設定
                    tmp_RESULT.FILE_PATH = destination
                    '' ファイルサイズの設定
                    tmp_RESULT.FILE_SIZE = CDec(tmp_fileResult.CommFileByte)
                    '' データ種別
                    tmp_RESULT.FILE_DATA_KIND = tmp_fileResult.FileDataID
                    '' エラーフラグ
                    tmp_RESULT.ERR_FLG = tmp_fileResult.FileProcSuccess
                    '' エラーメッセージ
                    tmp_RESULT.ERR_MESSAGE = tmp_fileResult.ErrorMessage
                    '' 通信終了日時
                    tmp_RESULT.END_DATE = tmp_fileResult.CommEndDate
                    '' 通信の処理結果(終了コード)を設定
                    tmp_RESULT.END_CODE = tmp_fileResult.NeoResultCode
                    '' 通信結果の情報をComInfoへコピー
                    ComInfo.addResult(tmp_RESULT)

                Next

            End If

            ' Files have already been copied and recorded by this point, even when the run reports
            ' an error.
            Return retStatNum

        Catch ex As Exception

            '' 例外をそのままスロー
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' データをNEO送信フォルダに入れ、次回接続時に送信する
    '''  data folder -> trader folder 
    ''' </summary>
    ''' <param name="SendFile">送信するファイル名(フルパス指定)</param>
    ''' <param name="DataID">受信データID</param>
    ''' <returns>NEO制御クラスの実行(NeoRun)からの戻り値(0正常終了,99異常終了)</returns>
    ''' <remarks></remarks>
    Public Function NeoSend(ByVal SendFile As String, ByVal DataID As String) As Integer

        ' Sends the file at SendFile under DataID with ProcessType 2, using the same folders and
        ' user key as NeoReceive.
        Try

            ''データファイルの情報を構造体配列で保持するクラス
            Dim tmp_RESULT As ClsITB063.COMM_RESULT = Nothing

            '' 通信制御情報クラスのインスタンス化
            NeoCtlInfo = New CylaNor.clsNeoCtlInfo

            '' NEOインストールフォルダ情報の設定
            NeoCtlInfo.InstallFolder = New Uri(IO.Path.Combine(ComInfo.getMyPath, "..\ACMSliteNeo")).LocalPath

            '' システムコード
            NeoCtlInfo.SystemName = "ITRN"

            '' データ保存先の設定
            NeoCtlInfo.DataFileFolder = New Uri(IO.Path.Combine(ComInfo.getMyPath, "..\wk\data\NeoWork")).LocalPath

            '' 処理内容: [1]受信のみ、[2]送信のみ、[3]送受信    ※[1]受信のみ....NEO利用側から受信のみ要
            NeoCtlInfo.ProcessType = 2

            '' ユーザーコード(チェーンコード_スタッフコード) 2007.10.18 
            NeoCtlInfo.PR_User = ComInfo.P_CHAIN_CODE & "_" & ComInfo.P_USER_CODE

            '' 送信データID(ユーザーコード)
            NeoCtlInfo.PR_SendDataID = DataID

            '' 送信データファイル名称
            NeoCtlInfo.PR_SendDataFile = SendFile

            ' NEO制御クラスのインスタンス化
            NeoCtlProc = New CylaNor.clsNeoCtlInterface(NeoCtlInfo)

            ' NEO通信を実行する
            Dim retStatNum As Integer = NeoCtlProc.NeoRun()

            '' 処理終了時間の設定
            ComInfo.R_PROC_END_CODE = NeoCtlInfo.RS_ResultCode
            ' As in NeoReceive, these fields are replaced by each call.
            ComInfo.R_PROC_END_DATE = NeoCtlInfo.RS_ProcEndDate

            '' 処理終了時エラーフラグの設定(0:正常、1:エラー)
            ComInfo.R_PROC_ERR_FLG = CBool(NeoCtlInfo.success)

            '' ファイル情報をデータセット
            Dim tmp_fileResult As CylaNor.clsNeoCtlInfo.FILE_RESULT

            ' Unlike NeoReceive, at most one file entry is recorded here.
            tmp_RESULT = Nothing

            '' 受信件数結果配列が存在する場合 かつ 件数が１件以上の場合
            If IsNothing(NeoCtlInfo.fileResultAryLst) = False AndAlso NeoCtlInfo.fileResultAryLst.Count > 0 Then

                ' Only the first entry of fileResultAryLst is read; any further entries are
                ' ignored.
                tmp_fileResult = DirectCast(NeoCtlInfo.fileResultAryLst.Item(0), CylaNor.clsNeoCtlInfo.FILE_RESULT)

                ' FILE_PATH is the library's InFile path as returned; no copy is made.
                ' FILE_DATA_KIND is taken from the DataID argument, not from the result.
                tmp_RESULT.FILE_PATH = tmp_fileResult.InFile
                '' ファイルサイズの設定
                tmp_RESULT.FILE_SIZE = CDec(tmp_fileResult.CommFileByte)
                '' データ種別
                tmp_RESULT.FILE_DATA_KIND = DataID
                '' エラーフラグ
                tmp_RESULT.ERR_FLG = tmp_fileResult.FileProcSuccess
                '' エラーメッセージ
                tmp_RESULT.ERR_MESSAGE = tmp_fileResult.ErrorMessage
                '' 通信終了日時
                tmp_RESULT.END_DATE = tmp_fileResult.CommEndDate
                '' 通信結果の情報をComInfoへコピー
                tmp_RESULT.END_CODE = tmp_fileResult.NeoResultCode
                ' addResult increments R_FILE_COUNT and stores the entry at index count minus one.
                ' When the result list is empty or missing, no entry is added and the count stays
                ' unchanged.
                ComInfo.addResult(tmp_RESULT)

            End If

            '' エラーがあった場合
            If ComInfo.R_PROC_ERR_FLG = False Then

                '' エラー内容の設定
                ComInfo.R_PROC_ERR_MSG = NeoCtlInfo.RS_SystemErrorMsg

            End If

            ' On failure, R_PROC_ERR_MSG holds only the system error text here, without the NEO
            ' message that NeoReceive appends.
            Return retStatNum

        Catch ex As Exception

            '' 例外をそのままスロー
            Throw ex

        End Try

    End Function


End Class

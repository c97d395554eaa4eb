' Shared context object for the application. The constructor looks for a .vbproj file to decide
' whether this is a debug run, loads configuration through ClsITZ09E, opens the database through
' ClsITZ09D, and then builds the other helpers, which depend on those two. The rest of the class
' works from the chain code, vendor code and paths held in its fields. It shows and hides the two
' wait screens on threads of their own, and creates, checks and deletes the .wk receive-flag
' files. It also writes the error log, with rollover, and reads, updates and creates the per-chain
' slip-setting XML. The start and end wait methods must be called in pairs, and most helpers are
' usable only if the constructor got past both status checks.
Option Explicit On 

Imports System.IO
Imports System.Windows.Forms
Imports System.Text
Imports System.Threading

Imports HTTPLIB

''' <summary>
''' ClsITZ09E and ClsITZ09D get a reference back to this instance through their ITZ99Z property.
''' Through it they can reach the chain code and the paths held here.
''' </summary>
Public Class ClsITZ99Z
    ' ************************************** 
    ' システム共通クラス 
    ' 機能 : iTERAN用共通クラスの集合体です。共通クラスに対すう
    '         オブジェクトを格納してます。 
    ' 注意 : なし 
    ' ************************************** 

#Region " 定数定義 "

    ' ********************* 
    ' 定数宣言 
    ' 機能 : 
    ' 戻値 : なし 
    ' ********************* 
    Public Const strVALDANIX As String = "VALDANIX"       'NSK起動
    ''' <summary>
    ''' DenSet_Val compares p_strVersion with strVALDANIX, and only that value lets the slip-setting
    ''' XML be read. strVALDANIX is also the default offered by the debug InputBox.
    ''' </summary>
    Public Const strSTD As String = "STD"       '汎用起動

    ' チェーンモード(p_intChainMod)の値。041 ClsITA061 の数値の分岐と同じ値
    Public Enum ITZCompanyChainCode
        ''' <summary>
        ''' The values are not consecutive (1, 3, 7, 9) and are meant to equal the numbers that
        ''' p_intChainMod is compared against.
        ''' </summary>
        c_ITZ99Z_HSK = 1
        c_ITZ99Z_I_CHAIN_BAITO = 3
        c_ITZ99Z_SOLVOFEN_HNP = 7
        c_ITZ99Z_SSN = 9
    End Enum

#End Region

#Region " 変数定義 "

    ' ********************* 
    ' 変数宣言 
    ' 機能 : 
    ' 戻値 : なし 
    ' ********************* 
    Public p_strSysEnv As String            'システム環境（0:本番 1:テスト）
    Public p_strVerNo As String             'Version No
    ''' <summary>
    ''' Filled from the DBPATH row of the config; in debug runs ".." is put in front before
    ''' ClsITZ09D opens it.
    ''' </summary>
    Public p_strDBPath As String            'ＤＢパス
    ''' <summary>
    ''' Only a debug run fills the chain and vendor codes here, through InputBox. Otherwise a caller
    ''' must set them before using the .wk functions, WriteITCOPH_MSG or the DenSet_ methods, which
    ''' build file names or SQL from them.
    ''' </summary>
    Public p_strChainCD As String           'チェーンコード
    Public p_strVenderCD As String          'ベンダーコード
    Public p_strChainNM As String           'チェーン名称
    Public p_strVenderNM As String          'ベンダー名称
    ''' <summary>
    ''' An empty or unset value makes DenSet_Val return "Null_strVersion".
    ''' </summary>
    Public p_strVersion As String           '起動VERSION
    ''' <summary>
    ''' The report and schema paths are built by the constructor only in debug runs.
    ''' </summary>
    Public p_strReportPath As String        '帳票パス
    Public p_strSchemaPath As String        'スキーマパス

    Public p_intChainMod As Integer = 0     'チェーンモード
    Public p_intScheduleMode As Integer = 0 'スケジュールチェックモード

    ''' <summary>
    ''' The constructor creates these in the order A, B, E, D, C, F, with G only in debug. If a
    ''' status check fails, D, C, F, G and p_HTTPLIB stay Nothing.
    ''' </summary>
    Public p_ITZ09A As ClsITZ09A     '全体変数クラス
    Public p_ITZ09B As ClsITZ09B     '全体定数クラス
    Public p_ITZ09C As ClsITZ09C     '共通関数クラス
    Public p_ITZ09D As ClsITZ09D     'データ操作共通クラス
    Public p_ITZ09E As ClsITZ09E     '定義ファイル操作共通クラス
    Public p_ITZ09F As ClsITZ09F     'ITCOPL,Hテーブル操作共通クラス
    Public p_ITZ09G As ClsITZ09G     'ITCMSCコード変換
    Public p_HTTPLIB As ClsHTTP             'NETライブラリー

    ''' <summary>
    ''' Set when a .vbproj named after the calling assembly exists in the parent of the assembly's
    ''' folder, e.g. C:\src\ITA\bin\ITA.exe makes it check for C:\src\ITA\ITA.vbproj.
    ''' </summary>
    Public blnDebug As Boolean              'True:デバッグ動作, False:リリース動作
    Public blnITTMR As Boolean              'True:iTTMR動作, False:iTTMR以外の動作

    Public p_ITZ014_IsPrinted As Boolean    'True:ITZ014が利用中, False:ITZ014が利用中でない

#End Region

#Region " マスタ文字列定数(ITMST02のKEY1、デフォルト値はITZ014_MAIN.frmのフォーム項目名) "
    Public SHO_UNIQUE_KEY As String         '商品キー
    Public MSE_MSE_GRP_ENABLED As String    '店別要素ｸﾞﾙｰﾌﾟ_キー
    Public BST_BST_CD_ENABLED As String     '取引先_キー
#End Region

#Region " NSK伝票設定デフォルト"
    ''' <summary>
    ''' Used in debug runs to build p_strReportPath as "..\..\rpt\&lt;chain code&gt;".
    ''' </summary>
    Public REPORTFLD As String = "rpt"                      'レポート　フォルダー
    ''' <summary>
    ''' Names the slip-setting file "&lt;XML path&gt;\&lt;chain code&gt;\DEN_SET.xml". DenSet_Make
    ''' also uses it to name the dataset and table it writes.
    ''' </summary>
    Public strNSKdenXML As String = "DEN_SET"               'NSK伝票設定XML名

    Public Changed_DenSet_Flg As String = "1"   '伝票設定フラグ(0:本人変更可能, 1:本人更新不可能)
    Public Debag_Flg As String = "9"            '伝票設定フラグ(0:本人変更可能, 9:サービス変更可能)

    Public Old_RPT_ID As String = "RPTITA05A"   '処理対象伝票番号(仮想レポートID)
    Public NewReportFile As String = "RptITA06A.rpt"       '伝票レポート　ファイル
    ''' <summary>
    ''' DenSet_Make writes NewReportID into KEY1 and NewReportFile into VALUE of the RPT_FILE row,
    ''' and NewSchemaFile into the XSD_FILE row. DenSet_Val reads them back with "Rpt_ID", "Rpt" and
    ''' "Xsd".
    ''' </summary>
    Public NewReportID As String = "RPTITA06A"      '伝票レポート　キー
    Public NewSchemaFile As String = "DtdITA05B.xsd"       '伝票スキーマ
#End Region

#Region " Public "
    ''' <summary>
    ''' While False, all four wait start and end methods return at once. It starts False, so the
    ''' wait screens stay off until a caller sets it.
    ''' </summary>
    Public WAIT_DISP_FLG As Boolean = False

#Region "スレッド処理用 Wait中画面"

#Region "送信処理中 Wait画面"
    ''' <summary>
    ''' Shared between ThreadProcWait_start, ThreadProcWait_end and the thread body ProcWait_ctl.
    ''' </summary>
    Private Proc_Thread As Thread       'スレッドオブジェクト
    Private formThread50 As ClsITZ50_proc

    'Waitフォーム　スレッド開始処理
    Public Sub ThreadProcWait_start()

        If WAIT_DISP_FLG = False Then Exit Sub

        ' The form is built on the calling thread but shown by ShowDialog on the new thread. Its
        ' window and message loop therefore belong to that thread, which is why the end method
        ' reaches it through BeginInvoke.
        formThread50 = New ClsITZ50_proc

        'スレッド宣言
        Proc_Thread = New Thread(New ThreadStart(AddressOf ProcWait_ctl))
        Try
            '開始
            Proc_Thread.Start()
            ' Spins until the new thread reports Running, then sleeps 300 ms so ShowDialog can
            ' start before the caller goes on. Any exception here is swallowed.
            Do Until Proc_Thread.ThreadState = ThreadState.Running
            Loop

            '開始待ち
            Threading.Thread.Sleep(300)

        Catch ex As Exception
        End Try
    End Sub

    'Waitフォーム　スレッド停止処理
    Public Sub ThreadProcWait_end()

        If WAIT_DISP_FLG = False Then Exit Sub

        ' The stop and hide steps are queued onto the form's own thread. If the window handle does
        ' not exist yet, both steps are skipped.
        If formThread50.IsHandleCreated Then formThread50.BeginInvoke(New MethodInvoker(AddressOf ProcWait_stop))

        'フォーム非表示停止待ち
        System.Threading.Thread.Sleep(300)
        If formThread50.IsHandleCreated Then formThread50.BeginInvoke(New MethodInvoker(AddressOf formThread50.Hide))

        If IsNothing(Proc_Thread) Then Exit Sub

        Try
            ' Abort raises ThreadAbortException inside ProcWait_ctl, whose handler closes and
            ' disposes the form. Join waits for that before the fields are cleared.
            Proc_Thread.Abort()
            Proc_Thread.Join()
            Proc_Thread = Nothing
            formThread50 = Nothing
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the wait thread through BeginInvoke. It stops Timer1 and disables the form before
    ''' Hide is queued.
    ''' </summary>
    Private Sub ProcWait_stop()
        formThread50.Timer1.Enabled = False
        formThread50.Enabled = False
    End Sub

    'Waitフォーム　スレッド処理
    Private Sub ProcWait_ctl()
        ' ShowDialog blocks this thread until the form closes or the thread is aborted.
        Try
            'フォームオープン
            formThread50.ShowDialog()
        Catch ex As ThreadAbortException
            ' Cleanup after an abort; any failure while closing or disposing is ignored.
            Try
                'スレッド中断によるオブジェクトの解放
                formThread50.Close()
                formThread50.Dispose()
                formThread50 = Nothing
            Catch fex As Exception
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
#End Region

#Region "ネットワーク処理中 Wait画面"
    ''' <summary>
    ''' The network wait screen follows the same start, stop and abort steps as the send-wait screen
    ''' above. It has its own thread and ClsITZ51_net form, so each screen can be started and ended
    ''' independently.
    ''' </summary>
    Private Net_Thread As Thread       'スレッドオブジェクト
    Private formThread51 As ClsITZ51_net

    'Waitフォーム　スレッド開始処理
    Public Sub ThreadNetWait_start()

        If WAIT_DISP_FLG = False Then Exit Sub

        ' A new form is created on every start; the end method sets the field to Nothing once the
        ' thread has been joined.
        formThread51 = New ClsITZ51_net

        'スレッド宣言
        Net_Thread = New Thread(New ThreadStart(AddressOf NetWait_ctl))
        Try
            '開始
            Net_Thread.Start()
            Do Until Net_Thread.ThreadState = ThreadState.Running
            Loop

            '開始待ち
            Threading.Thread.Sleep(300)

        Catch ex As Exception
        End Try
    End Sub

    'Waitフォーム　スレッド停止処理
    Public Sub ThreadNetWait_end()

        If WAIT_DISP_FLG = False Then Exit Sub

        If formThread51.IsHandleCreated Then formThread51.BeginInvoke(New MethodInvoker(AddressOf NetWait_stop))

        'フォーム非表示停止待ち
        System.Threading.Thread.Sleep(300)
        If formThread51.IsHandleCreated Then formThread51.BeginInvoke(New MethodInvoker(AddressOf formThread51.Hide))

        If IsNothing(Net_Thread) Then Exit Sub

        Try
            ' Aborting ends the ShowDialog in NetWait_ctl; Join waits for its close-and-dispose
            ' handler to finish.
            Net_Thread.Abort()
            Net_Thread.Join()
            Net_Thread = Nothing
            formThread51 = Nothing
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub NetWait_stop()
        formThread51.Timer1.Enabled = False
        formThread51.Enabled = False
    End Sub

    'Waitフォーム　スレッド処理
    Private Sub NetWait_ctl()
        Try
            'フォームオープン
            formThread51.ShowDialog()
        Catch ex As ThreadAbortException
            Try
                'スレッド中断によるオブジェクトの解放
                formThread51.Close()
                formThread51.Dispose()
                formThread51 = Nothing
            Catch fex As Exception
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
#End Region
#End Region

#Region " 受信完了フラグ(.wk)操作関数(RECVユーティリティ用)"

    ' ********************* 
    ' 受信処理中フラグ作成処理
    ' 機能 : 受信処理中フラグ用テキストファイルを作成する
    ' 戻値 : True -> 成功　False -> 失敗 
    ' ********************* 
    Public Function makeRecvCtlFile(ByVal strFile_ID As String) As Boolean

        ' An empty ID returns False without touching the disk.
        If strFile_ID = String.Empty Then Return False

        Dim strFileName As String
        Dim strSitei As String
        ' GetCallingAssembly is the assembly that called this method, so the wk folder is found
        ' relative to the caller's location. For example, a caller in C:\app\bin with ID "TJYFMT"
        ' and chain "123" gives C:\app\bin\..\wk\TJYFMT_123.wk.
        Dim asm As System.Reflection.Assembly = _
            System.Reflection.Assembly.GetCallingAssembly()

        strSitei = asm.Location
        strSitei = IO.Directory.GetParent(strSitei).FullName

        '送信ファイル名を生成します。
        strFileName = IO.Path.Combine(strSitei, "..\wk\" & strFile_ID & "_" & p_strChainCD & ".wk")

        Dim sw As StreamWriter
        Try
            ' Opened in append mode, so writing to an existing flag file adds lines after the old
            ' ones. fileCheckRecvCtlFile reads only the first two lines, so the first writer's
            ' vendor code and time are the ones reported. Any I/O error returns False.
            sw = New StreamWriter(strFileName, True, System.Text.Encoding.GetEncoding("Shift_JIS"))
            sw.WriteLine(Me.p_strVenderCD)          'ベンダコード
            sw.WriteLine(Now)                       '送信日時
            sw.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ' ********************* 
    ' 受信処理中フラグ削除処理
    ' 機能 : 受信処理中フラグ用テキストファイルを削除する
    ' 戻値 : True -> 成功　False -> 失敗 
    ' ********************* 
    Public Function deleteRecvCtlFile(ByVal strFile_ID As String) As Boolean

        ' A missing file is not an error: the method still returns True.
        If strFile_ID = String.Empty Then Return False


        Dim strFileName As String
        Dim strSitei As String
        Dim asm As System.Reflection.Assembly = _
            System.Reflection.Assembly.GetCallingAssembly()

        strSitei = asm.Location
        strSitei = IO.Directory.GetParent(strSitei).FullName

        '送信ファイル名を生成します。
        strFileName = IO.Path.Combine(strSitei, "..\wk\" & strFile_ID & "_" & p_strChainCD & ".wk")

        Try
            If IO.File.Exists(strFileName) = True Then
                IO.File.Delete(strFileName)      'テキストファイル削除
            End If


        Catch ex As Exception
            Return False
        End Try


        Return True
    End Function

    ' ********************* 
    ' 受信処理中フラグ有り無し関数
    ' 機能 : 受信処理中フラグ用テキストファイルを検索する
    ' 戻値 : 存在する -> ベンダコードと送信日時　存在しない -> 要素1の空配列
    ' ********************* 
    Public Function fileCheckRecvCtlFile(ByVal strFile_ID As String) As String()

        ' The length of the result tells callers which case happened. An empty ID or a read error
        ' gives 2 elements, a missing file gives 1, and a found file gives 3, with only indexes 0
        ' and 1 filled.
        If strFile_ID = String.Empty Then Return New String(1) {}

        Dim strFileName As String
        Dim strSitei As String
        Dim strRc As String() = Nothing             'Function用
        Dim asm As System.Reflection.Assembly = _
             System.Reflection.Assembly.GetCallingAssembly()

        strSitei = asm.Location
        strSitei = IO.Directory.GetParent(strSitei).FullName

        '送信ファイル名を生成します。
        strFileName = IO.Path.Combine(strSitei, "..\wk\" & strFile_ID & "_" & p_strChainCD & ".wk")

        Try

            If IO.File.Exists(strFileName) = False Then
                strRc = Nothing
                strRc = New String(0) {}
                Return strRc
            End If

            strRc = Nothing
            strRc = New String(2) {}
            Dim sr As StreamReader
            ' Every successful check also inserts a message row into ITCOPH through
            ' WriteITCOPH_MSG.
            sr = New StreamReader(strFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
            strRc(0) = sr.ReadLine                  'ベンダコード
            strRc(1) = sr.ReadLine                  '送信日時
            sr.Close()

            '受信確認メッセージを出力
            WriteITCOPH_MSG(strFile_ID, strRc(0), strRc(1))

            Return strRc

        Catch ex As Exception
            strRc = Nothing
            MsgBox(ex.ToString)
            strRc = New String(1) {}
            Return strRc
        End Try

    End Function

    ''' <summary>
    ''' Builds a positional INSERT of seven values: time, chain code, chain name, trader code,
    ''' vendor name and two display texts. It therefore relies on the column order of ITCOPH. Single
    ''' quotes in the text values are doubled.
    ''' </summary>
    Private Sub WriteITCOPH_MSG(ByVal strFile_ID As String, ByVal strTriCD As String, ByVal strTime As String)

        Try
            Dim stSQLStr As String
            Dim strDateTime As String
            Dim strDisp01 As String
            Dim strDisp02 As String

            strDateTime = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")
            ' Only "TJYFMT" sets the display texts. For any other ID both stay Nothing, and
            ' concatenation turns that into empty strings in the last two columns.
            If strFile_ID = "TJYFMT" Then
                strDisp01 = "受信処理確認ﾒｯｾｰｼﾞ表示"
                strDisp02 = strTriCD & " " & strTime
            End If

            stSQLStr = Nothing
            stSQLStr = "INSERT INTO ITCOPH" & vbCrLf
            stSQLStr &= " VALUES(" & vbCrLf
            stSQLStr &= "'" & strDateTime & "'," & vbCrLf
            stSQLStr &= "'" & Replace(p_strChainCD, "'", "''") & "'," & vbCrLf
            stSQLStr &= "'" & Replace(p_strChainNM, "'", "''") & "'," & vbCrLf
            stSQLStr &= "'" & Replace(strTriCD, "'", "''") & "'," & vbCrLf
            stSQLStr &= "'" & Replace(p_strVenderNM, "'", "''") & "'," & vbCrLf
            stSQLStr &= "'" & strDisp01 & "'," & vbCrLf
            stSQLStr &= "'" & Replace(strDisp02, "'", "''") & "')" & vbCrLf

            ' Requires p_ITZ09D, so the constructor must have passed the database step. Errors are
            ' shown in a MsgBox and not returned.
            Me.p_ITZ09D.Execute(stSQLStr)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub


#End Region

#Region " コンストラクタ "

    ' ********************* 
    ' コンストラクタ
    ' 機能 : 引数でデバッグ動作状態を指定します。
    ' 　 : 　
    ' 　 : 　
    ' 　 : 　
    ' 戻値 : なし 
    ' ********************* 
    Public Sub New(Optional ByVal IsMDI As Boolean = False)
        Dim blnDBStatus As Boolean
        Dim strFilter As String
        Dim dtRowsData() As DataRow
        Dim strFol As String

        '*******************************************************
        '動作状態のセット
        '*******************************************************
        Dim asm As System.Reflection.Assembly = _
            System.Reflection.Assembly.GetCallingAssembly()
        ' The location of the calling assembly drives both the debug and the ITTMR detection
        ' below.
        Dim strProjectFile As String = asm.Location
        Dim strTempFile As String
        Dim strTempDir As String

        'パスからファイル名と拡張子を分割、次にファイル名と新しい拡張子を
        'パスに結合
        strTempFile = Path.GetFileName(strProjectFile)
        strTempFile = Path.ChangeExtension(strTempFile, "vbproj")

        strTempDir = IO.Directory.GetParent(strProjectFile).Parent.FullName
        strTempDir = Combine(strTempDir, strTempFile)

        If System.IO.File.Exists(strTempDir) = True Then
            blnDebug = True
        Else
            blnDebug = False
        End If

        ' True when the folder above the assembly's folder is named ITTMR.
        If IO.Directory.GetParent(strProjectFile).Parent.Name = "ITTMR" Then
            blnITTMR = True
        Else
            blnITTMR = False
        End If


        '*******************************************************
        '実体化処理
        '*******************************************************
        '全体変数クラス実体化
        Me.p_ITZ09A = New ClsITZ09A

        '全体定数クラス実体化
        Me.p_ITZ09B = New ClsITZ09B

        '定義ファイル操作共通クラス
        Me.p_ITZ09E = New ClsITZ09E(blnDBStatus, blnDebug)

        Dim dtConfRows() As DataRow         'DTDPATH取得用

        ' blnDBStatus is read after the ClsITZ09E constructor receives it. False stops
        ' construction here, before the back-reference and any later helper exist.
        If blnDBStatus = False Then
            IsMDI = blnDBStatus
            Exit Sub
        End If

        Me.p_ITZ09E.ITZ99Z = Me

        '各定義ファイルの読み込み
        With p_ITZ09E.p_dsiTeranConf

            '変数の格納
            strFilter = "Kubun = 'SYSTEM'"
            ' Each value comes from the first row whose Kubun matches. If no row matches, the
            ' array is empty, indexing it throws, and the exception leaves the constructor.
            dtRowsData = .Tables(0).Select(strFilter)
            Me.p_strSysEnv = CStr(dtRowsData(dtRowsData.GetLowerBound(0))("Value"))

            strFilter = "Kubun = 'VERSION'"
            dtRowsData = .Tables(0).Select(strFilter)
            Me.p_strVerNo = CStr(dtRowsData(dtRowsData.GetLowerBound(0))("Value"))

            strFilter = "Kubun = 'DBPATH'"
            dtRowsData = .Tables(0).Select(strFilter)
            Me.p_strDBPath = CStr(dtRowsData(dtRowsData.GetLowerBound(0))("Value"))

            If Me.blnDebug = True Then
                ' For example, a DBPATH of "db\data.mdb" becomes "..\db\data.mdb", resolved
                ' against the current directory.
                Me.p_strDBPath = Combine("..", Me.p_strDBPath)
            End If

        End With

        'データ操作共通クラス
        Me.p_ITZ09D = New ClsITZ09D(Me.p_strDBPath, blnDBStatus)

        ' The second status check, now for the database open done by ClsITZ09D.
        If blnDBStatus = False Then
            IsMDI = blnDBStatus
            Exit Sub
        End If
        Me.p_ITZ09D.ITZ99Z = Me

        '共通関数クラス
        Me.p_ITZ09C = New ClsITZ09C(p_ITZ09E)

        'データ操作共通クラス
        Me.p_ITZ09F = New ClsITZ09F(p_ITZ09D, p_ITZ09E, Me.p_ITZ09B)

        'デバックの時のみ、チェーンコードを入力で受け付ける
        If Me.blnDebug = True Then
            ' Cancelling an InputBox leaves an empty string. An empty chain code then makes
            ' DenSet_Val return "Null_strChainCD".
            Me.p_strChainCD = InputBox("チェーンコード", "マスタ文字列作成", "4902220000005")
            Me.p_strVenderCD = InputBox("ベンダーコード", "マスタ文字列作成", "999999")

            '起動VERSION
            Me.p_strVersion = InputBox("起動VERSION", "マスタ文字列作成", strVALDANIX)

            'チェーン設定ファイルの読み込み
            Me.p_ITZ09E.p_strChainID = Me.p_strChainCD
            ' GetConfFile is called only after p_strChainID is set, so that the chain's own
            ' settings can be found.
            Me.p_ITZ09E.GetConfFile()

            '商品コード変換
            Me.p_ITZ09G = New ClsITZ09G(p_ITZ09D, p_strChainCD, p_strVenderCD)

            '帳票パスの作成
            Me.p_strReportPath = String.Empty
            Me.p_strReportPath = Combine("..\..\" & REPORTFLD, p_strChainCD)

            'スキーマパスの作成
            Me.p_strSchemaPath = String.Empty
            ' The schema path stays empty when there is no DTDPATH row or its VALUE is DBNull.
            ' Otherwise it becomes "..\..\" followed by the folder value.
            If Me.p_ITZ09E.GetConfInfo("DTDPATH", Me.p_ITZ09E.p_dsSysConf.Tables(0), dtConfRows) = True Then

                If IsDBNull(dtConfRows(0)("VALUE")) = False Then
                    strFol = CStr(dtConfRows(0)("VALUE"))
                    Me.p_strSchemaPath = "..\..\" & strFol  'DL,SCのDTDパス
                End If

            End If

        End If

        'HTTPライブラリー
        Me.p_HTTPLIB = New ClsHTTP


    End Sub

#End Region

#Region " サブルーチン "

    ' ********************* 
    ' パス連結処理
    ' 機能 : strPath1とstrPath2を適切なパス連結処理をして返す
    ' 戻値 : 連結したパス 
    ' ********************* 
    Public Function Combine(ByVal strPath1 As String, ByVal strPath2 As String) As String

        ' Adds or strips single backslashes so exactly one separates the parts. Path.Combine would
        ' treat a second part starting with "\" as rooted and drop the first part, which is why
        ' that backslash is removed. Examples: ("", "x") returns "x", ("a", "") returns "a\", and
        ' ("..", "\db") returns "..\db".
        Dim strCombineString As String

        '前パスが空なら、後ろパス文字列を返す
        If strPath1 = String.Empty Then
            Return strPath2
        End If

        '前パスの最後が¥でないなら、最後に¥を加える
        If Not Right(strPath1, 1) = "\" Then
            strPath1 = strPath1 & "\"
        End If

        '後ろパスが空なら、前パス文字列を返す
        If strPath2 = String.Empty Then
            Return strPath1
        End If

        '後ろパスの先頭が¥なら、先頭文字列を削り取る
        If Left(strPath2, 1) = "\" Then
            strPath2 = Mid(strPath2, 2)
        End If

        '前パスと後ろパスを連結して返す
        strCombineString = Path.Combine(strPath1, strPath2)
        Return strCombineString

    End Function

    ' ********************* 
    ' エラーログ出力処理
    ' 機能 : エラーログファイルiTERAN.logに出力する 
    ' 戻値 : True -> 成功　False -> 失敗 
    ' ********************* 
    Public Function WriteLog(ByVal ParamArray strMsg() As String) As Boolean

        Dim dtRowsData() As DataRow
        Dim strFileName As String
        Dim strBackLogName As String
        Dim sw As StreamWriter
        Dim strSitei As String
        Dim strTmpStr As String
        Dim intLen As Integer
        'Openファイル情報用
        Dim fi As FileInfo
        Dim flen As Long


        'コンフィグ項目「WKPATH」から出力パスを取得する
        If Me.p_ITZ09E.GetConfInfo("WKPATH", Me.p_ITZ09E.p_dsSysConf.Tables(0), dtRowsData) = True Then
            strFileName = Me.Combine(CStr(dtRowsData(0)("VALUE")), "quateRen.log")
            strBackLogName = Me.Combine(CStr(dtRowsData(0)("VALUE")), "quateRen_b.log")
        Else
            Dim asm As System.Reflection.Assembly = _
                System.Reflection.Assembly.GetCallingAssembly()
            'ファイル名は実行アセンブリの探索パスにある"quateRen.log"
            strSitei = asm.Location
            strSitei = IO.Directory.GetParent(strSitei).FullName
            strFileName = Path.Combine(strSitei, "quateRen.log")
            strBackLogName = Path.Combine(strSitei, "quateRen_b.log")
        End If

        Try
            'quateRen.logの現在のファイルのサイズをチェック、500kbを越えていたらコピーする
            fi = New FileInfo(strFileName)
            If fi.Exists = True Then
                flen = fi.Length
                ' Above 500000 bytes the log is copied to quateRen_b.log and restarted. The
                ' backup has a fixed name, so only one older generation is kept.
                If flen > 500000 Then
                    'quateRen_b.logへコピーする
                    FileCopy(strFileName, strBackLogName)
                    'quateRen.logを削除する
                    Kill(strFileName)
                End If
            End If
        Catch ex As Exception
            ' If the rollover fails, the error is shown, False is returned and nothing is written.
            p_ITZ09C.ShowMsgBox(91, ex.Message, "エラーログ出力")
            Return False
        End Try

        Try
            ' If opening the log fails, it falls back to the assembly folder. A second failure is
            ' not caught and reaches the caller.
            sw = New StreamWriter(strFileName, True, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            'ログファイル用ではない普通のログファイルは、実行アセンブリの探索パスにある"quateRen.log"
            strSitei = System.Reflection.Assembly.GetCallingAssembly().Location
            strSitei = IO.Directory.GetParent(strSitei).FullName
            strFileName = Path.Combine(strSitei, "quateRen.log")
            sw = New StreamWriter(strFileName, True, System.Text.Encoding.GetEncoding("Shift_JIS"))
        End Try

        ' Builds a single line: WriteLog("A", "B") writes "<Now>:A:B//". With no arguments
        ' GetUpperBound is -1, the loop is skipped, and "<Now>//" is written.
        strTmpStr = Now.ToString()
        intLen = strMsg.GetUpperBound(0)
        For i As Integer = 0 To intLen
            strTmpStr = strTmpStr & ":" & strMsg(i)
        Next

        strTmpStr = strTmpStr & "//"
        sw.WriteLine(strTmpStr)
        sw.Close()
        Return True
    End Function

#End Region

#Region "伝票設定ファイル操作処理 NSK独自処理"
    ''' <summary>
    ''' 伝票設定ファイル読込み処理
    ''' </summary>
    ''' <param name="i"></param>
    ''' <returns>エラー:Nothing 正常:設定内容</returns>
    ''' <remarks></remarks>
    Public Function DenSet_Val(ByVal i As String) As String

        Dim ReadClass As DataSet                'XML読込用データセット
        Dim TempClass As ClsITZ09E              '定義ファイル操作共通クラス
        Dim RowData() As DataRow                'XMLタグ情報を受ける用
        Dim Return_val As String = ""           '受け渡し値

        ReadClass = New DataSet '伝票設定情報XML

        ' VB string comparison treats Nothing as equal to String.Empty, so an unset version or
        ' chain code also takes these early returns. The version is checked before the chain code.
        If p_strVersion = String.Empty Then
            Return "Null_strVersion"        '起動VERSIONが空です
        End If

        '☆チェーンコード未設定
        If p_strChainCD = String.Empty Then
            Return "Null_strChainCD"        'チェーンコードが空です
        End If

        ' The slip-setting file is only read for the VALDANIX launch version.
        If p_strVersion <> strVALDANIX Then
            ' Every non-success path returns a marker string ("Null_strVersion",
            ' "Null_strChainCD", "Not_VALDANIX", "Not_Kubun", "False"), and callers must compare
            ' results against these strings.
            Return_val = "Not_VALDANIX"
        Else
            Try
                TempClass = p_ITZ09E
                '読込クリア
                ReadClass.Clear()

                'ファイル読込
                ReadClass.ReadXml(Combine(TempClass.p_strXMLPath, "\" & p_strChainCD & "\" & strNSKdenXML & ".xml"))

                ' "Mode", "Rpt" and "Xsd" return the VALUE of the MODE, RPT_FILE and XSD_FILE
                ' rows. "Rpt_ID" returns KEY1 of RPT_FILE. Any other key shows a message, and a
                ' missing file or row is caught and gives "False".
                Select Case (i)
                    Case "Mode" 'モード

                        TempClass.GetConfInfo("MODE", ReadClass.Tables(0), RowData)
                        Return_val = CStr(RowData(0)("VALUE"))

                    Case "Rpt"  'レポート

                        TempClass.GetConfInfo("RPT_FILE", ReadClass.Tables(0), RowData)
                        Return_val = CStr(RowData(0)("VALUE"))

                    Case "Xsd"  'スキーマ

                        TempClass.GetConfInfo("XSD_FILE", ReadClass.Tables(0), RowData)
                        Return_val = CStr(RowData(0)("VALUE"))

                    Case "Rpt_ID"   'レポートID

                        TempClass.GetConfInfo("RPT_FILE", ReadClass.Tables(0), RowData)
                        Return_val = CStr(RowData(0)("KEY1"))

                    Case Else       '該当無し
                        MsgBox("伝票設定情報の取得に失敗しました")
                        Return_val = "Not_Kubun"

                End Select

                TempClass = Nothing
            Catch
                Return_val = "False"
            End Try

        End If

        Return Return_val 'チェック通過

    End Function

    ''' <summary>
    ''' 伝票設定ファイル更新処理
    ''' </summary>
    ''' <param name="D_Flg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DenSet_Save(ByVal D_Flg As String) As Boolean

        Dim i As Integer    'ループ用
        Dim dRow As DataRow
        Dim dTable As New DataTable
        Dim tempClass As ClsITZ09E

        Try
            ' Loads the file through ClsITZ09E and writes D_Flg into VALUE of every row whose
            ' KUBUN is MODE. It then saves through PutConfFile with the same arguments; any error
            ' is shown and returns False.
            tempClass = p_ITZ09E
            'ファイル読込(伝票設定ファイル)
            tempClass.GetConfFile("", "", strNSKdenXML)
            dTable.Clear()
            dTable = tempClass.p_dsModConf.Tables(strNSKdenXML)
            dRow = Nothing
            dRow = dTable.NewRow

            With dTable
                For i = 0 To .Rows.Count - 1
                    ' With Option Strict off, this compares the late-bound column value as text.
                    If .Rows(i).Item("KUBUN") = "MODE" Then
                        .Rows(i).Item("VALUE") = D_Flg
                    End If
                Next
            End With

            dTable.AcceptChanges()
            tempClass.PutConfFile("", "", strNSKdenXML)
            tempClass = Nothing
        Catch ex As System.Exception
            MsgBox(ex.ToString)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Writes a new file, replacing any existing one, with a MODE row whose value is empty, an
    ''' RPT_FILE row holding the new report ID and file, and an XSD_FILE row holding the schema
    ''' file. Until DenSet_Save runs, DenSet_Val("Mode") therefore returns an empty string.
    ''' </summary>
    Public Function DenSet_Make() As Boolean

        Dim dRow As DataRow
        Dim dSet As New DataSet()

        Dim dTempTable As New DataTable

        Try

            dSet.Clear()
            dTempTable.Clear()

            ' WriteXml uses these names as the root element (DEN_SETConfiguration) and the row
            ' element (DEN_SETConf) of the file.
            dSet.DataSetName = strNSKdenXML & "Configuration"
            dTempTable = dSet.Tables.Add()
            dTempTable.TableName = strNSKdenXML & "Conf"

            dTempTable.Columns.Add("KUBUN")
            dTempTable.Columns.Add("KEY1")
            dTempTable.Columns.Add("KEY2")
            dTempTable.Columns.Add("KEY3")
            dTempTable.Columns.Add("VALUE")

            'MODE
            dRow = dTempTable.NewRow
            dRow("KUBUN") = "MODE"
            dRow("KEY1") = String.Empty
            dRow("KEY2") = String.Empty
            dRow("KEY3") = String.Empty
            dRow("VALUE") = ""
            dTempTable.Rows.Add(dRow)

            'RPT_FILE
            dRow = dTempTable.NewRow
            dRow("KUBUN") = "RPT_FILE"
            dRow("KEY1") = NewReportID
            dRow("KEY2") = String.Empty
            dRow("KEY3") = String.Empty
            dRow("VALUE") = NewReportFile
            dTempTable.Rows.Add(dRow)

            'XSD_FILE
            dRow = dTempTable.NewRow
            dRow("KUBUN") = "XSD_FILE"
            dRow("KEY1") = String.Empty
            dRow("KEY2") = String.Empty
            dRow("KEY3") = String.Empty
            dRow("VALUE") = NewSchemaFile
            dTempTable.Rows.Add(dRow)

            dTempTable.AcceptChanges()

            ' WriteXml fails if the chain's folder does not exist; that error is caught and
            ' returns False.
            dSet.WriteXml(Combine(p_ITZ09E.p_strXMLPath, "\" & p_strChainCD & "\" & strNSKdenXML & ".xml"))

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
        Return True
    End Function
#End Region
End Class

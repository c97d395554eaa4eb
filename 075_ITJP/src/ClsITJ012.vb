' Runs a batch receive-and-import screen. On load it applies its module config to the form. The
' start button downloads received data for every chain code registered to the current vendor,
' imports each file, and prints proof lists and slips. For each chain code the shared ITZ99Z
' context is switched (chain code, config, version, report and schema paths) before the download
' class runs, and the version decides whether the NSK or the STD import routine handles the file.
' After the loop the context is rebuilt for the chain code that was active before the click, and
' the ITJ module config is reloaded. Option Strict Off lets the Object array of codes and the
' config values be assigned and compared as strings without casts.
Option Strict Off
Option Explicit On 

Imports System.ComponentModel
Imports ITAP

Public Class ClsITJ012
    Inherits ITZP.ClsITZ013

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナに必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        'ITZ99Zの生成
        Dim bytModFlg As Boolean
        ' bytModFlg is never assigned, so the new ITZ99Z context is always created with False.
        ITZ99Z = New ITZP.ClsITZ99Z(bytModFlg)

        ITJ099 = New ClsITJ099()

    End Sub

    ''' <summary>
    ''' Uses an existing context and ITJ099 instance from the caller instead of creating new ones.
    ''' btnStart_Click changes chain code, version and paths on this context during its loop, then
    ''' sets them back from the saved chain code at the end.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITJ099 As ClsITJ099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナに必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITJ099 = paraITJ099

    End Sub

    ''' <summary>
    ''' Module config key used to load and apply the form settings in OnLoad, to re-read them after
    ''' a run, and to drop them in OnClosed.
    ''' </summary>
    Private Const c_STRMODCONF As String = "CLSITJ012"
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITJ099 As ClsITJ099
    ''' <summary>
    ''' Holds the slip print data filled by CreateDSDenpyo and handed to the slip print class.
    ''' Because it is a field, each import call overwrites the data from the previous chain's file.
    ''' </summary>
    Private dsTempDenpyo As DataSet
    ''' <summary>
    ''' Holds the proof list data filled by CreateDSProof; like the slip data, it is overwritten on
    ''' each import that finds errors.
    ''' </summary>
    Private dsTempProof As DataSet

    '**********************************************************************************
    '*　【機能】　フォームの初期化が終わった後に、プログラムの初期化を行う。
    '*　【戻値】　なし
    '*　【備考】　フォームの初期処理の後に処理を行いたい場合は、ここに記述する
    '**********************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        Dim ITZ09EEO As ITZP.ClsITZ09E = ITZ99Z.p_ITZ09E
        'Config.iniファイル情報を取得する
        If ITZ09EEO.GetConfFile("ITJP", "ITJ01", c_STRMODCONF) Then
            'フォーム項目にConfig.iniファイルの初期設定する
            Call ITZ09EEO.SetFrmProp(Me.Name, Me, ITZ09EEO.p_dsModConf.Tables(c_STRMODCONF))
            ' Hidden after SetFrmProp, so this overrides any visibility the config sets for the
            ' toolbar.
            ctlToolBar.Visible = False
            '処理速度向上のための対応
            If (ITZ99Z.p_strChainCD = "4902220000005") Then
                setTaltanoServerText()
            End If
            Me.Refresh()
            ' The start entry in the operation history is written only when the module config
            ' loaded. OnClosed writes the end entry without that condition.
            Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM,
             ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
            ITZ09EEO = Nothing
        End If

    End Sub

    '**********************************************************************************
    '*　【機能】　フォームを閉じると同時にプログラムを終了する
    '*　【戻値】　なし
    '*　【備考】　None
    '**********************************************************************************
    Protected Overrides Sub OnClosing(e As CancelEventArgs)
        MyBase.OnClosing(e)

    End Sub

    '**********************************************************************************
    '*　【機能】　フォームを閉じた後の処理を行う
    '*　【戻値】　なし
    '*　【備考】　None
    '**********************************************************************************
    Protected Overrides Sub OnClosed(e As EventArgs)
        MyBase.OnClosed(e)

        ' Releases the config data loaded under c_STRMODCONF before the end entry is logged.
        Call ITZ99Z.p_ITZ09E.DropConfData("ITJP", "ITJ01", c_STRMODCONF)
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM,
             ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    '**********************************************************************************
    '*　【機能】　コントロールのクリック時の処理を行う
    '*　【戻値】　なし
    '*　【備考】　None
    '**********************************************************************************
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Const P_FUNCTIONNAME As String = "btnStart_Click"
        'データ受信からインポートまですべて行う
        '処理を実行していることを表示して置く
        Dim ITA099EO As New ITAP.ClsITA099        'インポートのクラス
        ' The form stays disabled for the whole multi-chain run, so the button cannot start a
        ' second run meanwhile. It is re-enabled only at the very end of this method.
        Me.Enabled = False
        Dim ITA012EO As ITAP.ClsITA012            'データ受信のクラス

        Dim drRows() As DataRow
        Dim versionName As String
        Dim query As String

        ' Holds the chain code active before the click, because the loop overwrites p_strChainCD
        ' for each chain and the context must be switched back afterwards.
        Dim chainCDBK As String

        '処理中の会員生協コードの取得
        chainCDBK = ITZ99Z.p_strChainCD

        '会員生協コードの一覧を取得
        query = "SELECT DISTINCT BST_SYA_CD " & vbNewLine
        query = query & "FROM  ITMBST" & vbNewLine
        ' Single quotes in the vendor code are doubled so the value stays inside the SQL string
        ' literal. Only chain codes with data kind '0' and delete flag 0 are listed, each once
        ' because of DISTINCT.
        query = query & "WHERE BST_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        query = query & "AND   BST_DATA_KBN = '0'" & vbNewLine
        query = query & "AND   BST_DEL_F = 0" & vbNewLine

        ' Index 0 is a placeholder and codes are stored from index 1. With three rows the array
        ' ends at vents(3) and the loop below runs 1 to 3; with no rows UBound is 0 and no chain
        ' is processed.
        Dim vents() As Object = New Object() {New Object()}
        Dim numb As Integer
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, query) Then
                Do While .p_oleRdr.Read

                    numb = numb + 1
                    ReDim Preserve vents(numb)
                    vents(numb) = New Object()
                    vents(numb) = .GetString(.p_oleRdr, 0)

                Loop
            End If
            .p_oleRdr.Close()
        End With

        ' Chains are processed one after another. The import result is not acted on, so a failed
        ' download or import for one chain does not stop the following chains.
        For i = 1 To UBound(vents)
            ITZ99Z.p_strChainCD = vents(i)
            'チェーンIDを変更
            ITZ99Z.p_ITZ09E.p_strChainID = vents(i)
            'チェーンIDに対応するITZのConfigを読み込む
            ITZ99Z.p_ITZ09E.GetConfFile()

            'データ受信が取得できたらバージョン名を求める
            'VERSION
            If ITZ99Z.p_ITZ09E.GetConfInfo("VERSION", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drRows) Then
                If Not IsDBNull(drRows(0).Item("VALUE")) Then
                    versionName = drRows(0).Item("VALUE")
                    'バージョン名設定
                    'VERSIONセクション
                    ITZ99Z.p_strVersion = versionName
                Else
                    ITZ99Z.p_strVersion = "STD"
                End If
            Else
                ITZ99Z.p_strVersion = "STD"
            End If
            'REPORT格納先を取得する
            'バージョン別のパスを設定する
            ITZ99Z.p_strReportPath = ITZ99Z.Combine("..\" & ITZ99Z.REPORTFLD, ITZ99Z.p_strChainCD)

            'スキーマパス設定
            ITZ99Z.p_strSchemaPath = String.Empty

            'スキーマパス
            If ITZ99Z.p_ITZ09E.GetConfInfo("DTDPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drRows) Then
                If Not IsDBNull(drRows(0).Item("VALUE")) Then
                    versionName = drRows(0).Item("VALUE")
                    'デバック用に
                    'バージョン名設定
                    'VERSIONセクション
                    ITZ99Z.p_strSchemaPath = "..\" & versionName
                End If
            End If
            'DTDPATH
            'データ受信クラス
            'ITAのConfigを読み込む
            ITZ99Z.p_ITZ09E.GetConfFile("ITAP")

            ' The same ITA099EO instance is handed to every chain's download object.
            ITA012EO = New ITAP.ClsITA012(ITZ99Z, ITA099EO)
            ITA012EO.strFileID = "TJYFMT"

            '再生成モードの設定
            ITA012EO.p_blnSaiJyushin = False

            'データの受信を行う
            If ITA012EO.BiginDownload Then
                If ITZ99Z.p_strVersion = "NSK" Then
                    If Not LPblnImportData_NSK(ITA012EO.strOutfileName, ITA012EO.lngCMHNO) Then
                    End If
                Else
                    Call LPblnImportData_STD(ITA012EO.strOutfileName, ITA012EO.lngCMHNO)
                End If
            End If

            ITA012EO = Nothing

        Next i

        ' Repeats the per-chain setup for the saved chain code, so version, report path and schema
        ' path again match the chain that was active before the click.
        ITZ99Z.p_strChainCD = chainCDBK
        'チェーンIDを変更
        ITZ99Z.p_ITZ09E.p_strChainID = chainCDBK
        'チェーンIDに対応するITZのConfigを読み込む
        ITZ99Z.p_ITZ09E.GetConfFile()

        'データ受信が取得できたらバージョン名を求める
        'VERSION
        If ITZ99Z.p_ITZ09E.GetConfInfo("VERSION", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drRows) Then
            If Not IsDBNull(drRows(0).Item("VALUE")) Then
                versionName = drRows(0).Item("VALUE")
                'バージョン名設定
                'VERSIONセクション
                ITZ99Z.p_strVersion = versionName
            Else
                ITZ99Z.p_strVersion = "STD"
            End If
        Else
            ITZ99Z.p_strVersion = "STD"
        End If
        'REPORT格納先を取得する
        'バージョン別のパスを設定する
        ITZ99Z.p_strReportPath = ITZ99Z.Combine("..\" & ITZ99Z.REPORTFLD, ITZ99Z.p_strChainCD)

        'スキーマパス設定
        ITZ99Z.p_strSchemaPath = String.Empty

        'スキーマパス
        If ITZ99Z.p_ITZ09E.GetConfInfo("DTDPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drRows) Then
            If Not IsDBNull(drRows(0).Item("VALUE")) Then
                versionName = drRows(0).Item("VALUE")
                'デバック用に
                'バージョン名設定
                'VERSIONセクション
                ITZ99Z.p_strSchemaPath = "..\" & versionName
            End If
        End If
        'DTDPATH
        'ITJのConfigを読み込む
        ITZ99Z.p_ITZ09E.GetConfFile("ITJP")
        ' The ITJ config and this module's config are read last, because the loop left the ITAP
        ' config loaded.
        ITZ99Z.p_ITZ09E.GetConfFile("ITJP", "ITJ01", c_STRMODCONF)

        Me.Enabled = True

    End Sub

    '**********************************************************************************
    '*　【機能】　受信データのインポートと帳票発行を行う
    '*　【戻値】　True:正常終了　False:異常終了または該当データなし
    '*　【備考】　None
    '**********************************************************************************
    Private Function LPblnImportData_NSK(ByVal paraOutfile As String, paraCmhno As Long) As Boolean
        ' Imports the downloaded fixed-length TJYFMT file with ITA014. When the import found
        ' errors, it prints a proof list and records the proof issue time; it then prints slips if
        ' the checkbox asks for them. Returns False on any failed step or when the file holds no
        ' data.
        Const cFuncName As String = "LPblnImportDataNSK"
        Dim drShain() As DataRow
        '共通クラス
        Dim regdairecostflg As Boolean
        Dim ITA099EO As New ITAP.ClsITA099        'インポートのクラス

        ' Stays True unless slip data cannot be built. It decides whether the no-data notice at
        ' the end lists slip issuance.
        regdairecostflg = True

        'データインポート用データ取込クラスの生成
        Dim ITA014EO As ITAP.ClsITA014              'インポートのクラス
        Dim ITA052EO As ITAP.ClsITA052              '伝票印字のクラス
        Dim ITA091EO As ITAP.ClsITA091              '受信プルーフのクラス


        'インポート設定
        ITA014EO = New ITAP.ClsITA014(ITZ99Z, ITA099EO)

        ITA014EO.p_strFileID = "TJYFMT"                 '基端からの受領データ
        ITA014EO.p_strFormat = "FIXED"                  '固定長形式
        ITA014EO.p_strFilePath = paraOutfile        'dwnファイル
        ITA014EO.p_intCMHNO = paraCmhno        '受信した日時

        'データインポート実行
        If Not ITA014EO.ImportData(False) Then
            Return False
        End If

        '該当データなしの場合
        If Not ITA014EO.p_blnContainsData Then
            ' A file without data ends here with False, before any report is printed.
            Return False
        End If

        ' Errors do not stop processing. After the proof list is printed and its issue time is
        ' stored with PROOF, the routine continues to slip issuance.
        If ITA014EO.p_blnContainError Then

            'エラーありの場合、受信プルーフ帳票印字用データを作成
            If Not ITA014EO.CreateDSProof(dsTempProof) Then
                Return False
            End If
            'プルーフリスト発行
            '処理中のメッセージを表示
            ITA091EO = New ITAP.ClsITA091(ITZ99Z, ITA099EO)


            ITA091EO.dsTemp = dsTempProof
            If Not ITA091EO.PrintReport(1) Then
                ' Each failure path disposes the print object before returning False.
                ITA091EO.Dispose()
                Return False
            End If
            'プルーフリスト発行日時登録処理
            If Not ITA014EO.LPblnUpdDSH("PROOF") Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "受信プルーフリスト発行日時の更新に失敗しました。", Me.Text)
                ITA091EO.Dispose()
                Return False
            End If
            ITA091EO.Dispose()

        End If

        '伝票発行
        If Me.chkDenpyo.Checked Then
            '伝票発行処理
            'Config.iniの同期
            If Not ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ITA01") Then
                ' If the ITA01 function config cannot be loaded the routine fails. Otherwise, when
                ' that config marks the CLSITA011 slip checkbox VISIBLE as FALSE, the routine
                ' returns True without printing slips or showing the no-data notice.
                Return False
            End If
            'FUNCCONFの読込く
            'Config.iniのコントロール更新
            If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", _
                                        "CLSITA011", _
                                        "chkDenpyo", "VISIBLE", _
                                        ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), _
                                        drShain) Then

                '値のチェック
                If drShain(0).Item("VALUE") = "FALSE" Then
                    'メニューとはきびジャンルとする
                    Return True
                End If

            End If

            '伝票発行処理
            '処理中のメッセージを表示
            If ITA014EO.CreateDSDenpyo(dsTempDenpyo) Then
                'テンポラリテーブルから、TMPHEDとTMPDATを抽出し、データセットに格納する
                ITA052EO = New ITAP.ClsITA052(ITZ99Z, ITA099EO)       '伝票印字のインスタンス

                ' The slip data goes to the ITA052 print class. After printing, LPblnUpdDSH with
                ' DEN records the slip issue time, so a print failure leaves the time unrecorded.
                ITA052EO.dsTemp = dsTempDenpyo

                '伝票発行
                If Not ITA052EO.PrintReport Then
                    ITA052EO.Dispose()
                    Return False
                End If

                'データ更新
                If Not ITA014EO.LPblnUpdDSH("DEN") Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                    ITA052EO.Dispose()
                    Return False
                End If
                ITA052EO.Dispose()
            Else
                ' Missing slip data is not treated as an error here. The routine still returns
                ' True and reports the missing data in the notice below.
                regdairecostflg = False
            End If

        End If

        Dim strNotExists As String = String.Empty
        ' With slips missing, the notice shows the no-data heading followed by a new line and the
        ' slip issuance item. With nothing missing, no message is shown.
        If Not regdairecostflg Then strNotExists &= vbNewLine & "伝票発行"
        If strNotExists <> String.Empty Then
            strNotExists = "以下の項目は該当データがありません。" & strNotExists
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, strNotExists, Me.Text)
        End If

        Return True
    End Function

    '**********************************************************************************
    '*　【機能】　受信データのインポートと帳票発行を行う
    '*　【戻値】　True:正常終了　False:異常終了または該当データなし
    '*　【備考】　None
    '**********************************************************************************
    Private Function LPblnImportData_STD(ByVal paraOutfile As String, paraCmhno As Long) As Boolean
        ' Follows the same flow as the NSK routine, using ITA013, ITA031 and ITA051, with three
        ' differences. The proof list issue time is not recorded. Failure to build slip data
        ' returns False instead of giving a notice. The slip issue time is stored through
        ' LPblnUpdDNH.
        Const cFuncName As String = "LPblnImportData"
        Dim drShain() As DataRow
        '共通クラス
        Dim ITA099EO As New ITAP.ClsITA099        'インポートのクラス

        'データインポート用データ取込クラスの生成
        Dim ITA013EO As ITAP.ClsITA013              'インポートのクラス
        Dim ITA051EO As ITAP.ClsITA051              '伝票印字のクラス
        Dim ITA031EO As ITAP.ClsITA031              '受信プルーフのクラス


        'インポート設定
        ITA013EO = New ITAP.ClsITA013(ITZ99Z, ITA099EO)

        ITA013EO.p_strFileID = "TJYFMT"                 '基端からの受領データ
        ITA013EO.p_strFormat = "FIXED"                  '固定長形式
        ITA013EO.p_strFilePath = paraOutfile        'dwnファイル
        ITA013EO.p_intCMHNO = paraCmhno        '受信した日時

        'データインポート実行
        If Not ITA013EO.ImportData() Then
            Return False
        End If

        '該当データなしの場合
        If Not ITA013EO.p_blnContainsData Then
            Return False
        End If

        If ITA013EO.p_blnContainError Then

            'エラーありの場合、受信プルーフ帳票印字用データを作成
            If Not ITA013EO.CreateDSProof(dsTempProof) Then
                Return False
            End If
            'プルーフリスト発行
            '処理中のメッセージを表示
            ITA031EO = New ITAP.ClsITA031(ITZ99Z, ITA099EO)

            ITA031EO.dsTemp = dsTempProof
            If Not ITA031EO.PrintReport Then
                ITA031EO.Dispose()
                Return False
            End If
            ITA031EO.Dispose()

        End If

        '伝票発行
        If Me.chkDenpyo.Checked Then
            '伝票発行処理
            'Config.iniの同期
            If Not ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ITA01") Then
                Return False
            End If
            'FUNCCONFの読込く
            'Config.iniのコントロール更新
            If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", _
                                        "CLSITA011", _
                                        "chkDenpyo", "VISIBLE", _
                                        ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), _
                                        drShain) Then

                '値のチェック
                If drShain(0).Item("VALUE") = "FALSE" Then
                    'メニューとはきびジャンルとする
                    Return True
                End If

            End If

            '伝票発行処理
            '処理中のメッセージを表示
            If Not ITA013EO.CreateDSDenpyo(dsTempDenpyo) Then
                Return False
            End If
            'テンポラリテーブルから、TMPHEDとTMPDATを抽出し、データセットに格納する
            ITA051EO = New ITAP.ClsITA051(ITZ99Z, ITA099EO)       '伝票印字のインスタンス

            ITA051EO.dsTemp = dsTempDenpyo

            '伝票発行
            If Not ITA051EO.PrintReport Then
                ITA051EO.Dispose()
                Return False
            End If

            ' The issue time is stored only after the slips have printed, so a print failure
            ' leaves it unset.
            If Not ITA013EO.LPblnUpdDNH("DEN") Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                ITA051EO.Dispose()
                Return False
            End If

            ITA051EO.Dispose()
        End If

        Return True
    End Function


    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        ' Only the first button, at index 0, closes the form; clicks on any other button do
        ' nothing.
        Dim iIndex As Integer = Me.ctlToolBar_Exit.Buttons.IndexOf(e.Button)
        Select Case iIndex
            Case 0  '戻る
                Me.Close()
        End Select
    End Sub

    Private Sub setTaltanoServerText()
        Dim rowsMsg As DataRow() = Nothing
        ' Fixed value that identifies the west server; it is compared against the CONIP entry of
        ' the system config.
        Dim westServerUrl As String = "https://west-server.example/fl340_http//HttpMainControlServlet"

        If ITZ99Z.p_ITZ09E.GetConfInfo("CONIP", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowsMsg) Then
            ' Any CONIP value other than this exact string is labelled as the east server.
            If westServerUrl = rowsMsg(0)("Value") Then
                lblServer.Text = "西サーバ"
            Else
                lblServer.Text = "東サーバ"
            End If
        End If

        ' Both labels are shown even when CONIP is missing; in that case lblServer keeps its
        ' current text.
        lblServerTitle.Visible = True
        lblServer.Visible = True
    End Sub
End Class

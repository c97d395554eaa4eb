''' <summary>
''' Runs the receive of the "TPAFMT" file in two stages. On load it applies the ITOPKP/ITOPKP01
''' function config, hides ctlToolBar and writes a start history entry. Start asks for confirmation,
''' then runs a ClsITOPKP012 download (normal or re-receive, as chosen by the radio buttons); only
''' if that succeeds does a ClsITOPKP013 import read the downloaded file as FIXED format, using the
''' output path and number the downloader produced. On close it drops that config and writes the
''' finish entry before the base OnClosed runs.
''' </summary>
Public Class ClsITOPKP011
    Inherits ITZP.ClsITZ013

#Region "宣言"
    ''' <summary>
    ''' Public, so the downloader and importer share the same instance that this form's config and
    ''' history calls use.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z  'ITZ99Zオブジェクト変数宣言
    Public ITO99Z As ITOP.ClsITO99Z  'ITO99Zオブジェクト変数宣言
    Public ITOPKP098 As ClsITOPKP098    'ITOPKP098オブジェクト変数宣言

    ''' <summary>
    ''' Set from the importer's p_STRUpdateTime during a Start run.
    ''' </summary>
    Public p_STRUpdateYMD As String    '抽出年月日時分秒

    '定数
    Private Const c_ReceiveFileNM As String = "TPAFMT"
    ''' <summary>
    ''' Format name passed to the importer.
    ''' </summary>
    Private Const c_Format_fix As String = "FIXED"
    Private Const c_ITOPKP As String = "ITOPKP"
    ''' <summary>
    ''' Together with c_ITOPKP, names the config that is loaded in OnLoad and dropped in OnClosed.
    ''' </summary>
    Private Const c_ITOPKP01 As String = "ITOPKP01"

    Private Const c_Start As String = "開始"
    Private Const c_Finish As String = "終了"
    Private Const c_Kakunin As String = "確認"
    ''' <summary>
    ''' Text of the confirmation dialog shown before the download begins.
    ''' </summary>
    Private Const c_Msg As String = "買掛データ受信処理を開始します"

    Public strSQL As String            'SQL文字列
#End Region

#Region "Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITOPKP098 = New ClsITOPKP098

    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITOPKP098 = New ClsITOPKP098

    End Sub

    ''' <summary>
    ''' Both references come from the menu form, so this form's history and config calls share its
    ''' ITZ99Z.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPKP098 = New ClsITOPKP098

    End Sub

#End Region

#Region "定数定義"
#End Region

#Region "共通処理"

#Region "起動時処理"

    '開始
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        With ITZ99Z.p_ITZ09E
            'コンフィグデータの取得

            If .GetConfFile(c_ITOPKP, c_ITOPKP01) Then
                ' Reached only when GetConfFile succeeds, and reads p_dsFuncConf rather than the
                ' menu's p_dsSubConf.
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))

                .SetCtlProp(Me.Name, Me.grpMode, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.rdoNormal, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.rdoRereceive, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.btnStart, .p_dsFuncConf.Tables(0))


                ' The exit button is then reached through ctlToolBar_Exit.
                ctlToolBar.Visible = False

                Me.Refresh()


                'オペレーション履歴を追加
                ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                               ITZ99Z.p_strChainCD, _
                                               ITZ99Z.p_strChainNM, _
                                               ITZ99Z.p_strVenderCD, _
                                               ITZ99Z.p_strVenderNM, _
                                               ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                               ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Start)
            End If
        End With
    End Sub


#End Region


#Region "終了時処理"
    '終了後
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        'コンフィグデータの破棄
        ITZ99Z.p_ITZ09E.DropConfData(c_ITOPKP, c_ITOPKP01)

        'オペレーション履歴を追加
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                    ITZ99Z.p_strChainCD, _
                                    ITZ99Z.p_strChainNM, _
                                    ITZ99Z.p_strVenderCD, _
                                    ITZ99Z.p_strVenderNM, _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Finish)

        ' The config is dropped and the history written before the base handler runs.
        MyBase.OnClosed(e)
    End Sub

    ''' <summary>
    ''' [ToolBar]ボタンクリック
    ''' </summary>
    ''' <param name="sender">イベントを発生させたオブジェクト</param>
    ''' <param name="e">イベントデータを保持するToolBarButtonClickEventArgs
    ''' </param>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, _
                                         ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Dim btnIndex As Integer
        ' The index is always looked up in ctlToolBar_Exit.Buttons, whichever toolbar raised the
        ' event.
        btnIndex = ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        '何番目のボタン？
        Select Case btnIndex
            Case 0  '終了
                '終了ボタンが押された場合
                'フォームクローズ
                Me.Close()

        End Select
    End Sub

#End Region

#End Region

#Region "各コントロール処理"

    ''' <summary>
    ''' [開始]ボタンクリック
    ''' </summary>
    ''' <param name="sender">イベントを発生させたオブジェクト</param>
    ''' <param name="e">イベントデータを保持するEventArgs
    ''' </param>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click


        '開始しますか？
        'はい押下時、処理を開始する
        If ITZ99Z.p_ITZ09C.ShowMsgBox(94, c_Msg, c_Kakunin) _
                                                    <> MsgBoxResult.No Then

            'マウスカーソルを待機にする
            Cursor = Cursors.WaitCursor
            '開始ボタンを使用不可にする
            Me.Enabled = False

            ' Reached for any dialog result other than No; the downloader gets the shared ITZ99Z
            ' and this form's ITOPKP098 instance.
            Dim frmDown As New ClsITOPKP012(ITZ99Z, ITOPKP098)
            Dim frmImp As ClsITOPKP013
            'ダウンロード
            frmDown.strFileID = c_ReceiveFileNM

            '再受信の場合はTrueを設定する
            frmDown.p_blnSaiJyushin = rdoRereceive.Checked
            ' Uses strFileID and p_blnSaiJyushin, which is True when the re-receive option is
            ' checked; on False nothing is imported and the form is re-enabled.
            If frmDown.BiginDownload() Then
                'インポート
                frmImp = New ClsITOPKP013(ITZ99Z, ITO99Z)

                frmImp.p_strFileID = c_ReceiveFileNM
                frmImp.p_strFormat = c_Format_fix
                ' The importer reads the file the downloader just wrote, and gets the downloader's
                ' lngCMHNO value.
                frmImp.p_strFilePath = frmDown.strOutfileName
                frmImp.p_intCMHNO = frmDown.lngCMHNO

                ' Copied after the importer is set up but before ImportData is called.
                p_STRUpdateYMD = frmImp.p_STRUpdateTime

                If frmImp.ImportData() Then

                    Dim blnDataFlg As Boolean

                    blnDataFlg = frmImp.p_blnContainsData

                End If

            End If

            'マウスカーソルを元に戻す
            Cursor = Cursors.Default
            '開始ボタンを使用可にする
            Me.Enabled = True
        End If

    End Sub

#End Region
End Class

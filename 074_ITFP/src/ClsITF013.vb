' Edits one connection-settings record for the current chain and vendor pair, stored as a row of
' the general config table named by c_XmlNM inside ITZ99Z.p_ITZ09E.p_dsModConf. OnLoad loads this
' form's own config and that table, keeping the table's row count in intXML. LP_InitForm then
' fills the controls from the row whose CF013_SYA_CD and CF013_TRI_CD match ITZ99Z.p_strChainCD
' and p_strVenderCD, or from built-in defaults. Saving always runs LP_DataCheckProc before
' LP_DataSaveProc, which updates that row or appends one, writes the file and then drops the
' in-memory copy. Because the save drops the data, btnFILE_Click reloads the file before the form
' can be used again.
Option Strict Off
Option Explicit On 
Imports ITZP

Public Class ClsITF013

    ''' <summary>
    ''' Every config read and write, control-error helper, history write and the chain and vendor
    ''' codes that select the row go through this shared object.
    ''' </summary>
    Public ITZ99Z As ClsITZ99Z '共通クラス
    ''' <summary>
    ''' Not used by this form's own logic; it is only passed on to ClsITF019 in btnFILE_Click.
    ''' </summary>
    Public ITF099 As ClsITF099

    ''' <summary>
    ''' Standalone constructor that builds its own ITZ99Z and ITF099, so the chain and vendor codes
    ''' come from that new instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ClsITZ99Z(False)
        ITF099 = New ClsITF099
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' Constructor for opening from another screen: it keeps the caller's ITZ99Z and ITF099 rather
    ''' than new ones, so both forms see the same loaded config data and the same chain and vendor
    ''' codes.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

#Region "定数定義"
    '区切り
    Private Const c_strSep As String = " ： "

#End Region

#Region "モジュールレベル変数宣言"
    ''' <summary>
    ''' -1 means the general config table has not been loaded; otherwise it is the row count at the
    ''' last load. It bounds the row searches in LP_InitForm and LP_DataSaveProc and tells
    ''' LP_DataSaveProc whether it must create the table.
    ''' </summary>
    Private intXML As Integer = -1
    ''' <summary>
    ''' Used both as the key for GetConfFile, PutConfFile and DropConfData, which are called with
    ''' empty module and program names, and as the table name inside p_dsModConf.
    ''' </summary>
    Private c_XmlNM As String = "CFZTCP"


#End Region

#Region " フォームイベント定義 "

    ''' <summary>
    ''' フォームロードイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' This form's own config must load first; if it cannot, the form closes and disposes
        ' itself before any history entry is written.
        With ITZ99Z.p_ITZ09E

            '設定ファイル見れるかどうか
            If .GetConfFile("ITFP", "ITF01", "CLSITF013") = False Then
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If
            ' Applies the CLSITF013 table to this form's controls and properties.
            .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables("CLSITF013"))

            '一般設定ファイル
            If .GetConfFile("", "", c_XmlNM) = True Then
                ' When the general file cannot be read, intXML stays -1, so LP_InitForm falls back
                ' to defaults and a later save creates the table from scratch.
                intXML = .p_dsModConf.Tables(c_XmlNM).Rows.Count
            End If
        End With

        ' LP_InitForm depends on intXML and the loaded table, so it has to run after both config
        ' loads above.
        LP_InitForm()

        '履歴処理
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    ''' <summary>
    ''' フォームクロージングイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)


    End Sub

    ''' <summary>
    ''' フォームクロースイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' Releases both data sets loaded in OnLoad, or reloaded in btnFILE_Click, before the end
        ' of the screen is written to the history.
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF01", "CLSITF013")
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        '履歴処理
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region " フォーム内部処理 "

    '各操作処理の振り分け
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        ' One handler serves both toolbars. The sender's control name picks the toolbar, and
        ' within ctlToolBar the clicked button's index picks the action.
        Select Case DirectCast(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar"
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    ' Index 0 reloads the stored values, or the defaults, and discards any unsaved
                    ' input.
                    Case 0
                        '「リセット」ボタンクリック
                        Call LP_InitForm()
                        Exit Sub

                    ' Index 1 validates, asks for confirmation, then saves and closes. A failed
                    ' check or a No answer leaves the form open with its input intact.
                    Case 1
                        '「保存」ボタンクリック
                        If LP_DataCheckProc() = True Then
                            If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を設定ファイルに保存します。宜しいですか", Me.Text) = MsgBoxResult.Yes Then
                                Call LP_DataSaveProc()
                                Me.Close()
                            Else
                                Exit Sub
                            End If
                        Else
                            Exit Sub
                        End If
                End Select

            ' The exit toolbar closes without saving; OnClosed still drops the config data.
            Case "ctlToolBar_Exit"
                Me.Close()
        End Select

    End Sub

    '画面初期化処理
    Private Sub LP_InitForm()
        ' Clears every input, then loads the saved settings for the current chain and vendor pair,
        ' or defaults when no row matches.
        Dim ctl01 As Control
        Dim li_Row As Integer
        Dim li_CornerPosition As Integer
        Dim li_CornerLen As Integer
        Dim IntIPAdrs4 As Integer
        Dim DouFlg As Boolean

        '項目クリア処理
        DouFlg = False
        ' Only direct children of ctlPanel are visited. The name prefix decides the reset: txt and
        ' cbo controls are emptied, num controls are set to 0, and each one has its error mark
        ' released.
        For Each ctl01 In Me.ctlPanel.Controls
            If Mid$(ctl01.Name, 1, 3) = "txt" Or Mid$(ctl01.Name, 1, 3) = "cbo" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctl01)
                ctl01.Text = String.Empty
            ElseIf Mid$(ctl01.Name, 1, 3) = "num" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctl01)
                ctl01.Text = 0
            End If
        Next

        ' Provisional choice for each option pair. Stored codes overwrite it when a matching row
        ' is found; when none is, the defaults further down replace it.
        rdo_JIS.Checked = True
        rdo_HOST.Checked = True
        rdo_DAIAL.Checked = True
        rdo_TOON.Checked = True
        rdo_NOT_USED.Checked = True

        If intXML <> -1 Then
            For li_Row = 0 To intXML - 1
                With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
                    ' A row matches only when CF013_TRI_CD equals the vendor code and CF013_SYA_CD
                    ' equals the chain code. The first match is used and the loop exits.
                    If .Rows(li_Row).Item("CF013_TRI_CD") <> ITZ99Z.p_strVenderCD Or .Rows(li_Row).Item("CF013_SYA_CD") <> ITZ99Z.p_strChainCD Then

                    Else
                        txt_APP_PATH.Text = .Rows(li_Row).Item("CF013_APP_PATH") 'アプリ格納パス
                        num_TOUT_CNT.ValueText = .Rows(li_Row).Item("CF013_TOUT_CNT") '無通信タイマー値
                        txt_YOUR_ID.Text = .Rows(li_Row).Item("CF013_YOUR_ID") '相手センター確認コード
                        txt_MY_ID.Text = .Rows(li_Row).Item("CF013_MY_ID") '当方センター確認コード
                        txt_NINSHO.Text = .Rows(li_Row).Item("CF013_NINSHO") '認証ユーザー情報
                        txt_NINSHO_PAS.Text = .Rows(li_Row).Item("CF013_NINSHO_PASS") '認証パスワード
                        txt_PPP_NAME.Text = .Rows(li_Row).Item("CF013_PPP_NAME") 'ダイヤルアップ名
                        txt_HOST_NAME.Text = .Rows(li_Row).Item("CF013_HOST_NAME") '接続先ホスト
                        txt_ZG_PASS.Text = .Rows(li_Row).Item("CF013_ZG_PASS") '全銀パスワード
                        li_CornerPosition = InStr(1, .Rows(li_Row).Item("CF013_IP_ADRS"), ".") - 1
                        num_IP1.Text = Mid$(.Rows(li_Row).Item("CF013_IP_ADRS"), 1, li_CornerPosition) 'IPアドレス１
                        IntIPAdrs4 = InStr(1, .Rows(li_Row).Item("CF013_IP_ADRS"), ".") + 1
                        li_CornerLen = InStr(IntIPAdrs4, .Rows(li_Row).Item("CF013_IP_ADRS"), ".") - IntIPAdrs4

                        num_IP2.Text = Mid$(.Rows(li_Row).Item("CF013_IP_ADRS"), IntIPAdrs4, li_CornerLen) 'IPアドレス２
                        IntIPAdrs4 = InStr(IntIPAdrs4, .Rows(li_Row).Item("CF013_IP_ADRS"), ".") + 1
                        li_CornerLen = InStr(IntIPAdrs4, .Rows(li_Row).Item("CF013_IP_ADRS"), ".") - IntIPAdrs4

                        num_IP3.Text = Mid$(.Rows(li_Row).Item("CF013_IP_ADRS"), IntIPAdrs4, li_CornerLen) 'IPアドレス3
                        IntIPAdrs4 = InStr(IntIPAdrs4, .Rows(li_Row).Item("CF013_IP_ADRS"), ".") + 1
                        li_CornerLen = Len(.Rows(li_Row).Item("CF013_IP_ADRS")) - IntIPAdrs4 + 2

                        num_IP4.Text = Mid$(.Rows(li_Row).Item("CF013_IP_ADRS"), IntIPAdrs4, li_CornerLen) 'IPアドレス4

                        ' Each stored code checks one button of its pair: J or E for PASS_CODE,
                        ' and 0 or 1 for PULSEDIAL, CHK_HOST_NAME, CONNECT and LINE_TYPE. Any
                        ' other value leaves the provisional choice from above.
                        If .Rows(li_Row).Item("CF013_PASS_CODE") = "J" Then
                            rdo_JIS.Checked = True
                        End If
                        If .Rows(li_Row).Item("CF013_PASS_CODE") = "E" Then
                            rdo_EBCDIC.Checked = True
                        End If
                        If .Rows(li_Row).Item("CF013_PULSEDIAL") = "0" Then
                            rdo_TOON.Checked = True
                        End If
                        If .Rows(li_Row).Item("CF013_PULSEDIAL") = "1" Then
                            rdo_PALS.Checked = True
                        End If
                        If .Rows(li_Row).Item("CF013_CHK_HOST_NAME") = "0" Then
                            rdo_NOT_USED.Checked = True
                        End If
                        If .Rows(li_Row).Item("CF013_CHK_HOST_NAME") = "1" Then
                            rdo_USED.Checked = True
                        End If
                        If .Rows(li_Row).Item("CF013_CONNECT") = "0" Then
                            rdo_HOST.Checked = True
                        End If
                        If .Rows(li_Row).Item("CF013_CONNECT") = "1" Then
                            rdo_PASOKON.Checked = True
                        End If
                        If .Rows(li_Row).Item("CF013_LINE_TYPE") = "0" Then
                            rdo_DAIAL.Checked = True
                        End If
                        If .Rows(li_Row).Item("CF013_LINE_TYPE") = "1" Then
                            rdo_LAN.Checked = True
                        End If
                        ' Marks that a saved row was applied, so the defaults block below is
                        ' skipped.
                        DouFlg = True
                        num_LOCAL_NO.Text = .Rows(li_Row).Item("CF013_LOCAL_NO")
                        Exit For
                    End If
                End With
            Next li_Row
        End If

        ' Applied only when no row matched. These defaults differ from the provisional choices
        ' above for the code pair (EBCDIC instead of JIS) and the connection pair (PASOKON instead
        ' of HOST).
        If DouFlg = True Then
        Else
            num_TOUT_CNT.ValueText = 30 '無通信タイマー値
            txt_PPP_NAME.Text = "全銀TCPIP" 'ダイヤルアップ名
            rdo_EBCDIC.Checked = True
            rdo_TOON.Checked = True
            rdo_NOT_USED.Checked = True
            rdo_PASOKON.Checked = True
            rdo_DAIAL.Checked = True
            num_LOCAL_NO.Text = 1
        End If

    End Sub

    ''' <summary>
    ''' 参照リンククリックイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub lnk_APP_PATH_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_APP_PATH.LinkClicked
        ' Opens ClsITZ015 as a modal folder picker. Its strDir is read after the dialog returns
        ' but before it is disposed, and it replaces whatever is in the path box.
        Dim frmITZ015 As New ClsITZ015

        frmITZ015.ShowDialog()
        txt_APP_PATH.Text = frmITZ015.strDir
        frmITZ015.Dispose()

    End Sub

    '画面入力情報をXMLに格納
    Private Function LP_DataSaveProc() As Boolean
        ' Writes the screen into the matching row, or appends a new row keyed by the current chain
        ' and vendor codes. It then persists the file and drops the in-memory data, so the table
        ' must be reloaded before the next save.
        Dim dr As DataRow
        Dim dt As DataTable
        Dim li_cnt As Integer
        Dim bolDBFlg As Boolean

        bolDBFlg = False
        With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
            ' intXML from the last load bounds the search. With -1 the loop body never runs and
            ' bolDBFlg stays False, so a new row is added further down.
            For li_cnt = 0 To intXML - 1
                If .Rows(li_cnt).Item("CF013_TRI_CD") <> ITZ99Z.p_strVenderCD Or .Rows(li_cnt).Item("CF013_SYA_CD") <> ITZ99Z.p_strChainCD Then
                Else
                    .Rows(li_cnt).Item("CF013_APP_PATH") = Trim(txt_APP_PATH.Text) 'アプリ格納パス
                    .Rows(li_cnt).Item("CF013_TOUT_CNT") = Trim(num_TOUT_CNT.Text) '無通信タイマー値
                    .Rows(li_cnt).Item("CF013_YOUR_ID") = Trim(txt_YOUR_ID.Text) '相手センター確認コード
                    .Rows(li_cnt).Item("CF013_MY_ID") = Trim(txt_MY_ID.Text) 'クライアントＩＤ（当方センター確認コード）
                    .Rows(li_cnt).Item("CF013_NINSHO") = Trim(txt_NINSHO.Text) '認証ユーザー情報
                    .Rows(li_cnt).Item("CF013_NINSHO_PASS") = Trim(txt_NINSHO_PAS.Text) '認証パスワード
                    .Rows(li_cnt).Item("CF013_PPP_NAME") = Trim(txt_PPP_NAME.Text) 'ダイヤルアップ名

                    .Rows(li_cnt).Item("CF013_HOST_NAME") = Trim(txt_HOST_NAME.Text) 'ホスト名
                    .Rows(li_cnt).Item("CF013_ZG_PASS") = Trim(txt_ZG_PASS.Text) '全銀パスワード

                    .Rows(li_cnt).Item("CF013_IP_ADRS") =
                            Trim(num_IP1.Text) & "." & _
                            Trim(num_IP2.Text) & "." & _
                            Trim(num_IP3.Text) & "." & _
                            Trim(num_IP4.Text) 'ホストＩＰアドレス
                    ' A code is written for each pair only when one of its buttons is checked. If
                    ' neither is checked, the existing row keeps its previous code; in a new row
                    ' that column stays unset.
                    If rdo_JIS.Checked = True Then
                        .Rows(li_cnt).Item("CF013_PASS_CODE") = "J" '接続コード体系
                    End If
                    If rdo_EBCDIC.Checked = True Then
                        .Rows(li_cnt).Item("CF013_PASS_CODE") = "E" '接続コード体系
                    End If
                    If rdo_TOON.Checked = True Then
                        .Rows(li_cnt).Item("CF013_PULSEDIAL") = "0" 'ダイヤルタイプ
                    End If
                    If rdo_PALS.Checked = True Then
                        .Rows(li_cnt).Item("CF013_PULSEDIAL") = "1" 'ダイヤルタイプ
                    End If
                    If rdo_NOT_USED.Checked = True Then
                        .Rows(li_cnt).Item("CF013_CHK_HOST_NAME") = "0" '接続先ホストのチェック
                    End If
                    If rdo_USED.Checked = True Then
                        .Rows(li_cnt).Item("CF013_CHK_HOST_NAME") = "1" '接続先ホストのチェック
                    End If
                    If rdo_HOST.Checked = True Then
                        .Rows(li_cnt).Item("CF013_CONNECT") = "0" '接続形態
                    End If
                    If rdo_PASOKON.Checked = True Then
                        .Rows(li_cnt).Item("CF013_CONNECT") = "1" '接続形態
                    End If
                    If rdo_DAIAL.Checked = True Then
                        .Rows(li_cnt).Item("CF013_LINE_TYPE") = "0" '通信回線
                    End If
                    If rdo_LAN.Checked = True Then
                        .Rows(li_cnt).Item("CF013_LINE_TYPE") = "1" '通信回線
                    End If
                    .Rows(li_cnt).Item("CF013_LOCAL_NO") = num_LOCAL_NO.Text
                    bolDBFlg = True
                    Exit For
                End If
            Next li_cnt
        End With

        ' A table that was never loaded is created in the DataSet with 18 columns. Columns.Add
        ' with a name only makes each column a String column.
        If intXML = -1 Then
            dt = ITZ99Z.p_ITZ09E.p_dsModConf.Tables _
        .Add(c_XmlNM)
            dt.Columns.Add("CF013_SYA_CD")
            dt.Columns.Add("CF013_TRI_CD")
            dt.Columns.Add("CF013_APP_PATH")
            dt.Columns.Add("CF013_LINE_TYPE")
            dt.Columns.Add("CF013_YOUR_ID")
            dt.Columns.Add("CF013_MY_ID")
            dt.Columns.Add("CF013_PASS_CODE")
            dt.Columns.Add("CF013_ZG_PASS")
            dt.Columns.Add("CF013_CONNECT")
            dt.Columns.Add("CF013_TOUT_CNT")
            dt.Columns.Add("CF013_PPP_NAME")
            dt.Columns.Add("CF013_IP_ADRS")
            dt.Columns.Add("CF013_NINSHO")
            dt.Columns.Add("CF013_NINSHO_PASS")
            dt.Columns.Add("CF013_CHK_HOST_NAME")
            dt.Columns.Add("CF013_HOST_NAME")
            dt.Columns.Add("CF013_PULSEDIAL")
            dt.Columns.Add("CF013_LOCAL_NO")

        Else
            dt = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
        End If

        ' No existing row was updated, so a new row is keyed with SYA_CD set to the chain code and
        ' TRI_CD set to the vendor code.
        If bolDBFlg = False Then
            dr = dt.NewRow()

            dr.Item("CF013_SYA_CD") = ITZ99Z.p_strChainCD
            dr.Item("CF013_TRI_CD") = ITZ99Z.p_strVenderCD
            dr.Item("CF013_APP_PATH") = Trim(txt_APP_PATH.Text) 'アプリ格納パス
            dr.Item("CF013_TOUT_CNT") = Trim(num_TOUT_CNT.Text) '無通信タイマー値
            dr.Item("CF013_YOUR_ID") = Trim(txt_YOUR_ID.Text) '相手センター確認コード
            dr.Item("CF013_MY_ID") = Trim(txt_MY_ID.Text) 'クライアントＩＤ（当方センター確認コード）
            dr.Item("CF013_NINSHO") = Trim(txt_NINSHO.Text) '認証ユーザー情報
            dr.Item("CF013_NINSHO_PASS") = Trim(txt_NINSHO_PAS.Text) '認証パスワード
            dr.Item("CF013_PPP_NAME") = Trim(txt_PPP_NAME.Text) 'ダイヤルアップ名

            dr.Item("CF013_HOST_NAME") = Trim(txt_HOST_NAME.Text) 'ホスト名
            dr.Item("CF013_ZG_PASS") = Trim(txt_ZG_PASS.Text) '全銀パスワード

            dr.Item("CF013_IP_ADRS") =
                    Trim(num_IP1.Text) & "." & _
                    Trim(num_IP2.Text) & "." & _
                    Trim(num_IP3.Text) & "." & _
                    Trim(num_IP4.Text) 'ホストＩＰアドレス
            If rdo_JIS.Checked = True Then
                dr.Item("CF013_PASS_CODE") = "J" '接続コード体系
            End If
            If rdo_EBCDIC.Checked = True Then
                dr.Item("CF013_PASS_CODE") = "E" '接続コード体系
            End If
            If rdo_TOON.Checked = True Then
                dr.Item("CF013_PULSEDIAL") = "0" 'ダイヤルタイプ
            End If
            If rdo_PALS.Checked = True Then
                dr.Item("CF013_PULSEDIAL") = "1" 'ダイヤルタイプ
            End If
            If rdo_NOT_USED.Checked = True Then
                dr.Item("CF013_CHK_HOST_NAME") = "0" '接続先ホストのチェック
            End If
            If rdo_USED.Checked = True Then
                dr.Item("CF013_CHK_HOST_NAME") = "1" '接続先ホストのチェック
            End If
            If rdo_HOST.Checked = True Then
                dr.Item("CF013_CONNECT") = "0" '接続形態
            End If
            If rdo_PASOKON.Checked = True Then
                dr.Item("CF013_CONNECT") = "1" '接続形態
            End If
            If rdo_DAIAL.Checked = True Then
                dr.Item("CF013_LINE_TYPE") = "0" '通信回線
            End If
            If rdo_LAN.Checked = True Then
                dr.Item("CF013_LINE_TYPE") = "1" '通信回線
            End If
            dr.Item("CF013_LOCAL_NO") = num_LOCAL_NO.ValueText

            dt.Rows.Add(dr)
        End If

        ' AcceptChanges marks the edits as committed before PutConfFile writes the table.
        ' DropConfData and Clear then empty the in-memory data while intXML keeps its old count,
        ' which is why btnFILE_Click reloads the file afterwards.
        dt.AcceptChanges()
        ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)
        dt.Clear()

        ' Always returns True; neither caller uses the result.
        Return True
    End Function

    '画面入力値のチェック
    Private Function LP_DataCheckProc() As Boolean
        ' Every failing control is collected with its message in Tag, and the whole set is handed
        ' to SetCtlError at once. The function returns True only when nothing failed.
        Dim lcolErrorCtl As New Collection
        Dim ctlInput As Control

        With ITZ99Z.p_ITZ09C

            '前回のエラーをクリア
            For Each ctlInput In Me.ctlPanel.Controls
                ' Removes the error marks left by a previous check from all txt, cbo and num
                ' controls in ctlPanel.
                If Mid$(ctlInput.Name, 1, 3) = "txt" Or _
                Mid$(ctlInput.Name, 1, 3) = "cbo" Or _
                Mid$(ctlInput.Name, 1, 3) = "num" Then

                    .ReleaseCtlError(ctlInput)
                End If
            Next

            'アプリ格納パス
            If .TextInputCheck(txt_APP_PATH) = False Then
                txt_APP_PATH.Tag = "アプリ格納パスを入力して下さい"
                lcolErrorCtl.Add(txt_APP_PATH)
            Else
                ' A non-empty path must also name a directory that exists.
                If Not System.IO.Directory.Exists(txt_APP_PATH.Text) Then
                    txt_APP_PATH.Tag = "入力されたパスは実在しません"
                    lcolErrorCtl.Add(txt_APP_PATH)
                End If
            End If

            '無通信タイマ値
            If .TextInputCheck(num_TOUT_CNT) = False Then
                num_TOUT_CNT.Tag = "無通信タイマ値を入力して下さい"
                lcolErrorCtl.Add(num_TOUT_CNT)
            End If

            '相手センター確認コード
            If .TextInputCheck(txt_YOUR_ID) = False Then
                txt_YOUR_ID.Tag = "相手センター確認コードを入力して下さい"
                lcolErrorCtl.Add(txt_YOUR_ID)
            End If

            '当方センター確認コード
            If .TextInputCheck(txt_MY_ID) = False Then
                txt_MY_ID.Tag = "当方センター確認コードを入力して下さい"
                lcolErrorCtl.Add(txt_MY_ID)
            End If

            '全銀パスワード
            If .TextInputCheck(txt_ZG_PASS) = False Then
                txt_ZG_PASS.Tag = "全銀パスワードを入力して下さい"
                lcolErrorCtl.Add(txt_ZG_PASS)
            End If

            '契約者回線(ダイヤルアップ)の場合
            If rdo_DAIAL.Checked = True Then
                'ダイヤルアップ名
                If .TextInputCheck(txt_PPP_NAME) = False Then
                    ' The dial-up name and both authentication fields are required only while the
                    ' dial-up line (rdo_DAIAL) is selected; with LAN they are not checked.
                    txt_PPP_NAME.Tag = "ダイヤルアップ名を入力して下さい"
                    lcolErrorCtl.Add(txt_PPP_NAME)
                End If

                '認証ユーザー情報
                If .TextInputCheck(txt_NINSHO) = False Then
                    txt_NINSHO.Tag = "認証ユーザ名を入力して下さい"
                    lcolErrorCtl.Add(txt_NINSHO)
                End If

                '認証パスワード
                If .TextInputCheck(txt_NINSHO_PAS) = False Then
                    txt_NINSHO_PAS.Tag = "認証パスワードを入力して下さい"
                    lcolErrorCtl.Add(txt_NINSHO_PAS)
                End If
            End If

            ' With host-name checking on, only the host name is required and the IP boxes are not
            ' checked. Otherwise each of the four IP parts must be entered and lie between 0 and
            ' 255 inclusive.
            If rdo_USED.Checked = True Then

                'ホスト名
                If .TextInputCheck(txt_HOST_NAME) = False Then
                    txt_HOST_NAME.Tag = "ホスト名を入力して下さい"
                    lcolErrorCtl.Add(txt_HOST_NAME)
                End If
            Else
                'ホストIPアドレス
                '1番目
                If .TextInputCheck(num_IP1) = False Or num_IP1.ValueText < 0 Or num_IP1.ValueText > 255 Then
                    num_IP1.Tag = "ホストＩＰアドレスには0より大きく255以下を入力してください"
                    lcolErrorCtl.Add(num_IP1)
                End If
                '2番目
                If .TextInputCheck(num_IP2) = False Or num_IP2.ValueText < 0 Or num_IP2.ValueText > 255 Then
                    num_IP2.Tag = "ホストＩＰアドレスには0より大きく255以下を入力してください"
                    lcolErrorCtl.Add(num_IP2)
                End If
                '3番目
                If .TextInputCheck(num_IP3) = False Or num_IP3.ValueText < 0 Or num_IP3.ValueText > 255 Then
                    num_IP3.Tag = "ホストＩＰアドレスには0より大きく255以下を入力してください"
                    lcolErrorCtl.Add(num_IP3)
                End If
                '4番目
                If .TextInputCheck(num_IP4) = False Or num_IP4.ValueText < 0 Or num_IP4.ValueText > 255 Then
                    num_IP4.Tag = "ホストＩＰアドレスには0より大きく255以下を入力してください"
                    lcolErrorCtl.Add(num_IP4)
                End If
            End If

            'エラーの集約があればメッセージを表示してエラーコントロールを返す
            .SetCtlError(lcolErrorCtl)

            ' An empty collection means every check passed.
            If lcolErrorCtl.Count = 0 Then
                Return True
            Else
                Return False
            End If

        End With

    End Function

    ''' <summary>
    ''' ファイル情報設定ボタンクリックイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnFILE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFILE.Click
        ' Validates and saves the screen first, so ClsITF019 opens after this row is written and
        ' shares ITZ99Z and ITF099. The general file is then reloaded and intXML recounted,
        ' because the save dropped the data.
        Dim frmITF019 As ClsITF019

        If LP_DataCheckProc() = True Then
            LP_DataSaveProc()
            frmITF019 = New ClsITF019(ITZ99Z, ITF099, 3)

            frmITF019.ShowDialog()
            frmITF019.Dispose()

            With ITZ99Z.p_ITZ09E
                If .GetConfFile("", "", c_XmlNM) = True Then
                    intXML = .p_dsModConf.Tables(c_XmlNM).Rows.Count
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Empty handler; all load work happens in the OnLoad override.
    ''' </summary>
    Private Sub ClsITF013_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
#End Region

End Class

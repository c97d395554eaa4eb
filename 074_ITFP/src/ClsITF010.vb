' Edits the receive and send settings for the current chain and vendor pair (receive/send mode,
' kana name, two phone numbers each, and the default protocol) kept in the CFTRN configuration
' table. OnLoad loads the screen properties and the CFTRN XML through the shared ITZ99Z.p_ITZ09E
' object and records the table's row count in intXML. LP_InitForm then clears the controls and
' fills them from the matching row, or from the chain's DUMMY row. Saving runs LP_DataCheckProc,
' then LP_DataSaveProc, which updates or appends the row and writes the file back. The protocol
' button saves the same way and then opens a settings dialog chosen by the protocol index;
' OnClosed drops both loaded configurations and logs the end of the operation.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports ITZP
Imports ITYP
Imports ITOP
Imports ITBP
Imports System.IO
Imports System.Xml
Imports HTTPLIB
Imports System.Windows.Forms

Public Class ClsITF010
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared context object supplying the chain and vendor codes and names, the environment flag,
    ''' the chain mode, the configuration dataset, control-error helpers and the operation-history
    ''' writer. It is passed unchanged to every child dialog.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z

    '全銀TCP以外用のデータ作成クラス

    Public ITF099 As ClsITF099


#Region "クラス定数定義"

    ''' <summary>
    ''' Stays -1 unless the CFTRN file loads in OnLoad, where it becomes the row count. LP_InitForm
    ''' fills fields only when it is not -1, LP_DataSaveProc scans exactly this many rows, and when
    ''' it is -1 LP_DataSaveProc creates the table itself.
    ''' </summary>
    Private intXML As Integer = -1          'クラスXMLテーブルの行数器
    ''' <summary>
    ''' Serves both as the configuration key, loaded with empty group and function IDs, and as the
    ''' table name inside p_dsModConf.
    ''' </summary>
    Private c_XmlNM As String = "CFTRN"    'クラスXMLテーブル名

#End Region

#Region " Windows フォーム デザイナでサポートされるコード "

    ''' <summary>
    ''' Standalone constructor that builds its own context and ITF099. strYobi is never assigned, so
    ''' the Boolean passed in is False.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Windows フォーム デザイナでは、この呼び出しが必要です。
        InitializeComponent()
        '初期処理をここで行う

        Dim strYobi As Boolean

        ITZ99Z = New ClsITZ99Z(strYobi)

        'ITF099全銀TCP以外用のクラス
        ITF099 = New ClsITF099

        '起動位置
        StartPosition = FormStartPosition.CenterScreen

    End Sub
    ''' <summary>
    ''' Constructor for opening this form from another screen: it keeps the caller's context and
    ''' ITF099 objects, so configuration loaded here lives in the caller's shared dataset.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z _
                  , ByRef paraITF099 As ClsITF099)
        MyBase.New()

        'Windows フォーム デザイナでは、この呼び出しが必要です。
        InitializeComponent()

        '初期処理をここで行う
        '********************************************************************************
        '*  処理概要　：　コンストラクタ
        '*  返り値　　：　なし
        '*  引数　　　：　paraITZ99Z, paraITF099
        '*  備考　　　：　なし
        '********************************************************************************

        ITZ99Z = paraITZ99Z

        'ITF099全銀TCP以外用のクラス
        ITF099 = paraITF099

        '起動位置
        StartPosition = FormStartPosition.CenterScreen

    End Sub

#End Region

    '******************************************************************************
    '*  処理概要　   :   フォームロード時処理
    '*  モジュール名 :   Form_Load
    '*  引き数       :   なし
    '*  返り値       :   なし
    '*  処理説明     :   初期表示処理を行う
    '*  備考         :   クラス起動時に一度実行されます。
    '******************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim MyConfData As ClsITZ09E

        'グループID、機能IDの指定でModuleConfigファイルから機能情報を取得する
        MyConfData = ITZ99Z.p_ITZ09E
        ' Loads this form's own screen configuration by group, function and class ID. On failure
        ' the form closes and disposes at once, so LP_InitForm and the start history entry never
        ' run.
        If MyConfData.GetConfFile("ITFP", "ITF01", "CLSITF010") = False Then
            'NG
            Me.Close()
            Me.Dispose()
            Exit Sub

        Else
            '画面プロパティをセットする
            MyConfData.SetFrmProp(Me.Name, Me, MyConfData.p_dsModConf.Tables("CLSITF010"))

        End If

        MyConfData = Nothing

        'パスと拡張子を指定してXMLデータを格納する
        MyConfData = ITZ99Z.p_ITZ09E
        ' On failure intXML stays -1, so the form opens with blank fields and a later save builds
        ' the CFTRN table from scratch.
        If MyConfData.GetConfFile("", "", c_XmlNM) = True Then
            intXML = MyConfData.p_dsModConf.Tables(c_XmlNM).Rows.Count
        End If
        MyConfData = Nothing

        '初期表示処理
        Call LP_InitForm()
        Me.Refresh()

        ' Writes the start entry of the operation history; OnClosed writes the matching end entry
        ' with the same chain, vendor and form name.
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "開始")

    End Sub

    '******************************************************************************
    '*  処理概要     :   フォームクロージング処理
    '*  モジュール名 :   Form_Closing
    '*  引き数       :   e -- キャンセルイベント
    '*  返り値       :   なし
    '******************************************************************************
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    '******************************************************************************
    '*  処理概要   :   フォームクロージ後処理
    '*  モジュール名 :   Form_Closed
    '*  引き数       :   なし
    '*  返り値       :   なし
    '*  処理説明     :   設定情報を破棄し、操作履歴を書き込む
    '*  備考         :   
    '******************************************************************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' Releases the two configuration entries loaded in OnLoad, using the identical keys.
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF01", "CLSITF010")
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")

    End Sub

    '******************************************************************************
    '*  処理概要     :   初期表示処理
    '*  モジュール名 :   LP_InitForm
    '*  引き数       :   なし
    '*  返り値       :   なし
    '*  処理説明     :   画面表示時の初期処理を行う
    '*  備考         :   
    '******************************************************************************
    Private Sub LP_InitForm()
        Dim varTextBox As Control
        Dim dr() As DataRow
        Dim intChainMod As Integer

        'テキストボックス・コンボボックスのエラー要素を初期化します。
        'テキストボックス・コンボボックス初期化
        intChainMod = ITZ99Z.p_intChainMod

        ' Only chain mode 8 widens the protocol combo and appends an extra protocol item;
        ' Button_Click handles protocol index 5 by opening the Neo communication settings dialog.
        Select Case intChainMod
            Case 8
                cbo_PRT_NO.Width = 170
                cbo_PRT_NO.Items.Add("5:JX手順【PRIVANOLiteNeo】")
        End Select

        ' Controls are picked by a three-letter name prefix, so only txt and cbo controls in the
        ' receive group lose their error marks and text; other controls in the group are left
        ' alone.
        For Each varTextBox In grp_RCV.Controls
            If Mid(varTextBox.Name, 1, 3) = "txt" Or
                Mid(varTextBox.Name, 1, 3) = "cbo" Then
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(varTextBox)
                varTextBox.Text = String.Empty
            End If
        Next varTextBox

        For Each varTextBox In grp_SND.Controls
            If Mid(varTextBox.Name, 1, 3) = "txt" Or
                Mid(varTextBox.Name, 1, 3) = "cbo" Then
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(varTextBox)
                varTextBox.Text = String.Empty
            End If
        Next varTextBox

        ' Environment "T" forces protocol index 1 and locks the combo; only environment "G" later
        ' loads the stored protocol and re-enables it.
        If ITZ99Z.p_strSysEnv = "T" Then
            cbo_PRT_NO.SelectedIndex = 1
            cbo_PRT_NO.Enabled = False
        End If
        If intXML <> -1 Then

            '端末１の情報を先に表示します。
            dr = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select( _
                                                    "CF010_SYA_CD = '" + Replace(ITZ99Z.p_strChainCD, "'", "''") _
                                                  + "' AND CF010_TRI_CD = '" + Replace(ITZ99Z.p_strVenderCD, "'", "''") + "'")
            ' The lookup above doubles single quotes in the codes so they cannot break the Select
            ' filter, and only the first match is used. Stored mode values are shifted up by one
            ' because combo index 0 means "nothing chosen": a stored 1 shows as index 2, which
            ' LP_DataCheckProc treats as requiring kana and phone numbers.
            If dr.Length > 0 Then
                cbo_RCV_KBN.SelectedIndex = CInt(dr(0).Item("CF010_RCV_KBN")) + 1
                txt_RCV_KANA.Text = CStr(dr(0).Item("CF010_RCV_KANA"))
                txt_RCV_TEL1.Text = CStr(dr(0).Item("CF010_RCV_TEL1"))
                txt_RCV_TEL2.Text = CStr(dr(0).Item("CF010_RCV_TEL2"))
                cbo_SND_KBN.SelectedIndex = CInt(dr(0).Item("CF010_SND_KBN")) + 1
                txt_SND_KANA.Text = CStr(dr(0).Item("CF010_SND_KANA"))
                txt_SND_TEL1.Text = CStr(dr(0).Item("CF010_SND_TEL1"))
                txt_SND_TEL2.Text = CStr(dr(0).Item("CF010_SND_TEL2"))
                ' The stored protocol number is used as the combo index with no offset. A value
                ' that fails to convert or is out of range throws, and the catch falls back to
                ' index 0.
                If ITZ99Z.p_strSysEnv = "G" Then
                    Try
                        cbo_PRT_NO.SelectedIndex = CInt(dr(0).Item("CF010_PRT_NO"))
                    Catch ex As Exception
                        cbo_PRT_NO.SelectedIndex = 0
                    End Try
                    cbo_PRT_NO.Enabled = True
                End If
            End If

            '2006/03/22 受信区分が設定されない場合、ダミー設定から読み込む
            If cbo_RCV_KBN.Text.Trim = String.Empty Then
                ' Runs whenever the receive combo still shows no text after the vendor lookup. It
                ' takes defaults from the chain's row whose vendor code is the literal DUMMY; in
                ' environment G the protocol is set to 1 rather than read from that row.
                dr = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select( _
                                                        "CF010_SYA_CD = '" + Replace(ITZ99Z.p_strChainCD, "'", "''") _
                                                      + "' AND CF010_TRI_CD = 'DUMMY'")
                If dr.Length > 0 Then
                    cbo_RCV_KBN.SelectedIndex = CInt(dr(0).Item("CF010_RCV_KBN")) + 1
                    txt_RCV_KANA.Text = CStr(dr(0).Item("CF010_RCV_KANA"))
                    txt_RCV_TEL1.Text = CStr(dr(0).Item("CF010_RCV_TEL1"))
                    txt_RCV_TEL2.Text = CStr(dr(0).Item("CF010_RCV_TEL2"))
                    cbo_SND_KBN.SelectedIndex = CInt(dr(0).Item("CF010_SND_KBN")) + 1
                    txt_SND_KANA.Text = CStr(dr(0).Item("CF010_SND_KANA"))
                    txt_SND_TEL1.Text = CStr(dr(0).Item("CF010_SND_TEL1"))
                    txt_SND_TEL2.Text = CStr(dr(0).Item("CF010_SND_TEL2"))
                    If ITZ99Z.p_strSysEnv = "G" Then
                        cbo_PRT_NO.SelectedIndex = 1
                    End If
                End If
            End If

            ' Focus is placed only when the CFTRN table was loaded.
            cbo_RCV_KBN.Focus()

        End If

    End Sub

    '******************************************************************************
    '*  処理概要     :   ボタン押下処理
    '*  モジュール名 :   ctlToolBar_ButtonClick
    '*  引き数       :   sender      -- オブジェクト
    '*               :   e           -- ツールバーボタン
    '*  返り値       :   なし
    '*  処理説明     :   各種ボタン押下時処理の分岐を行う
    '*  備考         :
    '******************************************************************************
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        ' Both toolbars share this handler and are told apart by control name. The main toolbar
        ' branches on button position, so reordering its buttons changes which action runs.
        Select Case CType(sender, Control).Name

            Case "ctlToolBar_Exit"
                Me.Close()

            Case "ctlToolBar"
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0                                          'リセットボタン押下
                        Call LP_InitForm()

                    Case 1                                          '保存ボタン押下
                        '整合性チェック
                        If LP_DataCheckProc(True) = True Then
                            ' Confirmation is asked only after validation passes, and closing
                            ' after the save triggers OnClosed, which drops the loaded
                            ' configuration.
                            If ITZ99Z.p_ITZ09C.ShowMsgBox(94, _
                                                 "画面内容を設定ファイルに保存します。宜しいですか", _
                                                 Me.Text) = MsgBoxResult.Yes Then

                                'データ保存処理
                                Call LP_DataSaveProc()

                                Me.Close()                          '終了します。

                            End If
                        End If

                End Select
            ' Any other sender does nothing.
            Case Else
                '処理なし

        End Select
    End Sub

    '******************************************************************************
    '*  処理概要     :   データ保存処理
    '*  モジュール名 :   LP_DataSaveProc
    '*  引き数       :   なし
    '*  返り値       :   True / False
    '*  処理説明     :   設定ファイルへデータを保存する
    '*  備考         :   データ格納先はCFTRNテーブル
    '******************************************************************************
    Private Function LP_DataSaveProc() As Boolean
        Dim TemptblITF010 As DataTable
        Dim TemptblRow As DataRow
        Dim IntCnt As Integer                       '行のカウント
        Dim blnExist As Boolean                     '一致フラグ

        Dim TemptblAdd As DataTable

        blnExist = False

        '画面上のデータをテーブルへ格納する

        TemptblITF010 = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)

        ' Looks for the row whose vendor and chain codes both match and updates it in place,
        ' stopping at the first match. Mode combos are stored as index minus one (index 2 becomes
        ' 1, index 1 becomes 0), while the protocol index is stored unchanged.
        With TemptblITF010
            For IntCnt = 0 To intXML - 1

                If .Rows(IntCnt).Item("CF010_TRI_CD") <> ITZ99Z.p_strVenderCD Or _
                    .Rows(IntCnt).Item("CF010_SYA_CD") <> ITZ99Z.p_strChainCD Then
                Else
                    .Rows(IntCnt).Item("CF010_RCV_KBN") = cbo_RCV_KBN.SelectedIndex - 1
                    .Rows(IntCnt).Item("CF010_RCV_KANA") = txt_RCV_KANA.Text
                    .Rows(IntCnt).Item("CF010_RCV_TEL1") = txt_RCV_TEL1.Text
                    .Rows(IntCnt).Item("CF010_RCV_TEL2") = txt_RCV_TEL2.Text
                    .Rows(IntCnt).Item("CF010_SND_KBN") = cbo_SND_KBN.SelectedIndex - 1
                    .Rows(IntCnt).Item("CF010_SND_KANA") = txt_SND_KANA.Text
                    .Rows(IntCnt).Item("CF010_SND_TEL1") = txt_SND_TEL1.Text
                    .Rows(IntCnt).Item("CF010_SND_TEL2") = txt_SND_TEL2.Text
                    .Rows(IntCnt).Item("CF010_PRT_NO") = cbo_PRT_NO.SelectedIndex
                    blnExist = True
                    Exit For
                End If
            Next

        End With

        ' When CFTRN was never loaded, a new table is added with the same eleven column names used
        ' on load; Columns.Add with only a name creates string columns.
        If intXML = -1 Then

            TemptblAdd = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(c_XmlNM)

            With TemptblAdd

                .Columns.Add("CF010_TRI_CD")
                .Columns.Add("CF010_SYA_CD")
                .Columns.Add("CF010_RCV_KBN")
                .Columns.Add("CF010_RCV_KANA")
                .Columns.Add("CF010_RCV_TEL1")
                .Columns.Add("CF010_RCV_TEL2")
                .Columns.Add("CF010_SND_KBN")
                .Columns.Add("CF010_SND_KANA")
                .Columns.Add("CF010_SND_TEL1")
                .Columns.Add("CF010_SND_TEL2")
                .Columns.Add("CF010_PRT_NO")

            End With

        Else

            TemptblAdd = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)

        End If

        ' With no matching row, a new row keyed by the current vendor and chain codes is appended
        ' using the same value mapping as the update.
        If blnExist = False Then
            '見つかっていない時

            TemptblRow = TemptblAdd.NewRow

            TemptblRow.Item("CF010_TRI_CD") = ITZ99Z.p_strVenderCD
            TemptblRow.Item("CF010_SYA_CD") = ITZ99Z.p_strChainCD
            TemptblRow.Item("CF010_RCV_KBN") = cbo_RCV_KBN.SelectedIndex - 1
            TemptblRow.Item("CF010_RCV_KANA") = txt_RCV_KANA.Text
            TemptblRow.Item("CF010_RCV_TEL1") = txt_RCV_TEL1.Text
            TemptblRow.Item("CF010_RCV_TEL2") = txt_RCV_TEL2.Text
            TemptblRow.Item("CF010_SND_KBN") = cbo_SND_KBN.SelectedIndex - 1
            TemptblRow.Item("CF010_SND_KANA") = txt_SND_KANA.Text
            TemptblRow.Item("CF010_SND_TEL1") = txt_SND_TEL1.Text
            TemptblRow.Item("CF010_SND_TEL2") = txt_SND_TEL2.Text
            TemptblRow.Item("CF010_PRT_NO") = cbo_PRT_NO.SelectedIndex
            TemptblAdd.Rows.Add(TemptblRow)

        End If

        'データを確定します。
        TemptblITF010 = Nothing
        ' Commits the pending row changes before PutConfFile writes the CFTRN table back to its
        ' file.
        TemptblAdd.AcceptChanges()

        'データをPUTします
        Call ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)

        ' Every path returns True, and the callers ignore the result.
        Return True

    End Function

    '******************************************************************************
    '*  処理概要     :   データチェック処理
    '*  モジュール名 :   LP_DataCheckProc
    '*  引き数       :   blnMode -- 保存ボタン押下時True
    '*  返り値       :   True / False
    '*  処理説明     :   入力されたデータのチェックを行う
    '*  備考         :
    '******************************************************************************
    Private Function LP_DataCheckProc( _
    ByVal blnMode As Boolean _
    ) As Boolean
        ' Clears earlier error marks, collects every failing control with its message stored in
        ' Tag, and then hands the whole collection to SetCtlError. The form is valid only when
        ' nothing was collected.
        Dim varTextBox As Control
        Dim colErrCtl As New Collection
        Dim blnResult As Boolean


        'テキストボックス・コンボボックスのエラー要素を初期化します。
        For Each varTextBox In grp_RCV.Controls
            If Mid(varTextBox.Name, 1, 3) = "txt" Or
                Mid(varTextBox.Name, 1, 3) = "cbo" Then
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(varTextBox)
            End If
        Next varTextBox

        For Each varTextBox In grp_SND.Controls
            If Mid(varTextBox.Name, 1, 3) = "txt" Or
                Mid(varTextBox.Name, 1, 3) = "cbo" Then
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(varTextBox)
            End If
        Next varTextBox

        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_PRT_NO)

        ' Index 0, or -1 with no selection, counts as unchosen. Only index 2 requires the kana
        ' name and both phone numbers; any other chosen index skips those fields.
        If cbo_RCV_KBN.SelectedIndex <= 0 Then
            cbo_RCV_KBN.Tag = "受信可否区分を選択して下さい"
            colErrCtl.Add(cbo_RCV_KBN)
        Else
            If cbo_RCV_KBN.SelectedIndex = 2 Then
                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_RCV_KANA) = False Then
                    txt_RCV_KANA.Tag = "受信側カナ名を入力して下さい"
                    colErrCtl.Add(txt_RCV_KANA)
                End If

                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_RCV_TEL1) = False Then
                    txt_RCV_TEL1.Tag = "受信ＡＰ電話番号を入力して下さい"
                    colErrCtl.Add(txt_RCV_TEL1)
                End If

                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_RCV_TEL2) = False Then
                    txt_RCV_TEL2.Tag = "受信代用ＡＰ電話番号を入力して下さい"
                    colErrCtl.Add(txt_RCV_TEL2)
                End If
            End If
        End If

        If cbo_SND_KBN.SelectedIndex <= 0 Then
            cbo_SND_KBN.Tag = "送信可否区分を選択して下さい"
            colErrCtl.Add(cbo_SND_KBN)
        Else
            If cbo_SND_KBN.SelectedIndex = 2 Then
                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_SND_KANA) = False Then
                    txt_SND_KANA.Tag = "送信側カナ名を入力して下さい"
                    colErrCtl.Add(txt_SND_KANA)
                End If

                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_SND_TEL1) = False Then
                    txt_SND_TEL1.Tag = "送信ＡＰ電話番号を入力して下さい"
                    colErrCtl.Add(txt_SND_TEL1)
                End If

                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_SND_TEL2) = False Then
                    txt_SND_TEL2.Tag = "送信代用ＡＰ電話番号を入力して下さい"
                    colErrCtl.Add(txt_SND_TEL2)
                End If
            End If
        End If

        ' The protocol must be chosen unless this is a toolbar save with receive and send both at
        ' index 1. For example, saving with both at index 1 and protocol blank passes, while
        ' Button_Click passes False, so it always requires a protocol.
        If Not (blnMode = True And cbo_RCV_KBN.SelectedIndex = 1 And cbo_SND_KBN.SelectedIndex = 1) Then
            '保存ボタン押下時で、受信不可・送信不可の場合はチェックを行わない
            If cbo_PRT_NO.SelectedIndex <= 0 Then
                cbo_PRT_NO.Tag = "既定プロトコルを選択して下さい"
                colErrCtl.Add(cbo_PRT_NO)
            End If
        End If

        ' Called even when the collection is empty, after the error marks were cleared above.
        Call ITZ99Z.p_ITZ09C.SetCtlError(colErrCtl)

        If colErrCtl.Count = 0 Then
            blnResult = True
        Else
            blnResult = False
        End If

        Return blnResult

    End Function

    '******************************************************************************
    '*  処理概要     :   送受信先設定ボタン押下時処理
    '*  モジュール名 :   Button_Click
    '*  引き数       :   sender  -- オブジェクト
    '*               :   e       -- イベント
    '*  返り値       :   なし
    '*  処理説明     :
    '*  備考         :
    '******************************************************************************
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPRT.Click

        ' Validates with the protocol required and writes the screen to the file before any
        ' protocol dialog opens.
        If Not (LP_DataCheckProc(False)) Then
            Exit Sub
        End If

        Call LP_DataSaveProc()

        ' Indexes 1 to 4 each open a modal dialog that shares this form's context and is disposed
        ' when closed. Any index not listed does nothing.
        Select Case cbo_PRT_NO.SelectedIndex
            Case 1
                Dim frmITF011 As ITFP.ClsITF011

                'POPUP画面を起動する
                frmITF011 = New ITFP.ClsITF011(ITZ99Z, ITF099)
                frmITF011.ShowDialog()
                frmITF011.Dispose()

            Case 2
                Dim frmITF012 As ITFP.ClsITF012

                'POPUP画面を起動する
                frmITF012 = New ITFP.ClsITF012(ITZ99Z, ITF099)
                frmITF012.ShowDialog()
                frmITF012.Dispose()

            Case 3
                Dim frmITF013 As ITFP.ClsITF013

                'POPUP画面を起動する
                frmITF013 = New ITFP.ClsITF013(ITZ99Z, ITF099)
                frmITF013.ShowDialog()
                frmITF013.Dispose()

            Case 4
                Dim frmITF014 As ITFP.ClsITF014

                'POPUP画面を起動する
                frmITF014 = New ITFP.ClsITF014(ITZ99Z, ITF099)
                frmITF014.ShowDialog()
                frmITF014.Dispose()

            Case 5

                ' The file path is the configured XML folder, then the chain code folder, then
                ' CommunicationNeo.Xml.
                Dim strCommunicationNeoXmlPath As String = Path.Combine(
                                                    Path.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath,
                                                                 ITZ99Z.p_strChainCD),
                                                    "CommunicationNeo.Xml")

                '接続設定画面(V7)DSを格納する
                Dim V7CommNeoImportDs As DataSet = New DataSet
                ' DTD processing is prohibited and no resolver is set, so a document with a DTD
                ' throws and no external resources are fetched. A missing file also throws from
                ' XmlReader.Create, and this method does not catch it.
                Dim objXmlSettings As New XmlReaderSettings
                objXmlSettings.DtdProcessing = DtdProcessing.Prohibit
                objXmlSettings.XmlResolver = Nothing
                Using objXmlReader As XmlReader = XmlReader.Create(strCommunicationNeoXmlPath, objXmlSettings)
                    V7CommNeoImportDs.ReadXml(objXmlReader)
                End Using


                ' The settings dialog receives the chain code, vendor code and the dataset just
                ' read, and is disposed after it closes.
                Dim frmV7CommNeoSettingForITRN As New CylaNor.FrmV7NeoCommSettingForITRN(ITZ99Z.p_strChainCD,
                                                                                               ITZ99Z.p_strVenderCD,
                                                                                               V7CommNeoImportDs)
                frmV7CommNeoSettingForITRN.ShowDialog()
                frmV7CommNeoSettingForITRN.Dispose()

        End Select


    End Sub

    ''' <summary>
    ''' Does nothing, so the panel keeps default painting.
    ''' </summary>
    Private Sub ctlPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ctlPanel.Paint


    End Sub

    ''' <summary>
    ''' Selection changes trigger nothing here; the protocol index is read only when validating,
    ''' saving or opening a settings dialog.
    ''' </summary>
    Private Sub cbo_PRT_NO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_PRT_NO.SelectedIndexChanged

    End Sub
End Class

' Maintains trading-partner master rows in ITMTRI for the current chain code, together with the
' ITMBST rows copied for each partner, through a form that moves from key entry to data entry
' using toolbar buttons. FLG_CTL switches the form between key entry and data entry. FLG_MODE
' records whether a register, update or delete is in progress. FLG_SYOKI is fixed by the
' constructor and decides whether registration and deletion are offered at all. A key button
' validates the key and reads the record, and that read decides whether data entry opens; Commit
' then validates the data and runs the matching transactional SQL. strTRI_CD and strNow are filled
' by the read and commit steps and reused by every write method.
Imports System.ComponentModel

'****************************************************************
'**
'**  機能名 : ＩＴＥＰクライアント 基本設定 
'**　　　　　　基本情報設定
'**  フォームID : ClsITE052
'**  作成日付 : YY/MM/DD
'**
'****************************************************************
'* 
'* 【更新履歴】
'* YY/MM/DD 会社名　理由 
'*
Public Class ClsITE052
    Inherits ITZP.ClsITZ012

    Public ITZ99Z As ITZP.ClsITZ99Z     'ITZP共通クラスインスタンス
    Public ITE099 As ClsITE099			'ＩＴＥＰクライアント共通クラス

    ''' <summary>
    ''' Either "KEY" (key panel active) or "DATA" (data panel active); LP_SetDisplayStatus and
    ''' LP_DataCheckProc both branch on it.
    ''' </summary>
    Private FLG_CTL As String = ""      'ctl制御フラグ
    ''' <summary>
    ''' Holds "", "NEW", "UPDATE" or "DELETE". The key buttons set it before LP_DataReadProc, which
    ''' uses it to decide whether a found row is acceptable, and Commit reads it to pick the write.
    ''' </summary>
    Private FLG_MODE As String = ""     'ﾓｰﾄﾞﾌﾗｸﾞ
    ''' <summary>
    ''' True only when the three-argument constructor receives paraSYORI True; it enables New and
    ''' Delete and the setup-only steps of Commit.
    ''' </summary>
    Private FLG_SYOKI As Boolean = False    '初期設定起動フラグ
    ''' <summary>
    ''' Set to "LD" when the ITMTRI row read for the key has a nonzero TRI_DEL_F, otherwise empty.
    ''' On a new-mode commit it chooses between rewriting that row with LP_UpdateProc and inserting
    ''' with LP_InsertProc.
    ''' </summary>
    Private FLG_LD As String = ""           'LDフラグ

    'メインテーブル用バックアップ格納変数
    Private intTRI_KBN As Integer = 0
    ''' <summary>
    ''' Key part of the combo text, set only by LP_DataReadProc and used as the row key by every
    ''' write method, so a read must come before any write.
    ''' </summary>
    Private strTRI_CD As String = ""        '取引先コード(LDの為制御変数宣言)
    ''' <summary>
    ''' Time stamp taken once per Commit and written into the registration and update date columns.
    ''' </summary>
    Private strNow As String                '現在日付時刻

    'コンストラクタ
    Sub New()
        '初期化
        InitializeComponent()

        ' Creates its own helper instances and leaves FLG_SYOKI False, so the form opens as a
        ' select-and-update screen.
        ITZ99Z = New ITZP.ClsITZ99Z
        ITE099 = New ClsITE099
    End Sub

    '機能：コンストラクタ
    '説明：クラスのインスタンスを生成する
    '引数：①ITZ99Z クライアント基本クラスインスタンス
    'ﾒｰｶｰﾏｽﾀから起動する時のｺﾝｽﾄﾗｸﾀ
    Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITE099 As ClsITE099, ByRef paraSYORI As Boolean)

        '初期化
        InitializeComponent()

        ' Uses the caller's helper instances instead of creating new ones. paraSYORI becomes
        ' FLG_SYOKI here because OnLoad reads it to choose between select-only and full
        ' register/update/delete behaviour.
        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099
        FLG_SYOKI = paraSYORI
    End Sub

    '機能 :  フォームロード時の処理
    '説明 :  画面設定の読込・初期表示を行う
    '引数 :  e - イベント
    '戻値 :  なし
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim arrString() As Object

        FLG_CTL = "KEY"     'ファンクションフラグをキーにする

        '画面設定情報の読込
        If ITZ99Z.p_ITZ09E.GetConfFile("ITEP", "ClsITE052") Then
            ' Screen properties from the ITEP/ClsITE052 configuration are applied only when
            ' GetConfFile succeeds; otherwise the controls keep their designer settings. OnClosed
            ' drops the same configuration data.
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables("ClsITE052"))
                .SetCtlProp(Me.Name, lbl_TRI_CD, .p_dsFuncConf.Tables("ClsITE052"))
                .SetCtlProp(Me.Name, lbl_DATA_KBN, .p_dsFuncConf.Tables("ClsITE052"))
                .SetCtlProp(Me.Name, lbl_TRI_NM, .p_dsFuncConf.Tables("ClsITE052"))
                .SetCtlProp(Me.Name, lbl_TRI_CD2, .p_dsFuncConf.Tables("ClsITE052"))
                .SetCtlProp(Me.Name, lbl_TRI_CD3, .p_dsFuncConf.Tables("ClsITE052"))
                .SetCtlProp(Me.Name, lbl_TRI_KANA, .p_dsFuncConf.Tables("ClsITE052"))
                .SetCtlProp(Me.Name, lbl_PST_CD, .p_dsFuncConf.Tables("ClsITE052"))
                .SetCtlProp(Me.Name, lbl_ADD, .p_dsFuncConf.Tables("ClsITE052"))
                .SetCtlProp(Me.Name, lbl_TEL, .p_dsFuncConf.Tables("ClsITE052"))
                .SetCtlProp(Me.Name, lbl_FAX, .p_dsFuncConf.Tables("ClsITE052"))
                .SetCtlProp(Me.Name, lbl_TAN_NM, .p_dsFuncConf.Tables("ClsITE052"))
            End With
        End If

        ' Clears every field before any record is read, so the read below fills a blank form.
        LP_InitForm()

        '初期設定起動でない時は取引先コードを選択のみとする
        If FLG_SYOKI = False Then
            ' Outside initial setup the code is picked from a fixed list. Index 1 is preselected,
            ' so the list needs at least two entries, and DropDownList style prevents free typing
            ' of codes.
            ITZ99Z.p_ITZ09G.GetCboStringTRICD(arrString, 1)
            cbo_TRI_CD.Items.AddRange(arrString.Clone)
            cbo_TRI_CD.SelectedIndex = 1
            cbo_TRI_CD.DropDownStyle = ComboBoxStyle.DropDownList
        End If

        '初期設定起動でない時は更新モードで開始
        If FLG_SYOKI = False Then
            ' Outside initial setup the form skips key entry and reads the preselected partner in
            ' update mode straight away. If that read fails, the sub exits before the toolbar
            ' state is set and before the start entry reaches the operation history.
            FLG_CTL = "DATA"
            FLG_MODE = "UPDATE"
            If LP_DataReadProc() = False Then
                Exit Sub
            End If
        End If

        ' Sets toolbar and panel states from FLG_CTL, which is "DATA" after a successful update
        ' read and "KEY" otherwise, and rebuilds the combo list.
        LP_SetDisplayStatus()           'コントロール制御メソッドを呼ぶ
        Me.Refresh()

        '操作履歴出力
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    '機能 :  フォームを閉じる前の処理
    '引数 :  e - イベント
    '戻値 :  なし
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
    End Sub

    '機能 :  フォームを閉じた後の処理
    '説明 :  画面設定情報の破棄・操作履歴の出力を行う
    '引数 :  e - イベント
    '戻値 :  なし
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Drops the configuration loaded in OnLoad and writes the end entry that pairs with the
        ' start entry written there.
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ClsITE052")
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    '機能 :  キー部のコントロールの初期設定
    '説明 :  
    '引数 :  なし
    '戻値 :  なし
    Private Sub LP_InitForm()

        'キー情報
        cbo_TRI_CD.Text = ""

        'データ情報クリア
        txt_TRI_NM.Text() = ""
        ' Resets the key combo and every data box, including the display-only date boxes, so no
        ' values from the previous record survive a Home, a commit or the initial load.
        txt_TRI_CD2.Text() = ""
        txt_TRI_CD3.Text() = ""
        txt_TRI_KANA.Text() = ""
        txt_PST_CD.Text() = ""
        txt_ADD.Text() = ""
        txt_TEL.Text() = ""
        txt_FAX.Text() = ""
        txt_TAN_NM.Text() = ""
        txt_ADD_DT.Text() = ""
        txt_UPD_DT.Text() = ""

        'コントロールロック設定
        ITZ99Z.p_ITZ09C.SetCtlLock(txt_ADD_DT)
        ' The date boxes are locked because they are only displayed: LP_DataReadProc fills them,
        ' and the write methods stamp dates from strNow instead.
        ITZ99Z.p_ITZ09C.SetCtlLock(txt_UPD_DT)

        'エラー解除
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_NM)
        ' Only the four boxes that the data checks can mark are released here; the key combo's
        ' error mark is released inside LP_DataCheckProc.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_CD2)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_CD3)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_KANA)

    End Sub

    '機能 :  ツールバー・パネルの制御と取引先コードのコンボボックスに値を設定する
    '説明 :  
    '引数 :  なし
    '戻値 :  なし
    Private Sub LP_SetDisplayStatus()

        ' Receives the code list for the combo rebuild at the end of this method.
        Dim arrString As Object

        'ツールバーのボタンの制御
        Select Case FLG_CTL
            ' In key mode only the key panel is editable. New and Delete are offered only for
            ' initial setup, while Update is always available.
            Case "KEY"
                tbbExit.Enabled = True
                tbbHome.Enabled = True
                tbbNew.Enabled = FLG_SYOKI  '初期設定起動時削除と登録のみ有効
                tbbUpdate.Enabled = True
                tbbDelete.Enabled = FLG_SYOKI
                tbbCommit.Enabled = False
                ctlKeyPanel.Enabled = True
                ctlDataPanel.Enabled = False
            ' In data mode the key is frozen. Besides Exit, Commit is the only action, plus Home
            ' during initial setup, so on the non-setup screen a loaded record can only be
            ' committed or the form closed.
            Case "DATA"
                tbbExit.Enabled = True
                tbbHome.Enabled = FLG_SYOKI '初期設定起動時起動時初期化のみ有効
                tbbNew.Enabled = False
                tbbUpdate.Enabled = False
                tbbDelete.Enabled = False
                tbbCommit.Enabled = True
                ctlKeyPanel.Enabled = False
                ' Delete mode shows the loaded record for confirmation only, so Commit goes
                ' straight to the logical delete without edits.
                If Me.FLG_MODE = "DELETE" Then
                    '削除時は、編集不可とする。
                    ctlDataPanel.Enabled = False
                Else
                    ctlDataPanel.Enabled = True
                End If

        End Select

        'コンボ再設定
        cbo_TRI_CD.Items.Clear()
        ' The combo is cleared and refilled on every call. Initial setup uses the list built with
        ' argument 3 and sets no selection. Otherwise argument 1 is used and index 1 is
        ' reselected, so the selection returns to index 1 after each toolbar action.
        If FLG_SYOKI = True Then
            ITZ99Z.p_ITZ09G.GetCboStringTRICD(arrString, 3)
            cbo_TRI_CD.Items.AddRange(arrString.Clone)
        Else
            ITZ99Z.p_ITZ09G.GetCboStringTRICD(arrString, 1)
            cbo_TRI_CD.Items.AddRange(arrString.Clone)
            cbo_TRI_CD.SelectedIndex = 1
        End If

    End Sub

    '機能 :  ボタン押下処理
    '説明 :  Home,登録・修正・削除ボタン・実行処理を分岐する
    '引数 :  sender - 押されたボタン
    '        e - イベント
    '戻値 :  なし
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
            Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Both toolbars share this handler and are told apart by control name, so renaming either
        ' toolbar control stops its buttons from reaching their branch.
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                'Endボタン押下(画面閉じる)
                Me.Close()
            Case "ctlToolBar"

                '押されたボタンのキー(位置)獲得
                Dim tb_idx As Integer = Me.ctlToolBar.Buttons.IndexOf(e.Button)
                ' Buttons are identified by position in ctlToolBar.Buttons: 0 Home, 1 New, 2
                ' Update, 3 Delete, 4 Commit. Reordering or inserting buttons in the designer
                ' changes which action runs.
                Select Case tb_idx
                    ' Home drops the current mode and returns to key entry without saving;
                    ' LP_SetDisplayStatus at the end re-enables the key panel.
                    Case 0
                        'Homeボタン押下
                        FLG_MODE = ""   'モードクリア
                        FLG_CTL = "KEY"    'ファンクションフラグをキーにする
                        LP_InitForm()
                    Case 1
                        '登録ボタン押下
                        If LP_DataCheckProc() = False Then Exit Sub       'チェック処理
                        Dim col As New Collection

                        '取引先コードのケタ数チェック
                        If cbo_TRI_CD.Text.Length <> 13 Then
                            ''エラーがなければエラー解除
                            ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_TRI_CD)
                            ' This check measures the whole combo text, not just the part before
                            ' ":" that LP_DataCheckProc tests. A list entry such as
                            ' "1234567890123:Name" (17 characters) is therefore rejected here, and
                            ' only a bare 13-character code goes on to registration.
                            cbo_TRI_CD.Tag = "取引先コードは１３桁で入力してください"
                            col.Add(cbo_TRI_CD)
                            ITZ99Z.p_ITZ09C.SetCtlError(col)
                            Exit Sub
                        End If

                        ' In new mode LP_DataReadProc succeeds when no row exists or the existing
                        ' row is logically deleted. In the second case it sets FLG_LD to "LD", so
                        ' Commit rewrites that row instead of inserting.
                        FLG_MODE = "NEW"    '登録モード
                        If LP_DataReadProc() = True Then        'データ再チェック
                            FLG_CTL = "DATA"    'ファンクションコントロールフラグをデータ入力モードにする
                        Else                    '既に登録されていたら
                            FLG_MODE = ""   'モードキークリア
                            ITZ99Z.p_ITZ09C.ShowMsgBox(11, , Me.Text)
                        End If
                    ' Update needs an existing row with TRI_DEL_F 0. If the row is missing,
                    ' LP_DataReadProc shows message 91 and message 10 follows here; if the row is
                    ' deleted, only message 10 appears.
                    Case 2
                        '更新ボタン押下
                        If LP_DataCheckProc() = False Then Exit Sub       'チェック処理
                        FLG_MODE = "UPDATE"  '更新モード
                        If LP_DataReadProc() = True Then '取引先コードの値を取得
                            FLG_CTL = "DATA"    'ファンクションコントロールフラグをデータ入力モード
                        Else
                            FLG_MODE = ""   'モードキークリア
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                        End If
                    ' Delete does not call LP_DataCheckProc, so the key is not validated before
                    ' the read; a code with no active row simply fails the read.
                    Case 3
                        '削除ボタン押下
                        FLG_MODE = "DELETE"         '削除モード
                        If LP_DataReadProc() = True Then
                            FLG_CTL = "DATA"    'ファンクションコントロールフラグをデータ入力モード
                        Else
                            FLG_MODE = ""   'モードキークリア
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                        End If
                    ' The time is taken once so that every statement of this commit writes the
                    ' same strNow value.
                    Case 4
                        '確定ボタン押下
                        '現在の日付時刻獲得
                        If Format(DateTime.Now, "yyyy").Length < 4 Then
                            ' When the four-digit year pattern yields fewer than four characters,
                            ' the date is rebuilt instead. The yyMMdd string goes through
                            ' GetSeireki with the first p_dsiTeranConf table, characters 3 to 8
                            ' are taken and formatted by EditDateSrash, and the time is appended.
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), _
                                     ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(DateTime.Now, "HH:mm:ss")
                        Else
                            strNow = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")
                        End If
                        '取引先名
                        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_NM)
                        'カナ名
                        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_KANA)

                        ' With FLG_CTL at "DATA" this runs the data-field checks; a failure leaves
                        ' the form in data mode with the errors marked.
                        If LP_DataCheckProc() = False Then Exit Sub       'チェック処理

                        If Me.FLG_CTL <> "KEY" Then
                            Select Case Me.FLG_MODE     'ファンクションモードフラグにより処理を分岐
                                Case "NEW"
                                    '初期設定起動時取引先区分チェック
                                    If Me.FLG_SYOKI = True Then
                                        ' During initial setup, LP_TRIKBN_Check chooses intTRI_KBN
                                        ' for the new row, and a failed lookup stops the commit
                                        ' before any write. Outside setup, intTRI_KBN keeps its
                                        ' last value, starting at 0.
                                        If LP_TRIKBN_Check() = False Then Exit Sub
                                    End If

                                    'TRSコードLD時は更新登録
                                    If Me.FLG_LD = "LD" Then
                                        ' A logically deleted row found by the read is rewritten
                                        ' by LP_UpdateProc, which also clears TRI_DEL_F. Write
                                        ' failures only show a message, and the flow still returns
                                        ' to key mode.
                                        If LP_UpdateProc() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                                        End If
                                    Else
                                        'TRSコードLDでない時は新規登録
                                        If LP_InsertProc() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                                        End If
                                    End If
                                    '初期設定起動時受注先の登録
                                    If Me.FLG_SYOKI = True Then
                                        ' During initial setup the new partner also gets copies of
                                        ' the template ITMBST rows; this step runs even when the
                                        ' ITMTRI write above reported failure.
                                        If LP_InsertProcBST() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                                        End If
                                    End If
                                    'コンボ再設定
                                    cbo_TRI_CD.Items.Clear()
                                    ' Refreshes the list so it includes the new code;
                                    ' LP_SetDisplayStatus rebuilds it again with the same argument
                                    ' right after.
                                    Dim arrString As Object
                                    ITZ99Z.p_ITZ09G.GetCboStringTRICD(arrString, 3)
                                    cbo_TRI_CD.Items.AddRange(arrString.Clone)
                                    Me.FLG_CTL = "KEY"    'ファンクションコントロールフラグをキー入力モードにする
                                ' Outside initial setup the form closes after the update, whether
                                ' or not the update succeeded. Execution still continues through
                                ' the key reset, LP_InitForm and LP_SetDisplayStatus after Close
                                ' is called.
                                Case "UPDATE"
                                    If LP_UpdateProc() = False Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(7, , Me.Text)
                                    End If
                                    '初期設定起動時更新処理しない事に依り閉じない
                                    If Me.FLG_SYOKI = False Then
                                        'データ更新時閉じる
                                        Me.Close()
                                    End If
                                    Me.FLG_CTL = "KEY"    'ファンクションコントロールフラグをキー入力モードにする
                                ' Delete is logical: LP_DeleteProc sets delete flags instead of
                                ' removing rows.
                                Case "DELETE"
                                    If LP_DeleteProc() = False Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(8, , Me.Text)
                                    End If
                                    Me.FLG_CTL = "KEY"    'ファンクションコントロールフラグをキー入力モードにする
                            End Select
                            ' Every completed commit clears the form and returns it to key entry.
                            LP_InitForm()
                        End If
                End Select

                ' Runs after every main-toolbar action that did not exit early, applying the new
                ' FLG_CTL and rebuilding the combo.
                LP_SetDisplayStatus()           'コントロール制御メソッドを呼ぶ
        End Select

    End Sub

    '機能 :  入力チェック
    '説明 :  必須入力・整合性チェックを行う
    '引数 :  なし
    '戻値 :  True - 正常
    '        False - 異常
    Private Function LP_DataCheckProc() As Boolean

        ' Collects every control that fails a check; SetCtlError marks them at the end, and an
        ' empty collection means success.
        Dim colErrorControls As New Collection

        ' Holds the code without the ":name" suffix that list entries carry: for
        ' "1234567890123:Name" it is "1234567890123", and text without ":" is used whole.
        Dim strCD As String = ""

        'エラーがなければエラー解除
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_NM)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_CD2)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_CD3)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_KANA)

        'コンボ選択分分解
        strCD = cbo_TRI_CD.Text.Split(":")(0)

        ' Key mode checks only the combo and data mode checks only the data boxes, so the same
        ' method serves the key buttons and Commit.
        Select Case Me.FLG_CTL 'ファンクション制御フラグによる処理分岐
            Case "KEY"

                '取引先コードの必須入力チェック
                ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_TRI_CD)
                ' Each failing check overwrites cbo_TRI_CD.Tag, so the message kept is the last
                ' one assigned. For an empty combo, the required-input message is replaced by the
                ' 13-digit message and the control is added to the collection twice.
                If Trim(cbo_TRI_CD.Text) = String.Empty Then
                    cbo_TRI_CD.Tag = "取引先コードは必須入力です。"
                    colErrorControls.Add(cbo_TRI_CD)
                Else
                    '取引先コードの半角整合性チェック
                    If Len(Trim(strCD)) <> ITZ99Z.p_ITZ09A.LenB(Trim(strCD)) Then
                        ' The code counts as half-width only when its character count equals the
                        ' byte count from LenB; any character counted with more bytes makes the
                        ' two differ.
                        cbo_TRI_CD.Tag = "取引先コードは半角入力のみです。"
                        colErrorControls.Add(cbo_TRI_CD)
                    End If
                End If

                '取引先コードのケタ数チェック
                If strCD.Length <> 13 Then
                    ' The length test uses the untrimmed code part, so surrounding spaces count
                    ' toward the 13 characters.
                    cbo_TRI_CD.Tag = "取引先コードは１３桁で入力してください"
                    colErrorControls.Add(cbo_TRI_CD)
                End If

                '取引先コードのブランクチェック
                If Trim(cbo_TRI_CD.Text) = "0000000000000" Then
                    ' The thirteen-zero code is refused as a partner key; LP_InsertProcBST reads
                    ' template ITMBST rows filed under that code.
                    cbo_TRI_CD.Tag = "取引先コードが不正です"
                    colErrorControls.Add(cbo_TRI_CD)
                End If

            Case "DATA"

                '取引先名
                '必須入力チェック
                ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_NM)
                '全半角チェック
                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_TRI_NM) = False Then
                    ' Any failure from TextInputCheck stores the required-input message, whatever
                    ' the reason the text was refused.
                    txt_TRI_NM.Tag = "取引先名は必須入力です"
                    colErrorControls.Add(txt_TRI_NM)
                End If

                '日生協取引先コード
                ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_CD2)
                '任意入力なのでブランクの場合はチェックを行わない
                '値が設定されている場合のみケタ数チェック
                If txt_TRI_CD2.Text.Trim <> "" Then
                    ' The second code is optional and is checked only when non-blank; its
                    ' untrimmed text must then be exactly 7 characters.
                    If txt_TRI_CD2.Text.Length <> 7 Then
                        txt_TRI_CD2.Tag = "日生協取引先コードは７桁で入力してください"
                        colErrorControls.Add(txt_TRI_CD2)
                    End If
                End If

                '受注帳合企業コード
                '必須入力チェック
                ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_CD3)
                '全半角チェック
                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_TRI_CD3) = False Then
                    ' The third code is required through TextInputCheck and must also be exactly
                    ' 13 characters. The length test still runs after a failed required check, so
                    ' its message replaces the required one.
                    txt_TRI_CD3.Tag = "受注帳合企業コードは必須入力です"
                    colErrorControls.Add(txt_TRI_CD3)
                End If

                '受注帳合企業コードのケタ数チェック
                If txt_TRI_CD3.Text.Length <> 13 Then
                    txt_TRI_CD3.Tag = "受注帳合企業コードは１３桁で入力してください"
                    colErrorControls.Add(txt_TRI_CD3)
                End If

                '取引先カナ名
                '必須入力チェック
                ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_KANA)

                '全半角チェック
                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_TRI_KANA) = False Then
                    txt_TRI_KANA.Tag = "カナ名は必須入力です"
                    colErrorControls.Add(txt_TRI_KANA)
                End If

        End Select

        'エラーがある場合は、メッセージを出力
        ITZ99Z.p_ITZ09C.SetCtlError(colErrorControls)
        ' The result is True only when no check added a control.
        If colErrorControls.Count = 0 Then
            LP_DataCheckProc = True
        Else
            LP_DataCheckProc = False
        End If

    End Function

    '機能 :  データを読み込む
    '説明 :
    '引数 :  なし
    '戻値 :  True - 正常
    '        False - 異常
    Private Function LP_DataReadProc() As Boolean

        '変数宣言
        Dim intPOS As Integer
        Dim strsql As String

        '取引先コードから区切り文字以降のデータを除く
        intPOS = InStr(Trim(cbo_TRI_CD.Text), ":")
        ' The key is the trimmed combo text before the first ":". For "1234567890123:Name" InStr
        ' gives 14 and Mid takes characters 1 to 13; for "ABC" intPOS becomes 4 and Mid takes all
        ' three.
        If intPOS = 0 Then
            intPOS = Len(Trim(cbo_TRI_CD.Text)) + 1
        End If
        Me.strTRI_CD = ITE099.SQEdit(Mid(Trim(cbo_TRI_CD.Text), 1, intPOS - 1))

        strsql = ""
        strsql = strsql & "SELECT * FROM ITMTRI " & vbCrLf
        strsql = strsql & "WHERE TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strsql = strsql & "AND   TRI_TRI_CD = '" & strTRI_CD & "'"

        ' p_oleRdr is a shared reader, and every return path below closes it before leaving.
        With ITZ99Z.p_ITZ09D
            'データがあるかどうか検索を行う
            If .OpenReader(.p_oleRdr, strsql) = False Then
                Return False    'データ参照エラーの場合通せんぼう(エラー画面を出さない為)
            End If

            '1件目のレコードから無かったらメッセージを表示しコントロールを制御する
            If .p_oleRdr.Read = True Then

                'LD判定
                If .GetDouble(.p_oleRdr, "TRI_DEL_F") = 0 Then
                    Me.FLG_LD = ""
                Else
                    Me.FLG_LD = "LD"
                End If

                ' A deleted row cannot be updated or deleted, but in new mode it counts as free
                ' and its fields are not loaded. An active row fails new mode as a duplicate and
                ' otherwise fills the data panel.
                If Me.FLG_LD = "LD" Then
                    '参照だけの場合
                    If Me.FLG_MODE = "UPDATE" Or Me.FLG_MODE = "DELETE" Then
                        .p_oleRdr.Close()
                        Return False
                    Else
                        .p_oleRdr.Close()
                        Return True
                    End If
                ElseIf Me.FLG_LD = "" And Me.FLG_MODE = "NEW" Then
                    .p_oleRdr.Close()
                    Return False
                End If

                '取引先名
                txt_TRI_NM.Text() = .GetString(.p_oleRdr, "TRI_TRI_NM")
                '日生協取引先コード
                txt_TRI_CD2.Text() = .GetString(.p_oleRdr, "TRI_FIL_CHR1")
                '受注帳合企業コード
                txt_TRI_CD3.Text() = .GetString(.p_oleRdr, "TRI_FIL_CHR2")
                '取引先カナ名
                txt_TRI_KANA.Text() = .GetString(.p_oleRdr, "TRI_TRI_KANA")
                '郵便番号
                txt_PST_CD.Text() = .GetString(.p_oleRdr, "TRI_PST_CD")
                '住所
                txt_ADD.Text() = .GetString(.p_oleRdr, "TRI_ADD")
                '電話番号
                txt_TEL.Text() = .GetString(.p_oleRdr, "TRI_TEL")
                'ファックス番号
                txt_FAX.Text() = .GetString(.p_oleRdr, "TRI_FAX")
                '担当者名
                txt_TAN_NM.Text() = .GetString(.p_oleRdr, "TRI_TAN_NM")

                '登録日付
                txt_ADD_DT.Text() = Format(.GetDate(.p_oleRdr, "TRI_ADD_DT"), "F")
                '更新日付
                txt_UPD_DT.Text() = Format(Now, "F")

                ' Above, the update-date box shows the current time rather than a stored update
                ' date; both date boxes use the full date-time pattern "F".
                .p_oleRdr.Close()

                Return True

            Else
                .p_oleRdr.Close()
                ' Clearing FLG_LD makes a later new-mode commit insert rather than update.
                Me.FLG_LD = ""

                'レコードが見つからない場合、登録モードで有ればTrue無ければメッセージを表示しFalseを返す
                If Me.FLG_MODE = "NEW" Then
                    ' A missing row is exactly what new mode needs; any other mode shows message
                    ' 91 with a prompt to register the partner from the initial-setup screen and
                    ' fails.
                    Return True
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "初期設定画面より取引先を登録して下さい", Me.Text)
                    Return False
                End If
            End If
        End With

    End Function

    '機能 :  データを更新する
    '説明 :  
    '引数 :  なし
    '戻値 :  True - 正常
    '        False - 異常
    Private Function LP_UpdateProc() As Boolean

        ' Builds one UPDATE for the ITMTRI row keyed by the chain code and strTRI_CD, in its own
        ' transaction. The caller must already have set strNow, and for a revived row also FLG_LD
        ' and intTRI_KBN.
        Dim strSql, strSETCD As String  'SQL文用文字列

        '取引先名の'文字を''変換
        strSETCD = ""
        '変換
        strSETCD = ITE099.SQEdit(Trim(txt_TRI_NM.Text))

        With ITZ99Z.p_ITZ09D

            'トランザクション開始
            .BeginTrans()

            strSql = "UPDATE ITMTRI SET " & vbCrLf
            strSql = strSql & " TRI_TRI_NM = '" & strSETCD & "'," & vbCrLf
            strSql = strSql & " TRI_TRI_KANA = '" & ITE099.SQEdit(Trim(txt_TRI_KANA.Text)) & "'," & vbCrLf
            strSql = strSql & " TRI_PST_CD = '" & ITE099.SQEdit(Trim(txt_PST_CD.Text)) & "'," & vbCrLf
            strSql = strSql & " TRI_ADD = '" & ITE099.SQEdit(Trim(txt_ADD.Text)) & "'," & vbCrLf
            strSql = strSql & " TRI_TEL = '" & ITE099.SQEdit(Trim(txt_TEL.Text)) & "'," & vbCrLf
            strSql = strSql & " TRI_FAX = '" & ITE099.SQEdit(Trim(txt_FAX.Text)) & "'," & vbCrLf
            strSql = strSql & " TRI_TAN_NM = '" & ITE099.SQEdit(Trim(txt_TAN_NM.Text)) & "'," & vbCrLf
            strSql = strSql & " TRI_FIL_CHR1 = '" & ITE099.SQEdit(Trim(txt_TRI_CD2.Text)) & "'," & vbCrLf
            strSql = strSql & " TRI_FIL_CHR2 = '" & ITE099.SQEdit(Trim(txt_TRI_CD3.Text)) & "'," & vbCrLf

            ' When reviving a deleted row, the partner class and registration stamp are rewritten
            ' as for a new row, so the row looks freshly registered.
            If Me.FLG_LD = "LD" Then
                strSql = strSql & " TRI_TRI_KBN = " & intTRI_KBN & "," & vbCrLf     '取引先区分(０：仕入先・商品仕入れ先　１：小売販売先・商品販売先)
                strSql = strSql & " TRI_ADD_KBN = 1," & vbCrLf        '登録区分1固定
                strSql = strSql & " TRI_ADD_DT = '" & strNow & "'," & vbCrLf
            End If

            ' Every update sets TRI_DEL_F to 0, so this statement also undeletes a row. Text
            ' values are trimmed and passed through SQEdit before being placed in quotes.
            strSql = strSql & " TRI_UPD_KBN = 1," & vbCrLf        '更新区分1固定
            strSql = strSql & " TRI_UPD_DT = '" & strNow & "'," & vbCrLf
            strSql = strSql & " TRI_DEL_F = 0" & vbCrLf

            strSql = strSql & " WHERE TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
            strSql = strSql & " AND   TRI_TRI_CD = '" & strTRI_CD & "'"

            '更新処理
            If .Execute(strSql) Then
                'コミット
                .CommitTrans()
                ' Commit or rollback depends only on Execute's result, since the transaction
                ' covers this single statement.
                Return True
            Else
                'ロールバック
                .RollbackTrans()
                Return False
            End If

        End With

    End Function

    '機能 :  データを挿入する
    '説明 :  画面入力項目をSQL文字列とする
    '引数 :  なし
    '戻値 :  True - 正常
    '        False - 異常
    Private Function LP_InsertProc() As Boolean

        ' Inserts the ITMTRI row and, in the same transaction, prepares ITMBST rows for the
        ' partner; any failure rolls back everything, including the ITMTRI insert.
        Dim strSql, strSETCD As String  'SQL文用文字列
        Dim intDEL_F As Integer

        '取引先名の'文字を''変換
        strSETCD = ""
        '変換
        strSETCD = ITE099.SQEdit(Trim(txt_TRI_NM.Text))

        With ITZ99Z.p_ITZ09D
            'トランザクション開始
            .BeginTrans()

            ' VALUES is positional, so these 22 values must stay in ITMTRI's column order; the
            ' empty strings and numeric constants fill columns this screen does not edit.
            strSql = "INSERT INTO ITMTRI VALUES (" & vbCrLf
            strSql = strSql & "'" & ITZ99Z.p_strChainCD & "'," & vbCrLf
            strSql = strSql & "'" & strTRI_CD & "'," & vbCrLf
            strSql = strSql & intTRI_KBN & "," & vbCrLf     '取引先区分(０：仕入先・商品仕入れ先　１：小売販売先・商品販売先)
            strSql = strSql & "''," & vbCrLf
            strSql = strSql & "''," & vbCrLf
            strSql = strSql & "''," & vbCrLf
            strSql = strSql & "'" & strSETCD & "'," & vbCrLf
            strSql = strSql & "'" & ITE099.SQEdit(Trim(txt_TRI_KANA.Text)) & "'," & vbCrLf
            strSql = strSql & "'" & ITE099.SQEdit(Trim(txt_PST_CD.Text)) & "'," & vbCrLf
            strSql = strSql & "'" & ITE099.SQEdit(Trim(txt_ADD.Text)) & "'," & vbCrLf
            strSql = strSql & "'" & ITE099.SQEdit(Trim(txt_TEL.Text)) & "'," & vbCrLf
            strSql = strSql & "'" & ITE099.SQEdit(Trim(txt_FAX.Text)) & "'," & vbCrLf
            strSql = strSql & "'" & ITE099.SQEdit(Trim(txt_TAN_NM.Text)) & "'," & vbCrLf
            strSql = strSql & "'" & ITE099.SQEdit(Trim(txt_TRI_CD2.Text)) & "'," & vbCrLf
            strSql = strSql & "'" & ITE099.SQEdit(Trim(txt_TRI_CD3.Text)) & "'," & vbCrLf
            strSql = strSql & "0," & vbCrLf
            strSql = strSql & "0," & vbCrLf
            strSql = strSql & "1," & vbCrLf
            strSql = strSql & "'" & strNow & "'," & vbCrLf
            strSql = strSql & "1," & vbCrLf
            strSql = strSql & "'" & strNow & "'," & vbCrLf
            strSql = strSql & "0)"

            'データ操作関数実行
            If .Execute(strSql) Then
                ' From here FLG_LD tracks whether an ITMBST row for this partner is logically
                ' deleted, and it may still be "LD" on return; LP_DataReadProc sets it again
                ' before its next use.
                Me.FLG_LD = ""
                'レコードの有無チェック
                strSql = ""
                strSql = strSql & "SELECT * FROM ITMBST " & vbCrLf
                strSql = strSql & "WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                strSql = strSql & "AND   BST_TRI_CD = '" & strTRI_CD & "'"

                If .OpenReader(.p_oleRdr, strSql) = False Then
                    GoTo ROLLBACK
                End If

                'データ有り
                If .p_oleRdr.Read = True Then
                    'LD判定
                    If .GetDouble(.p_oleRdr, "BST_DEL_F") = 0 Then
                        ' An active ITMBST row for the partner already exists, so nothing is
                        ' copied and the ITMTRI insert is committed alone.
                        .p_oleRdr.Close()
                        'コミット
                        .CommitTrans()
                        Return True
                    Else
                        Me.FLG_LD = "LD"
                    End If
                End If
                .p_oleRdr.Close()

                ' Deleted ITMBST rows for the partner are removed physically so the copy below
                ' cannot collide with them.
                If Me.FLG_LD = "LD" Then
                    'レコード削除
                    strSql = "DELETE ITMBST.* FROM ITMBST "
                    strSql = strSql & " WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                    strSql = strSql & " AND   BST_TRI_CD = '" & strTRI_CD & "';"
                    If .Execute(strSql) = False Then
                        GoTo ROLLBACK
                    End If
                End If
                'ITMBST複製
                strSql = "SELECT * FROM ITMBST " & vbCrLf
                ' Only the first row returned under this template code is copied. The copy gets
                ' BST_DATA_KBN '0', the new partner code, fresh registration and update stamps,
                ' and BST_DEL_F 0.
                strSql = strSql & "WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                strSql = strSql & "AND   BST_TRI_CD = '0000000000' "

                If .OpenReader(.p_oleRdr, strSql) = False Then
                    GoTo ROLLBACK
                End If

                ' strSql stays empty when no template row exists; the insert below is then skipped
                ' and the ITMTRI row is committed alone.
                strSql = String.Empty

                'データ有り
                If .p_oleRdr.Read = True Then
                    strSql = "INSERT INTO ITMBST (" & vbCrLf
                    strSql = strSql & " BST_DATA_KBN" & vbCrLf
                    strSql = strSql & ",BST_SYA_CD" & vbCrLf
                    strSql = strSql & ",BST_TRI_CD" & vbCrLf
                    strSql = strSql & ",BST_BST_CD" & vbCrLf
                    strSql = strSql & ",BST_BST_NM" & vbCrLf
                    strSql = strSql & ",BST_KANA_NM" & vbCrLf
                    strSql = strSql & ",BST_PST_CD" & vbCrLf
                    strSql = strSql & ",BST_ADD" & vbCrLf
                    strSql = strSql & ",BST_TEL" & vbCrLf
                    strSql = strSql & ",BST_FAX" & vbCrLf
                    strSql = strSql & ",BST_TAN_NM" & vbCrLf
                    strSql = strSql & ",BST_FIL_CHR1" & vbCrLf
                    strSql = strSql & ",BST_FIL_CHR2" & vbCrLf
                    strSql = strSql & ",BST_FIL_NUM1" & vbCrLf
                    strSql = strSql & ",BST_FIL_NUM2" & vbCrLf
                    strSql = strSql & ",BST_ADD_KBN" & vbCrLf
                    strSql = strSql & ",BST_ADD_DT" & vbCrLf
                    strSql = strSql & ",BST_UPD_KBN" & vbCrLf
                    strSql = strSql & ",BST_UPD_DT" & vbCrLf
                    strSql = strSql & ",BST_DEL_F) VALUES (" & vbCrLf
                    strSql = strSql & "'0'," & vbCrLf
                    strSql = strSql & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_SYA_CD")) & "'," & vbCrLf
                    strSql = strSql & "'" & strTRI_CD & "'," & vbCrLf
                    strSql = strSql & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_BST_CD")) & "'," & vbCrLf
                    strSql = strSql & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_BST_NM")) & "'," & vbCrLf
                    strSql = strSql & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_KANA_NM")) & "'," & vbCrLf
                    strSql = strSql & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_PST_CD")) & "'," & vbCrLf
                    strSql = strSql & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_ADD")) & "'," & vbCrLf
                    strSql = strSql & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_TEL")) & "'," & vbCrLf
                    strSql = strSql & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_FAX")) & "'," & vbCrLf
                    strSql = strSql & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_TAN_NM")) & "'," & vbCrLf
                    strSql = strSql & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_FIL_CHR1")) & "'," & vbCrLf
                    strSql = strSql & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_FIL_CHR2")) & "'," & vbCrLf
                    strSql = strSql & .GetDouble(.p_oleRdr, "BST_FIL_NUM1") & "," & vbCrLf
                    strSql = strSql & .GetDouble(.p_oleRdr, "BST_FIL_NUM2") & "," & vbCrLf
                    strSql = strSql & "1," & vbCrLf
                    strSql = strSql & "'" & strNow & "'," & vbCrLf
                    strSql = strSql & "1," & vbCrLf
                    strSql = strSql & "'" & strNow & "'," & vbCrLf
                    strSql = strSql & "0)"
                    '戻し用に検索された値を取得
                    intDEL_F = .GetInt(.p_oleRdr, "BST_DEL_F")
                End If
                .p_oleRdr.Close()

                ' intDEL_F holds the template's BST_DEL_F, read before the reader closed. An
                ' active template is flagged deleted after the copy, and LP_DeleteProc sets it
                ' active again when the last active data-kind '0' row goes.
                If strSql <> String.Empty Then
                    If .Execute(strSql) = False Then
                        GoTo ROLLBACK
                    End If
                    If intDEL_F = 0 Then
                        'ITMBSTの更新
                        strSql = "UPDATE ITMBST SET " & vbCrLf
                        strSql = strSql & "BST_DEL_F = 1" & vbCrLf
                        strSql = strSql & "WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                        strSql = strSql & "AND   BST_TRI_CD = '0000000000' "

                        'データ操作関数実行
                        If .Execute(strSql) = False Then GoTo ROLLBACK
                    End If
                End If

                'コミット
                .CommitTrans()

                Return True

            End If

' Reached by GoTo from any failed step, and also when the ITMTRI insert itself fails, because the
' If above has no Else.
ROLLBACK:
            'ロールバック
            .RollbackTrans()

            Return False

        End With

    End Function

    '機能 :  データを削除する
    '説明 :  引数の条件でデータを論理削除する
    '引数 :  なし
    '戻値 :  True - 正常
    '        False - 異常
    Private Function LP_DeleteProc() As Boolean

        ' intCnt counts active ITMBST rows with BST_DATA_KBN '0' across the whole chain, taken
        ' before the transaction starts.
        Dim intCnt As Integer
        Dim strsql As String

        'TRIマスタレコードに紐付く全ての得意先のデータをカウントする
        With ITZ99Z.p_ITZ09D
            strsql = "SELECT Count(*) "
            strsql = strsql & " FROM ITMBST "
            strsql = strsql & " WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
            strsql = strsql & " AND   BST_DATA_KBN = '0'"
            strsql = strsql & " AND   BST_DEL_F = 0"

            '検索クエリー実行
            If .OpenReader(.p_oleRdr, strsql) = False Then
                Return False
            End If

            ' Count(*) always returns one row, so the result of Read is not tested.
            .p_oleRdr.Read()
            '取引先数退避
            intCnt = .p_oleRdr(0)

            .p_oleRdr.Close()

            'トランザクション開始
            .BeginTrans()

            ' The partner row is only flagged and restamped; LP_DataReadProc later treats it as
            ' free for re-registration.
            strsql = "UPDATE ITMTRI SET " & vbCrLf
            strsql = strsql & "TRI_UPD_KBN = 1," & vbCrLf
            strsql = strsql & "TRI_UPD_DT = '" & strNow & "'," & vbCrLf
            strsql = strsql & "TRI_DEL_F = 1" & vbCrLf
            strsql = strsql & " WHERE TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
            strsql = strsql & " AND   TRI_TRI_CD = '" & strTRI_CD & "'"

            '更新処理
            If .Execute(strsql) = False Then
                'ロールバック
                .RollbackTrans()
                Return False
            End If

            strsql = ""
            ' Only this partner's data-kind '0' ITMBST rows are flagged; rows of other kinds keep
            ' their state.
            strsql = "UPDATE ITMBST SET " & vbCrLf
            strsql = strsql & "BST_UPD_KBN = 1," & vbCrLf
            strsql = strsql & "BST_UPD_DT = '" & strNow & "'," & vbCrLf
            strsql = strsql & "BST_DEL_F = 1" & vbCrLf
            strsql = strsql & " WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
            strsql = strsql & " AND   BST_TRI_CD = '" & strTRI_CD & "'"
            strsql = strsql & " AND   BST_DATA_KBN = '0'"

            '更新処理
            If .Execute(strsql) = False Then
                'ロールバック
                .RollbackTrans()
                Return False
            End If

            ' If exactly one active data-kind '0' row existed in the chain before this delete, the
            ' template row is reactivated. Example: intCnt 1 reactivates it, while intCnt 3 leaves
            ' it flagged.
            If intCnt = 1 Then
                'ITMBSTの更新
                strsql = "UPDATE ITMBST SET " & vbCrLf
                strsql = strsql & "BST_DEL_F = 0" & vbCrLf
                strsql = strsql & "WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                strsql = strsql & "AND   BST_TRI_CD = '0000000000' "

                'データ操作関数実行
                If .Execute(strsql) = False Then
                    'ロールバック
                    .RollbackTrans()
                    Return False
                End If
            End If

            'コミット
            .CommitTrans()

            Return True

        End With

    End Function

    '機能 :  初期設定起動時データ参照(取引先区分参照)
    '説明 :  ITMTRIを参照する
    '引数 :  なし
    '戻値 :  True - 正常
    '        False - 異常
    Private Function LP_TRIKBN_Check() As Boolean

        Dim strsql As String

        ' Starts at 0 and becomes 1 when the chain already has an active ITMTRI row of class 0, so
        ' only the first partner registered in initial setup gets class 0. LP_InsertProc, and
        ' LP_UpdateProc for a revived row, write this value.
        intTRI_KBN = 0

        'INS時TRI_TRI_KBN設定用0の物が有るか？
        strsql = ""
        strsql = strsql & "SELECT * FROM ITMTRI " & vbCrLf
        strsql = strsql & "WHERE TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strsql = strsql & " AND   TRI_TRI_KBN = 0"
        strsql = strsql & " AND   TRI_DEL_F = 0"

        With ITZ99Z.p_ITZ09D
            'データがあるかどうか検索を行う
            If .OpenReader(.p_oleRdr, strsql) = False Then
                ' A failed query returns False, which stops the commit before any write; an empty
                ' result still counts as success.
                Return False
            End If

            'レコードが有れば取引先区分を1とする
            If .p_oleRdr.Read = True Then

                intTRI_KBN = 1

            End If

            .p_oleRdr.Close()

            Return True

        End With

    End Function

    '機能 :  初期設定起動時データ登録(ITMBST登録)
    '説明 :  ITMBSTを新規登録する
    '　　　　　　0000000000000の取引先をデータコピー元としセットする(削除以外すべて)
    '引数 :  なし
    '戻値 :  True - 正常
    '        False - 異常
    Private Function LP_InsertProcBST() As Boolean

        Dim strsql As String
        Dim objds As DataSet

        ' Reads the active template ITMBST rows filed under the thirteen-zero code for this chain
        ' so that each can be copied to the new partner code.
        strsql = ""
        strsql = strsql & "SELECT * FROM ITMBST " & vbCrLf
        strsql = strsql & "WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strsql = strsql & "AND   BST_TRI_CD = '0000000000000'"
        strsql = strsql & "AND   BST_DEL_F  = 0"

        With ITZ99Z.p_ITZ09D
            'データがあるかどうか検索を行う
            objds = New Data.DataSet
            objds = Nothing

            ' OpenDataSet receives objds and must provide a "BST" table, which the loop reads.
            .OpenDataSet(objds, "BST", strsql)

            Dim row As Data.DataRow
            ' Each template row gets its own transaction, so a failure rolls back only the current
            ' row. Rows copied earlier stay committed even though the method then returns False.
            For Each row In objds.Tables("BST").Rows

                'トランザクション開始
                .BeginTrans()
                'メインレコードの削除（ ※不整合発生時）
                strsql = ""
                ' An existing data-kind '1' row with the same BST_BST_CD for this partner is
                ' removed first, while the copy keeps the template's own BST_DATA_KBN.
                strsql = "DELETE FROM ITMBST " & vbCrLf
                strsql = strsql & " WHERE ITMBST.BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
                strsql = strsql & " AND   ITMBST.BST_TRI_CD = '" & strTRI_CD & "'" & vbCrLf
                strsql = strsql & " AND   ITMBST.BST_DATA_KBN = '1'" & vbCrLf
                strsql = strsql & " AND   ITMBST.BST_BST_CD = '" & ITE099.SQEdit(row("BST_BST_CD").ToString) & "'" & vbCrLf

                If .Execute(strsql) = False Then
                    'ロールバック
                    GoTo ROLLBACK
                End If

                'メインテーブル登録
                strsql = ""
                ' Positional INSERT of 21 values in ITMBST column order, including BST_BST_KBN,
                ' which the column-listed insert in LP_InsertProc does not set.
                strsql = "INSERT INTO ITMBST VALUES (" & vbCrLf
                strsql = strsql & "'" & ITE099.SQEdit(row("BST_DATA_KBN").ToString) & "'," & vbCrLf
                strsql = strsql & "'" & ITZ99Z.p_strChainCD & "'," & vbCrLf
                strsql = strsql & "'" & strTRI_CD & "'," & vbCrLf
                strsql = strsql & "'" & ITE099.SQEdit(row("BST_BST_CD").ToString) & "'," & vbCrLf
                strsql = strsql & "'" & ITE099.SQEdit(row("BST_BST_KBN").ToString) & "'," & vbCrLf
                strsql = strsql & "'" & ITE099.SQEdit(row("BST_BST_NM").ToString) & "'," & vbCrLf
                strsql = strsql & "'" & ITE099.SQEdit(row("BST_KANA_NM").ToString) & "'," & vbCrLf
                strsql = strsql & "'" & ITE099.SQEdit(row("BST_PST_CD").ToString) & "'," & vbCrLf
                strsql = strsql & "'" & ITE099.SQEdit(row("BST_ADD").ToString) & "'," & vbCrLf
                strsql = strsql & "'" & ITE099.SQEdit(row("BST_TEL").ToString) & "'," & vbCrLf
                strsql = strsql & "'" & ITE099.SQEdit(row("BST_FAX").ToString) & "'," & vbCrLf
                strsql = strsql & "'" & ITE099.SQEdit(row("BST_TAN_NM").ToString) & "'," & vbCrLf
                strsql = strsql & "'" & ITE099.SQEdit(row("BST_FIL_CHR1").ToString) & "'," & vbCrLf
                strsql = strsql & "'" & ITE099.SQEdit(row("BST_FIL_CHR2").ToString) & "'," & vbCrLf
                strsql = strsql & row("BST_FIL_NUM1") & "," & vbCrLf
                strsql = strsql & row("BST_FIL_NUM2") & "," & vbCrLf
                strsql = strsql & "1," & vbCrLf
                strsql = strsql & "'" & strNow & "'," & vbCrLf
                strsql = strsql & "1," & vbCrLf
                strsql = strsql & "'" & strNow & "'," & vbCrLf
                strsql = strsql & "0)"

                'データ操作関数実行
                If .Execute(strsql) = False Then
                    'ロールバック
                    GoTo ROLLBACK
                End If

                'コミット
                .CommitTrans()

            Next

        End With
        ' Reached after all rows are copied, or at once when the template has no rows; the
        ' ROLLBACK label below is entered only by GoTo.
        Return True
ROLLBACK:
        'ロールバック
        ITZ99Z.p_ITZ09D.RollbackTrans()

        Return False

    End Function
End Class

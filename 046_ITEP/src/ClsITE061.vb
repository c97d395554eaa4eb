' Maintains ITMCOP rows keyed by the session's chain code, vendor code and a code taken from the
' cbo_NSK_CD combo, in two phases driven by FLG_CTL. In the "KEY" phase the user enters a key and
' presses new, update or delete; that handler validates the key, sets FLG_MODE and calls
' LP_DataReadProc, which decides whether the operation may go ahead and, for update or delete,
' fills the data fields. In the "DATA" phase the commit button validates the fields and calls
' LP_InsertProc, LP_UpdateProc or LP_DeleteProc, then returns the form to "KEY". Deletion only
' sets COP_DEL_F, and the FLG_LD value set during the read makes a later "new" on that key revive
' the row through an update. strNow is set at commit time before any write, and
' LP_SetDisplayStatus reapplies button and panel states after each step.
Option Strict Off
Option Explicit On 

Imports Microsoft.VisualBasic.Strings

Public Class ClsITE061
    Inherits ITZP.ClsITZ012

#Region "定数定義"
#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' Standalone constructor: creates its own ITZ99Z and ITE099 instances instead of receiving
    ''' them from a caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' ITZ99Z（メインルーチン）クラスのインスタンス作成
        ITZ99Z = New ITZP.ClsITZ99Z()

        'ITE099インスタンス生成
        ITE099 = New ITEP.ClsITE099()

    End Sub

    ''' <summary>
    ''' Used when opened from another form, so this form works with the caller's ITZ99Z and ITE099
    ''' objects rather than fresh ones.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITE099 As ClsITE099)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '親時のインスタンスを引き継ぐ
        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099

    End Sub
#End Region

#Region "変数定義"
    ' コントロールフラグ（"KEY"キー入力,"DATA"データ入力）
    Private FLG_CTL As String = ""
    ' モードフラグ（""初期,"NEW"新規登録,"UPDATE"更新,"DELETE"削除）
    Private FLG_MODE As String = ""
    ''' <summary>
    ''' "LD" when the row last read had a nonzero delete flag, otherwise empty. It is cleared when
    ''' no row is found.
    ''' </summary>
    Private FLG_LD As String = ""

    ''' <summary>
    ''' Key text from the combo: the part before the first ":", passed through ITE099.SQEdit.
    ''' LP_DataReadProc, LP_UpdateProc and LP_DeleteProc each recompute it from the combo rather
    ''' than reusing an earlier value.
    ''' </summary>
    Private strNSK_CD As String = ""
    ''' <summary>
    ''' Timestamp text written into the add and update date columns. Only the commit branch (button
    ''' index 4) sets it, and it does so before validating, so every write uses the time of the
    ''' latest commit click.
    ''' </summary>
    Private strNow As String
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' ITZ99Z（メインルーチン）クラスのインスタンス
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z

    ''' <summary>
    ''' ITE099クラスのインスタンス
    ''' </summary>
    Public ITE099 As ClsITE099
#End Region

#Region "フォームコントロールのオーバーライド処理"

    ''' <summary>
    ''' フォームがロードされる時に発生するイベントをオーバーライドし初期処理を行います。
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' The form opens in key-entry mode; LP_SetDisplayStatus reads this flag to enable the key
        ' panel and disable commit.
        FLG_CTL = "KEY"

        Dim ITZ09E As ITZP.ClsITZ09E

        ' 環境設定ファイルのカレントフォルダに環境設定ファイルがあるかチェック
        If ITZ99Z.p_ITZ09E.GetConfFile("ITEP", "ClsITE061") = True Then
            ITZ09E = ITZ99Z.p_ITZ09E
            ITZ09E.SetFrmProp(Me.Name, Me, ITZ09E.p_dsFuncConf.Tables("ClsITE061"))
            ITZ09E.SetCtlProp(Me.Name, lbl_NSK_CD, ITZ09E.p_dsFuncConf.Tables("ClsITE061"))
            ITZ09E.SetCtlProp(Me.Name, lbl_DATA_KBN, ITZ09E.p_dsFuncConf.Tables("ClsITE061"))
            ITZ09E.SetCtlProp(Me.Name, lbl_SYA_CD, ITZ09E.p_dsFuncConf.Tables("ClsITE061"))
            ITZ09E.SetCtlProp(Me.Name, lbl_SYA_KANA, ITZ09E.p_dsFuncConf.Tables("ClsITE061"))
            ITZ09E.SetCtlProp(Me.Name, lbl_SYA_NM, ITZ09E.p_dsFuncConf.Tables("ClsITE061"))
            ITZ09E.SetCtlProp(Me.Name, lbl_MSE_CD, ITZ09E.p_dsFuncConf.Tables("ClsITE061"))
            ITZ09E.SetCtlProp(Me.Name, lbl_MSE_NM, ITZ09E.p_dsFuncConf.Tables("ClsITE061"))
            ITZ09E.SetCtlProp(Me.Name, lbl_MSE_KANA, ITZ09E.p_dsFuncConf.Tables("ClsITE061"))

            ITZ09E = Nothing
        End If

        ' When p_intChainMod is 6, the code fields get shorter limits and the kanji name fields
        ' and labels are hidden. LP_DataCheckProc then skips them because of its Visible checks,
        ' but insert and update still write whatever text they hold.
        Select Case ITZ99Z.p_intChainMod
            Case 6
                txt_SYA_CD.MaxLength = 4            '社コード
                txt_MSE_CD.MaxLength = 5            '店コード
                txt_MSE_NM.Visible = False          '店名（漢字）
                txt_SYA_NM.Visible = False          '社名（漢字）
                lbl_MSE_NM.Visible = False          '店名（漢字）ラベル
                lbl_SYA_NM.Visible = False          '社名（漢字）ラベル
        End Select

        ' ステータスセット
        LP_SetDisplayStatus()
        ' フォームの初期化
        LP_InitForm()

        ' Repaints the form before the start entry is written to the operation history.
        Refresh()

        ' ITZ09F（システム操作ログCLS）クラスを使用する為のインスタンス
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     フォームが閉じられる時に発生するイベントをオーバーライドします。
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     フォームが閉じた時に発生するイベントをオーバーライドします。
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' 環境設定ファイルを開放
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ClsITE061")

        ' 環境設定ファイルを開放
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ClsITE061", "CLSITE061")

        ' ITZ09F（システム操作ログCLS）クラスを使用する為のインスタンス
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub
#End Region

#Region "ツールバーボタンクリック処理"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     ツールバーのボタンがクリックされた時に発生するイベントを処理します。
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">発生したイベント</param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                        Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Two toolbars share this handler, so it dispatches on the sender's name: the exit toolbar
        ' closes the form, any sender other than "ctlToolBar" is ignored, and only ctlToolBar
        ' reaches the button switch below.
        Select Case DirectCast(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"
                'ツールバーEXITボタンがクリックされたとき
                Me.Close()
                Exit Sub
            Case "ctlToolBar"
                'ツールバーがクリックされたとき　以降の処理を行う。
            Case Else
                Exit Sub
        End Select

        ' The button's position decides the action: 0 resets to key entry, 1 new, 2 update, 3
        ' delete, 4 commit.
        Select Case ctlToolBar.Buttons.IndexOf(e.Button)
            Case Is = 0
                '検索
                FLG_MODE = ""
                ' Returning to "KEY" throws away any data typed in the data phase, because
                ' LP_InitForm clears all fields.
                FLG_CTL = "KEY"
                LP_InitForm()
            Case Is = 1
                'データチェック
                If LP_DataCheckProc() = False Then GoTo LP_EXIT
                '新規
                Dim ableControl As New Collection
                ' This length limit applies only to "new" and is measured on the whole combo text,
                ' including anything after a ":". For example, "1234567" passes and "12345678" is
                ' rejected.
                If Me.cbo_NSK_CD.Text.Length > 7 Then
                    'ITAS等の連携対応を考えるとキーの制限は緩和しておきたい
                    ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_NSK_CD)
                    Me.cbo_NSK_CD.Tag = "会員生協コードは７桁まで入力可能です"
                    ableControl.Add(Me.cbo_NSK_CD)
                    ITZ99Z.p_ITZ09C.SetCtlError(ableControl)
                    ' Exit Sub here skips LP_SetDisplayStatus, so the form stays in key-entry mode
                    ' with the combo marked in error.
                    Exit Sub
                End If

                ' The mode must be set before the read, because LP_DataReadProc decides its result
                ' from FLG_MODE.
                FLG_MODE = "NEW"

                ' For "new", the read succeeds when no row has the key or the row with the key is
                ' logically deleted. A live row makes it fail, so the mode is reset and message 11
                ' is shown.
                If LP_DataReadProc() = True Then
                    '画面のデータからデータを入力する
                    FLG_CTL = "DATA"
                Else
                    FLG_MODE = ""
                    ITZ99Z.p_ITZ09C.ShowMsgBox(11, , Me.Text)
                End If

            Case Is = 2
                'データチェック
                If LP_DataCheckProc() = False Then GoTo LP_EXIT
                '更新
                FLG_MODE = "UPDATE"
                ' For update, the read succeeds only for an existing row whose delete flag is 0,
                ' and it loads that row into the data fields.
                If LP_DataReadProc() = True Then
                    '画面のデータでデータを読み込みキーは変更不可でデータを入力する
                    FLG_CTL = "DATA"
                Else
                    FLG_MODE = ""
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                End If

            Case Is = 3
                'データチェック
                If LP_DataCheckProc() = False Then GoTo LP_EXIT
                '削除
                FLG_MODE = "DELETE"
                ' Delete uses the same read rules as update. Because FLG_MODE is "DELETE",
                ' LP_SetDisplayStatus keeps the data panel disabled, so the loaded values can only
                ' be viewed before commit.
                If LP_DataReadProc() = True Then
                    '削除確認のメッセージを出してデータの参照のみ
                    FLG_CTL = "DATA"
                Else
                    FLG_MODE = ""
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                End If

            ' Commit: strNow is built before anything else so that all columns written by this
            ' click get the same timestamp.
            Case Is = 4
                ' COPは年が入っていないのでフォーマットを行う yyyy/mm/dd HH:mm:SS
                If Format(Now(), "yyyy").Length < 4 Then
                    strNow = (ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Now(), "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6))) & " " & Format(Now(), "HH:mm:ss")
                Else
                    strNow = Format(Now(), "yyyy/MM/dd HH:mm:ss")
                End If

                'データチェック
                If LP_DataCheckProc() = False Then GoTo LP_EXIT

                'キー入力時はチェックのみ
                If FLG_CTL <> "KEY" Then
                    Select Case FLG_MODE
                        Case "NEW"
                            '新規で確定した時に、LDに値があった場合、更新を行う
                            If FLG_LD = "LD" Then
                                If LP_UpdateProc() = False Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                                End If
                            Else
                                If LP_InsertProc() = False Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                                End If
                            End If
                            'キー入力画面に遷移
                            FLG_CTL = "KEY"
                        Case "UPDATE"
                            If LP_UpdateProc() = False Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(7, , Me.Text)
                            End If
                            'キー入力画面に遷移
                            FLG_CTL = "KEY"
                        Case "DELETE"
                            If LP_DeleteProc() = False Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(8, , Me.Text)
                            End If
                            'キー入力画面に遷移
                            FLG_CTL = "KEY"
                    End Select
                    ' After any write attempt the fields are cleared and the combo items are
                    ' reloaded, so a newly added code appears in the list.
                    LP_InitForm()
                End If
        End Select
        ' Reached by every path except a failed check (GoTo LP_EXIT) and the early Exit Sub. Those
        ' paths leave the button and panel states as they were.
        LP_SetDisplayStatus()
LP_EXIT:
    End Sub

    ''' ----------------------------------------------------------------------------- 
    ''' <summary>
    '''     コントロールのEnabledを設定します。
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' ----------------------------------------------------------------------------- 
    Private Sub LP_SetDisplayStatus()
        ' "KEY" enables the key panel and the new, update and delete buttons, with commit off.
        ' "DATA" reverses this. Any other value changes nothing.
        Select Case FLG_CTL
            Case Is = "KEY"
                tbbExit.Enabled = True
                tbbHome.Enabled = True
                tbbNew.Enabled = True
                tbbUpdate.Enabled = True
                tbbDelete.Enabled = True
                tbbCommit.Enabled = False

                ctlKeyPanel.Enabled = True
                ctlDataPanel.Enabled = False
            Case Is = "DATA"
                tbbExit.Enabled = True
                tbbHome.Enabled = True
                tbbNew.Enabled = False
                tbbUpdate.Enabled = False
                tbbDelete.Enabled = False
                tbbCommit.Enabled = True

                ctlKeyPanel.Enabled = False
                ' In delete mode both panels are disabled, so only the toolbar (commit, home,
                ' exit) can be used.
                If FLG_MODE = "DELETE" Then
                    ctlDataPanel.Enabled = False
                Else
                    ctlDataPanel.Enabled = True
                End If
            Case Else
        End Select
    End Sub

    ''' ----------------------------------------------------------------------------- 
    ''' <summary>
    '''     フォームのコントロールを初期化します。
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' ----------------------------------------------------------------------------- 
    Private Sub LP_InitForm()

        'テキストボックス初期化
        cbo_NSK_CD.Text = ""
        ' All data fields are cleared, including ones hidden when p_intChainMod is 6.
        txt_SYA_CD.Text = ""
        txt_SYA_KANA.Text = ""
        txt_SYA_NM.Text = ""
        txt_MSE_CD.Text = ""
        txt_MSE_KANA.Text = ""
        txt_MSE_NM.Text = ""

        txt_ADD_DT.Text = ""
        txt_UPD_DT.Text = ""

        'テキストボックスのLock
        ITZ99Z.p_ITZ09C.SetCtlLock(Me.txt_ADD_DT)
        ITZ99Z.p_ITZ09C.SetCtlLock(Me.txt_UPD_DT)

        '画面のテキストボックスのエラーを解除
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_NSK_CD)

        ' Error marks from an earlier LP_DataCheckProc run are removed so a fresh entry starts
        ' clean.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_SYA_CD)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_SYA_KANA)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_SYA_NM)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_MSE_CD)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_MSE_KANA)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_MSE_NM)

        '会員生協コンボボックスアイテムクリア
        cbo_NSK_CD.Items.Clear()

        '会員生協コンボボックスアイテムセット
        Dim GetCOPCD As Object
        ' GetCOPCD is declared As Object and Option Strict is Off, so Clone is resolved at run
        ' time, and its result is what AddRange receives as the item list.
        ITZ99Z.p_ITZ09G.GetCboStringCOPCD(GetCOPCD, 1)
        cbo_NSK_CD.Items.AddRange(GetCOPCD.Clone)

    End Sub

    ''' ----------------------------------------------------------------------------- 
    ''' <summary>
    '''     テーブル参照処理を行います。
    ''' </summary>
    ''' <returns>
    '''      True  : 読込みOK
    '''      False : 読込みNG
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' ----------------------------------------------------------------------------- 
    Private Function LP_DataReadProc() As Boolean
        '会員生協データ読込み処理

        '会員生協コンボボックスの文字列のSE対応

        strNSK_CD = ITE099.SQEdit(Me.cbo_NSK_CD.Text.Split(":")(0))

        ' Example: combo text "0012345:Name" gives the key "0012345". Text with no ":" is used
        ' whole.
        Dim strSql As String = ""

        strSql = ""
        ' Selects by chain code, vendor code and key. Only the first row returned is examined.
        strSql = strSql & "SELECT * FROM ITMCOP " & vbCrLf
        strSql = strSql & "WHERE COP_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSql = strSql & "AND   COP_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSql = strSql & "AND   COP_COP_CD = '" & strNSK_CD & "'" & vbCrLf

        With ITZ99Z.p_ITZ09D
            ' If the reader cannot be opened, the method returns False and leaves FLG_LD
            ' unchanged.
            If .OpenReader(.p_oleRdr, strSql) = True Then
                ' Outcomes: a deleted row gives True for "new" (fields left as they are) and False
                ' otherwise; a live row gives False for "new" and otherwise loads the fields and
                ' returns True; no row gives True only for "new".
                If .p_oleRdr.Read Then

                    '既存
                    If .GetDouble(.p_oleRdr, "COP_DEL_F") = 0 Then
                        FLG_LD = ""
                    Else
                        FLG_LD = "LD"
                    End If

                    If FLG_LD = "LD" Then
                        '既存でコードは存在したが、削除フラグが立っている時
                        'メニュー更新/削除が起動された時には検索できずに終了とする
                        If FLG_MODE = "UPDATE" Or FLG_MODE = "DELETE" Then
                            .p_oleRdr.Close()
                            LP_DataReadProc = False
                        Else
                            '新規が起動された場合
                            .p_oleRdr.Close()
                            LP_DataReadProc = True
                        End If
                    Else
                        If FLG_LD = "" And FLG_MODE = "NEW" Then
                            'キーが既存して、削除もされていない時
                            '新規で起動された場合は検索されないように
                            .p_oleRdr.Close()
                            LP_DataReadProc = False
                        Else

                            ' The kanji names come from COP_FIL_CHR1 and COP_MSE_KAN.
                            ' LP_UpdateProc writes them back to the same columns.
                            txt_SYA_CD.Text = .GetString(.p_oleRdr, "COP_HSI_CD")
                            txt_SYA_KANA.Text = .GetString(.p_oleRdr, "COP_HSI_NM")
                            txt_SYA_NM.Text = .GetString(.p_oleRdr, "COP_FIL_CHR1")
                            txt_MSE_CD.Text = .GetString(.p_oleRdr, "COP_MSE_CD")
                            txt_MSE_KANA.Text = .GetString(.p_oleRdr, "COP_MSE_NM")
                            txt_MSE_NM.Text = .GetString(.p_oleRdr, "COP_MSE_KAN")

                            ' The add date shows the stored value in the "F" full date/time
                            ' pattern. The update date shows the current time, not the stored one.
                            txt_ADD_DT.Text = Format(.GetDate(.p_oleRdr, "COP_ADD_DT"), "F")
                            txt_UPD_DT.Text = Format(Now(), "F")

                            .p_oleRdr.Close()
                            LP_DataReadProc = True

                        End If
                    End If

                Else
                    ' No matching row clears FLG_LD, so a commit in "new" mode inserts a row
                    ' rather than updating one.
                    .p_oleRdr.Close()
                    FLG_LD = ""
                    If FLG_MODE = "NEW" Then
                        LP_DataReadProc = True
                    Else
                        LP_DataReadProc = False
                        Exit Function
                    End If
                End If

                ' Returns the value set by whichever branch above was taken.
                Return LP_DataReadProc
            Else
                .p_oleRdr.Close()
                Return False
            End If
        End With

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     インサート処理を行います。
    ''' </summary>
    ''' <returns>
    '''      True  : 挿入OK
    '''      False : 挿入NG
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Function LP_InsertProc() As Boolean

        ' The INSERT has no column list, so the 17 values must follow ITMCOP's column order:
        ' chain, vendor and key; the six name and code fields; '', 0 and 0; add kbn 1 and strNow;
        ' update kbn 1 and strNow; delete flag 0.
        Dim sqlSTR As String = "INSERT INTO ITMCOP VALUES("

        '会社コード
        sqlSTR = sqlSTR & "'" & ITZ99Z.p_strChainCD & "',"
        '取引先コード
        sqlSTR = sqlSTR & "'" & ITZ99Z.p_strVenderCD & "',"
        '会員生協コード
        '会員生協コンボボックスの文字列のSE対応
        sqlSTR = sqlSTR & "'" & ITE099.SQEdit(Me.cbo_NSK_CD.Text.Split(":")(0)) & "',"
        '社コード
        sqlSTR = sqlSTR & "'" & ITE099.SQEdit(Me.txt_SYA_CD.Text) & "',"
        '社名
        sqlSTR = sqlSTR & "'" & ITE099.SQEdit(Me.txt_SYA_KANA.Text) & "',"
        '店コード
        sqlSTR = sqlSTR & "'" & ITE099.SQEdit(Me.txt_MSE_CD.Text) & "',"
        '店名
        sqlSTR = sqlSTR & "'" & ITE099.SQEdit(Me.txt_MSE_KANA.Text) & "',"
        '店名漢字
        sqlSTR = sqlSTR & "'" & ITE099.SQEdit(Me.txt_MSE_NM.Text) & "',"
        '社名漢字
        sqlSTR = sqlSTR & "'" & ITE099.SQEdit(Me.txt_SYA_NM.Text) & "',"

        '拡張1
        sqlSTR = sqlSTR & "'',"
        '拡張2
        sqlSTR = sqlSTR & "0,"
        '拡張3
        sqlSTR = sqlSTR & "0,"
        '追加区分
        sqlSTR = sqlSTR & "1,"
        '追加日付
        sqlSTR = sqlSTR & "'" & strNow & "',"
        '更新区分
        sqlSTR = sqlSTR & "1,"
        '更新日付
        sqlSTR = sqlSTR & "'" & strNow & "',"
        '削除フラグ
        sqlSTR = sqlSTR & "0)"


        ' トランザクション開始
        ITZ99Z.p_ITZ09D.BeginTrans()

        ' The single statement runs in its own transaction: commit on success, rollback on
        ' failure. The commit branch shows message 6 when this returns False.
        If ITZ99Z.p_ITZ09D.Execute(sqlSTR) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            LP_InsertProc = True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            LP_InsertProc = False
        End If

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     更新を行います。
    ''' </summary>
    ''' <returns>
    '''      True  : 処理OK
    '''      False : 処理NG
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------

    Private Function LP_UpdateProc() As Boolean
        ' Rewrites the six data columns for the key and always sets COP_DEL_F to 0, so it also
        ' serves to revive a logically deleted row.
        Dim strSqlBuf As String

        ' The key is recomputed from the current combo text rather than taken from the earlier
        ' read.
        strNSK_CD = ITE099.SQEdit(Me.cbo_NSK_CD.Text.Split(":")(0))

        ' トランザクション開始
        ITZ99Z.p_ITZ09D.BeginTrans()

        ' The transaction is already open at this point, and it is ended by the commit or rollback
        ' below.
        strSqlBuf = "UPDATE ITMCOP SET "
        '社コード
        strSqlBuf = strSqlBuf & "COP_HSI_CD = '" & ITE099.SQEdit(Me.txt_SYA_CD.Text) & "',"
        '社名
        strSqlBuf = strSqlBuf & "COP_HSI_NM = '" & ITE099.SQEdit(Me.txt_SYA_KANA.Text) & "',"
        '社名漢字
        strSqlBuf = strSqlBuf & "COP_FIL_CHR1 = '" & ITE099.SQEdit(Me.txt_SYA_NM.Text) & "',"
        '店コード
        strSqlBuf = strSqlBuf & "COP_MSE_CD = '" & ITE099.SQEdit(Me.txt_MSE_CD.Text) & "',"
        '店名
        strSqlBuf = strSqlBuf & "COP_MSE_NM = '" & ITE099.SQEdit(Me.txt_MSE_KANA.Text) & "',"
        '店名漢字
        strSqlBuf = strSqlBuf & "COP_MSE_KAN = '" & ITE099.SQEdit(Me.txt_MSE_NM.Text) & "',"

        'LDフラグが立っている時には、追加区分、追加日付を更新する
        If FLG_LD = "LD" Then
            '追加区分
            strSqlBuf = strSqlBuf & "COP_ADD_KBN = 1,"
            '追加日付
            strSqlBuf = strSqlBuf & "COP_ADD_DT = '" & strNow & "',"
        End If

        '更新区分
        strSqlBuf = strSqlBuf & "COP_UPD_KBN = 1,"
        '更新日付
        strSqlBuf = strSqlBuf & "COP_UPD_DT = '" & strNow & "',"
        '削除フラグ
        strSqlBuf = strSqlBuf & "COP_DEL_F = 0"

        ' Matches on the same three key columns as LP_DataReadProc's SELECT.
        strSqlBuf = strSqlBuf & " WHERE COP_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSqlBuf = strSqlBuf & "   AND COP_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' "
        strSqlBuf = strSqlBuf & "   AND COP_COP_CD = '" & strNSK_CD & "' "

        ' On failure the transaction is rolled back and the commit branch shows message 7.
        If ITZ99Z.p_ITZ09D.Execute(strSqlBuf) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            LP_UpdateProc = True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            LP_UpdateProc = False
        End If
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     削除を行います。
    ''' </summary>
    ''' <returns>
    '''      True  : 処理OK
    '''      False : 処理NG
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------

    Private Function LP_DeleteProc() As Boolean
        ' Logical delete: the row stays in the table with COP_DEL_F = 1 and an update timestamp.
        ' Later reads treat it as "LD", and a "new" on the same key revives it through
        ' LP_UpdateProc.
        Dim strSqlBuf As String

        strNSK_CD = ITE099.SQEdit(Me.cbo_NSK_CD.Text.Split(":")(0))

        strSqlBuf = "UPDATE ITMCOP SET "
        '更新区分
        strSqlBuf = strSqlBuf & "COP_UPD_KBN = 1,"
        '更新日付
        strSqlBuf = strSqlBuf & "COP_UPD_DT = '" & strNow & "', "
        '削除フラグ
        strSqlBuf = strSqlBuf & "COP_DEL_F = 1"

        strSqlBuf = strSqlBuf & " WHERE COP_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSqlBuf = strSqlBuf & "   AND COP_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' "
        strSqlBuf = strSqlBuf & "   AND COP_COP_CD = '" & strNSK_CD & "' "

        ' トランザクション開始
        ITZ99Z.p_ITZ09D.BeginTrans()

        ' On failure the transaction is rolled back and the commit branch shows message 8.
        If ITZ99Z.p_ITZ09D.Execute(strSqlBuf) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            LP_DeleteProc = True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            LP_DeleteProc = False
        End If
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     入力データのチェックを行います。
    ''' </summary>
    ''' <returns>
    '''      True  : データチェックOK
    '''      False : データチェックNG
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Private Function LP_DataCheckProc() As Boolean

        ' 必須入力・データ属性チェック処理
        Dim ableControl As New Collection

        ' The key phase checks only the combo; the data phase checks only the six data fields.
        ' Each control's old error is released first, and each failing control gets its message in
        ' Tag and is added to ableControl.
        If FLG_CTL = "KEY" Then
            '画面の会員生協コードから読込み
            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_NSK_CD)
            'ITAS時は非表示
            If Me.cbo_NSK_CD.Visible = True Then
                '(1-1)会員生協コード　必須入力,データチェック
                If Trim(Me.cbo_NSK_CD.Text) = String.Empty Then
                    ' 必須入力
                    Me.cbo_NSK_CD.Tag = "会員生協コードは必須入力です"
                    ' An empty or all-blank combo fails as a required field, and the half-width
                    ' check below is skipped for it.
                    ableControl.Add(Me.cbo_NSK_CD)
                Else
                    ' データ属性チェック
                    If Len(Trim(Me.cbo_NSK_CD.Text)) _
                        <> ITZ99Z.p_ITZ09A.LenB(Trim(Me.cbo_NSK_CD.Text)) Then
                        ' The text passes only when Len of the trimmed text equals what
                        ' p_ITZ09A.LenB returns for it.
                        Me.cbo_NSK_CD.Tag = "会員生協コードは半角入力のみです"
                        ableControl.Add(Me.cbo_NSK_CD)
                    End If
                End If
            End If
        Else
            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_SYA_CD)
            ' Hidden fields are never checked. Visible ones must pass TextInputCheck, and a
            ' failure gets the required-input message.
            If Me.txt_SYA_CD.Visible = True Then
                '必須入力,データ属性チェック
                If Not ITZ99Z.p_ITZ09C.TextInputCheck(Me.txt_SYA_CD) Then
                    ' 必須入力
                    txt_SYA_CD.Tag = "社コードは必須入力です。"
                    ableControl.Add(Me.txt_SYA_CD)
                End If
            End If

            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_SYA_KANA)
            If Me.txt_SYA_KANA.Visible = True Then
                ' 必須入力・データ属性チェック処理
                If Not ITZ99Z.p_ITZ09C.TextInputCheck(Me.txt_SYA_KANA) Then
                    ' 必須入力
                    txt_SYA_KANA.Tag = "社名は必須入力です。"
                    ableControl.Add(Me.txt_SYA_KANA)
                End If
            End If

            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_SYA_NM)
            If Me.txt_SYA_NM.Visible = True Then
                ' The kanji names are also skipped when p_intChainMod is 6. OnLoad already hides
                ' them in that mode, so the Visible test usually skips them first.
                Select Case ITZ99Z.p_intChainMod
                    Case 6
                    Case Else
                        '必須入力,データ属性チェック
                        If Not ITZ99Z.p_ITZ09C.TextInputCheck(Me.txt_SYA_NM) Then
                            ' 必須入力
                            txt_SYA_NM.Tag = "社名（漢字）は必須入力です。"
                            ableControl.Add(Me.txt_SYA_NM)
                        End If
                End Select
            End If

            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_MSE_CD)
            If Me.txt_MSE_CD.Visible = True Then
                ' 必須入力・データ属性チェック処理
                If Not ITZ99Z.p_ITZ09C.TextInputCheck(Me.txt_MSE_CD) Then
                    ' 必須入力
                    txt_MSE_CD.Tag = "店コードは必須入力です。"
                    ableControl.Add(Me.txt_MSE_CD)
                End If
            End If

            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_MSE_KANA)
            If Me.txt_MSE_KANA.Visible = True Then
                ' 必須入力・データ属性チェック処理
                If Not ITZ99Z.p_ITZ09C.TextInputCheck(Me.txt_MSE_KANA) Then
                    ' 必須入力
                    txt_MSE_KANA.Tag = "店名は必須入力です。"
                    ableControl.Add(Me.txt_MSE_KANA)
                End If
            End If

            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_MSE_NM)
            If Me.txt_MSE_NM.Visible = True Then
                Select Case ITZ99Z.p_intChainMod
                    Case 6
                    Case Else
                        ' 必須入力・データ属性チェック処理
                        If Not ITZ99Z.p_ITZ09C.TextInputCheck(Me.txt_MSE_NM) Then
                            ' 必須入力
                            txt_MSE_NM.Tag = "店名（漢字）は必須入力です。"
                            ableControl.Add(Me.txt_MSE_NM)
                        End If
                End Select
            End If
        End If

        ' エラーコレクションをセット
        ITZ99Z.p_ITZ09C.SetCtlError(ableControl)

        ' SetCtlError is called even when the collection is empty. The check passes only if no
        ' control was added.
        If ableControl.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

#End Region

End Class

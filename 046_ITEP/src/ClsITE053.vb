''' <summary>
''' Maintains one trading-partner row in table ITMTRI, keyed by ITZ99Z.p_strChainCD and the code
''' taken from cbo_TRI_CD, as a form built on ClsITZ012. Two flags drive the screen: FLG_CTL
''' switches between the key panel ("KEY") and the data panel ("DATA"), and FLG_MODE records whether
''' the loaded row is being added, updated or deleted. LP_SetDisplayStatus turns both flags into
''' toolbar and panel states after each toolbar action. Toolbar buttons 1 to 3 load the row through
''' LP_DataReadProc, which also stores the key in strTRI_CD and sets FLG_LD when the row is
''' logically deleted. Button 4 validates the data and saves through LP_InsertProc, LP_UpdateProc or
''' LP_DeleteProc, each running SQL text inside a transaction on ITZ99Z.p_ITZ09D. Inserting and
''' deleting also adjust ITMBST rows for the same code and for the row whose BST_TRI_CD is
''' '0000000000'.
''' </summary>
Public Class ClsITE053
    Inherits ITZP.ClsITZ012

#Region "★★★ クラス定義 ★★★"

    '独自システムクラス定義
    Public ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Shared with the caller when the second constructor is used; its SQEdit is applied to screen
    ''' text and copied ITMBST values before they are put into SQL strings.
    ''' </summary>
    Public ITE099 As ClsITE099

#End Region

#Region "★★★ グローバル宣言 ★★★"

    '画面制御
    Private FLG_CTL As String = ""              '"","KEY","DATA"
    ''' <summary>
    ''' Set by OnLoad and toolbar buttons 1 to 3; LP_DataReadProc reads it to decide whether a found
    ''' or missing row is acceptable, and button 4 reads it to choose insert, update or delete.
    ''' </summary>
    Private FLG_MODE As String = ""             '"","NEW","UPDATE","DELETE"
    ''' <summary>
    ''' True enables New and Delete and builds the combo list with mode 3; False preselects combo
    ''' entry 1, opens straight into update mode and closes the form after an update.
    ''' </summary>
    Private FLG_SYOKI As Boolean = False        '初期設定"True"
    ''' <summary>
    ''' "LD" when the last row read had a non-zero TRI_DEL_F; a NEW save then goes through
    ''' LP_UpdateProc instead of LP_InsertProc. LP_InsertProc reuses the field for the ITMBST row's
    ''' state.
    ''' </summary>
    Private FLG_LD As String = ""               '論理削除フラグ

    ''' <summary>
    ''' Changed only by LP_TRIKBN_Check (0 or 1) and written into inserted or revived ITMTRI rows;
    ''' when FLG_SYOKI is False the check is skipped and the last value, initially 0, is used.
    ''' </summary>
    Private intTRI_KBN As Integer = 0           '取引先区分
    ''' <summary>
    ''' Written only by LP_DataReadProc; the insert, update and delete routines use it as the key,
    ''' so a save depends on the read done when the data panel was entered. LP_DataCheckProc
    ''' declares a local of the same name and does not touch this field.
    ''' </summary>
    Private strTRI_CD As String = ""            '取引先コード

    ''' <summary>
    ''' Computed at the start of each save (button 4) and written into the ADD_DT and UPD_DT columns
    ''' of ITMTRI and ITMBST.
    ''' </summary>
    Private strNow As String                    '更新時間

#End Region

#Region "★★★ コンストラクタ ★★★"

    Public Sub New()

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim FLG_SYOKI As Boolean

        ' The FLG_SYOKI passed here is the local declared just above, which is False as declared;
        ' the field of the same name is not assigned, so it keeps its False initial value.
        ITZ99Z = New ITZP.ClsITZ99Z(FLG_SYOKI)
        ITE099 = New ClsITE099

    End Sub

    ''' <summary>
    ''' Reuses the caller's ITZ99Z and ITE099 instead of creating new ones, and takes the FLG_SYOKI
    ''' setting from paraSYORI.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITE099 As ClsITE099, ByRef paraSYORI As Boolean)

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099
        FLG_SYOKI = paraSYORI

    End Sub

#End Region

#Region "★★★ フォームイベントルーチン ★★★"

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

#Region "★★初期処理★★"

        ' Receives the combo entries from GetCboStringTRICD before they are added to cbo_TRI_CD.
        Dim objCboAry() As Object

        '-----------------------------------------------------------------
        '画面制御モード
        '-----------------------------------------------------------------
        FLG_CTL = "KEY"

        '-----------------------------------------------------------------
        'コンフィグファイル
        '-----------------------------------------------------------------
        If ITZ99Z.p_ITZ09E.GetConfFile("ITEP", "ClsITE053") Then
            ' Layout from the config tables is applied only when GetConfFile succeeds; otherwise
            ' the form goes on to LP_InitForm with the designer's layout.
            With ITZ99Z.p_ITZ09E
                'フォーム描画
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables("ClsITE053"))

                'コントロール描画
                .SetCtlProp(Me.Name, cbo_TRI_CD, .p_dsFuncConf.Tables("ClsITE053"))

                ' The text boxes go through SetCtlITY011txt while the combo and labels go through
                ' SetCtlProp; txt_ADD_DT and txt_UPD_DT get neither call.
                .SetCtlITY011txt(Me.Name, txt_TRI_CD2, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlITY011txt(Me.Name, txt_TRI_NM, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlITY011txt(Me.Name, txt_TRI_CD3, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlITY011txt(Me.Name, txt_TRI_KANA, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlITY011txt(Me.Name, txt_PST_CD, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlITY011txt(Me.Name, txt_ADD, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlITY011txt(Me.Name, txt_TEL, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlITY011txt(Me.Name, txt_FAX, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlITY011txt(Me.Name, txt_TAN_NM, .p_dsFuncConf.Tables("ClsITE053"))

                'Label コントロール
                .SetCtlProp(Me.Name, Me.lbl_TRI_CD, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlProp(Me.Name, Me.lbl_DATA_KBN, .p_dsFuncConf.Tables("ClsITE053"))

                .SetCtlProp(Me.Name, Me.lbl_TRI_NM, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlProp(Me.Name, Me.lbl_TRI_CD2, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlProp(Me.Name, Me.lbl_TRI_CD3, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlProp(Me.Name, Me.lbl_TRI_KANA, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlProp(Me.Name, Me.lbl_PST_CD, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlProp(Me.Name, Me.lbl_ADD, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlProp(Me.Name, Me.lbl_TEL, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlProp(Me.Name, Me.lbl_FAX, .p_dsFuncConf.Tables("ClsITE053"))
                .SetCtlProp(Me.Name, Me.lbl_TAN_NM, .p_dsFuncConf.Tables("ClsITE053"))


            End With
        End If

        '画面項目初期化
        Call LP_InitForm()

        '-----------------------------------------------------------------
        'コンボボックスに項目追加
        '-----------------------------------------------------------------
        If FLG_SYOKI = False Then
            ' This list is cleared and rebuilt by LP_SetDisplayStatus later in this method, but
            ' the selection must exist now so that LP_DataReadProc below reads a code from
            ' cbo_TRI_CD.Text. SelectedIndex = 1 needs at least two entries in the list.
            Call ITZ99Z.p_ITZ09G.GetCboStringTRICD(objCboAry, 1)
            cbo_TRI_CD.Items.AddRange(objCboAry.Clone())
            cbo_TRI_CD.SelectedIndex = 1
            ' DropDownList restricts the combo text to listed entries, so the code can only be
            ' chosen, not typed.
            cbo_TRI_CD.DropDownStyle = ComboBoxStyle.DropDownList
        End If

        '-----------------------------------------------------------------
        '起動時データロード
        '-----------------------------------------------------------------
        If FLG_SYOKI = False Then
            ' When FLG_SYOKI is False the selected row is loaded in update mode at once; if the
            ' read fails, the GoTo skips LP_SetDisplayStatus, the refresh and the start history
            ' entry.
            FLG_CTL = "DATA"
            FLG_MODE = "UPDATE"
            If LP_DataReadProc() = False Then
                GoTo PROC_RETURN
            End If
        End If

        '-----------------------------------------------------------------
        '画面状態遷移
        '-----------------------------------------------------------------
        Call LP_SetDisplayStatus()

        '-----------------------------------------------------------------
        '画面再描画
        '-----------------------------------------------------------------
        Me.Refresh()

        '-----------------------------------------------------------------
        '操作履歴出力
        '-----------------------------------------------------------------
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

#End Region

        '-----------------------------------------------------------------
PROC_RETURN:
        '-----------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Empty override without a call to the base method, so nothing runs at this stage of closing.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' Releases the config loaded by GetConfFile in OnLoad, using the same two keys.
        Call ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ClsITE053")

        ' Writes the end entry matching the start entry from OnLoad, with "終了" in place of "開始".
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region "★★★ ローカルルーチン ★★★"

    '=====================================================================
    '　概要      ：画面項目初期化
    '　備考      ：画面を初期状態にする
    '=====================================================================
    Private Sub LP_InitForm()

        ' Resets every field, including the two date boxes that only LP_DataReadProc fills.
        cbo_TRI_CD.Text = ""
        txt_TRI_NM.Text = ""
        txt_TRI_CD2.Text = ""
        txt_TRI_CD3.Text = ""
        txt_TRI_KANA.Text = ""
        txt_PST_CD.Text = ""
        txt_ADD.Text = ""
        txt_TEL.Text = ""
        txt_FAX.Text = ""
        txt_TAN_NM.Text = ""
        txt_ADD_DT.Text = ""
        txt_UPD_DT.Text = ""

        'ロック項目
        Call ITZ99Z.p_ITZ09C.SetCtlLock(txt_ADD_DT)
        ' The date boxes are only display values, so they are locked against input.
        Call ITZ99Z.p_ITZ09C.SetCtlLock(txt_UPD_DT)

        ' The same four text boxes LP_DataCheckProc releases on entry; cbo_TRI_CD is released only
        ' inside LP_DataCheckProc.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_NM)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_CD2)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_CD3)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_KANA)

    End Sub

    '=====================================================================
    '　概要　　　：マスタメンテナンス時の画面の表示状態を制御する
    '---------------------------------------------------------------------
    Private Sub LP_SetDisplayStatus()

        Dim objCboAry() As Object

        ' Only "KEY" and "DATA" are handled; any other FLG_CTL value leaves buttons and panels as
        ' they were and still rebuilds the combo below.
        Select Case FLG_CTL

            '-----------------------------------------------------------------
            'キー入力状態の時
            '-----------------------------------------------------------------
            Case "KEY"

                tbbExit.Enabled = True
                tbbHome.Enabled = True
                ' New and Delete are offered only when FLG_SYOKI is True; Update is always
                ' available in key state.
                tbbNew.Enabled = FLG_SYOKI
                tbbUpdate.Enabled = True
                tbbDelete.Enabled = FLG_SYOKI
                tbbCommit.Enabled = False

                ctlKeyPanel.Enabled = True
                ctlDataPanel.Enabled = False

            ' In data state the user can only save (tbbCommit), exit, or return to key entry when
            ' FLG_SYOKI is True.
            Case "DATA"

                tbbExit.Enabled = True
                tbbHome.Enabled = FLG_SYOKI
                tbbNew.Enabled = False
                tbbUpdate.Enabled = False
                tbbDelete.Enabled = False

                tbbCommit.Enabled = True

                ctlKeyPanel.Enabled = False

                ' A row loaded for deletion is shown but not editable.
                If FLG_MODE = "DELETE" Then
                    ctlDataPanel.Enabled = False
                Else
                    ctlDataPanel.Enabled = True
                End If

        End Select


        'コンボボックス初期化
        cbo_TRI_CD.Items.Clear()

        '初期設定
        If FLG_SYOKI = True Then

            '取引先コードコンボボックス作成
            Call ITZ99Z.p_ITZ09G.GetCboStringTRICD(objCboAry, 3)
            ' The list was cleared just before this, on every call, so any selection is lost;
            ' saving is unaffected because the key was already copied into strTRI_CD by
            ' LP_DataReadProc.
            cbo_TRI_CD.Items.AddRange(objCboAry.Clone())
        Else
            '取引先コードコンボボックス作成
            Call ITZ99Z.p_ITZ09G.GetCboStringTRICD(objCboAry, 1)
            cbo_TRI_CD.Items.AddRange(objCboAry.Clone())
            ' Reselects entry 1 after each rebuild, which again needs at least two entries.
            cbo_TRI_CD.SelectedIndex = 1
        End If
    End Sub

    '=====================================================================
    '　概要　　　：ツールバーのボタンイベント
    '---------------------------------------------------------------------
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        Dim lngIndex As Integer

        Dim objCboAry() As Object               'ComboBox作成用配列


        'ボタンクリックイベント
        Select Case CType(sender, Windows.Forms.ToolBar).Name

            '終了ボタン
            Case "ctlToolBar_Exit"
                ' Closing leads to OnClosed; LP_SetDisplayStatus is not called on this path.
                Me.Close()

                'メニューボタン
            Case "ctlToolBar"

                ' Button positions follow the diagram below; index 4 is the save (登録) button, and
                ' any other index matches no case and only re-runs LP_SetDisplayStatus.
                lngIndex = ctlToolBar.Buttons.IndexOf(e.Button)

                Select Case lngIndex
                    '-------------------------------------------------
                    'MENU処理
                    '-------------------------------------------------
                    '         0----1----2----3----4----5----6----
                    '         |MENU|NEW |UPDT|DELT|    |    |    |
                    '-------------------------------------------------
                    '取引先
                    Case Is = 0
                        ' Returns to key entry; FLG_LD and strTRI_CD keep their last values until
                        ' the next read.
                        FLG_MODE = ""
                        FLG_CTL = "KEY"
                        Call LP_InitForm()
                        '新規登録
                    Case Is = 1
                        ' A failed key check exits before LP_SetDisplayStatus, leaving the error
                        ' marks from SetCtlError on screen.
                        If LP_DataCheckProc() = True Then
                            Dim OptionCol As Collection

                            OptionCol = New Collection
                            FLG_MODE = "NEW"

                            ' In NEW mode the read fails when an active row already exists
                            ' (message 11) and succeeds when no row exists or the row is logically
                            ' deleted.
                            If LP_DataReadProc() = False Then
                                FLG_MODE = ""
                                Call ITZ99Z.p_ITZ09C.ShowMsgBox(11, , Me.Text)
                            Else
                                FLG_CTL = "DATA"
                            End If
                        Else
                            Exit Sub
                        End If
                        '修正
                    Case Is = 2
                        ' In UPDATE mode a missing or logically deleted row fails the read; a
                        ' missing row also gets message 91 inside LP_DataReadProc before message
                        ' 10 here.
                        If LP_DataCheckProc() = True Then
                            FLG_MODE = "UPDATE"
                            If LP_DataReadProc() = False Then
                                FLG_MODE = ""
                                Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                            Else
                                FLG_CTL = "DATA"
                            End If
                        Else
                            Exit Sub
                        End If
                        '削除
                    Case Is = 3
                        ' Delete reads the row without calling LP_DataCheckProc first, so the key
                        ' format is not checked on this path.
                        FLG_MODE = "DELETE"
                        If LP_DataReadProc() = False Then
                            FLG_MODE = ""
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                        Else
                            FLG_CTL = "DATA"
                        End If

                        '登録
                    Case Is = 4

                        ' When the formatted year has fewer than four characters the timestamp is
                        ' built from a yyMMdd date through GetSeireki, Mid(…, 3, 6) and
                        ' EditDateSrash with the first table of p_dsiTeranConf; otherwise it is
                        ' yyyy/MM/dd HH:mm:ss.
                        If Format(Date.Now, "yyyy").Length < 4 Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
                        Else
                            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
                        End If

                        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_NM)
                        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_KANA)

                        ' Validation follows FLG_CTL: in data state only the name and kana fields
                        ' are checked.
                        If LP_DataCheckProc() = True Then

                            Select Case FLG_CTL

                                ' Saving while still in key state writes nothing and only
                                ' refreshes the display; tbbCommit is disabled in that state
                                ' anyway.
                                Case "KEY"

                                Case Else

                                    Select Case FLG_MODE

                                        Case "NEW"

                                            ' LP_TRIKBN_Check sets intTRI_KBN before the insert;
                                            ' if its query fails the handler exits and the form
                                            ' stays in data state with the input kept.
                                            If FLG_SYOKI = True Then
                                                If LP_TRIKBN_Check() = False Then
                                                    Exit Sub
                                                End If
                                            End If
                                            ' A logically deleted row is revived by LP_UpdateProc,
                                            ' which with FLG_LD = "LD" also resets TRI_TRI_KBN,
                                            ' TRI_ADD_KBN and TRI_ADD_DT; both paths report
                                            ' failure with message 6.
                                            If FLG_LD = "LD" Then
                                                If LP_UpdateProc() Then

                                                Else
                                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                                                End If
                                            Else
                                                If LP_InsertProc() Then

                                                Else
                                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                                                End If
                                            End If

                                            ' Rebuilt with mode 3 whatever FLG_SYOKI is;
                                            ' LP_SetDisplayStatus at the end of the handler
                                            ' rebuilds it again.
                                            cbo_TRI_CD.Items.Clear()

                                            '取引先コードコンボボックス作成
                                            Call ITZ99Z.p_ITZ09G.GetCboStringTRICD(objCboAry, 3)
                                            cbo_TRI_CD.Items.AddRange(objCboAry.Clone())

                                            ' Every save outcome returns to key state, and
                                            ' LP_InitForm below clears the fields, so input from a
                                            ' failed save is discarded.
                                            FLG_CTL = "KEY"

                                        Case "UPDATE"
                                            If LP_UpdateProc() Then

                                            Else
                                                Call ITZ99Z.p_ITZ09C.ShowMsgBox(7, , Me.Text)
                                            End If
                                            ' Me.Close does not leave this handler, so the lines
                                            ' after it still run.
                                            If FLG_SYOKI = False Then
                                                Me.Close()
                                            End If
                                            FLG_CTL = "KEY"

                                        Case "DELETE"
                                            ' Failure is reported with message 8; the key state
                                            ' and cleared fields follow either way.
                                            If LP_DeleteProc() Then

                                            Else
                                                Call ITZ99Z.p_ITZ09C.ShowMsgBox(8, , Me.Text)
                                            End If
                                            FLG_CTL = "KEY"

                                    End Select

                                    'クリア処理：
                                    Call LP_InitForm()

                            End Select
                        Else
                            Exit Sub
                        End If

                End Select

                '-----------------------------------------------------------------
                '画面状態遷移
                '-----------------------------------------------------------------
                Call LP_SetDisplayStatus()

        End Select

    End Sub

    '=====================================================================
    '　概要　　　：入力チェックを行う
    '　引数　　　：なし
    '　戻り値　　：True / False
    '---------------------------------------------------------------------
    Private Function LP_DataCheckProc() As Boolean

        ' Collects each control that fails a check; the message for each goes in its Tag before
        ' the collection is handed to SetCtlError.
        Dim objCol As New Collection
        Dim strTRI_CD As String = ""

        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_NM)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_CD2)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_CD3)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_KANA)

        ' Takes the text before the first ':', e.g. "0001:ABC" gives "0001"; text without ':' is
        ' used whole.
        strTRI_CD = cbo_TRI_CD.Text.Split(":")(0)

        Select Case FLG_CTL

            '-----------------------------------------------------------------
            'キー項目入力状態の時
            '-----------------------------------------------------------------
            Case "KEY"

                '先にリリース
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_TRI_CD)

                '取引先コード 未入力
                If Trim(cbo_TRI_CD.Text) = String.Empty Then
                    ' The empty check uses the whole combo text, while the half-width check below
                    ' uses only the part before ':'.
                    cbo_TRI_CD.Tag = "取引先コードは必須入力です。"
                    objCol.Add(cbo_TRI_CD)
                    '取引先コード 半角チェック
                ElseIf Len(Trim(strTRI_CD)) <> ITZ99Z.p_ITZ09A.LenB(Trim(strTRI_CD)) Then
                    ' Reached when the character count and the count from LenB differ for the
                    ' trimmed code.
                    cbo_TRI_CD.Tag = "取引先コードは半角入力のみです。"
                    objCol.Add(cbo_TRI_CD)
                End If

            ' Only the name and kana are required; the other data fields are saved as entered.
            Case "DATA"

                '先にリリース
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_NM)
                '取引先名 未入力
                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_TRI_NM) = False Then
                    txt_TRI_NM.Tag = "取引先名は必須入力です"
                    objCol.Add(txt_TRI_NM)
                End If

                '先にリリース
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_TRI_KANA)
                'カナ名 未入力
                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_TRI_KANA) = False Then
                    txt_TRI_KANA.Tag = "カナ名は必須入力です"
                    objCol.Add(txt_TRI_KANA)
                End If

        End Select

        ' Called even when the collection is empty; the result depends only on whether any control
        ' was added.
        Call ITZ99Z.p_ITZ09C.SetCtlError(objCol)

        If objCol.Count = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    '=====================================================================
    '　概要　　　：データをリードする
    '　引数　　　：なし
    '　戻り値　　：True / False
    '---------------------------------------------------------------------
    Private Function LP_DataReadProc() As Boolean

        Dim dtmDate As DateTime
        Dim lngIndex As Integer
        Dim strSelect As String     'SELECT文
        Dim strTRI_TRI_CD As String

        'コンボボックスから取引先コードを取り出す
        lngIndex = InStr(Trim(cbo_TRI_CD.Text), ":")
        ' Without ':' the whole trimmed text becomes the code; e.g. "0001:ABC" has ':' at 5, so
        ' Mid takes 4 characters, "0001", and "0001" alone gives index 5 and the same result.
        If lngIndex = 0 Then
            lngIndex = Len(Trim(cbo_TRI_CD.Text)) + 1
        End If

        ' Assigns the class field, which the later save routines use as the WHERE key.
        strTRI_CD = ITE099.SQEdit(Mid(Trim(cbo_TRI_CD.Text), 1, lngIndex - 1))
        strSelect = ""
        strSelect = strSelect & "SELECT * FROM ITMTRI " & vbCrLf
        strSelect = strSelect & "WHERE TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSelect = strSelect & "AND   TRI_TRI_CD = '" & strTRI_CD & "'"

        With ITZ99Z.p_ITZ09D
            ' A failed query returns False with no message here; the caller chooses the message by
            ' mode.
            If .OpenReader(.p_oleRdr, strSelect) = False Then
                Return False
            End If

            ' Outcomes: row logically deleted gives False for UPDATE or DELETE and True for NEW
            ' without filling fields; active row gives False for NEW and otherwise fills the
            ' fields; no row gives True for NEW and message 91 with False otherwise.
            If .p_oleRdr.Read Then
                '論理削除フラグが0以外の時、FLG_LDを"LD"にセットする
                If .GetDouble(.p_oleRdr, "TRI_DEL_F") = 0 Then
                    FLG_LD = ""
                Else
                    FLG_LD = "LD"
                End If

                '論理削除の時
                If FLG_LD = "LD" Then
                    If FLG_MODE = "UPDATE" Or FLG_MODE = "DELETE" Then
                        .p_oleRdr.Close()
                        Return False
                    Else
                        .p_oleRdr.Close()
                        Return True
                    End If
                Else
                    If FLG_LD = "" And FLG_MODE = "NEW" Then
                        .p_oleRdr.Close()
                        Return False
                    Else
                        txt_TRI_NM.Text = .GetString(.p_oleRdr, "TRI_TRI_NM")
                        ' TRI_FIL_CHR1 and TRI_FIL_CHR2 are shown in txt_TRI_CD2 and txt_TRI_CD3;
                        ' the save routines write them back to the same columns.
                        txt_TRI_CD2.Text = .GetString(.p_oleRdr, "TRI_FIL_CHR1")
                        txt_TRI_CD3.Text = .GetString(.p_oleRdr, "TRI_FIL_CHR2")
                        txt_TRI_KANA.Text = .GetString(.p_oleRdr, "TRI_TRI_KANA")
                        txt_PST_CD.Text = .GetString(.p_oleRdr, "TRI_PST_CD")
                        txt_ADD.Text = .GetString(.p_oleRdr, "TRI_ADD")
                        txt_TEL.Text = .GetString(.p_oleRdr, "TRI_TEL")
                        txt_FAX.Text = .GetString(.p_oleRdr, "TRI_FAX")
                        txt_TAN_NM.Text = .GetString(.p_oleRdr, "TRI_TAN_NM")
                        ' "F" is the full date and time pattern; the update box shows the current
                        ' time, not the stored TRI_UPD_DT.
                        txt_ADD_DT.Text = Format(.GetDate(.p_oleRdr, "TRI_ADD_DT"), "F")
                        txt_UPD_DT.Text = Format(Now, "F")

                        .p_oleRdr.Close()
                        Return True
                    End If
                End If
            Else
                ' FLG_LD is cleared so that a NEW save for a missing row takes the insert path.
                .p_oleRdr.Close()
                FLG_LD = ""
                If FLG_MODE = "NEW" Then
                    Return True
                Else
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "初期設定画面より取引先を登録して下さい", Me.Text)
                    Return False
                End If
            End If
        End With

    End Function

#Region "★★★ データ更新系ルーチン ★★★"

    '=====================================================================
    '　概要　　　：データを更新する
    '---------------------------------------------------------------------
    Private Function LP_UpdateProc() As Boolean

        Dim strSQL As String
        Dim strTRI_NM As String = ""

        '取引先名
        strTRI_NM = ITE099.SQEdit(Trim(txt_TRI_NM.Text))

        ' The transaction begins before the SQL is built; the single Execute result decides commit
        ' or rollback.
        ITZ99Z.p_ITZ09D.BeginTrans()

        strSQL = "UPDATE ITMTRI SET " & vbCrLf
        strSQL = strSQL & " TRI_TRI_NM = '" & strTRI_NM & "'," & vbCrLf
        strSQL = strSQL & " TRI_TRI_KANA = '" & ITE099.SQEdit(Trim(txt_TRI_KANA.Text)) & "'," & vbCrLf
        strSQL = strSQL & " TRI_PST_CD = '" & ITE099.SQEdit(Trim(txt_PST_CD.Text)) & "'," & vbCrLf
        strSQL = strSQL & " TRI_ADD = '" & ITE099.SQEdit(Trim(txt_ADD.Text)) & "'," & vbCrLf
        strSQL = strSQL & " TRI_TEL = '" & ITE099.SQEdit(Trim(txt_TEL.Text)) & "'," & vbCrLf
        strSQL = strSQL & " TRI_FAX = '" & ITE099.SQEdit(Trim(txt_FAX.Text)) & "'," & vbCrLf
        strSQL = strSQL & " TRI_TAN_NM = '" & ITE099.SQEdit(Trim(txt_TAN_NM.Text)) & "'," & vbCrLf
        strSQL = strSQL & " TRI_FIL_CHR1 = '" & ITE099.SQEdit(Trim(txt_TRI_CD2.Text)) & "'," & vbCrLf
        strSQL = strSQL & " TRI_FIL_CHR2 = '" & ITE099.SQEdit(Trim(txt_TRI_CD3.Text)) & "'," & vbCrLf


        ' Only when reviving a logically deleted row are the partner kind and add date
        ' overwritten; a normal update reaches here with FLG_LD = "" because the read fails for
        ' deleted rows in UPDATE mode.
        If FLG_LD = "LD" Then
            strSQL = strSQL & " TRI_TRI_KBN = " & intTRI_KBN & "," & vbCrLf
            strSQL = strSQL & " TRI_ADD_KBN = 1," & vbCrLf
            strSQL = strSQL & " TRI_ADD_DT = '" & strNow & "'," & vbCrLf
        End If

        strSQL = strSQL & " TRI_UPD_KBN = 1," & vbCrLf
        strSQL = strSQL & " TRI_UPD_DT = '" & strNow & "'," & vbCrLf
        ' Always cleared, which is what revives a logically deleted row on the NEW path.
        strSQL = strSQL & " TRI_DEL_F = 0" & vbCrLf
        strSQL = strSQL & " WHERE TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND   TRI_TRI_CD = '" & strTRI_CD & "'"
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

    End Function

    '=====================================================================
    '　概要　　　：データを登録する
    '---------------------------------------------------------------------
    Private Function LP_InsertProc() As Boolean

        Dim strSQL As String
        Dim strTRI_NM As String = ""

        '取引先名
        strTRI_NM = ITE099.SQEdit(Trim(txt_TRI_NM.Text))

        ITZ99Z.p_ITZ09D.BeginTrans()

        ' No column list is given, so the values must follow ITMTRI's column order: chain, code,
        ' intTRI_KBN, three empty strings, the screen fields, then 0, 0, 1, strNow, 1, strNow, 0.
        strSQL = "INSERT INTO ITMTRI VALUES (" & vbCrLf
        strSQL = strSQL & "'" & ITZ99Z.p_strChainCD & "'," & vbCrLf
        strSQL = strSQL & "'" & strTRI_CD & "'," & vbCrLf
        strSQL = strSQL & intTRI_KBN & "," & vbCrLf
        strSQL = strSQL & "''," & vbCrLf
        strSQL = strSQL & "''," & vbCrLf
        strSQL = strSQL & "''," & vbCrLf
        strSQL = strSQL & "'" & strTRI_NM & "'," & vbCrLf
        strSQL = strSQL & "'" & ITE099.SQEdit(Trim(txt_TRI_KANA.Text)) & "'," & vbCrLf
        strSQL = strSQL & "'" & ITE099.SQEdit(Trim(txt_PST_CD.Text)) & "'," & vbCrLf
        strSQL = strSQL & "'" & ITE099.SQEdit(Trim(txt_ADD.Text)) & "'," & vbCrLf
        strSQL = strSQL & "'" & ITE099.SQEdit(Trim(txt_TEL.Text)) & "'," & vbCrLf
        strSQL = strSQL & "'" & ITE099.SQEdit(Trim(txt_FAX.Text)) & "'," & vbCrLf
        strSQL = strSQL & "'" & ITE099.SQEdit(Trim(txt_TAN_NM.Text)) & "'," & vbCrLf
        strSQL = strSQL & "'" & ITE099.SQEdit(Trim(txt_TRI_CD2.Text)) & "'," & vbCrLf
        strSQL = strSQL & "'" & ITE099.SQEdit(Trim(txt_TRI_CD3.Text)) & "'," & vbCrLf
        strSQL = strSQL & "0," & vbCrLf
        strSQL = strSQL & "0," & vbCrLf
        strSQL = strSQL & "1," & vbCrLf
        strSQL = strSQL & "'" & strNow & "'," & vbCrLf
        strSQL = strSQL & "1," & vbCrLf
        strSQL = strSQL & "'" & strNow & "'," & vbCrLf
        strSQL = strSQL & "0)"

        ' Holds BST_DEL_F of the '0000000000' row; stays 0 when that row is absent.
        Dim intDNH_DEL_F As Integer

        With ITZ99Z.p_ITZ09D
            ' When this insert fails, execution skips the block and falls through to the ROLLBACK
            ' label.
            If .Execute(strSQL) Then

                ' From here FLG_LD describes the ITMBST row for strTRI_CD rather than the ITMTRI
                ' row.
                FLG_LD = ""

                strSQL = ""
                'データ取得
                strSQL = strSQL & "SELECT * FROM ITMBST " & vbCrLf
                strSQL = strSQL & "WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                strSQL = strSQL & "AND   BST_TRI_CD = '" & strTRI_CD & "'"

                If .OpenReader(.p_oleRdr, strSQL) = False Then
                    GoTo ROLLBACK
                End If

                ' An active ITMBST row for the code ends the work with a commit; a logically
                ' deleted one is removed below and recreated; with no row the copy below runs
                ' directly.
                If .p_oleRdr.Read Then
                    If .GetDouble(.p_oleRdr, "BST_DEL_F") = 0 Then
                        .p_oleRdr.Close()
                        .CommitTrans()
                        Return True
                    Else
                        FLG_LD = "LD"
                    End If
                End If

                .p_oleRdr.Close()

                If FLG_LD = "LD" Then
                    strSQL = "DELETE ITMBST.* FROM ITMBST "
                    strSQL = strSQL & " WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                    strSQL = strSQL & " AND   BST_TRI_CD = '" & strTRI_CD & "';"
                    If .Execute(strSQL) = False Then
                        GoTo ROLLBACK
                    End If
                End If

                ' The row with code '0000000000' supplies the values for the new ITMBST row for
                ' strTRI_CD.
                strSQL = "SELECT * FROM ITMBST " & vbCrLf
                strSQL = strSQL & "WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                strSQL = strSQL & "AND   BST_TRI_CD = '0000000000' "

                If .OpenReader(.p_oleRdr, strSQL) = False Then
                    GoTo ROLLBACK
                End If

                ' Cleared so that, when no source row is found, the check below skips the copy and
                ' the transaction still commits.
                strSQL = String.Empty

                'データの取得
                If .p_oleRdr.Read Then
                    strSQL = "INSERT INTO ITMBST (" & vbCrLf
                    strSQL = strSQL & " BST_DATA_KBN" & vbCrLf
                    strSQL = strSQL & ",BST_SYA_CD" & vbCrLf
                    strSQL = strSQL & ",BST_TRI_CD" & vbCrLf
                    strSQL = strSQL & ",BST_BST_CD" & vbCrLf
                    strSQL = strSQL & ",BST_BST_NM" & vbCrLf
                    strSQL = strSQL & ",BST_KANA_NM" & vbCrLf
                    strSQL = strSQL & ",BST_PST_CD" & vbCrLf
                    strSQL = strSQL & ",BST_ADD" & vbCrLf
                    strSQL = strSQL & ",BST_TEL" & vbCrLf
                    strSQL = strSQL & ",BST_FAX" & vbCrLf
                    strSQL = strSQL & ",BST_TAN_NM" & vbCrLf
                    strSQL = strSQL & ",BST_FIL_CHR1" & vbCrLf
                    strSQL = strSQL & ",BST_FIL_CHR2" & vbCrLf
                    strSQL = strSQL & ",BST_FIL_NUM1" & vbCrLf
                    strSQL = strSQL & ",BST_FIL_NUM2" & vbCrLf
                    strSQL = strSQL & ",BST_ADD_KBN" & vbCrLf
                    strSQL = strSQL & ",BST_ADD_DT" & vbCrLf
                    strSQL = strSQL & ",BST_UPD_KBN" & vbCrLf
                    strSQL = strSQL & ",BST_UPD_DT" & vbCrLf
                    strSQL = strSQL & ",BST_DEL_F) VALUES (" & vbCrLf
                    ' The copy gets BST_DATA_KBN '0', the new code, its own add and update stamps
                    ' and BST_DEL_F 0; the other fields come from the source row.
                    strSQL = strSQL & "'0'," & vbCrLf
                    strSQL = strSQL & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_SYA_CD")) & "'," & vbCrLf
                    strSQL = strSQL & "'" & strTRI_CD & "'," & vbCrLf
                    strSQL = strSQL & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_BST_CD")) & "'," & vbCrLf
                    strSQL = strSQL & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_BST_NM")) & "'," & vbCrLf
                    strSQL = strSQL & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_KANA_NM")) & "'," & vbCrLf
                    strSQL = strSQL & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_PST_CD")) & "'," & vbCrLf
                    strSQL = strSQL & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_ADD")) & "'," & vbCrLf
                    strSQL = strSQL & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_TEL")) & "'," & vbCrLf
                    strSQL = strSQL & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_FAX")) & "'," & vbCrLf
                    strSQL = strSQL & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_TAN_NM")) & "'," & vbCrLf
                    strSQL = strSQL & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_FIL_CHR1")) & "'," & vbCrLf
                    strSQL = strSQL & "'" & ITE099.SQEdit(.GetString(.p_oleRdr, "BST_FIL_CHR2")) & "'," & vbCrLf
                    strSQL = strSQL & .GetDouble(.p_oleRdr, "BST_FIL_NUM1") & "," & vbCrLf
                    strSQL = strSQL & .GetDouble(.p_oleRdr, "BST_FIL_NUM2") & "," & vbCrLf
                    strSQL = strSQL & "1," & vbCrLf
                    strSQL = strSQL & "'" & strNow & "'," & vbCrLf
                    strSQL = strSQL & "1," & vbCrLf
                    strSQL = strSQL & "'" & strNow & "'," & vbCrLf
                    strSQL = strSQL & "0)"
                    ' Read before the reader is closed, since the flag is needed after the copy
                    ' runs.
                    intDNH_DEL_F = .GetInt(.p_oleRdr, "BST_DEL_F")

                End If
                .p_oleRdr.Close()

                If strSQL <> String.Empty Then
                    If .Execute(strSQL) = False Then
                        GoTo ROLLBACK
                    End If

                    ' An active source row is flagged deleted once the copy exists; LP_DeleteProc
                    ' sets the flag back to 0 when its count is 1.
                    If intDNH_DEL_F = 0 Then
                        strSQL = "UPDATE ITMBST SET " & vbCrLf
                        strSQL = strSQL & "BST_DEL_F = " & "1" & vbCrLf
                        strSQL = strSQL & "WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                        strSQL = strSQL & "AND   BST_TRI_CD = '0000000000' "
                        If .Execute(strSQL) = False Then
                            GoTo ROLLBACK
                        End If
                    End If
                End If

                .CommitTrans()
                Return True
            End If

' Reached by the GoTo statements and by a failed ITMTRI insert; the whole insert, including any
' ITMBST changes, is rolled back.
ROLLBACK:
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End With

    End Function

    '=====================================================================
    '　概要　　　：データを論理削除する
    '---------------------------------------------------------------------
    Private Function LP_DeleteProc() As Boolean

        Dim strSQL As String                'SQL文
        Dim intCount As Integer             '件数

        '取引先コード台帳データレコードカウント
        With ITZ99Z.p_ITZ09D
            ' Counts active ITMBST rows with BST_DATA_KBN '0' for the whole chain, before anything
            ' is changed and outside the transaction.
            strSQL = "SELECT Count(*) "
            strSQL = strSQL & " FROM ITMBST "
            strSQL = strSQL & " WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
            strSQL = strSQL & " AND   BST_DATA_KBN = '0'"
            strSQL = strSQL & " AND   BST_DEL_F = 0"
            If .OpenReader(.p_oleRdr, strSQL) = False Then
                Return False
            End If

            .p_oleRdr.Read()
            ' COUNT(*) always yields one row, so Item(0) holds the count.
            intCount = .p_oleRdr.Item(0)
            .p_oleRdr.Close()

            'トランザクションの開始
            .BeginTrans()

            'SQL文を作成
            strSQL = "UPDATE ITMTRI SET " & vbCrLf
            ' Logical delete: the ITMTRI row stays in the table with TRI_DEL_F = 1, which
            ' LP_DataReadProc later reports as "LD".
            strSQL = strSQL & "TRI_UPD_KBN = 1," & vbCrLf
            strSQL = strSQL & "TRI_UPD_DT = '" & strNow & "'," & vbCrLf
            strSQL = strSQL & "TRI_DEL_F = 1" & vbCrLf
            strSQL = strSQL & " WHERE TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
            strSQL = strSQL & " AND   TRI_TRI_CD = '" & strTRI_CD & "'"

            If .Execute(strSQL) = False Then
                .RollbackTrans()
                Return False
            End If

            strSQL = ""
            ' Also flags the ITMBST rows of the same code whose BST_DATA_KBN is '0'.
            strSQL = "UPDATE ITMBST SET " & vbCrLf
            strSQL = strSQL & "BST_UPD_KBN = 1," & vbCrLf
            strSQL = strSQL & "BST_UPD_DT = '" & strNow & "'," & vbCrLf
            strSQL = strSQL & "BST_DEL_F = 1" & vbCrLf
            strSQL = strSQL & " WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
            strSQL = strSQL & " AND   BST_TRI_CD = '" & strTRI_CD & "'"
            strSQL = strSQL & " AND   BST_DATA_KBN = '0'"

            If .Execute(strSQL) = False Then
                .RollbackTrans()
                Return False
            End If

            ' With a count of 1 taken before this delete, the '0000000000' rows get BST_DEL_F 0
            ' again; e.g. with two active rows the first delete sees 2 and changes nothing, the
            ' next sees 1 and restores them.
            If intCount = 1 Then
                strSQL = "UPDATE ITMBST SET " & vbCrLf
                strSQL = strSQL & "BST_DEL_F = " & "0" & vbCrLf
                strSQL = strSQL & "WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                strSQL = strSQL & "AND   BST_TRI_CD = '0000000000' "
                If .Execute(strSQL) = False Then
                    .RollbackTrans()
                    Return False
                End If
            End If

            .CommitTrans()
            Return True
        End With

    End Function

    '=====================================================================
    '　概要　　　：自社データがあるかどうかチェック
    '---------------------------------------------------------------------
    Private Function LP_TRIKBN_Check() As Boolean
        Dim strSQL As String
        ' Reset first so that a missing active row with kind 0 leaves the value 0.
        intTRI_KBN = 0
        strSQL = ""
        strSQL = strSQL & "SELECT * FROM ITMTRI " & vbCrLf
        strSQL = strSQL & "WHERE TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        ' The first active partner for a chain gets kind 0; once one exists, later inserts get
        ' kind 1.
        strSQL = strSQL & " AND   TRI_TRI_KBN = 0"
        strSQL = strSQL & " AND   TRI_DEL_F = 0"

        With ITZ99Z.p_ITZ09D
            ' A failed query makes the save handler exit without inserting.
            If .OpenReader(.p_oleRdr, strSQL) = False Then
                Return False
            End If

            If .p_oleRdr.Read Then
                intTRI_KBN = 1
            End If

            .p_oleRdr.Close()

            Return True
        End With

    End Function

#End Region

#End Region

End Class

' Maintains the ITMTRI trading-partner master rows for the current chain code through a
' toolbar-driven form that switches between a key-entry state and a data-entry state. Each toolbar
' click sets a processing mode, validates input with LP_DataCheckProc and loads the chosen record
' with LP_DataReadProc. That read also stores the target code in strTRI_CD and records in FLG_LD
' whether the row is logically deleted. The commit button stamps strNow and then calls
' LP_InsertProc, LP_UpdateProc or LP_DeleteProc, each running its SQL inside a transaction on the
' shared ITZ99Z.p_ITZ09D object. Re-registering a logically deleted code revives the row by
' update, and a fresh insert also copies a template ITMBST row. LP_SetDisplayStatus runs after
' every state change to re-enable buttons and panels and to refill the code combo box.
Option Strict Off
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
''' -----------------------------------------------------------------------------
''' Project	 : ITEP
''' Class	 : ClsITE051
''' <p>
''' 取引先の追加・更新処理を行います。
''' </p>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public Class ClsITE051
    Inherits ITZP.ClsITZ012

    '------------------------------------------------------------------------------
    ' システム共通公開変数列挙
    '------------------------------------------------------------------------------
    Public ITZ99Z As ITZP.ClsITZ99Z
    '------------------------------------------------------------------------------
    '　システム内共通変数列挙
    '------------------------------------------------------------------------------
    Public ITE099 As ITEP.ClsITE099

    '------------------------------------------------------------------------------
    '　このシステム内のみの変数列挙
    '------------------------------------------------------------------------------
    Private FLG_CTL As String = ""                          'フォーム制御状態
    ''' <summary>
    ''' Processing mode: "" (none), "NEW", "UPDATE" or "DELETE". The commit button dispatches on
    ''' this value, and LP_DataReadProc uses it to decide whether the row it finds is acceptable.
    ''' FLG_CTL holds the matching form state, "KEY" or "DATA".
    ''' </summary>
    Private FLG_MODE As String = ""                         '処理モード
    ''' <summary>
    ''' True only when the three-argument constructor receives True. It enables the New and Delete
    ''' buttons, selects combo list kind 3 instead of 1, and stops OnLoad from auto-loading a record
    ''' and the form from closing after an update.
    ''' </summary>
    Private FLG_SYOKI As Boolean = False                    '初期処理起動フラグ
    ''' <summary>
    ''' "LD" when LP_DataReadProc found the code with a nonzero TRI_DEL_F, otherwise "". A NEW
    ''' commit then chooses update over insert, and LP_UpdateProc rewrites the registration columns.
    ''' LP_InsertProc also reuses it as a scratch flag for ITMBST.
    ''' </summary>
    Private FLG_LD As String = ""                           '変更フラグ
    ''' <summary>
    ''' Written into TRI_TRI_KBN on insert and on revival. LP_TRIKBN_Check sets it to 0 when the
    ''' chain has no active row with TRI_TRI_KBN = 0, and to 1 when one exists.
    ''' </summary>
    Private intTRI_KBN As Int32 = 0                         '取引業区分（データ更新時の改行）
    ''' <summary>
    ''' The code parsed from the combo text at read time. Insert, update and delete all target this
    ''' value, so later edits to the combo, which is cleared and refilled in DATA state, do not
    ''' change the row that is committed.
    ''' </summary>
    Private strTRI_CD As String = ""                        '取引先コード
    ''' <summary>
    ''' Set only by the commit button, before any write. It gives ADD_DT and UPD_DT the same
    ''' timestamp within one commit.
    ''' </summary>
    Private strNow As String                                '処理日時
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' コンストラクタ（メイン起動用）
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub New()

        MyBase.New()

        InitializeComponent()

        ' The main-launch constructor builds its own system objects, so this form does not share
        ' connection or reader state with a caller. The other constructor takes the caller's
        ' instances instead.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITE099 = New ITEP.ClsITE099

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' コンストラクタ（初期処理起動用）
    ''' </summary>
    ''' <param name="paraITZ99Z">システムクラス構造体</param>
    ''' <param name="paraITE099">システム内共通クラス構造体</param>
    ''' <param name="paraSYORI">処理区分フラグ</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                   ByRef paraITE099 As ITEP.ClsITE099, _
                   ByRef paraSYORI As Boolean)

        MyBase.New()

        InitializeComponent()

        ' Stores the caller's instances as given, so database transactions and the shared reader
        ' p_oleRdr are the caller's own objects.
        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099

        FLG_SYOKI = paraSYORI           '初期処理起動フラグの設定

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Filled by GetCboStringTRICD and cloned into the combo items.
        Dim vntCbo() As Object          '取引先コンボボックス用

        ' Starts in key-entry state. It is switched to DATA below only for the main launch.
        FLG_CTL = "KEY"     '"キー入力" 待ちで起動

        'フォーム項目定義情報を取得
        If ITZ99Z.p_ITZ09E.GetConfFile("ITEP", "ITE05") Then
            ' Applies the ITE05 layout definitions to the form, its labels, the combo and its text
            ' boxes. It is skipped entirely when GetConfFile fails, and the form then keeps its
            ' designer settings.
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlProp(Me.Name, Me.lbl_TRI_CD, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlProp(Me.Name, Me.lbl_TRI_KANA, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlProp(Me.Name, Me.lbl_TRI_NM, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlProp(Me.Name, Me.lbl_PST_CD, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlProp(Me.Name, Me.lbl_ADD, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlProp(Me.Name, Me.lbl_TEL, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlProp(Me.Name, Me.lbl_FAX, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlProp(Me.Name, Me.lbl_TAN_NM, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlProp(Me.Name, Me.cbo_TRI_CD, .p_dsFuncConf.Tables("ITE05"))

                .SetCtlITY011txt(Me.Name, Me.txt_TRI_NM1, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlITY011txt(Me.Name, Me.txt_TRI_NM2, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlITY011txt(Me.Name, Me.txt_TRI_NM3, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlITY011txt(Me.Name, Me.txt_TRI_KANA, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlITY011txt(Me.Name, Me.txt_PST_CD, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlITY011txt(Me.Name, Me.txt_TAN_NM, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlITY011txt(Me.Name, Me.txt_ADD, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlITY011txt(Me.Name, Me.txt_TEL, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlITY011txt(Me.Name, Me.txt_FAX, .p_dsFuncConf.Tables("ITE05"))
                .SetCtlITY011txt(Me.Name, Me.txt_TAN_NM, .p_dsFuncConf.Tables("ITE05"))

            End With
        End If

        '処理モードを初期化
        LP_InitForm()

        '取引先コンボボックスの設定
        '-- 取引先マスタから　ADD_KBN=1（追加）のものを参照
        If FLG_SYOKI = False Then
            ' List kind 1 is used for the main launch, and kind 3 for setup launch in
            ' LP_SetDisplayStatus.
            ITZ99Z.p_ITZ09G.GetCboStringTRICD(vntCbo, 1)

            Me.cbo_TRI_CD.Items.AddRange(vntCbo.Clone())
            ' Index 1 selects the second entry, so the returned list needs at least two items or
            ' the assignment throws. With DropDownList style the combo Text becomes that entry,
            ' which LP_DataReadProc then parses.
            Me.cbo_TRI_CD.SelectedIndex = 1
            Me.cbo_TRI_CD.DropDownStyle = ComboBoxStyle.DropDownList
        End If

        '初期起動時
        If FLG_SYOKI = False Then

            ' The main launch goes straight to editing the preselected code in UPDATE mode. If the
            ' read fails, Exit Sub skips LP_SetDisplayStatus and the opening history entry, and
            ' the controls keep their designer states.
            FLG_CTL = "DATA"            '"入力" 待ちで起動
            FLG_MODE = "UPDATE"         '更新起動

            'コマンドボタン制御(キー入力後に設定の為)
            If LP_DataReadProc() = False Then Exit Sub

        End If

        '処理モードを表示
        LP_SetDisplayStatus()

        ' Forces a repaint before the history write so the updated button and panel states are
        ' visible.
        Me.Refresh()

        'OP履歴
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' フォームクロース中処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' フォームクロース処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' Releases the ITE05 definitions loaded in OnLoad, then logs the close to the operation
        ' history.
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ITE05")

        'OP履歴
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' フォームの初期化処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub LP_InitForm()

        '各キー項目
        Me.cbo_TRI_CD.Text = ""
        '取引先コード
        Me.lbl_TRI_KBN.Text = ""    '取引先区分
        ' Clears every data field so a previous record's values cannot carry into the next read or
        ' commit.
        Me.txt_TRI_NM1.Text = ""    '出荷先名１
        Me.txt_TRI_NM2.Text = ""    '出荷先名２
        Me.txt_TRI_NM3.Text = ""    '出荷先名３
        Me.txt_TRI_KANA.Text = ""   '出荷先名略称

        Me.txt_PST_CD.Text = ""     '郵便番号
        Me.txt_ADD.Text = ""        '住所
        Me.txt_TEL.Text = ""        '電話番号
        Me.txt_FAX.Text = ""        'FAX番号
        Me.txt_TAN_NM.Text = ""     '担当者名

        Me.txt_ADD_DT.Text = ""     '登録日時
        Me.txt_UPD_DT.Text = ""     '更新日時

        ' The registration and update timestamps are display-only; LP_DataReadProc fills them.
        ITZ99Z.p_ITZ09C.SetCtlLock(txt_ADD_DT)
        ITZ99Z.p_ITZ09C.SetCtlLock(txt_UPD_DT)

        ' Removes any error marking left by an earlier LP_DataCheckProc on the name and kana
        ' fields.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_TRI_NM1)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_TRI_NM2)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_TRI_NM3)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_TRI_KANA)

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 処理モード制御
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub LP_SetDisplayStatus()

        Dim vntCbo As Object            '取引先コンボボックス用

        ' KEY state lets the user choose a code, with New and Delete available only for setup
        ' launch. DATA state allows only Exit, Home and Commit.
        Select Case FLG_CTL
            Case "KEY"
                Me.tbbExit.Enabled = True
                Me.tbbHome.Enabled = True
                Me.tbbNew.Enabled = FLG_SYOKI
                Me.tbbUpdate.Enabled = True
                Me.tbbDelete.Enabled = FLG_SYOKI
                Me.tbbCommit.Enabled = False
                Me.ctlKeyPanel.Enabled = True
                Me.ctlDataPanel.Enabled = False
            Case "DATA"
                Me.tbbExit.Enabled = True
                Me.tbbHome.Enabled = True
                Me.tbbNew.Enabled = False
                Me.tbbUpdate.Enabled = False
                Me.tbbDelete.Enabled = False
                Me.tbbCommit.Enabled = True
                Me.ctlKeyPanel.Enabled = False
                ' In DELETE mode the loaded record is shown read-only, since the commit only sets
                ' the delete flag.
                If FLG_MODE = "DELETE" Then
                    Me.ctlDataPanel.Enabled = False
                Else
                    Me.ctlDataPanel.Enabled = True
                End If
        End Select

        'コンボボックス再設定
        '取引先コンボボックスの設定
        '-- 取引先マスタから　ADD_KBN=1（追加）のものを参照
        Me.cbo_TRI_CD.Items.Clear()

        ' The item list is rebuilt on every call, after inserts or deletes as well. Setup launch
        ' uses list kind 3 without preselection, and the main launch uses kind 1 and again selects
        ' index 1.
        If FLG_SYOKI Then
            ITZ99Z.p_ITZ09G.GetCboStringTRICD(vntCbo, 3)
            Me.cbo_TRI_CD.Items.AddRange(vntCbo.Clone())
        Else
            ITZ99Z.p_ITZ09G.GetCboStringTRICD(vntCbo, 1)
            Me.cbo_TRI_CD.Items.AddRange(vntCbo.Clone())
            Me.cbo_TRI_CD.SelectedIndex = 1
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' toolBarボタンクリック処理
    ''' </summary>
    ''' <param name="sender">ボタン</param>
    ''' <param name="e">クリック処理に必要なイベントデータ</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        Dim vntCbo As Object        '取引先コンボボックス用

        ' One handler serves both toolbars and tells them apart by control name. The exit toolbar
        ' closes immediately, without running LP_SetDisplayStatus.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"      '終了ボタン押下
                Me.Close()
                Exit Sub
            Case "ctlToolBar"
                ' Button index within ctlToolBar: 0 Home, 1 New, 2 Update, 3 Delete, 4 Commit.
                Select Case Me.ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0              'HOMEボタン押下
                        ' Home abandons any loaded record without writing and returns to key
                        ' entry.
                        FLG_MODE = "" '未定義
                        FLG_CTL = "KEY"
                        LP_InitForm()

                    ' In KEY state LP_DataCheckProc only requires a non-blank combo. The button is
                    ' enabled only in setup launch, so NEW mode arises only there.
                    Case 1              '追加ボタン押下
                        '項目チェック
                        If Not LP_DataCheckProc() Then Exit Sub
                        ' The mode must be set before the read, because LP_DataReadProc accepts or
                        ' rejects the found row according to FLG_MODE.
                        FLG_MODE = "NEW"

                        'データを取得する
                        If LP_DataReadProc() Then

                            FLG_CTL = "DATA"
                        Else

                            FLG_MODE = ""
                            ' A failed read clears the mode and leaves FLG_CTL at KEY, so the user
                            ' stays on key entry.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(11, Nothing, Me.Text)

                        End If

                    ' Same flow as New, but the read succeeds only for an existing, active row.
                    ' When the code is absent, LP_DataReadProc shows its own message and this one
                    ' follows.
                    Case 2              '更新ボタン押下
                        '項目チェック
                        If Not LP_DataCheckProc() Then Exit Sub
                        FLG_MODE = "UPDATE"

                        'データを取得する
                        If LP_DataReadProc() Then

                            FLG_CTL = "DATA"
                        Else

                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)

                        End If

                    ' Delete skips LP_DataCheckProc. A blank combo yields an empty strTRI_CD,
                    ' which normally finds no row and fails the read.
                    Case 3              '削除ボタン押下
                        FLG_MODE = "DELETE"
                        'データを取得する
                        If LP_DataReadProc() Then

                            FLG_CTL = "DATA"
                        Else

                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)

                        End If

                    Case 4              '確定ボタン押下

                        ' Chooses how to build strNow. When the current format gives a year
                        ' shorter than four characters, the yyMMdd string goes through GetSeireki
                        ' with the first config table. Six characters from position 3 of that
                        ' result are then slash-formatted by EditDateSrash and joined with the
                        ' time. Otherwise the pattern yyyy/MM/dd HH:mm:ss is used directly.
                        If Format(Date.Now, "yyyy").Length < 4 Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), _
                                                                         ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " _
                                                                         & Format(Date.Now, "HH:mm:ss")
                        Else
                            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
                        End If

                        ' Clears earlier error marks so the re-check below starts from a clean
                        ' display.
                        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_TRI_NM1)
                        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_TRI_KANA)

                        'データを更新する
                        If Not LP_DataCheckProc() Then Exit Sub

                        'プロセスに応じ、データの追加・更新を行う
                        'キーデータ待ち・・更新確定しない
                        If FLG_CTL <> "KEY" Then
                            ' A failed write shows a message but still returns the form to KEY
                            ' state and clears it, so the user's input is discarded either way.
                            Select Case FLG_MODE
                                Case "NEW"
                                    '取引先区分(0：グロサー取引先)が設定されている事を確認
                                    If FLG_SYOKI Then
                                        ' Setup launch must compute intTRI_KBN before writing. The
                                        ' check fails only if its query cannot be opened, and then
                                        ' the commit stops with the data kept on screen.
                                        If LP_TRIKBN_Check() = False Then Exit Sub
                                    End If

                                    'UPDATEかINSERTの判断
                                    If FLG_LD = "LD" Then
                                        '取引先マスタ修正
                                        If LP_UpdateProc() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(6, Nothing, Me.Text)
                                        End If
                                    Else
                                        '取引先マスタ追加
                                        If LP_InsertProc() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(6, Nothing, Me.Text)
                                        End If
                                    End If

                                    '取引先コンボボックスの設定
                                    '-- 取引先マスタから　ADD_KBN=1（追加）のものを参照
                                    Me.cbo_TRI_CD.Items.Clear()
                                    ITZ99Z.p_ITZ09G.GetCboStringTRICD(vntCbo, 3)
                                    Me.cbo_TRI_CD.Items.AddRange(vntCbo.Clone())

                                    ' The combo is refreshed here so the new code appears, and
                                    ' LP_SetDisplayStatus refills it again afterwards.
                                    FLG_CTL = "KEY"
                                Case "UPDATE"
                                    '取引先マスタ更新
                                    If LP_UpdateProc() = False Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(7, Nothing, Me.Text)
                                    End If
                                    '初期設定から来た場合は閉じない
                                    If FLG_SYOKI = False Then
                                        ' The main launch ends after one update. Close does not
                                        ' return early, so LP_InitForm and LP_SetDisplayStatus
                                        ' still run on the closing form.
                                        Me.Close()
                                    End If
                                    FLG_CTL = "KEY"
                                Case "DELETE"
                                    '取引先マスタ更新
                                    If LP_DeleteProc() = False Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(8, Nothing, Me.Text)
                                    End If

                                    FLG_CTL = "KEY"
                            End Select
                            ' Runs after any commit, successful or not, and is followed by
                            ' LP_SetDisplayStatus below.
                            LP_InitForm()
                        End If

                End Select

                '処理モードを表示
                LP_SetDisplayStatus()

        End Select

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 入力項目のチェックを行う
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function LP_DataCheckProc() As Boolean

        '【メッセージ】
        Dim cllErrObjs As New Collection

        ' Error marks are cleared first so only this call's findings remain after SetCtlError.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_TRI_NM1)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_TRI_NM2)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_TRI_NM3)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_TRI_KANA)

        Select Case FLG_CTL
            'キー項目チェック
            Case "KEY"
                ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_TRI_CD)
                ' In KEY state only the code is required. Data fields are not checked until they
                ' are shown.
                If Trim(Me.cbo_TRI_CD.Text) = String.Empty Then
                    Me.cbo_TRI_CD.Tag = "取引先コードは必須入力です。"
                    cllErrObjs.Add(Me.cbo_TRI_CD)
                End If

            Case "DATA"
                '未入力チェック
                '取引先名　未入力時
                If Trim(Me.txt_TRI_NM1.Text) = "" And _
                    Trim(Me.txt_TRI_NM2.Text) = "" And _
                    Trim(Me.txt_TRI_NM3.Text) = "" Then
                    ' At least one of the three name parts must be non-blank. All three boxes are
                    ' marked, with the message on the first. For example, NM2 = "X" with the
                    ' others blank passes.
                    Me.txt_TRI_NM1.Tag = "名称は必須入力です"
                    cllErrObjs.Add(Me.txt_TRI_NM1)
                    cllErrObjs.Add(Me.txt_TRI_NM2)
                    cllErrObjs.Add(Me.txt_TRI_NM3)
                End If
                ' The kana rule is delegated to TextInputCheck. A False result marks the field as
                ' required.
                If ITZ99Z.p_ITZ09C.TextInputCheck(Me.txt_TRI_KANA) = False Then
                    Me.txt_TRI_KANA.Tag = "カナ名は必須入力です"
                    cllErrObjs.Add(Me.txt_TRI_KANA)
                End If

        End Select

        '入力チェック処理
        ITZ99Z.p_ITZ09C.SetCtlError(cllErrObjs)
        ' SetCtlError has already displayed every collected control. The result is True only when
        ' nothing was collected.
        If cllErrObjs.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' データの読込を行う
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function LP_DataReadProc() As Boolean

        Dim strSQL As String                'SQL
        Dim intLen As Int32                 'カッコ以降の長さ取得用

        ' Takes the code before the first colon. For "0012:Name", InStr gives 5 and Mid(…,1,4)
        ' gives "0012". With no colon, intLen becomes length + 1, so "0012" is taken whole. A
        ' blank combo gives intLen 1 and an empty code.
        intLen = InStr(Trim(Me.cbo_TRI_CD.Text), ":")
        If intLen = 0 Then intLen = Len(Trim(Me.cbo_TRI_CD.Text)) + 1
        strTRI_CD = ITE099.SQEdit(Mid(Trim(Me.cbo_TRI_CD.Text), 1, intLen - 1))

        strSQL = ""
        strSQL = strSQL & "SELECT * FROM ITMTRI " & vbCrLf
        strSQL = strSQL & "WHERE TRI_SYA_CD = '" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & "AND   TRI_TRI_CD = '" & strTRI_CD & "'"
        With ITZ99Z.p_ITZ09D

            ' A failed open returns False without a message, and the caller shows its own.
            If .OpenReader(.p_oleRdr, strSQL) = False Then Return False

            'データが存在する
            If .p_oleRdr.Read Then
                '削除フラグ
                If .GetDouble(.p_oleRdr, "TRI_DEL_F") = 0 Then
                    ' Any nonzero TRI_DEL_F counts as logically deleted.
                    FLG_LD = ""
                Else
                    FLG_LD = "LD"
                End If

                '取引先マスタ追加(処理モード)
                If FLG_LD = "LD" Then
                    ' A deleted row can only be re-registered. UPDATE and DELETE fail, while NEW
                    ' succeeds without loading fields, so the user enters new data over blank
                    ' boxes.
                    If FLG_MODE = "UPDATE" Or FLG_MODE = "DELETE" Then

                        .p_oleRdr.Close()
                        Return False
                    Else

                        .p_oleRdr.Close()
                        Return True

                    End If

                   '取引先マスタ修正(処理モード)
                ElseIf FLG_LD = "" And FLG_MODE = "NEW" Then

                    ' An active row rejects NEW, because the code is already registered.
                    .p_oleRdr.Close()
                    Return False

                Else
                    ' Remaining cases are an active row in UPDATE or DELETE mode. The row is
                    ' copied into the form.
                    Me.txt_TRI_NM1.Text = .GetString(.p_oleRdr, "TRI_TRI_NM1")
                    Me.txt_TRI_NM2.Text = .GetString(.p_oleRdr, "TRI_TRI_NM2")
                    Me.txt_TRI_NM3.Text = .GetString(.p_oleRdr, "TRI_TRI_NM3")
                    Me.txt_TRI_KANA.Text = .GetString(.p_oleRdr, "TRI_TRI_KANA")
                    Me.txt_PST_CD.Text = .GetString(.p_oleRdr, "TRI_PST_CD")
                    Me.txt_TEL.Text = .GetString(.p_oleRdr, "TRI_TEL")
                    Me.txt_FAX.Text = .GetString(.p_oleRdr, "TRI_FAX")
                    Me.txt_TAN_NM.Text = .GetString(.p_oleRdr, "TRI_TAN_NM")
                    Me.txt_ADD.Text = .GetString(.p_oleRdr, "TRI_ADD")
                    ' The "F" format renders a full date and time pattern. The update field shows
                    ' the current time rather than the stored TRI_UPD_DT.
                    Me.txt_ADD_DT.Text = Format(.GetDate(.p_oleRdr, "TRI_ADD_DT"), "F")
                    Me.txt_UPD_DT.Text = Format(Now, "F")

                    .p_oleRdr.Close()

                    Return True

                End If
            Else
                ' No row at all: FLG_LD is cleared so a NEW commit inserts rather than updates.
                .p_oleRdr.Close()
                FLG_LD = ""

                If FLG_MODE = "NEW" Then
                    Return True
                Else
                    ' Only NEW may proceed for an absent code. The other modes show this message
                    ' and return False, and the caller then shows its own message too.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "初期設定画面より取引先を登録して下さい", Me.Text)
                    Return False
                End If

            End If

        End With

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 取引先マスタを更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function LP_UpdateProc() As Boolean

        Dim strSQL As String        'SQL
        Dim strName As String       '名称
        Dim strTRI_NM1 As String
        Dim strTRI_NM2 As String
        Dim strTRI_NM3 As String

        strTRI_NM1 = "" : strTRI_NM2 = "" : strTRI_NM3 = ""

        ' Opens the transaction before the SQL is built. Every path below ends in commit or
        ' rollback.
        ITZ99Z.p_ITZ09D.BeginTrans()

        strTRI_NM1 = ITE099.SQEdit(Trim(Me.txt_TRI_NM1.Text))
        strTRI_NM2 = ITE099.SQEdit(Trim(Me.txt_TRI_NM2.Text))
        strTRI_NM3 = ITE099.SQEdit(Trim(Me.txt_TRI_NM3.Text))

        ' TRI_TRI_NM stores the three trimmed parts joined with no separator. For example, "AB",
        ' "" and "C" give "ABC".
        strName = strTRI_NM1 & strTRI_NM2 & strTRI_NM3

        strSQL = "UPDATE ITMTRI SET " & vbCrLf
        strSQL = strSQL & " TRI_TRI_NM1 = '" & strTRI_NM1 & "'," & vbCrLf
        strSQL = strSQL & " TRI_TRI_NM2 = '" & strTRI_NM2 & "'," & vbCrLf
        strSQL = strSQL & " TRI_TRI_NM3 = '" & strTRI_NM3 & "'," & vbCrLf
        strSQL = strSQL & " TRI_TRI_NM = '" & strName & "'," & vbCrLf
        strSQL = strSQL & " TRI_TRI_KANA = '" & ITE099.SQEdit(Trim(Me.txt_TRI_KANA.Text)) & "'," & vbCrLf
        strSQL = strSQL & " TRI_PST_CD = '" & ITE099.SQEdit(Trim(Me.txt_PST_CD.Text)) & "'," & vbCrLf
        strSQL = strSQL & " TRI_ADD = '" & ITE099.SQEdit(Trim(Me.txt_ADD.Text)) & "'," & vbCrLf
        strSQL = strSQL & " TRI_TEL = '" & ITE099.SQEdit(Trim(Me.txt_TEL.Text)) & "'," & vbCrLf
        strSQL = strSQL & " TRI_FAX = '" & ITE099.SQEdit(Trim(Me.txt_FAX.Text)) & "'," & vbCrLf
        strSQL = strSQL & " TRI_TAN_NM = '" & ITE099.SQEdit(Trim(Me.txt_TAN_NM.Text)) & "'," & vbCrLf

        ' FLG_LD is "LD" only when a NEW commit revives a deleted row. The category and
        ' registration columns are then reset as if freshly added. In UPDATE mode the read
        ' succeeded only for an active row, so FLG_LD is "" and these columns are kept.
        If FLG_LD = "LD" Then
            strSQL = strSQL & " TRI_TRI_KBN = " & intTRI_KBN & "," & vbCrLf
            strSQL = strSQL & " TRI_ADD_KBN = 1," & vbCrLf
            strSQL = strSQL & " TRI_ADD_DT = '" & strNow & "'," & vbCrLf
        End If

        ' Every update, revival included, sets the update flag and clears the delete flag.
        strSQL = strSQL & " TRI_UPD_KBN = 1," & vbCrLf
        strSQL = strSQL & " TRI_UPD_DT = '" & strNow & "'," & vbCrLf
        strSQL = strSQL & " TRI_DEL_F = 0" & vbCrLf
        strSQL = strSQL & " WHERE TRI_SYA_CD = '" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND   TRI_TRI_CD = '" & strTRI_CD & "'"

        ' A single statement is executed. Its success alone decides commit or rollback.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 取引先マスタを追加
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function LP_InsertProc() As Boolean

        Dim strSQL As String            'SQL
        Dim strNM As String             '出荷先名
        Dim strTRI_NM1 As String
        Dim strTRI_NM2 As String
        Dim strTRI_NM3 As String
        Dim intDEL_F As Int32

        ' Holds the template row's BST_DEL_F. It stays 0 when no template row is found.
        strTRI_NM1 = "" : strTRI_NM2 = "" : strTRI_NM3 = ""
        intDEL_F = 0

        With ITZ99Z.p_ITZ09D

            ' One transaction covers the ITMTRI insert and every ITMBST step. Any failure rolls
            ' back the ITMTRI row too.
            .BeginTrans()

            strTRI_NM1 = ITE099.SQEdit(Trim(Me.txt_TRI_NM1.Text))
            strTRI_NM2 = ITE099.SQEdit(Trim(Me.txt_TRI_NM2.Text))
            strTRI_NM3 = ITE099.SQEdit(Trim(Me.txt_TRI_NM3.Text))

            strNM = strTRI_NM1 & strTRI_NM2 & strTRI_NM3

            ' Filler columns get '' and 0, and the registration and update columns share strNow.
            strSQL = "INSERT INTO ITMTRI (" & vbCrLf
            strSQL = strSQL & "TRI_SYA_CD,TRI_TRI_CD" & vbCrLf
            strSQL = strSQL & ",TRI_TRI_KBN" & vbCrLf
            strSQL = strSQL & ",TRI_TRI_NM1,TRI_TRI_NM2" & vbCrLf
            strSQL = strSQL & ",TRI_TRI_NM3,TRI_TRI_NM" & vbCrLf
            strSQL = strSQL & ",TRI_TRI_KANA" & vbCrLf
            strSQL = strSQL & ",TRI_PST_CD" & vbCrLf
            strSQL = strSQL & ",TRI_ADD" & vbCrLf
            strSQL = strSQL & ",TRI_TEL" & vbCrLf
            strSQL = strSQL & ",TRI_FAX" & vbCrLf
            strSQL = strSQL & ",TRI_TAN_NM" & vbCrLf
            strSQL = strSQL & ",TRI_FIL_CHR1" & vbCrLf
            strSQL = strSQL & ",TRI_FIL_CHR2" & vbCrLf
            strSQL = strSQL & ",TRI_FIL_NUM1" & vbCrLf
            strSQL = strSQL & ",TRI_FIL_NUM2" & vbCrLf
            strSQL = strSQL & ",TRI_ADD_KBN" & vbCrLf
            strSQL = strSQL & ",TRI_ADD_DT" & vbCrLf
            strSQL = strSQL & ",TRI_UPD_KBN" & vbCrLf
            strSQL = strSQL & ",TRI_UPD_DT" & vbCrLf
            strSQL = strSQL & ",TRI_DEL_F) VALUES (" & vbCrLf
            strSQL = strSQL & "'" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "'," & vbCrLf
            strSQL = strSQL & "'" & strTRI_CD & "'," & vbCrLf
            strSQL = strSQL & intTRI_KBN & "," & vbCrLf
            strSQL = strSQL & "'" & strTRI_NM1 & "'," & vbCrLf
            strSQL = strSQL & "'" & strTRI_NM2 & "'," & vbCrLf
            strSQL = strSQL & "'" & strTRI_NM3 & "'," & vbCrLf
            strSQL = strSQL & "'" & strNM & "'," & vbCrLf
            strSQL = strSQL & "'" & ITE099.SQEdit(Trim(Me.txt_TRI_KANA.Text)) & "'," & vbCrLf
            strSQL = strSQL & "'" & ITE099.SQEdit(Trim(Me.txt_PST_CD.Text)) & "'," & vbCrLf
            strSQL = strSQL & "'" & ITE099.SQEdit(Trim(Me.txt_ADD.Text)) & "'," & vbCrLf
            strSQL = strSQL & "'" & ITE099.SQEdit(Trim(Me.txt_TEL.Text)) & "'," & vbCrLf
            strSQL = strSQL & "'" & ITE099.SQEdit(Trim(Me.txt_FAX.Text)) & "'," & vbCrLf
            strSQL = strSQL & "'" & ITE099.SQEdit(Trim(Me.txt_TAN_NM.Text)) & "'," & vbCrLf
            strSQL = strSQL & "''," & vbCrLf
            strSQL = strSQL & "''," & vbCrLf
            strSQL = strSQL & "0," & vbCrLf
            strSQL = strSQL & "0," & vbCrLf
            strSQL = strSQL & "1," & vbCrLf
            strSQL = strSQL & "'" & strNow & "'," & vbCrLf
            strSQL = strSQL & "1," & vbCrLf
            strSQL = strSQL & "'" & strNow & "'," & vbCrLf
            strSQL = strSQL & "0)"

            ' When the insert fails, control leaves the With block and reaches the rollback at the
            ' end of the method.
            If .Execute(strSQL) Then

                '基本マスタへの追加
                FLG_LD = ""
                ' FLG_LD is reused here for the ITMBST row of the same code, and its value at
                ' return no longer reflects ITMTRI. LP_DataReadProc sets it again on the next
                ' read.
                strSQL = ""
                strSQL = strSQL & "SELECT * FROM ITMBST " & vbCrLf
                strSQL = strSQL & "WHERE BST_SYA_CD = '" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "'" & vbCrLf
                strSQL = strSQL & "AND   BST_TRI_CD = '" & strTRI_CD & "'"

                If .OpenReader(.p_oleRdr, strSQL) = False Then
                    .RollbackTrans()
                    Return False
                End If
                ' An active ITMBST row already exists, so nothing is copied and the ITMTRI insert
                ' is committed alone.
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

                ' A logically deleted ITMBST row is physically removed so the template copy below
                ' can be inserted under the same code.
                If FLG_LD = "LD" Then

                    strSQL = "DELETE ITMBST.* FROM ITMBST "
                    strSQL = strSQL & " WHERE BST_SYA_CD = '" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "'" & vbCrLf
                    strSQL = strSQL & " AND   BST_TRI_CD = '" & strTRI_CD & "';"

                    If .Execute(strSQL) = False Then
                        .RollbackTrans()
                        Return False
                    End If
                End If

                ' Reads the chain's ITMBST row with the fixed code, whatever its delete flag. Its
                ' columns serve as the template for the new code's row.
                strSQL = "SELECT * FROM ITMBST " & vbCrLf
                strSQL = strSQL & "WHERE BST_SYA_CD = '" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "'" & vbCrLf
                strSQL = strSQL & "AND   BST_TRI_CD = '0000000000' "

                If .OpenReader(.p_oleRdr, strSQL) = False Then
                    .RollbackTrans()
                    Return False
                End If

                ' An empty string marks that no template row was found, and the check after the
                ' reader closes relies on it.
                strSQL = String.Empty

                If .p_oleRdr.Read Then

                    ' Copies the template's text and numeric columns. Only the data kind, the
                    ' code, the add/update flags, the timestamps and the delete flag take new
                    ' values.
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

                    ' The template's delete flag is read while the reader is still open, because
                    ' the reader's values are no longer accessible after Close.
                    intDEL_F = .GetInt(.p_oleRdr, "BST_DEL_F")

                End If
                ' The shared reader is closed before any further Execute on the same database
                ' object.
                .p_oleRdr.Close()

                ' Without a template row nothing is added to ITMBST, and the ITMTRI insert is
                ' still committed below.
                If strSQL <> String.Empty Then
                    If .Execute(strSQL) = False Then
                        .RollbackTrans()
                        Return False
                    End If

                    ' The template is flagged deleted only the first time it is used. Later
                    ' inserts still find it, because the template SELECT does not filter on
                    ' BST_DEL_F.
                    If intDEL_F = 0 Then
                        strSQL = "UPDATE ITMBST SET " & vbCrLf
                        strSQL = strSQL & "BST_DEL_F = 1" & vbCrLf
                        strSQL = strSQL & "WHERE BST_SYA_CD = '" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "'" & vbCrLf
                        strSQL = strSQL & "AND   BST_TRI_CD = '0000000000' "

                        If .Execute(strSQL) = False Then
                            .RollbackTrans()
                            Return False
                        End If
                    End If
                End If

                ' Reached after the ITMTRI insert succeeded and every ITMBST step either succeeded
                ' or was skipped.
                .CommitTrans()
                Return True
            End If
        End With
        ' Reached only when the ITMTRI insert fails. The rollback is issued outside the With
        ' block.
        ITZ99Z.p_ITZ09D.RollbackTrans()
        Return False

    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 取引先マスタを削除
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function LP_DeleteProc() As Boolean

        Dim strSQL As String        'SQL

        ' Deletion is logical: the row stays, with TRI_DEL_F set to 1 and its update columns
        ' stamped. A later NEW for this code then revives it through LP_UpdateProc. ITMBST is not
        ' touched.
        ITZ99Z.p_ITZ09D.BeginTrans()

        strSQL = "UPDATE ITMTRI SET " & vbCrLf
        strSQL = strSQL + "TRI_UPD_KBN = 1," & vbCrLf
        strSQL = strSQL + "TRI_UPD_DT = '" & strNow & "', " & vbCrLf
        strSQL = strSQL + "TRI_DEL_F = 1" & vbCrLf
        strSQL = strSQL + " WHERE TRI_SYA_CD = '" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strSQL = strSQL + " AND   TRI_TRI_CD = '" & strTRI_CD & "'"

        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then

            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else

            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 取引先区分が0のものが取引先マスタに存在するかチェックする
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function LP_TRIKBN_Check() As Boolean

        Dim strSQL As String                '取引先区分ゼロ件

        ' Reset first so a failed query leaves the category at 0.
        intTRI_KBN = 0

        strSQL = ""
        strSQL = strSQL & "SELECT * FROM ITMTRI " & vbCrLf
        strSQL = strSQL & "WHERE TRI_SYA_CD = '" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        ' Only active rows count. A logically deleted category-0 row does not raise intTRI_KBN to
        ' 1.
        strSQL = strSQL & " AND   TRI_TRI_KBN = 0"
        strSQL = strSQL & " AND   TRI_DEL_F = 0"

        'ITMTRIに取引先区分ゼロ（グロサー取引先の為）が存在すれば成功
        If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL) = False Then

            Return False

        Else
            ' Any matching row makes the new partner category 1. Otherwise it stays 0. For
            ' example, the chain's first registration gets 0 and later ones get 1 while that row
            ' stays active.
            If ITZ99Z.p_ITZ09D.p_oleRdr.Read Then

                intTRI_KBN = 1

            End If

            'Reader終了
            ITZ99Z.p_ITZ09D.p_oleRdr.Close()

            ' Returns True whenever the query opened, found or not. Only an open failure stops the
            ' NEW commit.
            Return True

        End If
    End Function

End Class

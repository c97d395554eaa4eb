' Maintains one product record in the ITMSHO table for the chain and vendor codes held in ITZ99Z,
' letting the user register, edit, logically delete or revive it. The toolbar handler drives a
' two-state cycle. In the KEY state a code is entered and checked, and LP_DataReadProc looks it up
' and decides whether the chosen mode may go on, after which the form moves to the DATA state. The
' confirm button then runs the insert, update or delete SQL and returns to KEY. FLG_CTL, FLG_MODE
' and FLG_LD carry this state between clicks, and LP_SetDisplayStatus turns them into enabled
' buttons and panels.
Imports System.ComponentModel
Imports ITYP
Imports ITZP

Public Class ClsITE012

    ''' <summary>
    ''' Gives access to the p_ITZ09x helpers and to the chain and vendor codes that restrict every
    ''' query on this screen.
    ''' </summary>
    Public ITZ99Z As ClsITZ99Z
    ''' <summary>
    ''' Supplies SQEdit, through which user-entered text passes before it is placed into SQL.
    ''' </summary>
    Public ITE099 As ClsITE099

    ''' <summary>
    ''' Control state: "KEY" while the key panel is active, "DATA" once a record has been accepted
    ''' for editing; LP_SetDisplayStatus and LP_DataCheckProc both branch on it.
    ''' </summary>
    Private FLG_CTL As String = ""
    ''' <summary>
    ''' Operation chosen on the toolbar: "NEW", "UPDATE", "DELETE", or empty after Home or a
    ''' confirm.
    ''' </summary>
    Private FLG_MODE As String = ""
    ''' <summary>
    ''' Holds "LD" when the row last read has a nonzero SHO_DEL_F, otherwise empty; in NEW mode it
    ''' makes the confirm step revive the row by update instead of inserting.
    ''' </summary>
    Private FLG_LD As String = ""
    ''' <summary>
    ''' Code part of the combo text, set by the read, update and delete procedures and used in their
    ''' WHERE clauses.
    ''' </summary>
    Private strSHO_CD As String = ""
    ''' <summary>
    ''' Timestamp written into the add, update and delete columns; it is set only in the confirm
    ''' branch, just before a write procedure runs, so no write may happen before it.
    ''' </summary>
    Private strNow As String

    ''' <summary>
    ''' Standalone constructor: builds its own helper objects instead of sharing a caller's.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows Form デザイナで必要です。
        InitializeComponent()

        ITZ99Z = New ClsITZ99Z(False)
        ITE099 = New ClsITE099()

    End Sub

    ''' <summary>
    ''' Used when opened from another screen, so this form works on the caller's helper objects and
    ''' their chain, vendor and connection state.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITE099 As ClsITE099)
        MyBase.New()

        'この呼び出しは、Windows Form デザイナで必要です。
        InitializeComponent()

        'コンストラクタで初期化を行っています
        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099

    End Sub

#Region " OnLoadイベント定義 "
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim aryComboData() As Object

        '画面項目制御

        'コントロールの状態を入力促進状態にする
        FLG_CTL = "KEY"

        'conf反映処理
        If ITZ99Z.p_ITZ09E.GetConfFile("ITEP", "ClsITE012") = True Then
            'コントロールへの反映
            'フォーム項目
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables("ClsITE012"))
                '-----KEY-----
                '日生協商品コード
                .SetCtlProp(Me.Name, Me.cbo_KEY1, .p_dsFuncConf.Tables("ClsITE012"))
                '取引先商品コード
                .SetCtlProp(Me.Name, Me.txt_KEY2, .p_dsFuncConf.Tables("ClsITE012"))
                '商品JANコード
                .SetCtlProp(Me.Name, Me.txt_KEY3, .p_dsFuncConf.Tables("ClsITE012"))

                '日生協商品コードラベル
                .SetCtlProp(Me.Name, Me.lbl_KEY1, .p_dsFuncConf.Tables("ClsITE012"))
                '商品マスタ情報ラベル
                .SetCtlProp(Me.Name, Me.lbl_DATA_KBN, .p_dsFuncConf.Tables("ClsITE012"))
                '取引先商品コードラベル
                .SetCtlProp(Me.Name, Me.lbl_KEY2, .p_dsFuncConf.Tables("ClsITE012"))
                '商品JANコードラベル
                .SetCtlProp(Me.Name, Me.lbl_KEY3, .p_dsFuncConf.Tables("ClsITE012"))
                '品名・規格ラベル
                .SetCtlProp(Me.Name, Me.lbl_SHO_KANA, .p_dsFuncConf.Tables("ClsITE012"))
                '商品名称 (漢字) ラベル
                .SetCtlProp(Me.Name, Me.lbl_SHO_NM, .p_dsFuncConf.Tables("ClsITE012"))
                '色ラベル
                .SetCtlProp(Me.Name, Me.lbl_SHO_IRO, .p_dsFuncConf.Tables("ClsITE012"))
                'サイズラベル
                .SetCtlProp(Me.Name, Me.lbl_SHO_SIZ, .p_dsFuncConf.Tables("ClsITE012"))
                '入数ラベル
                .SetCtlProp(Me.Name, Me.lbl_IRISU, .p_dsFuncConf.Tables("ClsITE012"))
                '単位区分ラベル
                .SetCtlProp(Me.Name, Me.lbl_TANI, .p_dsFuncConf.Tables("ClsITE012"))
                '日生協原単価ラベル
                .SetCtlProp(Me.Name, Me.lbl_NSK_TAN, .p_dsFuncConf.Tables("ClsITE012"))
                '原価単価ラベル
                .SetCtlProp(Me.Name, Me.lbl_GEN_TAN, .p_dsFuncConf.Tables("ClsITE012"))
                '売単価ラベル
                .SetCtlProp(Me.Name, Me.lbl_BAI_TAN, .p_dsFuncConf.Tables("ClsITE012"))
                'バンドル数ラベル
                .SetCtlProp(Me.Name, Me.lbl_BAN_SU, .p_dsFuncConf.Tables("ClsITE012"))

                '単位区分
                .SetCtlProp(Me.Name, Me.txt_TANI, .p_dsFuncConf.Tables("ClsITE012"))
                '原価単価
                .SetCtlProp(Me.Name, Me.num_GEN_TAN, .p_dsFuncConf.Tables("ClsITE012"))
                '売単価
                .SetCtlProp(Me.Name, Me.num_BAI_TAN, .p_dsFuncConf.Tables("ClsITE012"))
                'バンドル数
                .SetCtlProp(Me.Name, Me.num_BAN_SU, .p_dsFuncConf.Tables("ClsITE012"))

            End With
        End If

        'コンボボックスデータセット
        aryComboData = Nothing
        With ITZ99Z.p_ITZ09E
            '商品コード
            ITZ99Z.p_ITZ09G.GetCboStringSHOCD(aryComboData, 1, "")
            Me.cbo_KEY1.Items.AddRange(aryComboData.Clone)
        End With

        'モードに合わせた画面項目制御
        LP_SetDisplayStatus()

        'キーデータクリア
        LP_InitForm()

        'フォームの再表示
        Me.Refresh()

        '操作履歴書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(ClsITZ09F.strOPE_PRG_KBN.STR_OPE_PRG_KBN_START, _
                                   ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                   ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                   ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                   ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")


    End Sub
#End Region

#Region " OnClosingイベント定義 "
    ''' <summary>
    ''' Empty override: the base OnClosing is not called and closing is never cancelled here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub
#End Region

#Region " OnClosedイベント定義 "
    ''' <summary>
    ''' Releases the configuration loaded in OnLoad, once without and once with the extra upper-case
    ''' name argument, then records the end of the screen in the operation history.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'conf反映処理 
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ClsITE012")
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ClsITE012", "CLSITE012")

        '操作履歴書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(ClsITZ09F.strOPE_PRG_KBN.STR_OPE_PRG_KBN_START, _
                                   ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                   ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                   ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                   ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub
#End Region

#Region " ツールバーボタンクリックイベント定義 "

    ''' <summary>
    ''' Handles both toolbars. The exit toolbar closes the form. The main one dispatches on the
    ''' clicked button's position in ctlToolBar.Buttons, so reordering those buttons changes which
    ''' action runs.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, _
                                   ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                   Handles ctlToolBar_Exit.ButtonClick, _
                                           ctlToolBar.ButtonClick

        Dim intButtonIndex As Integer

        Select Case CType(sender, System.Windows.Forms.Control).Name
            '終了ボタン
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                intButtonIndex = ctlToolBar.Buttons.IndexOf(e.Button)

                Select Case intButtonIndex
                    ' Home drops the current mode and any loaded data and returns to the KEY state
                    ' without touching the database.
                    Case 0  'ホーム
                        '画面モードをクリア
                        FLG_MODE = ""
                        'コントロールの状態を入力促進状態にする
                        FLG_CTL = "KEY"
                        'キーデータクリア
                        LP_InitForm()
                    ' Register checks the key, applies the 8-character limit, then lets
                    ' LP_DataReadProc decide; a code that exists as a live record makes it return
                    ' False and message 11 is shown. Any Exit Sub here leaves FLG_MODE set but
                    ' FLG_CTL unchanged, so the screen stays in KEY state and the next button
                    ' overwrites the mode.
                    Case 1  '登録
                        '画面モードをNEWにする
                        FLG_MODE = "NEW"
                        If LP_DataCheckProc() = False Then Exit Sub
                        Dim mc As New Collection
                        ' MaxLength limits typing only. Text taken from a list item can be longer.
                        ' Registration stores the combo text before any colon as the code (see
                        ' LP_InsertProc), and whole text over 8 characters is refused here.
                        If Me.cbo_KEY1.Text.Length > 8 Then
                            ' Clears any earlier error mark on the combo before the length message
                            ' is placed in Tag and shown through SetCtlError.
                            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_KEY1)
                            Me.cbo_KEY1.Tag = "日生協商品コードは８桁まで入力可能です"
                            mc.Add(Me.cbo_KEY1)
                            ITZ99Z.p_ITZ09C.SetCtlError(mc)
                            Exit Sub
                        Else
                            If LP_DataReadProc() = True Then
                                'コントロールの状態をデータ編集状態にする
                                FLG_CTL = "DATA"
                            Else
                                ITZ99Z.p_ITZ09C.ShowMsgBox(11, , Me.Text)
                            End If
                        End If

                    ' Update needs a live record: LP_DataReadProc returns False both when the code
                    ' is absent and when it is logically deleted, and message 10 is shown for
                    ' either case.
                    Case 2  '更新
                        '画面モードをUPDATEにする
                        FLG_MODE = "UPDATE"
                        If LP_DataCheckProc() = False Then Exit Sub
                        If LP_DataReadProc() = True Then
                            'コントロールの状態をデータ編集状態にする
                            FLG_CTL = "DATA"
                        Else
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                        End If
                    ' Delete follows the same read rules as update; LP_SetDisplayStatus then keeps
                    ' the data panel disabled, so the loaded record is only viewed.
                    Case 3  '削除
                        '画面モードをDELETEにする
                        FLG_MODE = "DELETE"
                        If LP_DataCheckProc() = False Then Exit Sub
                        If LP_DataReadProc() = True Then
                            'コントロールの状態をデータ編集状態にする
                            FLG_CTL = "DATA"
                        Else
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                        End If
                    ' Confirm builds the timestamp first because every write procedure reads
                    ' strNow, then runs the DATA-state checks, and FLG_MODE picks the SQL.
                    ' Whatever the SQL result, the form returns to KEY and LP_InitForm clears it.
                    Case 4  '確定

                        ' A year that formats to fewer than four digits takes the other path. The
                        ' six-digit yyMMdd date is converted by GetSeireki using the first table
                        ' of p_dsiTeranConf, characters 3 to 8 of that result go through
                        ' EditDateSrash, and the time is appended. Otherwise the yyyy/MM/dd
                        ' HH:mm:ss text is used as it is.
                        If (Format(System.DateTime.Now, "yyyy").Length < 4) Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), _
                                ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & _
                                Format(System.DateTime.Now, "HH:mm:ss")
                        Else
                            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
                        End If

                        ' On failed checks the handler exits before any SQL and keeps the DATA
                        ' state, so the user can correct the marked fields.
                        If LP_DataCheckProc() = False Then Exit Sub

                        'モードに合わせてSQL発行
                        Select Case FLG_MODE
                            Case "NEW"
                                ' A NEW code that was found logically deleted is revived by
                                ' updating the existing row rather than inserting a second row
                                ' with the same key.
                                If FLG_LD = "LD" Then
                                    '復活処理
                                    If Not LP_UpdateProc() Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                                    End If
                                Else
                                    '登録処理
                                    If Not LP_InsertProc() Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                                    End If
                                End If
                            Case "UPDATE"
                                '更新処理
                                If Not LP_UpdateProc() Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(7, , Me.Text)
                                End If
                            Case "DELETE"
                                '削除処理
                                If Not LP_DeleteProc() Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(8, , Me.Text)
                                End If
                        End Select
                        '画面モードをクリア
                        FLG_MODE = ""
                        'コントロールの状態を入力促進状態にする
                        FLG_CTL = "KEY"
                        'キーデータクリア
                        LP_InitForm()
                End Select
                'モードに合わせた画面項目制御
                LP_SetDisplayStatus()
        End Select
    End Sub

#End Region

#Region " 画面項目制御 "
    ''' <summary>
    ''' Maps FLG_CTL and FLG_MODE to control states: KEY allows choosing an operation but not
    ''' confirming, and DATA allows only Home, Exit and confirm. Any other FLG_CTL value leaves the
    ''' controls as they are.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()

        Select Case FLG_CTL
            Case "KEY"
                Me.tbbExit.Enabled = True
                Me.tbbHome.Enabled = True
                Me.tbbNew.Enabled = True
                Me.tbbUpdate.Enabled = True
                Me.tbbDelete.Enabled = True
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
                ' LP_DeleteProc writes none of the data fields, so the panel only needs to display
                ' the record.
                If FLG_MODE = "DELETE" Then
                    Me.ctlDataPanel.Enabled = False
                Else
                    Me.ctlDataPanel.Enabled = True
                End If
        End Select
    End Sub
#End Region

#Region " キーデータ初期化 "
    ''' <summary>
    ''' Resets every input to empty or zero, locks the two date fields, clears error marks on the
    ''' key and name controls, and reloads the code list through GetCboStringSHOCD after each Home
    ''' or confirm.
    ''' </summary>
    Private Sub LP_InitForm()
        '共通クラス初期化
        Me.cbo_KEY1.Text = ""
        Me.txt_KEY2.Text = ""
        Me.txt_KEY3.Text = ""
        Me.txt_SHO_KANA.Text = ""
        Me.txt_SHO_NM.Text = ""
        Me.txt_SHO_IRO.Text = ""
        Me.txt_SHO_SIZ.Text = ""
        Me.num_IRISU.Text = 0
        Me.txt_TANI.Text = ""
        Me.num_NSK_TAN.Text = 0
        Me.num_GEN_TAN.Text = 0
        Me.num_BAI_TAN.Text = 0
        Me.num_BAN_SU.Text = 0
        Me.txt_ADD_DT.Text = ""
        Me.txt_UPD_DT.Text = ""
        ITZ99Z.p_ITZ09C.SetCtlLock(Me.txt_ADD_DT)
        ITZ99Z.p_ITZ09C.SetCtlLock(Me.txt_UPD_DT)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_KEY1)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_KEY2)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_KEY3)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_SHO_KANA)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_SHO_NM)
        Dim aryComboData As Object
        Me.cbo_KEY1.Items.Clear()
        With ITZ99Z.p_ITZ09G
            '商品コード
            .GetCboStringSHOCD(aryComboData, 1, "")
            Me.cbo_KEY1.Items.AddRange(aryComboData.Clone)
        End With
    End Sub
#End Region


#Region " データ読込処理 "
    ''' <summary>
    ''' Looks up the entered code for the current chain and vendor, sets FLG_LD, and decides whether
    ''' FLG_MODE may proceed. A deleted row gives True only in NEW mode, as a revive. A live row
    ''' gives False in NEW mode and otherwise loads the fields and gives True. No row gives True
    ''' only in NEW mode. A reader failure shows message 5 and gives False.
    ''' </summary>
    Private Function LP_DataReadProc() As Boolean

        Dim strSQL As String            'SQL文

        'SQL文字列生成
        strSHO_CD = ITE099.SQEdit(Me.cbo_KEY1.Text.Split(New Char() {":"c})(0))

        strSQL = ""
        strSQL = strSQL & "SELECT * FROM ITMSHO "
        strSQL = strSQL & "WHERE SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        strSQL = strSQL & "AND   SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & "AND   SHO_SHO_CD = '" & strSHO_CD & "'"

        With ITZ99Z.p_ITZ09D
            'レコードセット取得
            If .OpenReader(.p_oleRdr, strSQL) Then
                '取得データを変数に格納
                If .p_oleRdr.Read = True Then
                    '削除済みかどうか
                    If .GetDouble(.p_oleRdr, "SHO_DEL_F") = 0 Then
                        FLG_LD = ""
                    Else
                        FLG_LD = "LD"
                    End If

                    ' For a deleted row the fields are not loaded, so a revive starts from the
                    ' empty and zero values left by LP_InitForm.
                    If FLG_LD = "LD" Then
                        If FLG_MODE = "UPDATE" Or FLG_MODE = "DELETE" Then
                            .p_oleRdr.Close()
                            Return False
                        Else
                            .p_oleRdr.Close()
                            Return True
                        End If

                    ElseIf FLG_LD = "" And FLG_MODE = "NEW" Then
                        .p_oleRdr.Close()
                        Return False

                    Else
                        ' Empty partner and JAN codes are shown as 20 spaces rather than as an
                        ' empty string.
                        Me.txt_KEY2.Text = IIf(.GetString(.p_oleRdr, "SHO_FIL_CHR2") = String.Empty, Space(20), .GetString(.p_oleRdr, "SHO_FIL_CHR2"))
                        Me.txt_KEY3.Text = IIf(.GetString(.p_oleRdr, "SHO_JAN_CD") = String.Empty, Space(20), .GetString(.p_oleRdr, "SHO_JAN_CD"))
                        Me.txt_SHO_KANA.Text = .GetString(.p_oleRdr, "SHO_SHO_NM")
                        Me.txt_SHO_NM.Text = .GetString(.p_oleRdr, "SHO_FIL_CHR1")
                        Me.txt_SHO_IRO.Text = .GetString(.p_oleRdr, "SHO_SHO_IRO")
                        Me.txt_SHO_SIZ.Text = .GetString(.p_oleRdr, "SHO_SHO_SIZ")
                        Me.num_IRISU.Text = .GetDouble(.p_oleRdr, "SHO_IRISU")
                        Me.txt_TANI.Text = .GetString(.p_oleRdr, "SHO_TANI")
                        Me.num_NSK_TAN.Text = .GetDouble(.p_oleRdr, "SHO_GEN_TAN")
                        Me.num_GEN_TAN.Text = .GetDouble(.p_oleRdr, "SHO_FIL_NUM1")
                        Me.num_BAI_TAN.Text = .GetDouble(.p_oleRdr, "SHO_BAI_TAN")
                        Me.num_BAN_SU.Text = .GetDouble(.p_oleRdr, "SHO_FIL_NUM2")
                        ' The add date uses the full date/time pattern "F"; the update field shows
                        ' the current time instead of the stored update time.
                        Me.txt_ADD_DT.Text = Format(.GetDate(.p_oleRdr, "SHO_ADD_DT"), "F")
                        Me.txt_UPD_DT.Text = Format(Now, "F")

                        .p_oleRdr.Close()

                        Return True
                    End If
                Else
                    ' No row: FLG_LD is cleared so that confirm in NEW mode runs the insert.
                    .p_oleRdr.Close()
                    FLG_LD = ""
                    If FLG_MODE = "NEW" Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Else
                ' Reader failure is reported here, so the callers' own messages are not shown for
                ' it.
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                .p_oleRdr.Close()
                Return False
            End If

        End With
    End Function
#End Region

#Region " 登録処理 "
    ''' <summary>
    ''' Builds a positional INSERT with no column list, so the order of values below must match the
    ''' column order of ITMSHO exactly. Fixed values fill columns the screen does not edit: a blank
    ''' slip code, empty kana name, factor 0, empty posting class, add and update class 1, and
    ''' delete flag 0.
    ''' </summary>
    Private Function LP_InsertProc() As Boolean

        Dim strSQL As String    'SQL文

        'SQL文字列生成

        'INSERT
        strSQL = "INSERT INTO ITMSHO VALUES("
        '商社コード
        strSQL = strSQL & "'" & ITZ99Z.p_strChainCD & "',"
        '取引先コード
        strSQL = strSQL & "'" & ITZ99Z.p_strVenderCD & "',"
        '商品JANコード
        If Trim(Me.txt_KEY3.Text) = "" Then
            ' A blank JAN code is stored as 16 spaces, the same value LP_UpdateProc writes.
            strSQL = strSQL & "'" & Space(16) & "',"
        Else
            strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_KEY3.Text) & "',"
        End If
        '商品コード
        strSQL = strSQL & "'" & ITE099.SQEdit(Me.cbo_KEY1.Text.Split(New Char() {":"c})(0)) & "',"
        '伝票商品コード
        strSQL = strSQL & "'" & Space(20) & "',"
        '品名・規格
        strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_SHO_KANA.Text) & "',"
        'カナ名称
        strSQL = strSQL & "'',"
        '色
        strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_SHO_IRO.Text) & "',"
        'サイズ
        strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_SHO_SIZ.Text) & "',"
        '入数
        strSQL = strSQL & Me.num_IRISU.ValueText & ","
        '単位区分
        If ITE099.SQEdit(Me.txt_TANI.Text) = "" Then
            ' An empty unit code defaults to '4', here and in LP_UpdateProc alike.
            strSQL = strSQL & "'4',"
        Else
            strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_TANI.Text) & "',"
        End If
        '原単価
        strSQL = strSQL & Me.num_NSK_TAN.ValueText & ","
        '売単価
        strSQL = strSQL & Me.num_BAI_TAN.ValueText & ","
        '係数
        strSQL = strSQL & "0,"
        '計上区分
        strSQL = strSQL & "'',"
        '富士通略式名称
        strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_SHO_NM.Text) & "',"
        '富士通単価算出用商品コード
        strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_KEY2.Text) & "',"
        '原価
        strSQL = strSQL & Me.num_GEN_TAN.ValueText & ","
        'バンドル数
        strSQL = strSQL & Me.num_BAN_SU.ValueText & ","
        '登録区分
        strSQL = strSQL & "1,"
        '登録日時
        strSQL = strSQL & "'" & strNow & "',"
        '更新区分
        strSQL = strSQL & "1,"
        '更新日時
        strSQL = strSQL & "'" & strNow & "',"
        '削除フラグ
        strSQL = strSQL & "0)"

        'SQL実行
        With ITZ99Z.p_ITZ09D
            ' The single statement runs in its own transaction: it is committed on success, or
            ' rolled back with False returned on failure.
            .BeginTrans()
            If .Execute(strSQL) = True Then
                .CommitTrans()
                Return True
            Else
                .RollbackTrans()
                Return False
            End If
        End With

    End Function
#End Region

#Region " 更新処理 "
    ''' <summary>
    ''' Writes every editable field to the existing row for the current chain, vendor and code and
    ''' always sets SHO_DEL_F to 0, so it serves both UPDATE mode and the NEW-mode revive of a
    ''' deleted row.
    ''' </summary>
    Private Function LP_UpdateProc() As Boolean

        Dim strSQL As String    'SQL文

        '商品コード
        strSHO_CD = ITE099.SQEdit(Me.cbo_KEY1.Text.Split(New Char() {":"c})(0))

        With ITZ99Z.p_ITZ09D

            'SQL文字列生成
            strSQL = "UPDATE ITMSHO SET "
            '商品JANコード
            If Trim(Me.txt_KEY3.Text) = "" Then
                strSQL = strSQL & "SHO_JAN_CD = '" & Space(16) & "',"
            Else
                strSQL = strSQL & "SHO_JAN_CD = '" & ITE099.SQEdit(Me.txt_KEY3.Text) & "',"
            End If
            '品名・規格
            strSQL = strSQL & "SHO_SHO_NM = '" & ITE099.SQEdit(Me.txt_SHO_KANA.Text) & "',"
            '色
            strSQL = strSQL & "SHO_SHO_IRO = '" & ITE099.SQEdit(Me.txt_SHO_IRO.Text) & "',"
            'サイズ
            strSQL = strSQL & "SHO_SHO_SIZ = '" & ITE099.SQEdit(Me.txt_SHO_SIZ.Text) & "',"
            '入数
            strSQL = strSQL & "SHO_IRISU = " & Me.num_IRISU.ValueText & ","
            '単位区分
            If ITE099.SQEdit(Me.txt_TANI.Text) = "" Then
                strSQL = strSQL & "SHO_TANI = '4',"
            Else
                strSQL = strSQL & "SHO_TANI = '" & ITE099.SQEdit(Me.txt_TANI.Text) & "',"
            End If
            '原単価
            strSQL = strSQL & "SHO_GEN_TAN = " & Me.num_NSK_TAN.ValueText & ","
            '売単価
            strSQL = strSQL & "SHO_BAI_TAN = " & Me.num_BAI_TAN.ValueText & ","
            '富士通略式名称
            strSQL = strSQL & "SHO_FIL_CHR1 = '" & ITE099.SQEdit(Me.txt_SHO_NM.Text) & "',"
            '富士通単価算出用商品コード
            strSQL = strSQL & "SHO_FIL_CHR2 = '" & ITE099.SQEdit(Me.txt_KEY2.Text) & "',"
            '原価
            strSQL = strSQL & "SHO_FIL_NUM1 = " & Me.num_GEN_TAN.ValueText & ","
            'バンドル数
            strSQL = strSQL & "SHO_FIL_NUM2 = " & Me.num_BAN_SU.ValueText & ","

            ' Only a revive resets the add class and add date, so the revived row carries strNow
            ' as its registration time.
            If FLG_LD = "LD" Then
                '登録(復活)時は登録項目を更新
                '登録区分
                strSQL = strSQL & "SHO_ADD_KBN = 1,"
                '登録日時
                strSQL = strSQL & "SHO_ADD_DT = '" & strNow & "',"
            End If
            '更新区分
            strSQL = strSQL & "SHO_UPD_KBN = 1,"
            '更新日時
            strSQL = strSQL & "SHO_UPD_DT = '" & strNow & "',"
            '削除フラグ
            strSQL = strSQL & "SHO_DEL_F = 0"
            'WHERE
            strSQL = strSQL & " WHERE "
            '商社コード
            strSQL = strSQL & "SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
            '取引先コード
            strSQL = strSQL & "SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' AND "
            '商品コード
            strSQL = strSQL & "SHO_SHO_CD = '" & strSHO_CD & "'"

            'SQL実行
            .BeginTrans()
            If .Execute(strSQL) = True Then
                .CommitTrans()
                Return True
            Else
                .RollbackTrans()
                Return False
            End If
        End With

    End Function
#End Region

#Region " 削除処理 "
    ''' <summary>
    ''' Logical delete: the row stays in ITMSHO with SHO_DEL_F = 1 and a new update stamp, which is
    ''' why a later NEW on the same code finds it and revives it through LP_UpdateProc.
    ''' </summary>
    Private Function LP_DeleteProc() As Boolean

        Dim strSQL As String    'SQL文

        '商品コード
        strSHO_CD = ITE099.SQEdit(Me.cbo_KEY1.Text.Split(New Char() {":"c})(0))

        With ITZ99Z.p_ITZ09D

            'SQL文字列生成
            strSQL = "UPDATE ITMSHO SET "
            '更新区分
            strSQL = strSQL & "SHO_UPD_KBN = 1,"
            '更新日時
            strSQL = strSQL & "SHO_UPD_DT = '" & strNow & "', "
            '削除フラグ
            strSQL = strSQL & "SHO_DEL_F = 1"
            'WHERE
            strSQL = strSQL & " WHERE "
            '商社コード
            strSQL = strSQL & "SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
            '取引先コード
            strSQL = strSQL & "SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' AND "
            '商品コード
            strSQL = strSQL & "SHO_SHO_CD = '" & strSHO_CD & "'"

            'SQL実行
            .BeginTrans()
            If .Execute(strSQL) = True Then
                .CommitTrans()
                Return True
            Else
                .RollbackTrans()
                Return False
            End If
        End With

    End Function
#End Region

#Region " 入力チェック処理(コントロールチェック) "
    ''' <summary>
    ''' Validates according to FLG_CTL: in KEY state only the product code, in DATA state the
    ''' product name and the unit price. Each failing control gets its message in Tag and is
    ''' collected. SetCtlError is called even with an empty collection, and the result is True only
    ''' when nothing was collected.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean

        Dim errors As New Collection            'エラー格納用コレクション

        'データエラーコントロールリリース
        If FLG_CTL = "KEY" Then
            With ITZ99Z.p_ITZ09C
                .ReleaseCtlError(Me.cbo_KEY1)
                'NULLチェック
                If Trim(cbo_KEY1.Text) = String.Empty Then
                    cbo_KEY1.Tag = "日生協商品コードは必須入力です"
                    errors.Add(cbo_KEY1)
                ElseIf Len(Trim(cbo_KEY1.Text)) <> ITZ99Z.p_ITZ09A.LenB(Trim(cbo_KEY1.Text)) Then
                    cbo_KEY1.Tag = "日生協商品コードは半角入力のみです"
                    errors.Add(cbo_KEY1)
                End If
            End With
        Else
            'データエラーコントロールリリース
            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_SHO_KANA)
            If ITZ99Z.p_ITZ09C.TextInputCheck(Me.txt_SHO_KANA) = False Then
                Me.txt_SHO_KANA.Tag = "品名は必須入力です"
                errors.Add(Me.txt_SHO_KANA)
            End If

            'データエラーコントロールリリース
            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.num_NSK_TAN)
            If ITZ99Z.p_ITZ09C.TextInputCheck(Me.num_NSK_TAN) = False Then
                Me.num_NSK_TAN.Tag = "日生協原単価は必須入力です"
                errors.Add(Me.num_NSK_TAN)
            End If
            ' A price of zero is also rejected. When the field fails both tests, the control is
            ' added twice with the same message.
            If Me.num_NSK_TAN.ValueText = 0 Then
                Me.num_NSK_TAN.Tag = "日生協原単価は必須入力です"
                errors.Add(Me.num_NSK_TAN)
            End If

        End If

        'データエラーコントロール設定
        ITZ99Z.p_ITZ09C.SetCtlError(errors)

        'エラーがある場合の処理
        If errors.Count <> 0 Then
            Return False
        Else
            Return True
        End If

    End Function
#End Region

End Class

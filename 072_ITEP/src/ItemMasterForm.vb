' Maintains ITMSHO item rows for the current chain and vendor codes. The user enters an item code
' in key mode and picks New, Update or Delete; LP_DataReadProc reads the row and, if the mode
' allows it, the form switches to data mode, where Commit validates the fields and writes them.
' FLG_CTL decides which panel and toolbar buttons LP_SetDisplayStatus enables. FLG_MODE holds the
' chosen operation until commit, and FLG_LD records whether the row read was flagged deleted, so
' that New on such a key revives it with an UPDATE instead of an INSERT. Delete only sets
' SHO_DEL_F to 1. When p_intChainMod is 10, a tax type combo and a rate box are also configured,
' loaded, validated and stored together in SHO_SHO_KKK as "type,rate".
Partial Class ItemMasterForm

    '商品マスタ保守
    Public Context As ITZP.AppContext
    ''' <summary>
    ''' SQEdit from this object is applied to the typed text and to the combo key before they are
    ''' spliced into the SQL strings built by the read, insert, update and delete procedures.
    ''' </summary>
    Public Escaper As DataSource
    ''' <summary>
    ''' "KEY" while the key panel is active and "DATA" after a successful read; LP_SetDisplayStatus
    ''' and LP_DataCheckProc branch on it, and any other value leaves LP_SetDisplayStatus doing
    ''' nothing.
    ''' </summary>
    Private FLG_CTL As String = ""      'フラグ用
    ''' <summary>
    ''' One of "", "NEW", "UPDATE" or "DELETE"; set by toolbar buttons 1 to 3 before the read,
    ''' consulted by the read, the checks and Commit, and reset to "" by Home and after every
    ''' Commit.
    ''' </summary>
    Private FLG_MODE As String = ""     'フラグ用
    ''' <summary>
    ''' "LD" when the row read has a nonzero SHO_DEL_F, otherwise ""; Commit in NEW mode uses it to
    ''' choose between update and insert, and LP_UpdateProc uses it to reset the add columns.
    ''' </summary>
    Private FLG_LD As String = ""       'フラグ用
    ''' <summary>
    ''' Holds the escaped item code, taken as the text before the first colon of cbo_KEY1; it is
    ''' reassigned in the read, update and delete procedures before being used in their WHERE
    ''' clauses.
    ''' </summary>
    Private strSHO_CD As String = ""    '共通商品コード

    ''' <summary>
    ''' Timestamp text written to the add and update date columns; it is set only in the Commit
    ''' branch, just before any insert, update or delete runs.
    ''' </summary>
    Private strNow As String


    ''' <summary>
    ''' Designer constructor; builds its own AppContext and DataSource instead of sharing the
    ''' caller's.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '変数の初期化
        Context = New ITZP.AppContext
        Escaper = New DataSource


    End Sub

    ''' <summary>
    ''' Shares the caller's context and escaper, so configuration and the database connection come
    ''' from the calling screen.
    ''' </summary>
    Public Sub New(ByRef paraContext As ITZP.AppContext, ByRef paraEscaper As DataSource)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '変数の初期化
        Context = paraContext
        Escaper = paraEscaper

    End Sub

    ''' <summary>
    ''' Runs once when the form loads. It applies the ClsITE012 configuration to the form and its
    ''' controls, fills the combos, sets the initial key-mode display and field values, and writes
    ''' the start entry to the operation history.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' The form starts in key mode, which LP_SetDisplayStatus then applies below.
        FLG_CTL = "KEY"

        Dim objCBO() As Object
        '画面項目の定義()
        If Context.p_ITZ09E.GetConfFile("ITEP", "ClsITE012") Then
            ' When GetConfFile returns False, this whole block is skipped and the controls keep
            ' their designer settings, including the empty tax combo.
            With Context.p_ITZ09E
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables("ClsITE012"))

                'コントロールのパラメタ設定
                .SetCtlProp(Me.Name, Me.cbo_KEY1, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.txt_KEY2, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.txt_KEY3, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_KEY1, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_DATA_KBN, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_KEY2, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_KEY3, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_SHO_KANA, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_SHO_NM, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_SHO_IRO, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_SHO_SIZ, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_IRISU, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_TANI, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_NSK_TAN, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_GEN_TAN, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_BAI_TAN, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.lbl_BAN_SU, .p_dsFuncConf.Tables("ClsITE012"))


                'TextBox関係
                .SetCtlProp(Me.Name, Me.txt_TANI, .p_dsFuncConf.Tables("ClsITE012"))

                'NumericEditBox関係
                .SetCtlProp(Me.Name, Me.num_GEN_TAN, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.num_BAI_TAN, .p_dsFuncConf.Tables("ClsITE012"))
                .SetCtlProp(Me.Name, Me.num_BAN_SU, .p_dsFuncConf.Tables("ClsITE012"))
                ' The same chain-mode test gates tax loading, saving and validation in the rest of
                ' this form, so these controls only take part when the value is 10.
                If Context.p_intChainMod = 10 Then
                    Dim dtrSub() As DataRow = Nothing
                    Dim struWork As String = String.Empty
                    .SetCtlProp(Me.Name, Me.cboTaxType, .p_dsFuncConf.Tables("ClsITE012"))
                    .SetCtlProp(Me.Name, Me.txtTaxRate, .p_dsFuncConf.Tables("ClsITE012"))

                    Me.cboTaxType.Items.Clear()
                    ' A leading blank entry lets the tax type be left empty. The matching loop in
                    ' LP_DataReadProc starts at index 1, so it never selects this entry.
                    Me.cboTaxType.Items.Add(Space(2))

                    ' Each sub-config row whose Kubun is COMBSET and Key1 is TAXTYPE becomes an
                    ' entry "Key2:Value", in Key2 order. For example, Key2 "1" with Value "A"
                    ' gives "1:A". The part before the colon is what gets stored. With no matching
                    ' rows, the bounds are 0 and -1 and the loop does not run.
                    dtrSub = Context.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'COMBSET' and Key1 = 'TAXTYPE'", "key2 ASC")
                    For intCnt As Integer = dtrSub.GetLowerBound(0) To dtrSub.GetUpperBound(0)
                        struWork = dtrSub(intCnt).Item("Key2")
                        struWork &= ":"
                        struWork &= dtrSub(intCnt).Item("Value")
                        Me.cboTaxType.Items.Add(struWork)
                    Next
                End If

            End With
        End If

        'コンボボックスの選択項目の設定
        With Context.p_ITZ09G
            ' GetCboStringSHOCD fills objCBO, and a copy of that array is what gets added to the
            ' item code combo.
            .GetCboStringSHOCD(objCBO, 1, "")
            cbo_KEY1.Items.AddRange(objCBO.Clone)
        End With

        '画面項目の制御
        LP_SetDisplayStatus()

        '画面項目の初期化
        LP_InitForm()

        '画面表示の更新
        Me.Refresh()

        '開始ログの書き込み
        Context.p_ITZ09F.WriteOPHistory(2, Context.p_strChainCD, Context.p_strChainNM, Context.p_strVenderCD, Context.p_strVenderNM, Context.p_ITZ09C.GetFormName(Me), Context.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Drops both configuration sets loaded for this screen, then logs the end entry with the same
    ''' arguments as the start log.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        'FORM CONF FILEの削除
        Context.p_ITZ09E.DropConfData("ITEP", "ClsITE012")
        Context.p_ITZ09E.DropConfData("ITEP", "ClsITE012", "CLSITE012")

        '終了ログの書き込み
        Context.p_ITZ09F.WriteOPHistory(2, Context.p_strChainCD, Context.p_strChainNM, Context.p_strVenderCD, Context.p_strVenderNM, Context.p_ITZ09C.GetFormName(Me), Context.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    ''' <summary>
    ''' Serves both toolbars. The sender's name separates Exit from the main toolbar, and the
    ''' position of the clicked button within ctlToolBar picks the action, so reordering those
    ''' buttons changes what each one does.
    ''' </summary>
    Protected Overloads Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        'ツールバーのボタンクリックイベント処理

        '------変数設定
        Dim TB As ToolBarButton = e.Button()
        '------

        Select Case DirectCast(sender, System.Windows.Forms.Control).Name
            'ボタン以外がクリックされた場合の処理
            Case "ctlToolBar_Exit"
                ' Closing raises OnClosed, which drops the config data and writes the end log.
                Me.Close()
                Exit Sub
            Case "ctlToolBar"
            Case Else
                ' Any other sender is ignored, and the display is not refreshed.
                Exit Sub
        End Select

        'ボタンがクリックされた場合の処理
        Select Case ctlToolBar.Buttons.IndexOf(TB)
            ' Abandons the current operation and returns to key mode with empty fields; the
            ' LP_SetDisplayStatus call after this Select re-enables the key panel.
            Case 0 'キー押下
                FLG_MODE = ""
                FLG_CTL = "KEY"
                '画面項目の初期化
                LP_InitForm()

            Case 1 '追加ボタン押下

                ' The mode is set before the check and the read because LP_DataReadProc decides
                ' its result from FLG_MODE.
                FLG_MODE = "NEW"
                '入力データの整合性のチェック
                If LP_DataCheckProc() = False Then
                    ' The jump skips LP_SetDisplayStatus, so the panels stay as they were and the
                    ' failed fields stay marked by LP_DataCheckProc.
                    GoTo Exit_Click
                End If

                Dim Col As New Collection

                ' ComboBox MaxLength limits only typed text, so a picked list entry can be longer
                ' than 8 characters. NEW rejects whole text over 8 characters here, and
                ' LP_InsertProc stores the text before any colon as the key. Exit Sub leaves the
                ' form in key entry with FLG_MODE already "NEW".
                If Me.cbo_KEY1.Text.Length > 8 Then
                    Context.p_ITZ09C.ReleaseCtlError(Me.cbo_KEY1)
                    Me.cbo_KEY1.Tag = "日生協商品コードは８桁まで入力可能です"

                    Col.Add(Me.cbo_KEY1)

                    Context.p_ITZ09C.SetCtlError(Col)
                    Exit Sub
                End If
                ' In NEW mode the read returns True when no row exists or only a deleted one does,
                ' leaving the data fields blank for entry. An active row returns False, and
                ' message 11 is shown.
                If LP_DataReadProc() = True Then   'データの読み込み
                    FLG_CTL = "DATA"
                Else
                    Context.p_ITZ09C.ShowMsgBox(11, , Me.Text)
                End If

            ' The read succeeds only for an active row and loads its values; a missing or deleted
            ' row shows message 10 and stays in key mode.
            Case 2 '修正ボタン押下
                FLG_MODE = "UPDATE"
                '入力データの整合性のチェック
                If LP_DataCheckProc() = False Then
                    GoTo Exit_Click
                End If
                If LP_DataReadProc() = True Then   'データの読み込み
                    FLG_CTL = "DATA"
                Else
                    Context.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                End If

            ' The row's values are loaded for display only, because LP_SetDisplayStatus keeps the
            ' data panel disabled in DELETE mode, leaving Commit as the way forward.
            Case 3 '削除ボタン押下
                FLG_MODE = "DELETE"
                '入力データの整合性のチェック
                If LP_DataCheckProc() = False Then
                    GoTo Exit_Click
                End If
                If LP_DataReadProc() = True Then   'データの読み込み
                    FLG_CTL = "DATA"
                Else
                    Context.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                End If

            Case 4 '確定ボタン押下
                '現在日付の編集
                If Format(Date.Now, "yyyy").Length < 4 Then
                    strNow = Context.p_ITZ09B.EditDateSrash(Mid(Context.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), Context.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
                Else
                    strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
                End If
                '入力データの整合性のチェック
                If LP_DataCheckProc() = False Then
                    GoTo Exit_Click
                End If

                Select Case FLG_MODE
                    Case "NEW"         'INSERT処理
                        ' The key already exists as a deleted row, so an INSERT would duplicate
                        ' it; the UPDATE overwrites it and clears its delete flag instead.
                        If FLG_LD = "LD" Then
                            'アップデートエラー時の処理
                            If LP_UpdateProc() = False Then
                                Context.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                            End If
                        Else
                            'インサートエラー時の処理
                            If LP_InsertProc() = False Then
                                Context.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                            End If
                        End If

                    Case "UPDATE"      'UPDATE処理

                        'アップデートエラー時の処理
                        If LP_UpdateProc() = False Then
                            Context.p_ITZ09C.ShowMsgBox(7, , Me.Text)
                        End If

                    Case "DELETE"      'DELETE処理

                        'デリートエラー時の処理
                        If LP_DeleteProc() = False Then
                            Context.p_ITZ09C.ShowMsgBox(8, , Me.Text)
                        End If

                End Select
                ' Whether or not the write succeeded, the form returns to key mode with empty
                ' fields; a failure only shows message 6, 7 or 8.
                FLG_MODE = ""
                FLG_CTL = "KEY"
                '画面項目の初期化
                LP_InitForm()

            Case Else

        End Select
        '画面項目の制御
        LP_SetDisplayStatus()
Exit_Click:
    End Sub

    ''' <summary>
    ''' KEY enables New, Update, Delete and the key panel and disables Commit and the data panel;
    ''' DATA does the reverse, except that in DELETE mode the data panel also stays disabled so the
    ''' loaded values cannot be edited.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()
        '画面項目の制御
        Select Case FLG_CTL
            Case "KEY"
                tbbExit.Enabled = True
                tbbHome.Enabled = True
                tbbNew.Enabled = True
                tbbUpdate.Enabled = True
                tbbDelete.Enabled = True
                tbbCommit.Enabled = False
                ctlKeyPanel.Enabled = True
                ctlDataPanel.Enabled = False
            Case "DATA"
                tbbExit.Enabled = True
                tbbHome.Enabled = True
                tbbNew.Enabled = False
                tbbUpdate.Enabled = False
                tbbDelete.Enabled = False
                tbbCommit.Enabled = True
                ctlKeyPanel.Enabled = False
                If FLG_MODE = "DELETE" Then
                    ctlDataPanel.Enabled = False
                Else
                    ctlDataPanel.Enabled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Also locks the two date boxes and clears the error marks on five key and name controls; the
    ''' tax and price controls have their marks cleared inside LP_DataCheckProc instead.
    ''' </summary>
    Private Sub LP_InitForm()
        '---------------------------------------------------------------
        'PROCEDURE       :   LP_InitForm
        '
        'DESCRIPTION     :   画面クリア時の項目の初期化を行う
        '
        'PARAMETER       :   NONE
        '---------------------------------------------------------------
        Dim objCBO As Object
        'TextBox関係
        Me.cbo_KEY1.Text = ""
        Me.txt_KEY2.Text = ""
        Me.txt_KEY3.Text = ""
        Me.txt_SHO_KANA.Text = ""
        Me.txt_SHO_NM.Text = ""
        Me.txt_SHO_IRO.Text = ""
        Me.txt_SHO_SIZ.Text = ""
        Me.num_IRISU.Text = 0
        Me.txt_TANI.Text = ""
        'NumericEditBox関係
        Me.num_NSK_TAN.Text = 0
        Me.num_GEN_TAN.Text = 0
        Me.num_BAI_TAN.Text = 0
        Me.num_BAN_SU.Text = 0

        'TextBox関係（更新・登録情報関係）
        Me.txt_ADD_DT.Text = ""
        Me.txt_UPD_DT.Text = ""

        ' Setting the text and then SelectedIndex to -1 clears both any typed text and any picked
        ' entry.
        If Context.p_intChainMod = 10 Then
            Me.cboTaxType.Text = String.Empty
            Me.cboTaxType.SelectedIndex = -1
            Me.txtTaxRate.Text = String.Empty
        End If

        'ロックをかける
        Context.p_ITZ09C.SetCtlLock(Me.txt_ADD_DT)
        Context.p_ITZ09C.SetCtlLock(Me.txt_UPD_DT)

        'エラー項目のクリア
        Context.p_ITZ09C.ReleaseCtlError(Me.cbo_KEY1)
        Context.p_ITZ09C.ReleaseCtlError(Me.txt_KEY2)
        Context.p_ITZ09C.ReleaseCtlError(Me.txt_KEY3)
        Context.p_ITZ09C.ReleaseCtlError(Me.txt_SHO_KANA)
        Context.p_ITZ09C.ReleaseCtlError(Me.txt_SHO_NM)

        '日生協商品コードのアイテムの追加
        cbo_KEY1.Items.Clear()
        With Context.p_ITZ09G
            .GetCboStringSHOCD(objCBO, 1, "")
            cbo_KEY1.Items.AddRange(objCBO.Clone)
        End With

    End Sub

    ''' <summary>
    ''' Returns whether the form may enter data mode, judged from FLG_MODE and the row found. No row
    ''' gives True only for NEW. A deleted row gives True only for NEW, with FLG_LD "LD" and no
    ''' fields loaded. An active row gives False for NEW, and otherwise loads the fields and gives
    ''' True. If the reader cannot open, message 5 is shown and the result is False. For example,
    ''' UPDATE on an active row fills the screen and returns True.
    ''' </summary>
    Private Function LP_DataReadProc() As Boolean
        '---------------------------------------------------------------
        'PROCEDURE       :   LP_DataReadProc
        '
        'DESCRIPTION     :   データの読み込み
        '
        'PARAMETER       :   NONE
        '---------------------------------------------------------------
        Dim strSQL As String                    'SQL文格納

        '取得した共通商品コードの保持
        strSHO_CD = Escaper.SQEdit(cbo_KEY1.Text.Split(CChar(":"))(0))

        strSQL = ""
        '商品マスタから１レコードを読む
        strSQL = strSQL & "SELECT * FROM ITMSHO "
        strSQL = strSQL & "WHERE SHO_SYA_CD = '" & Context.p_strChainCD & "'"
        strSQL = strSQL & "AND   SHO_TRI_CD = '" & Context.p_strVenderCD & "'"
        strSQL = strSQL & "AND   SHO_SHO_CD = '" & strSHO_CD & "'"

        With Context.p_ITZ09D

            If .OpenReader(.p_oleRdr, strSQL) Then
                'データが取れた場合は、読込みフラグをチェック
                If .p_oleRdr.Read Then
                    '削除フラグの取得
                    If .GetDouble(.p_oleRdr, "SHO_DEL_F") = 0 Then
                        FLG_LD = ""
                    Else
                        FLG_LD = "LD"
                    End If

                    '読込フラグのチェック
                    If FLG_LD = "LD" Then
                        '処理モードの設定(UPDATE or DELETEの時）
                        If FLG_MODE = "UPDATE" Or FLG_MODE = "DELETE" Then
                            .p_oleRdr.Close()
                            LP_DataReadProc = False 'データあり
                        Else
                            .p_oleRdr.Close()
                            LP_DataReadProc = True  'データあり
                        End If
                    Else
                        If FLG_LD = "" And FLG_MODE = "NEW" Then
                            .p_oleRdr.Close()
                            LP_DataReadProc = False 'データなし
                        Else
                            'キー情報を画面に書き出し
                            Me.txt_KEY2.Text = IIf(.GetString(.p_oleRdr, "SHO_FIL_CHR2") = String.Empty, Space(20), .GetString(.p_oleRdr, "SHO_FIL_CHR2"))
                            Me.txt_KEY3.Text = IIf(.GetString(.p_oleRdr, "SHO_JAN_CD") = String.Empty, Space(20), .GetString(.p_oleRdr, "SHO_JAN_CD"))

                            '商品マスタからデータを読み込み表示を行う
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

                            '追加日時、更新日時の表示を行う
                            Me.txt_ADD_DT.Text = Format(.GetDate(.p_oleRdr, "SHO_ADD_DT"), "F")

                            ' Shows the current time, not the stored SHO_UPD_DT.
                            Me.txt_UPD_DT.Text = Format(System.DateTime.Now(), "F")
                            If Context.p_intChainMod = 10 Then
                                ' Stored as "type,rate", the type as an integer. The item whose
                                ' key has the same value is picked, or -1 when none does. A rate
                                ' that does not parse shows as 0.
                                Dim strTaxTypeTRate As String = .GetString(.p_oleRdr, "SHO_SHO_KKK")

                                If String.IsNullOrEmpty(strTaxTypeTRate) = True Then
                                    Me.cboTaxType.Text = String.Empty
                                    Me.cboTaxType.SelectedIndex = -1
                                Else
                                    '商品各個税区分,データセット
                                    Dim strTaxType As String = Split(strTaxTypeTRate, ",")(0)
                                    Dim strTaxRate As String = Split(strTaxTypeTRate, ",")(1)
                                    Dim deTaxRate As Decimal = 0
                                    If String.IsNullOrEmpty(strTaxType) = True Then
                                        Me.cboTaxType.SelectedIndex = -1
                                    Else
                                        Me.cboTaxType.SelectedIndex = -1
                                        For intCnt As Integer = 1 To Me.cboTaxType.Items.Count - 1
                                            ' Val compares the keys as numbers, so a stored "01"
                                            ' matches an entry keyed "1"; the loop starts at 1 to
                                            ' skip the blank entry.
                                            If Val(CStr(Me.cboTaxType.Items(intCnt)).Split(CChar(":"))(0)) = Val(strTaxType) Then
                                                Me.cboTaxType.SelectedIndex = intCnt
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If String.IsNullOrEmpty(strTaxRate) = True Then
                                        Me.txtTaxRate.Text = String.Empty
                                    Else
                                        Decimal.TryParse(strTaxRate, deTaxRate)
                                        Me.txtTaxRate.Text = deTaxRate.ToString
                                    End If
                                End If
                            End If

                            .p_oleRdr.Close()
                            LP_DataReadProc = True  'データあり
                        End If
                    End If
                Else
                    ' No row for this key, so FLG_LD is cleared and only NEW may go on to data
                    ' entry.
                    .p_oleRdr.Close()
                    FLG_LD = ""
                    If FLG_MODE = "NEW" Then
                        LP_DataReadProc = True      '該当データなし
                    Else
                        LP_DataReadProc = False      '該当データなし
                    End If
                End If
            Else
                Context.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                .p_oleRdr.Close()
                LP_DataReadProc = False      '該当データのチェック（エラー）
            End If

        End With

    End Function

    ''' <summary>
    ''' Builds a positional INSERT with no column list, so the value order must match the ITMSHO
    ''' column order exactly. Typed text passes through SQEdit, numbers come from ValueText, and
    ''' fixed values fill the EDI code, rebate rate, rank, add and update kinds and the delete flag.
    ''' The statement runs in its own transaction, committed on success and rolled back on failure.
    ''' </summary>
    Private Function LP_InsertProc() As Boolean
        '---------------------------------------------------------------
        'PROCEDURE       :   LP_InsertProc
        '
        'DESCRIPTION     :   データのInsert
        '
        'PARAMETER       :   NONE
        '---------------------------------------------------------------
        Dim strSQL As String
        strSQL = "INSERT INTO ITMSHO VALUES("
        '企業コード
        strSQL = strSQL & "'" & Context.p_strChainCD & "',"

        '取引先コード
        strSQL = strSQL & "'" & Context.p_strVenderCD & "',"

        '商品JANコード
        If Trim(txt_KEY3.Text) = "" Then
            ' A blank JAN code is stored as 16 spaces.
            strSQL = strSQL & "'" & Space(16) & "',"
        Else
            strSQL = strSQL & "'" & Escaper.SQEdit(txt_KEY3.Text) & "',"
        End If

        '商品コード(共通)
        strSQL = strSQL & "'" & Escaper.SQEdit(cbo_KEY1.Text.Split(CChar(":"))(0)) & "',"

        '商品コード(EDI)
        strSQL = strSQL & "'" & Space(20) & "',"

        '品名・規格
        strSQL = strSQL & "'" & Escaper.SQEdit(txt_SHO_KANA.Text) & "',"

        If Context.p_intChainMod = 10 Then
            ' Stores "type,rate", with the type as the integer before the colon and the rate as a
            ' Decimal; for example, entry "1:A" with rate "10" stores "1,10". Other chain modes
            ' store an empty string.
            strSQL = strSQL & "'" & CType(Escaper.SQEdit(cboTaxType.Text.Split(CChar(":"))(0)), Integer).ToString & "," & CType(txtTaxRate.Text, Decimal).ToString & "',"
        Else
            strSQL = strSQL & "'',"
        End If

        '色
        strSQL = strSQL & "'" & Escaper.SQEdit(txt_SHO_IRO.Text) & "',"

        'サイズ
        strSQL = strSQL & "'" & Escaper.SQEdit(txt_SHO_SIZ.Text) & "',"

        '入数
        strSQL = strSQL & CStr(Me.num_IRISU.ValueText) & ","

        '単位区分
        If Escaper.SQEdit(txt_TANI.Text) = "" Then
            ' An empty unit is stored as '4'.
            strSQL = strSQL & "'4',"
        Else
            strSQL = strSQL & "'" & Escaper.SQEdit(txt_TANI.Text) & "',"
        End If

        '日生協原単価
        strSQL = strSQL & CStr(Me.num_NSK_TAN.ValueText) & ","

        '売単価
        strSQL = strSQL & CStr(Me.num_BAI_TAN.ValueText) & ","

        '歩戻し率
        strSQL = strSQL & "0,"

        'ランク
        strSQL = strSQL & "'',"

        '商品名称（漢字）
        strSQL = strSQL & "'" & Escaper.SQEdit(txt_SHO_NM.Text) & "',"

        '商品コード2
        strSQL = strSQL & "'" & Escaper.SQEdit(txt_KEY2.Text) & "',"

        '原価単価
        strSQL = strSQL & CStr(Me.num_GEN_TAN.ValueText) & ","

        'バンドル数
        strSQL = strSQL & CStr(Me.num_BAN_SU.ValueText) & ","

        '追加区分
        strSQL = strSQL & "1,"

        '追加日付
        strSQL = strSQL & "'" & strNow & "',"

        '更新区分
        strSQL = strSQL & "1,"

        '更新日付
        strSQL = strSQL & "'" & strNow & "',"

        '削除フラグ
        strSQL = strSQL & "0)"

        With Context.p_ITZ09D
            .BeginTrans()
            'INSERT命令実行
            If .Execute(strSQL) Then
                .CommitTrans()
                LP_InsertProc = True '追加（成功）
            Else
                .RollbackTrans()
                LP_InsertProc = False '追加（失敗）
            End If
        End With
    End Function

    ''' <summary>
    ''' Overwrites every editable column of the row keyed by chain, vendor and item code and always
    ''' sets SHO_DEL_F to 0, which is how New revives a deleted row. In chain mode 10 SHO_SHO_KKK is
    ''' also written; otherwise it is left unchanged. The statement runs in its own transaction.
    ''' </summary>
    Private Function LP_UpdateProc() As Boolean
        '---------------------------------------------------------------
        'PROCEDURE       :   LP_UpdateProc
        '
        'DESCRIPTION     :   データのUpdate
        '
        'PARAMETER       :   NONE
        '---------------------------------------------------------------
        Dim strSQL As String

        '取得した共通商品コードの保持
        strSHO_CD = Escaper.SQEdit(cbo_KEY1.Text.Split(CChar(":"))(0))

        strSQL = "UPDATE ITMSHO SET "

        '商品JANコード
        If Trim(txt_KEY3.Text) = "" Then
            strSQL = strSQL & "SHO_JAN_CD = '" & Space(16) & "',"
        Else
            strSQL = strSQL & "SHO_JAN_CD = '" & Escaper.SQEdit(txt_KEY3.Text) & "',"
        End If

        '品名・規格
        strSQL = strSQL & "SHO_SHO_NM = '" & Escaper.SQEdit(txt_SHO_KANA.Text) & "',"
        If Context.p_intChainMod = 10 Then
            strSQL = strSQL & "SHO_SHO_KKK = '" & CType(Escaper.SQEdit(cboTaxType.Text.Split(CChar(":"))(0)), Integer).ToString & "," & CType(txtTaxRate.Text, Decimal).ToString & "',"
        End If
        '色
        strSQL = strSQL & "SHO_SHO_IRO = '" & Escaper.SQEdit(txt_SHO_IRO.Text) & "',"

        'サイズ
        strSQL = strSQL & "SHO_SHO_SIZ = '" & Escaper.SQEdit(txt_SHO_SIZ.Text) & "',"

        '入数
        strSQL = strSQL & "SHO_IRISU = " & CStr(Me.num_IRISU.ValueText) & ","

        '単位区分
        If Escaper.SQEdit(txt_TANI.Text) = "" Then
            strSQL = strSQL & "SHO_TANI = '4',"
        Else
            strSQL = strSQL & "SHO_TANI = '" & Escaper.SQEdit(txt_TANI.Text) & "',"
        End If

        '日生協原単価
        strSQL = strSQL & "SHO_GEN_TAN = " & CStr(Me.num_NSK_TAN.ValueText) & ","

        '売単価
        strSQL = strSQL & "SHO_BAI_TAN = " & CStr(Me.num_BAI_TAN.ValueText) & ","

        '商品名称（漢字）
        strSQL = strSQL & "SHO_FIL_CHR1 = '" & Escaper.SQEdit(txt_SHO_NM.Text) & "',"

        '商品コード2
        strSQL = strSQL & "SHO_FIL_CHR2 = '" & Escaper.SQEdit(txt_KEY2.Text) & "',"

        '原価単価
        strSQL = strSQL & "SHO_FIL_NUM1 = " & CStr(Me.num_GEN_TAN.ValueText) & ","

        'バンドル数
        strSQL = strSQL & "SHO_FIL_NUM2 = " & CStr(Me.num_BAN_SU.ValueText) & ","

        '追加区分,日付
        If FLG_LD = "LD" Then
            strSQL = strSQL & "SHO_ADD_KBN = 1,"

            strSQL = strSQL & "SHO_ADD_DT = '" & strNow & "',"
        End If

        '更新区分
        strSQL = strSQL & "SHO_UPD_KBN = 1,"

        '更新日付
        strSQL = strSQL & "SHO_UPD_DT = '" & strNow & "',"

        '削除フラグ
        strSQL = strSQL & "SHO_DEL_F = 0"

        'WHERE句
        strSQL = strSQL & " WHERE "

        '企業コード
        strSQL = strSQL & "SHO_SYA_CD = '" & Context.p_strChainCD & "' AND "

        '取引先コード
        strSQL = strSQL & "SHO_TRI_CD = '" & Context.p_strVenderCD & "' AND "

        '商品コード(共通)
        strSQL = strSQL & "SHO_SHO_CD = '" & strSHO_CD & "'"

        With Context.p_ITZ09D
            .BeginTrans()
            'UPDATE命令実行
            If .Execute(strSQL) Then
                .CommitTrans()
                LP_UpdateProc = True '更新（成功）
            Else
                .RollbackTrans()
                LP_UpdateProc = False '更新（失敗）
            End If
        End With

    End Function

    ''' <summary>
    ''' Removes nothing: it only sets the delete flag and the update columns, so a later New on the
    ''' same key finds the row and revives it through LP_UpdateProc.
    ''' </summary>
    Private Function LP_DeleteProc() As Boolean
        '---------------------------------------------------------------
        'PROCEDURE       :   LP_DeleteProc
        '
        'DESCRIPTION     :   データの削除（削除フラグのUpdate）
        '
        'PARAMETER       :   NONE
        '---------------------------------------------------------------
        Dim strSQL As String

        '取得した共通商品コードの保持
        strSHO_CD = Escaper.SQEdit(cbo_KEY1.Text.Split(CChar(":"))(0))

        strSQL = "UPDATE ITMSHO SET "

        '更新区分
        strSQL = strSQL & "SHO_UPD_KBN = 1,"

        '更新日付
        strSQL = strSQL & "SHO_UPD_DT = '" & strNow & "', "

        '削除フラグ
        strSQL = strSQL & "SHO_DEL_F = 1"

        'WHERE句
        strSQL = strSQL & " WHERE "

        '企業コード
        strSQL = strSQL & "SHO_SYA_CD = '" & Context.p_strChainCD & "' AND "

        '取引先コード
        strSQL = strSQL & "SHO_TRI_CD = '" & Context.p_strVenderCD & "' AND "

        '商品コード(共通)
        strSQL = strSQL & "SHO_SHO_CD = '" & strSHO_CD & "'"

        With Context.p_ITZ09D
            .BeginTrans()
            'UPDATE命令実行
            If .Execute(strSQL) Then
                .CommitTrans()
                LP_DeleteProc = True '削除（成功）
            Else
                .RollbackTrans()
                LP_DeleteProc = False '削除（失敗）
            End If
        End With

    End Function

    ''' <summary>
    ''' In key mode, only the item code is checked: it must be present and single-byte. In data
    ''' mode, the name, the price and, in chain mode 10 for NEW and UPDATE, the tax fields are
    ''' checked. Failing controls collect in Col with their messages in Tag. SetCtlError always
    ''' receives Col, and the result is True only when Col is empty.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean
        '-----------------------------------------------------------------------------------
        'Procedure Name     :   LP_DataCheckProc
        '
        'Description        :   入力データのチェック処理
        '
        'Argument           :   None
        '
        '-----------------------------------------------------------------------------------
        Dim Col As New Collection

        '項目のチェック
        If FLG_CTL = "KEY" Then   'キー項目のチェック
            '日生協商品コードのチェック
            Context.p_ITZ09C.ReleaseCtlError(cbo_KEY1)
            If Trim(cbo_KEY1.Text) = String.Empty Then
                cbo_KEY1.Tag = "日生協商品コードは必須入力です"
                Col.Add(Me.cbo_KEY1)
            ElseIf Len(Trim(cbo_KEY1.Text)) <> Context.p_ITZ09A.LenB(Trim(cbo_KEY1.Text)) Then
                cbo_KEY1.Tag = "日生協商品コードは半角入力のみです"
                Col.Add(Me.cbo_KEY1)
            End If

        Else

            '品名をチェックする
            Context.p_ITZ09C.ReleaseCtlError(txt_SHO_KANA)
            If Not (Context.p_ITZ09C.TextInputCheck(txt_SHO_KANA)) Then
                txt_SHO_KANA.Tag = "品名は必須入力です"
                Col.Add(Me.txt_SHO_KANA)
            End If

            '日生協原単価
            Context.p_ITZ09C.ReleaseCtlError(num_NSK_TAN)
            If Not (Context.p_ITZ09C.TextInputCheck(num_NSK_TAN)) Then
                num_NSK_TAN.Tag = "日生協原単価は必須入力です"
                Col.Add(Me.num_NSK_TAN)
            End If
            ' A zero price is rejected even when text is present, so the control can be added
            ' twice when both checks fail.
            If num_NSK_TAN.ValueText = 0 Then
                num_NSK_TAN.Tag = "日生協原単価は必須入力です"
                Col.Add(Me.num_NSK_TAN)
            End If

            '税区分（マスタに商品各個税率がある場合）
            If Context.p_intChainMod = 10 Then
                ' DELETE skips the tax checks because its data panel is disabled.
                Select Case FLG_MODE
                    Case "NEW", "UPDATE"
                        Dim decTaxRate As Decimal = 0

                        Context.p_ITZ09C.ReleaseCtlError(cboTaxType)
                        Context.p_ITZ09C.ReleaseCtlError(txtTaxRate)
                        '税区分
                        If Trim(Me.cboTaxType.Text) = String.Empty Then
                            Me.cboTaxType.Tag = "「税区分」は必須入力です。"
                            Col.Add(Me.cboTaxType)
                        End If

                        '税率
                        If String.IsNullOrEmpty(Me.txtTaxRate.Text.ToString) = False Then
                            If Decimal.TryParse(Me.txtTaxRate.Text.ToString, decTaxRate) = True Then
                                ' The range is inclusive: 0 and 99.999 pass and 100 fails.
                                If decTaxRate >= 0 AndAlso decTaxRate <= 99.999 Then
                                    ' Decimal keeps trailing zeros, so "8.5" passes while "8.1234"
                                    ' and even "8.0000" show four decimals and are rejected.
                                    If decTaxRate.ToString.IndexOf(".") > 0 AndAlso Len(Split(decTaxRate.ToString, ".")(1)) >= 4 Then
                                        Me.txtTaxRate.Tag = "「税率」の小数桁は3桁で設定してください。"
                                        Col.Add(Me.txtTaxRate)
                                    End If
                                Else
                                    Me.txtTaxRate.Tag = "「税率」は0～99.999の間で設定してください。"
                                    Col.Add(Me.txtTaxRate)
                                End If

                            Else
                                Me.txtTaxRate.Tag = "「税率」に数値以外の文字列が含まれています。"
                                Col.Add(Me.txtTaxRate)
                            End If
                        Else
                            ' An empty rate is rejected here, before the Decimal conversion in
                            ' LP_InsertProc and LP_UpdateProc could see it.
                            Me.txtTaxRate.Tag = "「税率」は必須入力です。"
                            Col.Add(Me.txtTaxRate)
                        End If

                End Select
            End If

        End If

        'チェック終了後の処理
        Context.p_ITZ09C.SetCtlError(Col)
        If Col.Count <> 0 Then
            LP_DataCheckProc = False
        Else
            LP_DataCheckProc = True
        End If

    End Function

End Class

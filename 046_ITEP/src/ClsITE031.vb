''' <summary>
''' Maintains one ITMBST row for the current chain code and vendor code. That row is either the
''' company-level row (BST_DATA_KBN '0') or a branch row (BST_DATA_KBN '1') keyed by the code picked
''' in cbo_BST_CD. The form works in two steps held in FLG_CTL. In "KEY" the user picks a branch and
''' presses New, Update or Delete; LP_DataCheckProc validates the key and LP_DataReadProc loads or
''' probes the row. In "DATA" the fields are edited, and Commit calls LP_InsertProc, LP_UpdateProc
''' or LP_DeleteProc and then returns to "KEY". FLG_MODE, FLG_LD, FLG_JOHO and strBST_CD are set
''' during the read and steer the SQL built at commit, so a read must precede every commit; deletion
''' only sets BST_DEL_F to 1, and New on such a row revives it by UPDATE.
''' </summary>
Public Class ClsITE031

#Region "コード"

#Region "コミュニティで使用"
    ''' <summary>
    ''' Helper objects used by every method below; the second constructor takes them from the
    ''' caller, so both forms work on the same instances, while the parameterless constructor
    ''' creates its own.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    Public ITE099 As ClsITE099

    ''' <summary>
    ''' "KEY" while the user chooses which row to work on, "DATA" while its fields are being edited;
    ''' LP_SetDisplayStatus and LP_DataCheckProc branch on it.
    ''' </summary>
    Dim FLG_CTL As String = ""          '機能コントロール
    ''' <summary>
    ''' "", "NEW", "UPDATE" or "DELETE"; it is set by the toolbar before LP_DataReadProc, which uses
    ''' it to judge whether a found or missing row is acceptable, and it selects the SQL run at
    ''' Commit.
    ''' </summary>
    Dim FLG_MODE As String = ""         '処理モード
    ''' <summary>
    ''' "LD" when the row read has a non-zero BST_DEL_F, otherwise ""; in NEW mode it makes Commit
    ''' update the deleted row instead of inserting a duplicate key.
    ''' </summary>
    Dim FLG_LD As String = ""           'ＬＤデータ
    ''' <summary>
    ''' Set by LP_DataReadProc: "SYA" targets the BST_DATA_KBN '0' row, "BU" targets the branch row
    ''' strBST_CD; update and delete use it to build their WHERE clause.
    ''' </summary>
    Dim FLG_JOHO As String = ""         '情報ID(SYA or BU)
    ''' <summary>
    ''' Branch code taken from the combo text before any ':' and already passed through
    ''' ITE099.SQEdit, so the insert, update and delete statements embed it without escaping it
    ''' again.
    ''' </summary>
    Dim strBST_CD As String = ""

    ''' <summary>
    ''' Timestamp string fixed once when Commit is pressed, so every date column written by that
    ''' commit carries the same value.
    ''' </summary>
    Dim strNow As String                ' 処理時間

#End Region

    'User Function
    'Comment: 初期処理
    '
    Public Sub New()
        MyBase.New()

        'この呼び出しはコンポーネント デザイナで必要です。
        InitializeComponent()

        ' With no caller to share them, the form builds its own helper instances so OnLoad can
        ' still reach the configuration, database and message services through them.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITE099 = New ClsITE099

    End Sub

    ''' <summary>
    ''' The parameters are class instances, so storing them makes this form share state such as
    ''' p_strChainCD and BST_BST_CD_ENABLED with the caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITE099 As ClsITE099)
        MyBase.New()

        'この呼び出しはコンポーネント デザイナで必要です。
        InitializeComponent()

        '初期処理
        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099

    End Sub

    'Form Load Event
    'Comment:   Form Loadする時のイベント処理
    ' 
    'Comment:   初期処理
    '
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' dr is filled by GetConfInfo, and only its first row's "VALUE" is read.
        Dim dr() As DataRow
        Dim bst_cd As Object()

        '機能コントロールKEY
        FLG_CTL = "KEY"

        '機能設定情報存在チェック
        If ITZ99Z.p_ITZ09E.GetConfFile("ITEP", "ITE03") = True Then

            ' Entered only when the ITE03 configuration loads; otherwise no controls are
            ' configured and the form still opens in "KEY" state through LP_SetDisplayStatus
            ' below.
            With ITZ99Z.p_ITZ09E
                'フォームプロパティの設定
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables("ITE03"))

                '画面部品
                .SetCtlProp(Me.Name, Me.lbl_SYA, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlProp(Me.Name, Me.lbl_BST_NM, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlProp(Me.Name, Me.lbl_BST_KANA, .p_dsFuncConf.Tables("ITE03"))

                ' When p_intChainMod is 6 the chain code label is left blank; in every other mode
                ' it shows p_strChainCD.
                Select Case ITZ99Z.p_intChainMod
                    Case 6
                        Me.lbl_SYA_CD.Text = ""
                    Case Else
                        Me.lbl_SYA_CD.Text = ITZ99Z.p_strChainCD
                End Select

                .SetCtlProp(Me.Name, Me.lbl_BST, .p_dsFuncConf.Tables("ITE03"))

                '画面部品読込処理
                If .GetConfInfo("ITMBST", "BUSITEN", .p_dsSysConf.Tables(0), dr) Then
                    ' This stored string decides the whole flow: "YES" shows the branch combo, and
                    ' "NO" hides it and edits only the company row.
                    ITZ99Z.BST_BST_CD_ENABLED = dr(0).Item("VALUE")
                Else
                    ' Without that setting the form cannot tell which rows to edit, so it closes;
                    ' Exit Sub also skips the opening history log.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "部支店情報の使用有無が特定できません", Me.Text)
                    Me.Close()
                    Exit Sub
                End If

                .SetCtlProp(Me.Name, Me.lbl_ADD, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlProp(Me.Name, Me.lbl_PST_CD, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlProp(Me.Name, Me.lbl_TEL, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlProp(Me.Name, Me.lbl_FAX, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlProp(Me.Name, Me.lbl_TAN_NM, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlProp(Me.Name, Me.cbo_BST_CD, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlITY011txt(Me.Name, Me.txt_BST_NM, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlITY011txt(Me.Name, Me.txt_BST_KANA, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlITY011txt(Me.Name, Me.txt_ADD, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlITY011txt(Me.Name, Me.txt_PST_CD, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlITY011txt(Me.Name, Me.txt_TEL, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlITY011txt(Me.Name, Me.txt_FAX, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlITY011txt(Me.Name, Me.txt_TAN_NM, .p_dsFuncConf.Tables("ITE03"))
                .SetCtlProp(Me.Name, Me.cbo_KBN_a, .p_dsFuncConf.Tables("ITE03"))

                ' Clears all input fields and error marks before the combo is filled or data is
                ' read.
                Call LP_InitForm()

                ' A value other than "YES" or "NO" takes neither branch, which leaves the combo
                ' visible but empty in "KEY" state.
                Select Case ITZ99Z.BST_BST_CD_ENABLED
                    Case "YES"
                        ' The combo list comes from GetCboStringBSTCD with argument 1, and a clone
                        ' of the returned array is added to it.
                        ITZ99Z.p_ITZ09G.GetCboStringBSTCD(bst_cd, 1)
                        Me.cbo_BST_CD.Items.AddRange(CType(bst_cd.Clone, Object()))

                        .SetCtlProp(Me.Name, Me.lbl_BST, .p_dsFuncConf.Tables("ITE03"))
                        Call LP_InitForm()
                    Case "NO"
                        Me.lbl_BST.Visible = False
                        Me.cbo_BST_CD.Visible = False
                        ' 機能コントロールDATA
                        FLG_CTL = "DATA"
                        ' With branches disabled there is nothing to choose, so the form goes
                        ' straight into editing the company row in UPDATE mode.
                        FLG_MODE = "UPDATE"
                        Call LP_DataReadProc()
                End Select

                ' Only chain mode 6 offers the cbo_KBN_a choice, and it is loaded after any data
                ' read.
                Select Case ITZ99Z.p_intChainMod
                    Case 6
                        Call LP_Set_Kbn_a()
                End Select

            End With

        End If

        ' Runs on every load path that reaches it, setting toolbar and panel enabling from
        ' whatever FLG_CTL and FLG_MODE now hold.
        Call LP_SetDisplayStatus()
        Me.Refresh()

        '開始ログの処理
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    'Form Closing Event
    'Comment:   Form Closeする時のイベント処理
    ' 
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    'Form Closed Event
    'Comment:   Form Closeされた時のイベント処理
    '
    'Comment:   終了処理
    '
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        'Clear the ConfData.
        Call ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ITE03")
    End Sub

    'Button Click Event
    'Comment:   ボタンをクリックした時のイベント処理
    '
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, _
                                         ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                          Handles ctlToolBar_Exit.ButtonClick, _
                                                  ctlToolBar.ButtonClick
        ' The exit toolbar and the function toolbar share this handler, so the sender's control
        ' name tells which one was clicked.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"    'RootMenuへ
                Me.Close()
            Case "ctlToolBar"         'ファンクション・メニュー
                ' Function buttons are identified by their position in the toolbar: 0 Home, 1 New,
                ' 2 Update, 3 Delete, 4 Commit.
                Select Case Me.ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0                      ' --- HOME

                        ' メニューバー、機能コントロール制御
                        FLG_MODE = ""
                        ' Home discards any pending edit without saving and returns to key
                        ' selection.
                        FLG_CTL = "KEY"
                        Call LP_InitForm()

                    Case 1                      ' --- NEW

                        ' メニューバー、機能コントロール制御
                        FLG_MODE = "NEW"
                        ' New needs a non-empty branch code; LP_DataReadProc returns True only
                        ' when no row exists or the row is logically deleted.
                        If LP_DataCheckProc() = False Then Exit Sub
                        If LP_DataReadProc() = True Then
                            ' メニューバー、機能コントロール制御
                            FLG_CTL = "DATA"
                        Else
                            FLG_MODE = ""
                            ' Message 11 is shown when the key cannot be used for New, and the
                            ' mode is reset so the toolbar stays in key state.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(11, Nothing, Me.Text)
                        End If

                    Case 2                      ' --- UPDATE

                        ' メニューバー、機能コントロール制御
                        FLG_MODE = "UPDATE"
                        ' Update reads the selected row into the fields; a missing or logically
                        ' deleted row fails with message 10.
                        If LP_DataCheckProc() = False Then Exit Sub
                        If LP_DataReadProc() = True Then
                            ' メニューバー、機能コントロール制御
                            FLG_CTL = "DATA"
                        Else
                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        End If

                    Case 3                      ' --- DELETE

                        ' メニューバー、機能コントロール制御
                        FLG_MODE = "DELETE"
                        If LP_DataCheckProc() = False Then Exit Sub
                        ' Delete loads the row like Update, but LP_SetDisplayStatus then disables
                        ' the data panel, so the user only confirms.
                        If LP_DataReadProc() = True Then
                            ' メニューバー、機能コントロール制御
                            FLG_CTL = "DATA"
                        Else
                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        End If

                    ' Commit validates the edited fields and applies the change chosen by
                    ' FLG_MODE, then resets the form.
                    Case 4                      ' --- COMMIT

                        ' 16/05/16
                        '更新日時と登録日時の初期値
                        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")

                        Else
                            ' Gives text such as "yyyy/MM/dd HH:mm:ss", which is written as a
                            ' quoted literal into the ADD_DT and UPD_DT columns.
                            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
                        End If
                        '
                        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_BST_NM)
                        ' Clears old error marks first, so only errors found by this check stay
                        ' shown.
                        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_BST_KANA)
                        ' メニューバー、機能コントロール制御
                        '
                        'ADD START 2010/09/21
                        '
                        If LP_DataCheckProc() = False Then Exit Sub
                        '
                        'ADD END 2010/09/21
                        '
                        If FLG_CTL = "KEY" Then
                            ' メニューバー、機能コントロール制御
                        Else

                            ' In "KEY" state Commit is disabled, so in practice only "DATA"
                            ' reaches this switch.
                            Select Case FLG_MODE
                                Case "NEW"
                                    ' A logically deleted row with the same key already exists, so
                                    ' it is revived by UPDATE (which also resets BST_DEL_F and the
                                    ' add date) rather than inserted again.
                                    If FLG_LD = "LD" Then
                                        If LP_UpdateProc() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(6, Nothing, Me.Text)
                                        End If
                                    Else
                                        If LP_InsertProc() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(6, Nothing, Me.Text)
                                        End If
                                    End If
                                    FLG_CTL = "KEY"
                                Case "UPDATE"
                                    If LP_UpdateProc() = False Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(7, Nothing, Me.Text)
                                    End If
                                    ' After updating the company row the form closes; a branch
                                    ' update returns to key selection instead.
                                    If FLG_JOHO = "SYA" Then
                                        ' メニューバー、機能コントロール制御
                                        Me.Close()
                                        Exit Sub
                                    Else
                                        FLG_CTL = "KEY"
                                    End If
                                Case "DELETE"
                                    If LP_DeleteProc() = False Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(8, Nothing, Me.Text)
                                    End If
                                    FLG_CTL = "KEY"
                            End Select
                            ' Clears the fields and, with FLG_CTL back at "KEY", lets the user
                            ' pick the next row.
                            Call LP_InitForm()
                        End If
                End Select
        End Select
        '   機能コントロールBAR設定
        Call LP_SetDisplayStatus()

    End Sub

    Private Sub LP_Set_Kbn_a()
        ' Resets the list to exactly two entries, "0" and "1", which become the BST_BST_KBN value
        ' written in chain mode 6.
        cbo_KBN_a.Items.Clear()
        cbo_KBN_a.Items.Add("0")
        cbo_KBN_a.Items.Add("1")
        cbo_KBN_a.Refresh()
    End Sub

    Private Sub LP_SetDisplayStatus()
        Dim bst_cd As Object()

        ' Enabling is derived only from the flags, so it must be called after every change to
        ' FLG_CTL or FLG_MODE.
        Select Case FLG_CTL
            Case "KEY"
                ' In chain mode 3 only Update is offered in key state; New and Delete stay
                ' disabled.
                Select Case ITZ99Z.p_intChainMod
                    ' メニューバー、機能コントロール制御
                    Case 3
                        ' 退避
                        Me.tbbExit.Enabled = True
                        Me.tbbHome.Enabled = True
                        Me.tbbNew.Enabled = False
                        Me.tbbUpdate.Enabled = True
                        Me.tbbDelete.Enabled = False
                        Me.tbbCommit.Enabled = False
                        Me.ctlKeyPanel.Enabled = True
                        Me.ctlDataPanel.Enabled = False
                    Case Else
                        ' 退避
                        Me.tbbExit.Enabled = True
                        Me.tbbHome.Enabled = True
                        Me.tbbNew.Enabled = True
                        Me.tbbUpdate.Enabled = True
                        Me.tbbDelete.Enabled = True
                        Me.tbbCommit.Enabled = False
                        Me.ctlKeyPanel.Enabled = True
                        Me.ctlDataPanel.Enabled = False
                End Select
            ' While editing, only Home, Exit and Commit are available and the key panel is locked,
            ' so the key read cannot change before commit.
            Case "DATA"
                Me.tbbExit.Enabled = True
                Me.tbbHome.Enabled = True
                Me.tbbNew.Enabled = False
                Me.tbbUpdate.Enabled = False
                Me.tbbDelete.Enabled = False
                Me.tbbCommit.Enabled = True
                Me.ctlKeyPanel.Enabled = False
                Select Case FLG_MODE
                    ' A delete shows the row read-only; any other mode lets the fields be edited.
                    Case "DELETE"
                        Me.ctlDataPanel.Enabled = False
                    Case Else
                        Me.ctlDataPanel.Enabled = True
                End Select
        End Select

        '
        If FLG_JOHO = "BU" Then
            ' After a branch row has been read, the combo list is rebuilt from GetCboStringBSTCD
            ' so it reflects the current data.
            Me.cbo_BST_CD.Items.Clear()
            ITZ99Z.p_ITZ09G.GetCboStringBSTCD(bst_cd, 1)
            Me.cbo_BST_CD.Items.AddRange(CType(bst_cd.Clone, Object()))
        End If

        'Label Lock
        Call ITZ99Z.p_ITZ09C.SetCtlLock(Me.txt_ADD_DT)
        ' Add and update dates are display-only; they are filled by LP_DataReadProc and written
        ' from strNow at commit.
        Call ITZ99Z.p_ITZ09C.SetCtlLock(Me.txt_UPD_DT)

    End Sub

    '
    Private Sub LP_InitForm()

        ' Resets every input field; the flags are left unchanged, so callers set FLG_CTL and
        ' FLG_MODE themselves.
        Me.lbl_DATA_KBN.Text = ""
        Me.cbo_BST_CD.Text = ""
        Me.txt_BST_NM.Text = ""
        Me.txt_BST_KANA.Text = ""
        Me.txt_PST_CD.Text = ""
        Me.txt_FAX.Text = ""
        Me.txt_TAN_NM.Text = ""
        Me.txt_TEL.Text = ""
        Me.txt_ADD.Text = ""
        Me.txt_ADD_DT.Text = ""
        Me.txt_UPD_DT.Text = ""

        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_BST_NM)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_BST_KANA)

        ' Chain mode 6 also refills the cbo_KBN_a list, which drops any selection made earlier.
        Select Case ITZ99Z.p_intChainMod
            Case 6

                Call LP_Set_Kbn_a()

        End Select

    End Sub

    'User Function(LP)
    'Comment:    データの読込
    'Parameters: None
    'Returns:    True/False
    'Update: 2009/12/01
    '
    Private Function LP_DataReadProc() As Boolean
        Dim strSql As String = ""
        '
        Dim iINS As Integer

        ' Builds a query for the chain and vendor, then adds the BST_DATA_KBN condition and, for a
        ' branch, the BST_BST_CD condition.
        strSql = strSql & "SELECT * FROM ITMBST " & vbCrLf
        strSql = strSql & "WHERE BST_SYA_CD = '" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSql = strSql & "AND   BST_TRI_CD = '" & ITE099.SQEdit(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        Select Case ITZ99Z.BST_BST_CD_ENABLED
            Case "YES"
                ' An empty combo means the company row: FLG_JOHO becomes "SYA" and BST_DATA_KBN
                ' '0' is queried.
                If Trim(Me.cbo_BST_CD.Text) = String.Empty Then
                    strSql = strSql & "AND   BST_DATA_KBN = '0'" & vbCrLf
                    FLG_JOHO = "SYA"
                    Me.lbl_DATA_KBN.Text = "【社情報】"
                Else
                    ' The code is the text before the first ':'. For "A01:East", InStr gives 4 and
                    ' Mid(…, 1, 3) gives "A01"; for "A01" with no colon, iINS becomes 4 and gives
                    ' the same "A01".
                    iINS = InStr(Trim(Me.cbo_BST_CD.Text), ":")
                    If iINS = 0 Then
                        iINS = Len(Trim(Me.cbo_BST_CD.Text)) + 1
                    End If
                    strBST_CD = ITE099.SQEdit(Mid(Trim(Me.cbo_BST_CD.Text), 1, iINS - 1))
                    strSql = strSql & "AND   BST_BST_CD = '" & strBST_CD & "'" & vbCrLf
                    strSql = strSql & "AND   BST_DATA_KBN = '1'" & vbCrLf
                    FLG_JOHO = "BU"
                    ' The branch caption comes from the ITE03 configuration, while the company
                    ' caption is set directly as text.
                    ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lbl_DATA_KBN, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITE03"))
                End If
                Exit Select
            Case Else
                strSql = strSql & "AND   BST_DATA_KBN = '0'" & vbCrLf
                FLG_JOHO = "SYA"
                Me.lbl_DATA_KBN.Text = "【社情報】"
        End Select

        Select Case ITZ99Z.p_intChainMod
            Case 6

                ' Sets the default class "0" before the read; a non-empty BST_BST_KBN in the row
                ' overrides it.
                Me.cbo_KBN_a.Text = "0"

        End Select

        With ITZ99Z.p_ITZ09D
            ' If OpenReader fails, no Return is reached and the function ends with the Boolean
            ' default, False.
            If .OpenReader(.p_oleRdr, strSql) Then
                If .p_oleRdr.Read Then
                    ' A non-zero BST_DEL_F marks the row as logically deleted; FLG_LD records this
                    ' for the commit step.
                    If .GetDouble(.p_oleRdr, "BST_DEL_F") = 0 Then
                        FLG_LD = ""
                    Else
                        FLG_LD = "LD"
                    End If

                    If FLG_LD = "LD" Then

                        ' A deleted row cannot be updated or deleted again. In NEW mode it is
                        ' accepted, and the fields are left empty for fresh input.
                        If FLG_MODE = "UPDATE" Or FLG_MODE = "DELETE" Then

                            .p_oleRdr.Close()
                            Return (False)

                        Else

                            .p_oleRdr.Close()
                            Return (True)

                        End If

                    ElseIf FLG_LD = "" And FLG_MODE = "NEW" Then

                        ' A live row already has this key, so New is refused.
                        .p_oleRdr.Close()
                        Return (False)

                    Else

                        ' フィールドの設定
                        Me.txt_BST_NM.Text = .GetString(.p_oleRdr, "BST_BST_NM")
                        Me.txt_BST_KANA.Text = .GetString(.p_oleRdr, "BST_KANA_NM")
                        Me.txt_PST_CD.Text = .GetString(.p_oleRdr, "BST_PST_CD")
                        Me.txt_TEL.Text = .GetString(.p_oleRdr, "BST_TEL")
                        Me.txt_FAX.Text = .GetString(.p_oleRdr, "BST_FAX")
                        Me.txt_TAN_NM.Text = .GetString(.p_oleRdr, "BST_TAN_NM")
                        Me.txt_ADD.Text = .GetString(.p_oleRdr, "BST_ADD")
                        ' The stored add date is shown with format "F", while the update date
                        ' field shows the current time rather than the stored BST_UPD_DT.
                        Me.txt_ADD_DT.Text = Format(.GetDate(.p_oleRdr, "BST_ADD_DT"), "F")
                        Me.txt_UPD_DT.Text = Format(Now(), "F")
                        Select Case ITZ99Z.p_intChainMod
                            Case 6
                                ' An empty stored class keeps the default "0" set above.
                                If .GetString(.p_oleRdr, "BST_BST_KBN") <> String.Empty Then
                                    Me.cbo_KBN_a.Text = .GetString(.p_oleRdr, "BST_BST_KBN")
                                End If
                        End Select

                        .p_oleRdr.Close()
                        Return True

                    End If
                Else
                    ' No row at all: New may go ahead, while Update and Delete fail; FLG_LD is
                    ' cleared so Commit inserts.
                    .p_oleRdr.Close()
                    FLG_LD = ""
                    If FLG_MODE = "NEW" Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        End With

    End Function

    'User Function(LP)
    'Comment:    新規挿入
    'Parameters: None
    'Returns:    True/False
    '
    Private Function LP_InsertProc() As Boolean

        ' The insert runs in its own transaction: a successful Execute commits and a failed one
        ' rolls back.
        ITZ99Z.p_ITZ09D.BeginTrans()

        Dim strSql As String = "INSERT INTO ITMBST (" & vbCrLf

        strSql = strSql & "BST_DATA_KBN,BST_SYA_CD" & vbCrLf
        strSql = strSql & ",BST_TRI_CD,BST_BST_CD" & vbCrLf
        strSql = strSql & ",BST_BST_NM,BST_KANA_NM" & vbCrLf
        strSql = strSql & ",BST_PST_CD,BST_ADD" & vbCrLf
        strSql = strSql & ",BST_TEL,BST_FAX" & vbCrLf
        strSql = strSql & ",BST_TAN_NM" & vbCrLf
        strSql = strSql & ",BST_FIL_CHR1" & vbCrLf
        strSql = strSql & ",BST_FIL_CHR2" & vbCrLf
        strSql = strSql & ",BST_FIL_NUM1" & vbCrLf
        strSql = strSql & ",BST_FIL_NUM2" & vbCrLf
        strSql = strSql & ",BST_ADD_KBN" & vbCrLf
        strSql = strSql & ",BST_ADD_DT" & vbCrLf
        strSql = strSql & ",BST_UPD_KBN" & vbCrLf
        strSql = strSql & ",BST_UPD_DT" & vbCrLf

        Select Case ITZ99Z.p_intChainMod
            Case 6

                strSql = strSql & ",BST_BST_KBN" & vbCrLf

        End Select

        strSql = strSql & ",BST_DEL_F) VALUES (" & vbCrLf
        ' Inserts always write BST_DATA_KBN '1' with strBST_CD. New in key state requires a branch
        ' code, so the read has already set strBST_CD for this key.
        strSql = strSql & "'1'," & vbCrLf
        strSql = strSql & "'" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "'," & vbCrLf
        strSql = strSql & "'" & ITE099.SQEdit(ITZ99Z.p_strVenderCD) & "'," & vbCrLf
        strSql = strSql & "'" & strBST_CD & "'," & vbCrLf
        strSql = strSql & "'" & ITE099.SQEdit(Trim(Me.txt_BST_NM.Text)) & "'," & vbCrLf
        strSql = strSql & "'" & ITE099.SQEdit(Trim(Me.txt_BST_KANA.Text)) & "'," & vbCrLf
        strSql = strSql & "'" & ITE099.SQEdit(Trim(Me.txt_PST_CD.Text)) & "'," & vbCrLf
        strSql = strSql & "'" & ITE099.SQEdit(Trim(Me.txt_ADD.Text)) & "'," & vbCrLf
        strSql = strSql & "'" & ITE099.SQEdit(Trim(Me.txt_TEL.Text)) & "'," & vbCrLf
        strSql = strSql & "'" & ITE099.SQEdit(Trim(Me.txt_FAX.Text)) & "'," & vbCrLf
        strSql = strSql & "'" & ITE099.SQEdit(Trim(Me.txt_TAN_NM.Text)) & "'," & vbCrLf
        ' Filler columns get empty strings and zeros, and the add and update flags are set to 1.
        strSql = strSql & "''," & vbCrLf
        strSql = strSql & "''," & vbCrLf
        strSql = strSql & "0," & vbCrLf
        strSql = strSql & "0," & vbCrLf
        strSql = strSql & "1," & vbCrLf
        ' The same strNow goes into BST_ADD_DT and BST_UPD_DT, so a new row's two dates are equal.
        strSql = strSql & "'" & strNow & "'," & vbCrLf
        strSql = strSql & "1," & vbCrLf
        strSql = strSql & "'" & strNow & "'," & vbCrLf
        Select Case ITZ99Z.p_intChainMod
            Case 6
                ' In chain mode 6 an extra BST_BST_KBN value is appended; it matches the extra
                ' column added to the column list above, keeping both lists the same length.
                strSql = strSql & "'" & ITE099.SQEdit(Trim(Me.cbo_KBN_a.Text)) & "'," & vbCrLf
        End Select
        ' New rows start with BST_DEL_F 0.
        strSql = strSql & "0)"

        If ITZ99Z.p_ITZ09D.Execute(CStr(strSql)) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()

            LP_InsertProc = True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()

            LP_InsertProc = False

        End If

    End Function

    'User Function(LP)
    'Comment:    更新
    'Parameters: None
    'Returns:    True/False
    'Update: 2009/12/01
    '
    Private Function LP_UpdateProc() As Boolean
        ' Rewrites every editable field of the row read earlier, in one transaction committed or
        ' rolled back by the Execute result.
        ITZ99Z.p_ITZ09D.BeginTrans()
        '// 16/04/06 -->
        Dim strSql As String = "UPDATE ITMBST SET " & vbCrLf
        strSql = strSql & " BST_BST_NM = '" & ITE099.SQEdit(Trim(Me.txt_BST_NM.Text)) & "'," & vbCrLf
        strSql = strSql & " BST_KANA_NM = '" & ITE099.SQEdit(Trim(Me.txt_BST_KANA.Text)) & "'," & vbCrLf
        strSql = strSql & " BST_PST_CD = '" & ITE099.SQEdit(Trim(Me.txt_PST_CD.Text)) & "'," & vbCrLf
        strSql = strSql & " BST_ADD = '" & ITE099.SQEdit(Trim(Me.txt_ADD.Text)) & "'," & vbCrLf
        strSql = strSql & " BST_TEL = '" & ITE099.SQEdit(Trim(Me.txt_TEL.Text)) & "'," & vbCrLf
        strSql = strSql & " BST_FAX = '" & ITE099.SQEdit(Trim(Me.txt_FAX.Text)) & "'," & vbCrLf
        strSql = strSql & " BST_TAN_NM = '" & ITE099.SQEdit(Trim(Me.txt_TAN_NM.Text)) & "'," & vbCrLf

        Select Case ITZ99Z.p_intChainMod
            Case 6
                strSql = strSql & " BST_BST_KBN = '" & ITE099.SQEdit(Trim(Me.cbo_KBN_a.Text)) & "'," & vbCrLf
        End Select

        ' When a logically deleted row is revived in NEW mode, its add flag and add date are reset
        ' so it reads as newly added.
        If FLG_LD = "LD" Then
            strSql = strSql & " BST_ADD_KBN = 1," & vbCrLf
            strSql = strSql & " BST_ADD_DT = '" & strNow & "'," & vbCrLf
        End If
        strSql = strSql & " BST_UPD_KBN = 1," & vbCrLf
        strSql = strSql & " BST_UPD_DT = '" & strNow & "'," & vbCrLf
        ' Always clears the delete flag, which makes the revive path work through this same
        ' statement.
        strSql = strSql & " BST_DEL_F = 0" & vbCrLf
        strSql = strSql & " WHERE BST_SYA_CD = '" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSql = strSql & " AND   BST_TRI_CD = '" & ITE099.SQEdit(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        ' The target row matches what LP_DataReadProc read: "BU" limits it to the branch code and
        ' BST_DATA_KBN '1', "SYA" to BST_DATA_KBN '0'.
        If FLG_JOHO = "BU" Then
            strSql = strSql & " AND   BST_BST_CD = '" & strBST_CD & "'" & vbCrLf
            strSql = strSql & " AND   BST_DATA_KBN = '1'" & vbCrLf
        ElseIf FLG_JOHO = "SYA" Then
            strSql = strSql & " AND   BST_DATA_KBN = '0'" & vbCrLf
        End If
        If ITZ99Z.p_ITZ09D.Execute(CStr(strSql)) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            LP_UpdateProc = True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            LP_UpdateProc = False
        End If
        '// 16/04/06 <--
    End Function

    'User Function(LP)
    'Comment:    削除
    'Parameters: None
    'Returns:    True/False
    'Update: 2009/12/01
    '
    Private Function LP_DeleteProc() As Boolean
        ' Deletion is logical: it sets BST_DEL_F to 1 and stamps the update date, so the row stays
        ' and a later New can revive it.
        ITZ99Z.p_ITZ09D.BeginTrans()
        '//　16/05/26 -->
        Dim strSql As String = "UPDATE ITMBST SET "
        strSql = strSql & "BST_UPD_KBN = 1,"
        strSql = strSql & "BST_UPD_DT = '" & strNow & "', "
        strSql = strSql & "BST_DEL_F = 1"
        strSql = strSql & " WHERE BST_SYA_CD = '" & ITE099.SQEdit(ITZ99Z.p_strChainCD) & "' "
        strSql = strSql & "   AND BST_TRI_CD = '" & ITE099.SQEdit(ITZ99Z.p_strVenderCD) & "' "
        ' Uses the same FLG_JOHO targeting as the update, so the row removed is the one shown to
        ' the user.
        If FLG_JOHO = "BU" Then
            strSql = strSql & " AND   BST_BST_CD = '" & strBST_CD & "'"
            strSql = strSql & " AND   BST_DATA_KBN = '1'"
        ElseIf FLG_JOHO = "SYA" Then
            strSql = strSql & " AND   BST_DATA_KBN = '0'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(CStr(strSql)) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            LP_DeleteProc = True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            LP_DeleteProc = False
        End If
        '//　16/05/26 <--
    End Function

    'User Function(LP)
    'Comment:    データチェック処理
    'Parameters: None
    'Returns:    True/False
    '
    Private Function LP_DataCheckProc() As Boolean
        '
        Dim clError As New Collection

        ' What is checked depends on the step: in "KEY" the branch code, in "DATA" the name and
        ' kana fields.
        Select Case FLG_CTL
            Case "KEY"
                '必須入力チェック
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_BST_CD)
                ' Update may run with an empty code (that means the company row), but New and
                ' Delete need a branch.
                If FLG_MODE = "NEW" Or FLG_MODE = "DELETE" Then
                    If Trim(Me.cbo_BST_CD.Text) = String.Empty Then
                        Me.cbo_BST_CD.Tag = "必須入力です。"
                        clError.Add(Me.cbo_BST_CD)
                    End If
                End If
                '半角英数（数値）入力チェック（入力されている場合のみ有効）
                If Not CBool(Len(Split(Trim(Me.cbo_BST_CD.Text), ":")(0)) = ITZ99Z.p_ITZ09A.LenB(Split(Trim(Me.cbo_BST_CD.Text), ":")(0))) Then
                    ' The part before ':' is flagged when its Len differs from
                    ' ITZ99Z.p_ITZ09A.LenB of the same text; an empty code passes this check.
                    Me.cbo_BST_CD.Tag = "半角入力のみです。"
                    clError.Add(Me.cbo_BST_CD)
                End If

            Case "DATA"
                ' フィールドの設定
                ' ﾃﾞｰﾀﾁｪｯｸ
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_BST_NM)                       '//　16/05/22
                ' Each failing control gets its message in Tag and is collected, so SetCtlError
                ' can mark all of them in one pass.
                If Not ITZ99Z.p_ITZ09C.TextInputCheck(Me.txt_BST_NM) Then
                    '//　16/05/26
                    Me.txt_BST_NM.Tag = "名称は必須入力です"
                    clError.Add(Me.txt_BST_NM)
                End If

                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_BST_KANA)                     '//　16/05/22
                ' The kana name is checked separately, so both messages can appear at once.
                If Not ITZ99Z.p_ITZ09C.TextInputCheck(Me.txt_BST_KANA) Then
                    '//　16/05/26
                    Me.txt_BST_KANA.Tag = "カナ名は必須入力です"
                    clError.Add(Me.txt_BST_KANA)
                End If


        End Select
        '
        Call ITZ99Z.p_ITZ09C.SetCtlError(clError)

        ' Any collected control fails the check, and the caller then stops before reading or
        ' writing.
        If clError.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    'User Function(LP)
    'Comment:    ＣBOデータチェック処理
    'Parameters: None
    'Returns:    True/False
    Private Function LP_DeleteCheckBST() As Boolean

        ' Returns True for any input.
        Return (True)

    End Function

    'EventProcedure
    'Comment:   ComboBoxをクリックした時のイベント処理
    'Create:    2003/03/04
    '
    Private Sub cbo_KEY_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                  Handles cbo_BST_CD.Click

        Dim bst_cd As Object

        ' Rebuilds the branch list on each click, so it reflects codes added or deleted since the
        ' form opened.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "cbo_BST_CD"
                Me.cbo_BST_CD.Items.Clear()
                ' bst_cd is filled by GetCboStringBSTCD and then cloned into an Object array for
                ' AddRange.
                ITZ99Z.p_ITZ09G.GetCboStringBSTCD(bst_cd, 1)
                Me.cbo_BST_CD.Items.AddRange(CType(bst_cd.Clone, Object()))
        End Select
    End Sub

#End Region

End Class

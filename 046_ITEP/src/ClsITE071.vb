' Maintains records in the ITMUSO table, keyed by the current chain code, the vendor code and a
' numeric code taken from cbo_USO_CD. The form has two states, held in FLG_CTL. In "KEY" the key
' panel is editable and the new, update and delete buttons are enabled; in "DATA" the data panel
' and the commit button are active instead. A mode button stores its mode in FLG_MODE, validates
' the key, then calls LP_DataReadProc to decide whether the form may enter "DATA". Commit then
' runs the insert, update or logical delete and always returns the form to "KEY". Deletion only
' sets USO_DEL_F, and FLG_LD records whether the row that was read carried that flag.
Option Strict Off
Option Explicit On
Imports ITYP

Partial Public Class ClsITE071
    Inherits ITZP.ClsITZ012

#Region " Public variable Declaration "
    ''' <summary>
    ''' Shared helper object that supplies the chain and vendor codes, database access (p_ITZ09D),
    ''' control error display (p_ITZ09C), saved configuration (p_ITZ09E) and history logging
    ''' (p_ITZ09F); it is either created here or passed in by the caller.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Its SQEdit is applied to user text before that text is concatenated into SQL.
    ''' </summary>
    Public ITE099 As ITEP.ClsITE099
#End Region

#Region " Private variable Declaration "
    ''' <summary>
    ''' Either "KEY" or "DATA". It drives LP_SetDisplayStatus and chooses which fields
    ''' LP_DataCheckProc validates.
    ''' </summary>
    Dim FLG_CTL As String = ""
    ''' <summary>
    ''' "", "NEW", "UPDATE" or "DELETE"; set by the mode buttons and cleared again after commit,
    ''' back, or a failed read.
    ''' </summary>
    Dim FLG_MODE As String = ""
    ''' <summary>
    ''' "LD" when the row read by LP_DataReadProc has a nonzero USO_DEL_F, otherwise "". It is read
    ''' at commit and by LP_UpdateProc.
    ''' </summary>
    Dim FLG_LD As String = ""
    ''' <summary>
    ''' The part of the combo text before the first colon; for example, "12:ABC" gives "12".
    ''' </summary>
    Dim strUSO_CD As String = ""
    ''' <summary>
    ''' Timestamp set when commit is pressed and before any write, so insert, update and delete all
    ''' use the same value for their date columns.
    ''' </summary>
    Dim strNow As String
#End Region

#Region " コンストラクタ "

    ''' <summary>
    ''' Used when no caller supplies helpers; creates its own ITZ99Z and ITE099 instances.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナに必要です。
        InitializeComponent()

        ''コンポーネント初期化処理
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITE099 = New ITEP.ClsITE099()
    End Sub

    ''' <summary>
    ''' Shares the caller's helper objects by assignment, so settings such as the chain and vendor
    ''' codes come from the caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITE099 As ITEP.ClsITE099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナに必要です。
        InitializeComponent()

        ''コンポーネント初期化処理
        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099

    End Sub

#End Region

#Region " フォームロード/クロース制御 "
    '************************************************************
    'フォームロード処理
    '------------------------------------------------------------
    '   機能：カスタマイズ情報読込
    ' 　引数：なし
    '   戻値：なし
    '************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Starts in the key state so the first LP_SetDisplayStatus call enables only the key panel
        ' and the mode buttons.
        FLG_CTL = "KEY"

        '前回異常終了時、復元用データが存在する場合
        If ITZ99Z.p_ITZ09E.GetConfFile("ITEP", "ClsITE071") = True Then
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables.Item("CLSITE071"))
                .SetCtlProp(Me.Name, Me.lbl_USO_CD, .p_dsFuncConf.Tables.Item("ClsITE071"))
                .SetCtlProp(Me.Name, Me.lbl_DATA_KBN, .p_dsFuncConf.Tables.Item("ClsITE071"))
                .SetCtlProp(Me.Name, Me.lbl_USO_NM, .p_dsFuncConf.Tables.Item("ClsITE071"))
                .SetCtlProp(Me.Name, Me.lbl_USO_REN, .p_dsFuncConf.Tables.Item("ClsITE071"))
            End With
        End If

        'ステータス制御
        LP_SetDisplayStatus()

        '画面初期化
        LP_InitForm()

        'フォーム表示
        Me.Refresh()

        ' Records the form's opening in the operation history, as the form name followed by "開始".
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    '************************************************************
    'フォームクロース処理
    '------------------------------------------------------------
    '   機能：なし
    ' 　引数：なし
    '   戻値：なし
    '************************************************************
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    '************************************************************
    'フォームクロース処理
    '------------------------------------------------------------
    '   機能：復元用データ破棄
    ' 　引数：なし
    '   戻値：なし
    '************************************************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '復元用データ破棄
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ClsITE071")
        ' Drops the configuration again under the CLSITE071 table name, the name OnLoad used to
        ' restore the form's own properties.
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ClsITE071", "CLSITE071")
        ' Writes the matching closing history entry, with the "終了" suffix.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub
#End Region

#Region " ToolBarClick時処理 "
    '************************************************************
    ' 機能      : ツールバーボタンクリック時処理を行う
    '
    ' 返り値    : なし
    '
    '************************************************************
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        '初期処理
        Select Case CType(sender, System.Windows.Forms.Control).Name
            ' The exit toolbar closes the form and returns at once, so no status update runs on a
            ' closing form.
            Case "ctlToolBar_Exit"
                '終了ボタン押下
                Me.Close()
                Exit Sub
            ' Only the main toolbar reaches the button-index dispatch below; any other sender
            ' returns without action.
            Case "ctlToolBar"
                '処理なし
            Case Else
                '処理なし
                Exit Sub
        End Select

        ' Dispatch is by position in ctlToolBar.Buttons: 0 back, 1 new, 2 update, 3 delete, 4
        ' commit. Reordering the buttons changes which action runs.
        Select Case ctlToolBar.Buttons.IndexOf(e.Button)
            Case 0
                '戻るボタンクリック時

                'モード初期化
                FLG_MODE = ""
                ' Back drops any pending mode and returns to the key state with a cleared form.
                FLG_CTL = "KEY"

                '画面初期化
                LP_InitForm()

            Case 1
                '登録ボタンクリック時

                'データチェック
                If LP_DataCheckProc() = False Then Exit Sub

                ' New also caps the length of the whole combo text, including anything after a
                ' colon, at 10 characters. For example, "12:ABCDEFGH" is 11 characters and is
                ' rejected.
                Dim objErrCol As New Collection
                If cbo_USO_CD.Text.Length > 10 Then
                    ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_USO_CD)
                    cbo_USO_CD.Tag = "運送店コードは１０桁まで入力可能です"
                    objErrCol.Add(cbo_USO_CD)
                    ITZ99Z.p_ITZ09C.SetCtlError(objErrCol)
                    Exit Sub
                End If

                '処理モード設定
                FLG_MODE = "NEW"

                'データ読込処理
                If LP_DataReadProc() = True Then
                    FLG_CTL = "DATA"
                Else
                    'モード初期化
                    FLG_MODE = ""
                    ' In new mode a failed read means an active row already exists or the query
                    ' failed, so the form stays in the key state.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(11, Nothing, Me.Text)
                End If

            Case 2
                '変更ボタンクリック時

                'データチェック
                If LP_DataCheckProc() = False Then Exit Sub

                '処理モード設定
                FLG_MODE = "UPDATE"

                'データ読込処理
                If LP_DataReadProc() = True Then
                    ' Update needs an existing row that is not logically deleted; otherwise
                    ' message 10 is shown and the mode is cleared.
                    FLG_CTL = "DATA"
                Else
                    'モード初期化
                    FLG_MODE = ""
                    '"対象のデータは存在しません。"
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                End If

            Case 3
                '削除ボタンクリック時

                'データチェック
                If LP_DataCheckProc() = False Then Exit Sub

                '処理モード設定
                FLG_MODE = "DELETE"

                'データ読込処理
                If LP_DataReadProc() = True Then
                    ' Delete enters the data state with the fields filled for confirmation;
                    ' LP_SetDisplayStatus keeps them read-only.
                    FLG_CTL = "DATA"
                Else
                    'モード初期化
                    FLG_MODE = ""
                    '"対象のデータは存在しません。"
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                End If

            Case 4
                '確定ボタンクリック時
                If Format(Date.Now, "yyyy").Length < 4 Then
                    strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
                Else
                    strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
                End If

                'データチェック
                If LP_DataCheckProc() = False Then Exit Sub
                ' Commit does nothing in the key state; the button is disabled there anyway, and
                ' only the status refresh runs.
                Select Case FLG_CTL
                    Case "KEY"
                    Case Else
                        Select Case FLG_MODE
                            Case "NEW"
                                ' A new code that matches a logically deleted row is revived
                                ' through LP_UpdateProc instead of being inserted again, which
                                ' avoids a second row with the same key.
                                If FLG_LD = "LD" Then
                                    If LP_UpdateProc() = False Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(6, Nothing, Me.Text)
                                    End If
                                Else
                                    If LP_InsertProc() = False Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(6, Nothing, Me.Text)
                                    End If
                                End If
                                ' Success or failure alike, the form goes back to key entry; a
                                ' failure is only reported through a message box.
                                FLG_CTL = "KEY"
                            Case "UPDATE"
                                If LP_UpdateProc() = False Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(7, Nothing, Me.Text)
                                End If
                                FLG_CTL = "KEY"
                            Case "DELETE"
                                '削除処理
                                If LP_DeleteProc() = False Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(8, Nothing, Me.Text)
                                End If
                                FLG_CTL = "KEY"
                        End Select
                        'モード初期化
                        FLG_MODE = ""
                        ' Mode and state are reset and the form is cleared after every commit that
                        ' ran in the data state.
                        FLG_CTL = "KEY"
                        '画面初期化
                        LP_InitForm()

                End Select
        End Select

        'ステータス制御
        LP_SetDisplayStatus()
    End Sub
#End Region

#Region "ステータス制御処理"
    '************************************************************
    ' 機能      : ステータス制御処理を行う
    '
    ' 返り値    : なし
    '
    '************************************************************
    Private Sub LP_SetDisplayStatus()

        ' Any FLG_CTL value other than "KEY" or "DATA" leaves every control as it was.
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
                ' Delete mode keeps the data panel disabled, so the read values can only be
                ' confirmed, not edited.
                If FLG_MODE = "DELETE" Then
                    ctlDataPanel.Enabled = False
                Else
                    ctlDataPanel.Enabled = True
                End If

        End Select

    End Sub
#End Region

#Region "画面初期化"
    '************************************************************
    ' 機能      : 画面の初期化を行う
    '
    ' 返り値    : なし
    '
    '************************************************************
    Private Sub LP_InitForm()

        ' The date fields are cleared and locked; they are only filled by LP_DataReadProc.
        cbo_USO_CD.Text = ""
        txt_USO_NM.Text = ""
        txt_USO_REN.Text = ""
        txt_ADD_DT.Text = ""
        txt_UPD_DT.Text = ""

        ITZ99Z.p_ITZ09C.SetCtlLock(txt_ADD_DT)
        ITZ99Z.p_ITZ09C.SetCtlLock(txt_UPD_DT)

        ' Clears error marks left by an earlier validation, so a fresh entry starts clean.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_USO_CD)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_USO_NM)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_USO_REN)

        cbo_USO_CD.Items.Clear()
        'コンボセット
        Dim objCboItems As Object
        ' Reloads the code list from GetCboStringUSOCD after clearing it, so codes added or
        ' deleted by an earlier commit show up; the items are cloned before AddRange.
        ITZ99Z.p_ITZ09G.GetCboStringUSOCD(objCboItems, 1)
        cbo_USO_CD.Items.AddRange(objCboItems.Clone)

    End Sub
#End Region

#Region "データ読込処理"
    '************************************************************
    ' 機能      : データ読込処理
    '
    ' 返り値    : 正常  True
    '             異常　：False
    '
    '************************************************************
    Private Function LP_DataReadProc() As Boolean
        ' CLng below requires a numeric key, which LP_DataCheckProc has already checked. Leading
        ' zeros are lost, so "007:X" is queried as 7.
        strUSO_CD = ITE099.SQEdit(cbo_USO_CD.Text.Split(CChar(":"))(0))

        Dim strSQL As String = ""
        strSQL &= "SELECT * FROM ITMUSO " & vbNewLine
        strSQL &= "WHERE USO_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strSQL &= "AND   USO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        strSQL &= "AND   USO_USO_CD = " & CStr(CLng(strUSO_CD)) & vbNewLine

        With ITZ99Z.p_ITZ09D
            ' Outcome by case: a logically deleted row returns True only in new mode (for the
            ' revive path); an active row returns False in new mode; otherwise the fields are
            ' filled. No row returns True only in new mode, and a query failure returns False.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read Then
                    '読込データ有り
                    If .GetDouble(.p_oleRdr, "USO_DEL_F") = 0 Then
                        FLG_LD = ""
                    Else
                        FLG_LD = "LD"
                    End If

                    If FLG_LD = "LD" Then
                        '論理削除データの場合
                        If FLG_MODE = "UPDATE" Or FLG_MODE = "DELETE" Then
                            'MsgC03　"対象のデータが存在しません。"
                            .p_oleRdr.Close()
                            Return False
                        Else
                            .p_oleRdr.Close()
                            Return True
                        End If
                    ElseIf FLG_LD = "" And FLG_MODE = "NEW" Then
                        'MsgC08 "既にデータが存在します。 "
                        .p_oleRdr.Close()
                        Return False
                    Else
                        '画面設定
                        '運送店名称
                        txt_USO_NM.Text = .GetString(.p_oleRdr, "USO_USO_NM")
                        '運送店連絡先
                        txt_USO_REN.Text = .GetString(.p_oleRdr, "USO_USO_REN")
                        '登録日時
                        txt_ADD_DT.Text = Format(.GetDate(.p_oleRdr, "USO_ADD_DT"), "F")
                        '更新日時
                        txt_UPD_DT.Text = Format(Now, "F")

                        ' The update time field shows the current time, not the stored value, as a
                        ' preview of the time a commit will write.
                        .p_oleRdr.Close()
                        Return True
                    End If
                Else

                    .p_oleRdr.Close()
                    ' No row exists, so FLG_LD is cleared and commit will insert rather than
                    ' update.
                    FLG_LD = ""

                    'データが存在しない
                    If FLG_MODE = "NEW" Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Else
                'SQL失敗
                .p_oleRdr.Close()
                ' The reader is also closed on query failure before returning False.
                Return False
            End If
        End With
    End Function
#End Region

#Region " データ登録処理 "
    '************************************************************
    ' 機能      : データ登録処理
    '
    ' 返り値    : 正常  True
    '             異常　：False
    '
    '************************************************************
    Private Function LP_InsertProc() As Boolean

        ' The INSERT lists no columns, so the values must follow the table's column order: chain,
        ' vendor, code, name, contact, two empty strings, 0, 0, 1, add date, add flag 1, update
        ' date, update flag 0.
        Dim strSQL As String

        'INSERT文
        strSQL = "INSERT INTO ITMUSO VALUES("

        'チェーンコード
        strSQL = strSQL & _
        "'" & ITZ99Z.p_strChainCD & "',"

        'ベンダーコード
        strSQL = strSQL & _
        "'" & ITZ99Z.p_strVenderCD & "',"

        '運送店コード
        strSQL = strSQL & _
        "'" & ITE099.SQEdit(cbo_USO_CD.Text.Split(CChar(":"))(0)) & "',"

        '運送店名称
        strSQL = strSQL & _
        "'" & ITE099.SQEdit(txt_USO_NM.Text) & "',"

        '運送店連絡先
        strSQL = strSQL & _
        "'" & ITE099.SQEdit(txt_USO_REN.Text) & "',"

        ' These fixed values fill the columns between the contact and the add date; they are not
        ' taken from the form.
        strSQL = strSQL & _
        "'',"

        strSQL = strSQL & _
        "'',"

        strSQL = strSQL & _
            "0,"

        strSQL = strSQL & _
           "0,"

        strSQL = strSQL & _
          "1,"
        '登録日時
        strSQL = strSQL & _
           "'" & strNow & "',"

        '登録区分
        strSQL = strSQL & _
           "1,"
        '更新日時
        strSQL = strSQL & _
           "'" & strNow & "',"

        '更新区分
        strSQL = strSQL & _
           "0)"

        ' The single statement runs inside a transaction, and Execute's result alone decides
        ' commit or rollback.
        ITZ99Z.p_ITZ09D.BeginTrans()

        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If
    End Function

#End Region

#Region " データ更新処理  "
    '************************************************************
    ' 機能      : データ更新処理
    '
    ' 返り値    : 正常  True
    '             異常　：False
    '
    '************************************************************
    Private Function LP_UpdateProc() As Boolean

        ' The key is recomputed from the combo text; the combo is disabled in the data state, so
        ' it still matches the row that was read.
        strUSO_CD = ITE099.SQEdit(cbo_USO_CD.Text.Split(CChar(":"))(0))

        Dim strSQL As String

        ' The transaction is opened before the SQL is built, and it is closed only by the Execute
        ' result below.
        ITZ99Z.p_ITZ09D.BeginTrans()

        'UpdateSQL文作成
        strSQL = "UPDATE ITMUSO SET "

        '運送店名称
        strSQL = strSQL & _
        "USO_USO_NM = '" & ITE099.SQEdit(txt_USO_NM.Text) & "',"

        '運送店連絡先
        strSQL = strSQL & _
        "USO_USO_REN = '" & ITE099.SQEdit(txt_USO_REN.Text) & "',"

        ' Reviving a logically deleted row also resets its add flag and add date, as though the
        ' row were newly registered.
        If FLG_LD = "LD" Then
            strSQL = strSQL & _
            "USO_ADD_KBN = 1,"
            strSQL = strSQL & _
                "USO_ADD_DT = '" & strNow & "',"
        End If

        strSQL = strSQL & _
            "USO_UPD_KBN = 1,"

        strSQL = strSQL & _
        "USO_UPD_DT = '" & strNow & "',"

        ' The delete flag is always cleared, so updating or reviving leaves the row active.
        strSQL = strSQL & _
            "USO_DEL_F = 0"
        strSQL = strSQL & _
            " WHERE USO_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & _
            "   AND USO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' "
        strSQL = strSQL & _
            "   AND USO_USO_CD = " & CLng(strUSO_CD)


        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

    End Function

#End Region

#Region " データ削除処理 "
    '************************************************************
    ' 機能      : データ削除処理
    '
    ' 返り値    : 正常  True
    '             異常　：False
    '
    '************************************************************
    Private Function LP_DeleteProc() As Boolean

        ' Deletion is logical: the row stays in the table with USO_DEL_F set to 1 and a new update
        ' time. LP_DataReadProc then treats it as absent for update and delete.
        strUSO_CD = ITE099.SQEdit(cbo_USO_CD.Text.Split(CChar(":"))(0))

        Dim strSQL As String

        'DeleteSQL文作成
        strSQL = "UPDATE ITMUSO SET "
        strSQL = strSQL & _
           "USO_UPD_KBN = 1,"
        strSQL = strSQL & _
           "USO_UPD_DT = '" & strNow & "', "
        strSQL = strSQL & _
           "USO_DEL_F = 1"
        strSQL = strSQL & _
            " WHERE USO_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & _
            "   AND USO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' "
        strSQL = strSQL & _
            "   AND USO_USO_CD = " & CLng(strUSO_CD)

        ITZ99Z.p_ITZ09D.BeginTrans()

        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

    End Function
#End Region

#Region " データチェック処理 "
    '************************************************************
    ' 機能      : データチェック処理
    '
    ' 返り値    : 正常  True
    '             異常　：False
    '
    '************************************************************
    Private Function LP_DataCheckProc() As Boolean
        ' Errors are gathered in this collection and shown together through SetCtlError.
        Dim objErrCol As New Collection
        ' strUSO_CD is taken here without SQEdit, for the numeric and width checks only.
        strUSO_CD = cbo_USO_CD.Text.Split(CChar(":"))(0)


        'キー項目
        If FLG_CTL = "KEY" Then
            '運送店コード
            ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_USO_CD)
            ' Checks run only on visible controls, so a field hidden by the restored configuration
            ' is never required.
            If cbo_USO_CD.Visible = True Then

                ' The code checks stop at the first failure: empty, then not numeric, then a
                ' character count that differs from LenB, which is reported as not half-width. For
                ' example, full-width digits pass IsNumeric but fail the last check.
                If Trim(cbo_USO_CD.Text) = String.Empty Then
                    'MsgC07　"XXXXXXXXは必須入力です。"
                    cbo_USO_CD.Tag = "運送店コードは必須入力です。"
                    objErrCol.Add(cbo_USO_CD)
                ElseIf IsNumeric(strUSO_CD) = False Then
                    'MsgC14　"XXXXXXXXは数値を入力してください。"
                    cbo_USO_CD.Tag = "運送店コードは数値を入力してください。"
                    objErrCol.Add(cbo_USO_CD)
                ElseIf Len(Trim(strUSO_CD)) <> ITZ99Z.p_ITZ09A.LenB(Trim(strUSO_CD)) Then
                    'MsgC27　"XXXXXXXXは半角数値を入力してください。"
                    cbo_USO_CD.Tag = "運送店コードは半角数値を入力してください。"
                    objErrCol.Add(cbo_USO_CD)
                End If
            End If

        Else
            '運送店名称

            ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_USO_NM)
            ' In the data state only the name and contact are checked; each one fails when
            ' TextInputCheck returns False.
            If txt_USO_NM.Visible = True Then
                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_USO_NM) = False Then
                    'MsgC07　"XXXXXXXXは必須入力です。"
                    txt_USO_NM.Tag = "運送店名称は必須入力です。"
                    objErrCol.Add(txt_USO_NM)
                End If
            End If

            '運送店連絡先

            ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_USO_REN)
            If txt_USO_REN.Visible = True Then
                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_USO_REN) = False Then
                    'MsgC07　"XXXXXXXXは必須入力です。"
                    txt_USO_REN.Tag = "運送店連絡先は必須入力です。"
                    objErrCol.Add(txt_USO_REN)
                End If
            End If

        End If

        ' SetCtlError is called even with an empty collection, after every checked control's
        ' earlier error has been released.
        ITZ99Z.p_ITZ09C.SetCtlError(objErrCol)


        ' The check passes only when no control was added to the collection.
        If objErrCol.Count = 0 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

End Class

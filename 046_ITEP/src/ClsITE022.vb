' Maintains rows of the ITMMSE table for the current chain and vendor codes: shop rows (data kind
' '1') and, when the group setting is "YES", group rows (data kind '0'). Work runs in two phases
' held in FLG_CTL: in "KEY" the user picks a code and presses new, update or delete, which
' validates the key, reads the row through LP_DataReadProc and fills the fields; in "DATA" the
' commit button sends the edit to LP_InsertProc, LP_UpdateProc or LP_DeleteProc and resets to
' "KEY". Fields set by one step are read by later ones: the parsed codes come from LP_DataReadProc
' and are reused in the write statements, and strNow is set at commit before any write. Deletion
' only sets MSE_DEL_F to 1, and a later "new" on the same key revives that row through an update
' instead of inserting.
Imports System.Data.OleDb

Public Class ClsITE022
    Inherits ITZP.ClsITZ012

#Region "変数定義"

    ''' <summary>
    ''' Shared helper object; its p_ITZ09x members do config, messages, database and logging work,
    ''' and its MSE_MSE_GRP_ENABLED value decides the group handling in every data method.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    Public ITE099 As ClsITE099

    ''' <summary>
    ''' Screen phase, "KEY" or "DATA"; LP_SetDisplayStatus and LP_DataCheckProc both branch on it.
    ''' </summary>
    Private FLG_CTL As String = ""
    ''' <summary>
    ''' "", "NEW", "UPDATE" or "DELETE", set by toolbar buttons 1 to 3 and read by the commit button
    ''' to pick the write.
    ''' </summary>
    Private FLG_MODE As String = ""
    ''' <summary>
    ''' "LD" when the row found by LP_DataReadProc has a nonzero MSE_DEL_F, empty otherwise; a "NEW"
    ''' commit with "LD" becomes an update that revives the row.
    ''' </summary>
    Private FLG_LD As String = ""
    ''' <summary>
    ''' Shop code parsed from the combo text by LP_DataReadProc (and again by LP_InsertProc); the
    ''' update, delete and check queries reuse it instead of re-reading the combos.
    ''' </summary>
    Private strMSE_CD As String = ""
    ''' <summary>
    ''' Group code parsed from cbo_KEY1 by LP_DataReadProc under the "YES" setting; used in the
    ''' WHERE clauses of update, delete and LP_DeleteCheckMise.
    ''' </summary>
    Private strGRP_CD As String = ""

    ''' <summary>
    ''' Timestamp text set at the start of each commit, so the add and update dates written in one
    ''' commit share one value.
    ''' </summary>
    Private strNow As String

#End Region

    ''' <summary>
    ''' Stand-alone constructor that builds its own helper instances instead of sharing a caller's.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' この呼び出しは Windows Form デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim intNO As Boolean
        ITZ99Z = New ITZP.ClsITZ99Z(intNO)
        ITE099 = New ClsITE099()

    End Sub

    ''' <summary>
    ''' Keeps the caller's helper objects, so settings this form writes into ITZ99Z, such as
    ''' MSE_MSE_GRP_ENABLED, are seen by the caller too.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITE099 As ClsITE099)
        MyBase.New()

        '呼び出し元より定義体を受け取る
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099

    End Sub

#Region "フォームイベント制御"

    ''' <summary>
    ''' Load sequence: apply screen properties, read the group setting, fill the key combos, apply
    ''' chain-specific limits, then set the display state, clear the fields and log the start.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Must be "KEY" before LP_SetDisplayStatus below, so the form opens with only the key
        ' panel usable.
        FLG_CTL = "KEY"

        '画面プロパティファイルの読込み
        If ITZ99Z.p_ITZ09E.GetConfFile("ITEP", "ITE02") = True Then
            'コントロールプロパティの設定
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(MyBase.Name, Me, .p_dsFuncConf.Tables("ITE02"))

                .SetCtlProp(MyBase.Name, Me.lbl_KEY1, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlProp(MyBase.Name, Me.lbl_KEY2, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlProp(MyBase.Name, Me.lbl_MSE_NM, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlProp(MyBase.Name, Me.lbl_MSE_KANA, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlProp(MyBase.Name, Me.lbl_PST_CD, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlProp(MyBase.Name, Me.lbl_ADD, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlProp(MyBase.Name, Me.lbl_TEL, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlProp(MyBase.Name, Me.lbl_FAX, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlProp(MyBase.Name, Me.lbl_TAN_NM, .p_dsFuncConf.Tables("ITE02"))

                .SetCtlProp(MyBase.Name, Me.cbo_KEY1, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlProp(MyBase.Name, Me.cbo_KEY2, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlITY011txt(MyBase.Name, Me.txt_MSE_KANA, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlITY011txt(MyBase.Name, Me.txt_MSE_NM, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlITY011txt(MyBase.Name, Me.txt_PST_CD, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlITY011txt(MyBase.Name, Me.txt_ADD, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlITY011txt(MyBase.Name, Me.txt_TEL, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlITY011txt(MyBase.Name, Me.txt_FAX, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlITY011txt(MyBase.Name, Me.txt_TAN_NM, .p_dsFuncConf.Tables("ITE02"))

                .SetCtlProp(MyBase.Name, Me.lbl_GRP_NM, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlProp(MyBase.Name, Me.lbl_GRP_CD, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlProp(MyBase.Name, Me.txt_GRP_NM, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlProp(MyBase.Name, Me.txt_GRP_CD, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlITY011txt(MyBase.Name, Me.txt_GRP_NM, .p_dsFuncConf.Tables("ITE02"))
                .SetCtlITY011txt(MyBase.Name, Me.txt_GRP_CD, .p_dsFuncConf.Tables("ITE02"))

            End With
        End If

        '店グループマスタ使用の有無
        With ITZ99Z.p_ITZ09E
            Dim dtrRow() As DataRow
            ' The first matching row's VALUE becomes MSE_MSE_GRP_ENABLED; without it the form
            ' cannot tell shop keys from group keys, so it shows a message, closes and skips the
            ' rest of loading.
            If .GetConfInfo("ITMMSE", "MSEGRP", .p_dsSysConf.Tables(0), dtrRow) = True Then
                ITZ99Z.MSE_MSE_GRP_ENABLED = dtrRow(0).Item("VALUE")
            Else
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "店グループ情報の使用有無が特定できません", Me.Text)
                Me.Close()
                Exit Sub
            End If
        End With

        '店グループマスタ使用の有る場合のみキー１の制御
        Dim lngRtn() As Object
        ' "YES" lists groups in cbo_KEY1 and shops in cbo_KEY2; "NO" lists shops in cbo_KEY1 and
        ' hides the second key. Any other value adds no items, while the data methods treat it
        ' like "NO" through their Case Else branches.
        Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
            Case "YES"
                '--------------------------------
                '更新・削除用コンボボックス作成
                '--------------------------------
                'グループデータ
                ITZ99Z.p_ITZ09G.GetCboStringGRPCD(lngRtn, 1)
                Me.cbo_KEY1.Items.AddRange(lngRtn.Clone)

                '店データを作成
                ITZ99Z.p_ITZ09G.GetCboStringMSECD(lngRtn, 1)
                Me.cbo_KEY2.Items.AddRange(lngRtn.Clone)
            Case "NO"
                ITZ99Z.p_ITZ09G.GetCboStringMSECD(lngRtn, 1)
                Me.cbo_KEY1.Items.AddRange(lngRtn.Clone)
                Me.cbo_KEY2.Visible = False
                Me.lbl_KEY2.Visible = False
        End Select

        '連鎖別モディファイ
        Select Case ITZ99Z.p_intChainMod

            Case 2
                Me.cbo_KEY1.MaxLength = 4
                Me.cbo_KEY2.MaxLength = 5

            Case 3
                Me.cbo_KEY1.ImeMode = System.Windows.Forms.ImeMode.Disable

        End Select

        Call LP_SetDisplayStatus()
        Call LP_InitForm()
        Me.Refresh()

        'オペレーションログ出力処理(ITOPERATIONLOG)
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    ''' <summary>
    ''' Overridden with an empty body, so nothing runs here and the base closing handling is not
    ''' called.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Releases both config sets this screen uses, the screen's own and the one keyed with
    ''' "CLSITE012", then logs the end of the screen.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'プロパティファイルの解放
        Call ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ITE02")
        Call ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ITE02", "CLSITE012")

        'オペレーションログ出力処理(ITOPERATIONLOG)
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region "ボタン制御"

    'ツールバーボタンの制御
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick, ctlToolBar.ButtonClick

        Dim intBtnIndex As Integer

        ' Both toolbars share this handler, and the sender's control name tells which one was
        ' clicked.
        Select Case CType(sender, ToolBar).Name
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                'ToolBar Top
                intBtnIndex = ctlToolBar.Buttons.IndexOf(e.Button)
                ' Button positions: 0 resets, 1 to 3 read a row for new, update or delete, and 4
                ' commits; LP_SetDisplayStatus runs after every top-toolbar click.
                Select Case intBtnIndex
                    Case 0
                        ' Drops the current entry without writing anything.
                        FLG_MODE = ""
                        FLG_CTL = "KEY"
                        Call LP_InitForm()

                    ' New is allowed only when no row exists or the row is logically deleted; a
                    ' live row makes LP_DataReadProc return False, so the mode is cleared, message
                    ' 11 is shown and the screen stays in "KEY".
                    Case 1
                        If LP_DataCheckProc() = False Then Exit Sub
                        FLG_MODE = "NEW"
                        If LP_DataReadProc() = True Then
                            FLG_CTL = "DATA"
                        Else
                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(11, , Me.Text)
                        End If

                    ' Update needs a live row; a missing or logically deleted row gives message 10
                    ' and leaves the key phase in place.
                    Case 2
                        If LP_DataCheckProc() = False Then Exit Sub
                        FLG_MODE = "UPDATE"
                        If LP_DataReadProc() = True Then
                            FLG_CTL = "DATA"
                        Else
                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                        End If

                    ' Delete reads the row the same way, then refuses a group that still has live
                    ' shop rows; in that case FLG_CTL stays "KEY" and the commit button stays
                    ' disabled.
                    Case 3
                        If LP_DataCheckProc() = False Then Exit Sub
                        FLG_MODE = "DELETE"
                        If LP_DataReadProc() = True Then
                            If LP_DeleteCheckMise() = True Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "関連する店情報が存在するため､削除できません", Me.Text)
                            Else
                                FLG_CTL = "DATA"
                            End If
                        Else
                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                        End If

                    ' Commit: the timestamp is taken first, so a commit that then fails validation
                    ' still updates strNow but writes nothing.
                    Case 4
                        'システム日付取得
                        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")
                        Else
                            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
                        End If

                        If LP_DataCheckProc() = False Then Exit Sub
                        ' Only commits from the data phase write; in "KEY" the click only reruns
                        ' the key check.
                        If FLG_CTL <> "KEY" Then
                            Select Case FLG_MODE
                                Case "NEW"
                                    ' A logically deleted row found in new mode is revived by
                                    ' LP_UpdateProc, which also resets its add kind and add date,
                                    ' instead of inserting a duplicate key.
                                    If FLG_LD = "LD" Then
                                        If LP_UpdateProc() = False Then ITZ99Z.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                                    Else
                                        If LP_InsertProc() = False Then ITZ99Z.p_ITZ09C.ShowMsgBox(6, , Me.Text)
                                    End If
                                    ' The phase returns to "KEY" even after a failed write; the
                                    ' message is shown first and LP_InitForm then clears the
                                    ' entry.
                                    FLG_CTL = "KEY"

                                Case "UPDATE"
                                    If LP_UpdateProc() = False Then ITZ99Z.p_ITZ09C.ShowMsgBox(7, , Me.Text)
                                    FLG_CTL = "KEY"

                                Case "DELETE"
                                    If LP_DeleteProc() = False Then ITZ99Z.p_ITZ09C.ShowMsgBox(8, , Me.Text)
                                    FLG_CTL = "KEY"
                            End Select
                            Call LP_InitForm()
                        End If

                End Select
                Call LP_SetDisplayStatus()

        End Select

    End Sub

    ''' <summary>
    ''' "KEY" enables the key panel and the new, update and delete buttons and disables commit;
    ''' "DATA" reverses this. Any other FLG_CTL value leaves the controls as they are.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()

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
                ' In delete mode the data panel stays disabled, so the loaded values are shown
                ' only for confirmation before commit.
                If FLG_MODE = "DELETE" Then
                    ctlDataPanel.Enabled = False
                Else
                    ctlDataPanel.Enabled = True
                End If
        End Select

    End Sub

#End Region

#Region "コントロール制御"

    ''' <summary>
    ''' Clears the key and data fields and the error marks, and locks the two date fields. It does
    ''' not touch FLG_MODE, FLG_LD or the combo item lists.
    ''' </summary>
    Private Sub LP_InitForm()
        Me.cbo_KEY1.Text = ""
        Me.cbo_KEY2.Text = ""
        Me.txt_MSE_NM.Text = ""
        Me.txt_MSE_KANA.Text = ""
        Me.txt_PST_CD.Text = ""
        Me.txt_ADD.Text = ""
        Me.txt_TEL.Text = ""
        Me.txt_FAX.Text = ""
        Me.txt_TAN_NM.Text = ""
        Me.txt_ADD_DT.Text = ""
        Me.txt_UPD_DT.Text = ""

        Call ITZ99Z.p_ITZ09C.SetCtlLock(Me.txt_ADD_DT)
        Call ITZ99Z.p_ITZ09C.SetCtlLock(Me.txt_UPD_DT)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_KEY1)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_MSE_NM)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_MSE_KANA)

        Me.txt_GRP_NM.Text = ""
        Me.txt_GRP_CD.Text = ""

    End Sub

#End Region

#Region "データ制御"

    ''' <summary>
    ''' Looks up the row for the entered key and returns whether the current FLG_MODE may go on; it
    ''' also sets FLG_LD, strGRP_CD and strMSE_CD for the write methods.
    ''' </summary>
    Private Function LP_DataReadProc() As Boolean

        Dim strSQL As String = ""

        strSQL &= "SELECT * FROM ITMMSE " & Chr(13) & Chr(10)
        strSQL &= "WHERE MSE_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & Chr(13) & Chr(10)
        strSQL &= "AND   MSE_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & Chr(13) & Chr(10)

        Dim intPos As Integer
        Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
            Case "YES"
                ' The code is the trimmed text before the first colon, so "0012:Name" gives
                ' "0012"; text without a colon is taken whole, since the position becomes length
                ' plus one.
                intPos = InStr(Trim(Me.cbo_KEY1.Text), ":")
                If intPos = 0 Then intPos = Len(Trim(Me.cbo_KEY1.Text)) + 1
                Me.strGRP_CD = ITE099.SQEdit(Mid(Trim(Me.cbo_KEY1.Text), 1, intPos - 1))

                intPos = InStr(Trim(Me.cbo_KEY2.Text), ":")
                If intPos = 0 Then intPos = Len(Trim(Me.cbo_KEY2.Text)) + 1
                Me.strMSE_CD = ITE099.SQEdit(Mid(Trim(Me.cbo_KEY2.Text), 1, intPos - 1))

                ' With shop text in cbo_KEY2 the query finds the shop row (kind '1') inside the
                ' group; with an empty cbo_KEY2 it finds the group row itself (kind '0').
                If ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY2) = True Then
                    '店コードの入力があった場合は、店データを検索する
                    strSQL &= "AND   MSE_GRP_CD = '" & Me.strGRP_CD & "'" & Chr(13) & Chr(10)
                    strSQL &= "AND   MSE_MSE_CD = '" & Me.strMSE_CD & "'" & Chr(13) & Chr(10)
                    strSQL &= "AND   MSE_DATA_KBN = '1'"
                Else
                    'グループデータの検索
                    strSQL &= "AND   MSE_GRP_CD = '" & Me.strGRP_CD & "'" & Chr(13) & Chr(10)
                    strSQL &= "AND   MSE_DATA_KBN = '0'" & Chr(13) & Chr(10)
                End If

            ' Without groups, cbo_KEY1 holds the shop code and only shop rows are searched.
            Case Else

                intPos = InStr(Trim(Me.cbo_KEY1.Text), ":")
                If intPos = 0 Then intPos = Len(Trim(Me.cbo_KEY1.Text)) + 1
                Me.strMSE_CD = ITE099.SQEdit(Mid(Trim(Me.cbo_KEY1.Text), 1, intPos - 1))

                strSQL &= "AND   MSE_MSE_CD = '" & Me.strMSE_CD & "'" & Chr(13) & Chr(10)
                strSQL &= "AND   MSE_DATA_KBN = '1'" & Chr(13) & Chr(10)

        End Select

        '実行
        With ITZ99Z.p_ITZ09D
            ' Outcome by case: a deleted row returns True only for "NEW"; a live row returns False
            ' for "NEW" and fills the fields for the others; no row returns True only for "NEW"; a
            ' reader failure returns False. Only the first row read is used.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read = True Then
                    ' Read as a number, so any nonzero MSE_DEL_F counts as deleted.
                    If .GetDouble(.p_oleRdr, "MSE_DEL_F") = 0 Then
                        FLG_LD = ""
                    Else
                        FLG_LD = "LD"
                    End If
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
                        Me.txt_MSE_NM.Text = .GetString(.p_oleRdr, "MSE_MSE_NM")
                        Me.txt_MSE_KANA.Text = .GetString(.p_oleRdr, "MSE_MSE_KANA")
                        Me.txt_PST_CD.Text = .GetString(.p_oleRdr, "MSE_PST_CD")
                        Me.txt_ADD.Text = .GetString(.p_oleRdr, "MSE_ADD")
                        Me.txt_TEL.Text = .GetString(.p_oleRdr, "MSE_TEL")
                        Me.txt_FAX.Text = .GetString(.p_oleRdr, "MSE_FAX")
                        Me.txt_TAN_NM.Text = .GetString(.p_oleRdr, "MSE_TAN_NM")
                        Me.txt_GRP_NM.Text = .GetString(.p_oleRdr, "MSE_FIL_CHR1")
                        Me.txt_GRP_CD.Text = .GetString(.p_oleRdr, "MSE_FIL_CHR2")
                        ' The add date is shown in the long "F" pattern, while the update date
                        ' shows the current time as a preview rather than the stored value.
                        Me.txt_ADD_DT.Text = Format(.GetDate(.p_oleRdr, "MSE_ADD_DT"), "F")
                        Me.txt_UPD_DT.Text = Format(Now, "F")
                        .p_oleRdr.Close()
                        Return True
                    End If
                Else
                    .p_oleRdr.Close()
                    FLG_LD = ""
                    ' No row means a new entry is possible; FLG_LD was cleared above so a later
                    ' "NEW" commit inserts instead of updating.
                    If FLG_MODE = "NEW" Then Return True
                    Return False
                End If
            Else
                .p_oleRdr.Close()
                Return False
            End If
        End With

    End Function

    ''' <summary>
    ''' Builds one INSERT with 21 positional values, so their order must match the ITMMSE column
    ''' order, and runs it in its own transaction.
    ''' </summary>
    Private Function LP_InsertProc() As Boolean

        Dim strSQL As String
        Dim intPos As Integer
        Dim strTYPE As String
        Dim strGRPCD As String = ""

        ' Parses cbo_KEY1 itself instead of using strGRP_CD; under the "NO" setting this value is
        ' the shop code.
        intPos = InStr(Trim(Me.cbo_KEY1.Text), ":")
        If intPos = 0 Then intPos = Len(Trim(Me.cbo_KEY1.Text)) + 1
        strGRPCD = ITE099.SQEdit(Mid(Trim(Me.cbo_KEY1.Text), 1, intPos - 1))

        '店グループマスタの存在有無で切り分け
        Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
            ' Rows are inserted as group rows ("GRP") only when the setting is "YES" and cbo_KEY2
            ' is empty; everything else is a shop row.
            Case "YES"
                If ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY2) = True Then
                    '店データ登録
                    strTYPE = "MSE"
                Else
                    'グループマスタ存在し、グループコードで登録する場合
                    strTYPE = "GRP"
                End If

            Case Else
                '店マスタにて登録
                strTYPE = "MSE"

        End Select

        strSQL = "INSERT INTO ITMMSE " & _
                    "VALUES("

        If strTYPE = "MSE" Then
            'データ区分
            strSQL &= "'1',"
        Else
            strSQL &= "'0',"
        End If

        '酒屋コード
        strSQL &= "'" & ITZ99Z.p_strChainCD & "',"

        ' Example: "YES" with keys "G01" and "S001" gives '1', chain, 'G01', 'S001'; "NO" with key
        ' "S001" gives '1', chain, 'S001', 'S001'; a group "G01" gives '0', chain, 'G01', 'G01'.
        If strTYPE = "MSE" Then
            '店グループコード(子)
            strSQL &= "'" & strGRPCD & "',"

            If ITZ99Z.MSE_MSE_GRP_ENABLED = "YES" Then
                'グループマスタが存在する場合は別系統でコードを発行
                intPos = InStr(Trim(Me.cbo_KEY2.Text), ":")
                If intPos = 0 Then intPos = Len(Trim(Me.cbo_KEY2.Text)) + 1
                ' Overwrites strMSE_CD with the same parse LP_DataReadProc made, so it holds the
                ' same value for a key that was not changed.
                Me.strMSE_CD = ITE099.SQEdit(Mid(Trim(Me.cbo_KEY2.Text), 1, intPos - 1))

                strSQL &= "'" & Me.strMSE_CD & "',"
            Else
                '店マスタの場合
                strSQL &= "'" & strGRPCD & "',"
            End If

        Else
            'グループマスタの場合は自分と同じコードで格納(項目の意味合い的にはこうではないが)
            strSQL &= "'" & strGRPCD & "',"
            'グループマスタの場合は自分と同じコードで格納(項目の意味合い的にはこうではないが)
            strSQL &= "'" & strGRPCD & "',"
        End If

        '取引先コード
        strSQL &= "'" & ITZ99Z.p_strVenderCD & "',"

        '店名
        strSQL &= "'" & ITE099.SQEdit(Me.txt_MSE_NM.Text) & "',"
        '店半角カナ
        strSQL &= "'" & ITE099.SQEdit(Me.txt_MSE_KANA.Text) & "',"
        '郵便番号
        strSQL &= "'" & ITE099.SQEdit(Me.txt_PST_CD.Text) & "',"
        '住所
        strSQL &= "'" & ITE099.SQEdit(Me.txt_ADD.Text) & "',"
        '電話番号
        strSQL &= "'" & ITE099.SQEdit(Me.txt_TEL.Text) & "',"
        'FAX
        strSQL &= "'" & ITE099.SQEdit(Me.txt_FAX.Text) & "',"
        '担当者名
        strSQL &= "'" & ITE099.SQEdit(Me.txt_TAN_NM.Text) & "',"
        'フィールャ１
        strSQL &= "'" & ITE099.SQEdit(Me.txt_GRP_NM.Text) & "',"
        'フィールャ２
        strSQL &= "'" & ITE099.SQEdit(Me.txt_GRP_CD.Text) & "',"
        '担当者コード
        strSQL &= "0,"
        'フィールドナンバー
        strSQL &= "0,"
        '追加区分
        strSQL &= "1,"
        '追加日付
        strSQL &= "'" & strNow & "',"
        '更新区分
        strSQL &= "1,"
        '更新日付
        strSQL &= "'" & strNow & "',"
        '削除フラグ
        strSQL &= "0)"

        ' A failed execute is rolled back and reported to the caller as False, which shows the
        ' insert-failure message.
        With ITZ99Z.p_ITZ09D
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

    ''' <summary>
    ''' Updates the data columns of the row found by LP_DataReadProc, using the stored codes in the
    ''' WHERE clause, so that read must have run for the same key first. The transaction is opened
    ''' before the statement is built and closed by the commit or rollback below.
    ''' </summary>
    Private Function LP_UpdateProc() As Boolean

        Dim strSQL As String

        With ITZ99Z.p_ITZ09D
            .BeginTrans()

            Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
                Case "YES"
                    If ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY2) = True Then
                        '店データ更新
                    Else
                        'グループマスタの場合
                    End If
                Case Else
                    '店マスタの場合
            End Select
        End With

        strSQL = "UPDATE ITMMSE SET "
        '店名
        strSQL = strSQL & "MSE_MSE_NM = '" & ITE099.SQEdit(Me.txt_MSE_NM.Text) & "',"
        '店半角カナ
        strSQL = strSQL & "MSE_MSE_KANA = '" & ITE099.SQEdit(Me.txt_MSE_KANA.Text) & "',"
        '郵便番号
        strSQL = strSQL & "MSE_PST_CD = '" & ITE099.SQEdit(Me.txt_PST_CD.Text) & "',"
        '住所
        strSQL = strSQL & "MSE_ADD = '" & ITE099.SQEdit(Me.txt_ADD.Text) & "',"
        '電話番号
        strSQL = strSQL & "MSE_TEL = '" & ITE099.SQEdit(Me.txt_TEL.Text) & "',"
        'FAX
        strSQL = strSQL & "MSE_FAX = '" & ITE099.SQEdit(Me.txt_FAX.Text) & "',"
        '担当者名
        strSQL = strSQL & "MSE_TAN_NM = '" & ITE099.SQEdit(Me.txt_TAN_NM.Text) & "',"
        'フィールャ１
        strSQL = strSQL & "MSE_FIL_CHR1 = '" & ITE099.SQEdit(Me.txt_GRP_NM.Text) & "',"
        'フィールャ２
        strSQL = strSQL & "MSE_FIL_CHR2 = '" & ITE099.SQEdit(Me.txt_GRP_CD.Text) & "',"

        ' Only when reviving a logically deleted row are the add kind and add date reset, so the
        ' revived row carries this commit's time as its add date.
        If FLG_LD = "LD" Then
            strSQL = strSQL & "MSE_ADD_KBN = 1,"
            strSQL = strSQL & "MSE_ADD_DT = '" & strNow & "',"
        End If

        strSQL = strSQL & "MSE_UPD_KBN = 1,"
        strSQL = strSQL & "MSE_UPD_DT = '" & strNow & "',"
        ' Always clears the delete flag, which is what makes the revive path through this method
        ' work.
        strSQL = strSQL & "MSE_DEL_F = 0"
        strSQL = strSQL & " WHERE MSE_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & "   AND MSE_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' "

        ' The WHERE branches match LP_DataReadProc's key choice, so the row that was read is the
        ' row that gets written.
        Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
            Case "YES"
                If ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY2) = True Then
                    '店データ更新
                    strSQL = strSQL & " AND   MSE_MSE_CD = '" & strMSE_CD & "'"
                    strSQL = strSQL & " AND   MSE_DATA_KBN = '1'"
                    strSQL = strSQL & " AND   MSE_GRP_CD = '" & strGRP_CD & "'"
                Else
                    'グループデータ更新
                    strSQL = strSQL & " AND   MSE_GRP_CD = '" & strGRP_CD & "'"
                    strSQL = strSQL & " AND   MSE_DATA_KBN = '0'"
                End If
            Case Else
                '店マスタの場合
                strSQL = strSQL & " AND   MSE_MSE_CD = '" & strMSE_CD & "'"
                strSQL = strSQL & " AND   MSE_DATA_KBN = '1'"

        End Select

        With ITZ99Z.p_ITZ09D
            If .Execute(strSQL) = True Then
                .CommitTrans()
                Return True
            Else
                .RollbackTrans()
                Return False
            End If
        End With

    End Function

    ''' <summary>
    ''' Logical delete: only the update stamp and MSE_DEL_F = 1 are written, and the row stays in
    ''' the table for a later revive by a new entry.
    ''' </summary>
    Private Function LP_DeleteProc() As Boolean

        Dim strSQL As String

        strSQL = "UPDATE ITMMSE SET "
        strSQL = strSQL & "MSE_UPD_KBN = 1,"
        strSQL = strSQL & "MSE_UPD_DT = '" & strNow & "', "
        strSQL = strSQL & "MSE_DEL_F = 1"
        strSQL = strSQL & " WHERE MSE_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & "   AND MSE_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' "

        Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
            Case "YES"
                If ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY2) = True Then
                    '店データ更新
                    strSQL = strSQL & " AND   MSE_MSE_CD = '" & strMSE_CD & "'"
                    strSQL = strSQL & " AND   MSE_DATA_KBN = '1'"
                    strSQL = strSQL & " AND   MSE_GRP_CD = '" & strGRP_CD & "'"
                Else
                    'グループデータ更新
                    strSQL = strSQL & " AND   MSE_GRP_CD = '" & strGRP_CD & "'"
                    strSQL = strSQL & " AND   MSE_DATA_KBN = '0'"

                End If
            Case Else
                '店マスタの場合
                strSQL = strSQL & " AND   MSE_MSE_CD = '" & strMSE_CD & "'"
                strSQL = strSQL & " AND   MSE_DATA_KBN = '1'"

        End Select

        With ITZ99Z.p_ITZ09D
            ' Single statement in its own transaction; False makes the caller show the
            ' delete-failure message.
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

    '削除前の存在チェック
    Private Function LP_DeleteCheckMise() As Boolean
        Dim strSQL As String

        If ITZ99Z.MSE_MSE_GRP_ENABLED <> "YES" Then
            Return False
        End If

        If ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY2) = True Then
            Return False
        End If

        strSQL = ""
        strSQL &= "SELECT * FROM ITMMSE "
        strSQL &= "WHERE MSE_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        strSQL &= "AND   MSE_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL &= "AND   MSE_GRP_CD = '" & strGRP_CD & "'"

        strSQL &= "AND   MSE_DATA_KBN = '1'"
        strSQL &= "AND   MSE_DEL_F = 0"

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read = True Then
                    .p_oleRdr.Close()
                    Return True
                Else
                    .p_oleRdr.Close()
                    Return False
                End If
            Else
                ' A failed query shows message 5 and returns True, so the delete is also blocked
                ' when the check cannot run.
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                .p_oleRdr.Close()
                Return True
            End If

        End With

    End Function

#End Region

#Region "入力チェック"

    ''' <summary>
    ''' In "KEY" only cbo_KEY1 is required, and its message depends on the group setting; in "DATA"
    ''' the shop name and kana are required. Each failing control gets its message in Tag before
    ''' SetCtlError marks it, and True means nothing was collected.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean

        Dim aryCol As New Collection

        If FLG_CTL = "KEY" Then
            With cbo_KEY1
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_KEY1)
                ' Hidden controls are skipped, so the check follows what the screen shows.
                If .Visible = True Then
                    If Trim(.Text) = String.Empty Then
                        If ITZ99Z.MSE_MSE_GRP_ENABLED = "YES" Then
                            .Tag = "省略できない項目です。"
                        Else
                            .Tag = "店コードは必須入力です。"
                        End If
                        Call aryCol.Add(cbo_KEY1)
                    End If
                End If
            End With
        Else
            With txt_MSE_NM
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_MSE_NM)
                If .Visible = True Then
                    If ITZ99Z.p_ITZ09C.TextInputCheck(txt_MSE_NM) = False Then
                        .Tag = "店名は必須入力です。"
                        Call aryCol.Add(txt_MSE_NM)
                    End If
                End If
            End With
            With txt_MSE_KANA
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_MSE_KANA)
                If .Visible = True Then
                    If ITZ99Z.p_ITZ09C.TextInputCheck(txt_MSE_KANA) = False Then
                        .Tag = "店カナ名は必須入力です。"
                        Call aryCol.Add(txt_MSE_KANA)
                    End If
                End If
            End With
        End If

        Call ITZ99Z.p_ITZ09C.SetCtlError(aryCol)
        If aryCol.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

#End Region

#Region "その他"

    ''' <summary>
    ''' Rebuilds the lists on each click so rows added or revived since loading appear. A click on
    ''' cbo_KEY1 under "YES" refreshes both lists, while a click on cbo_KEY2 refreshes only its own.
    ''' </summary>
    Private Sub cbo_KEY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_KEY1.Click, cbo_KEY2.Click
        'マクロ店グループマスタの有る無し両対応

        Dim lngRtn As Object
        Select Case CType(sender, ComboBox).Name
            Case "cbo_KEY1"
                Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
                    Case "YES"
                        '更新・削除用コンボボックス作成

                        '一度、クリアする
                        Me.cbo_KEY1.Items.Clear()
                        ITZ99Z.p_ITZ09G.GetCboStringGRPCD(lngRtn, 1)
                        Me.cbo_KEY1.Items.AddRange(lngRtn.Clone)
                        Me.cbo_KEY2.Items.Clear()
                        ITZ99Z.p_ITZ09G.GetCboStringMSECD(lngRtn, 1)
                        Me.cbo_KEY2.Items.AddRange(lngRtn.Clone)

                    Case "NO"
                        Me.cbo_KEY1.Items.Clear()
                        ITZ99Z.p_ITZ09G.GetCboStringMSECD(lngRtn, 1)
                        Me.cbo_KEY1.Items.AddRange(lngRtn.Clone)
                        Me.cbo_KEY2.Visible = False
                        Me.lbl_KEY2.Visible = False

                End Select

            Case "cbo_KEY2"
                Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
                    Case "YES"
                        Me.cbo_KEY2.Items.Clear()
                        ITZ99Z.p_ITZ09G.GetCboStringMSECD(lngRtn, 1)
                        Me.cbo_KEY2.Items.AddRange(lngRtn.Clone)

                    ' Under the "NO" setting the second key is hidden again, as in OnLoad.
                    Case "NO"
                        Me.cbo_KEY2.Visible = False
                        Me.lbl_KEY2.Visible = False

                End Select

        End Select

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#End Region


End Class

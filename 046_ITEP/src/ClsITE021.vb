' Maintains shop and shop-group rows of the ITMMSE table for the chain and vendor codes held in
' ITZ99Z, using a two-stage form. The user enters key codes and picks New, Update or Delete, then
' edits or views the data and runs Execute. The toolbar handler drives the flow: LP_DataCheckProc
' validates the input, and LP_DataReadProc queries the key and stores the parsed codes and the
' soft-delete state in fields. Execute then dispatches to LP_InsertProc, LP_UpdateProc or
' LP_DeleteProc, which rely on those fields, so a read must precede each write. FLG_CTL and
' FLG_MODE carry state between clicks, and LP_SetDisplayStatus maps them onto enabled panels and
' buttons. A system setting read at load decides whether the group level is used, which shapes the
' key boxes and every WHERE clause.
Option Explicit On

Public Class ClsITE021
    Inherits ITZP.ClsITZ012

    ' ユーティリティーズクラス
    Public ITZ99Z As ITZP.ClsITZ99Z
    Public ITE099 As ClsITE099

    ' 画面制御用
    Private FLG_CTL As String = ""              ' 制御対象物指定
    ''' <summary>
    ''' Set by toolbar buttons 1 to 3 before LP_DataReadProc, which reads it to decide whether a
    ''' found or missing row counts as success; reset to "" on cancel or after a failed read.
    ''' </summary>
    Private FLG_MODE As String = ""          ' 'NEW','UPDATE','DELETE'
    ''' <summary>
    ''' "" means the row read is live (MSE_DEL_F = 0) or no row was found. "LD" means the row read
    ''' is soft-deleted. It is assigned each time LP_DataReadProc queries successfully.
    ''' </summary>
    Private FLG_LD As String = ""               ' ''内部データ存在せず,'LD'内部データ存在/2001.9.4

    ''' <summary>
    ''' Codes parsed from the key boxes by LP_DataReadProc (strMSE_CD is also reassigned by
    ''' LP_InsertProc in group mode). LP_UpdateProc, LP_DeleteProc and LP_DeleteCheckMise put them
    ''' in WHERE clauses without re-parsing the boxes, so they hold the right values only after a
    ''' read. strGRP_CD is assigned only when the group level is enabled.
    ''' </summary>
    Private strMSE_CD As String = ""
    Private strGRP_CD As String = ""
    ''' <summary>
    ''' Timestamp text fixed at the start of Execute and written as the add and update dates by the
    ''' insert, update and delete statements, so all writes of one Execute share one value.
    ''' </summary>
    Private strNow As String

    ''' <summary>
    ''' Builds its own utility objects for use when no caller provides them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITE099 = New ClsITE099()

    End Sub

    ''' <summary>
    ''' Takes the caller's utility instances, so settings such as the chain and vendor codes and
    ''' MSE_MSE_GRP_ENABLED are read from and written to the same objects the caller holds.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITE099 As ClsITE099)
        MyBase.New()

        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099

    End Sub

    ''' <summary>
    ''' Applies configured form and control properties, decides whether the group level is used,
    ''' fills the key lists and starts in key mode; if the group setting cannot be found the form
    ''' closes before the start is logged.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' OnLoadのオーバーライド

        Dim strGRPCD() As Object
        Dim drwWNDAYList() As DataRow

        ' Key mode must be set before LP_SetDisplayStatus below, which enables the panels from it.
        FLG_CTL = "KEY"

        ' Colours and control properties are applied only when the ITE02 configuration loads;
        ' otherwise the designer settings stay.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITEP", "ITE02") = True Then
            ' 設定情報取得
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables.Item("ITE02"))  ' フォームカラー
                .SetCtlProp(Me.Name, Me.lbl_KEY1, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlProp(Me.Name, Me.lbl_KEY2, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlProp(Me.Name, Me.lbl_MSE_NM, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlProp(Me.Name, Me.lbl_MSE_KANA, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlProp(Me.Name, Me.lbl_PST_CD, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlProp(Me.Name, Me.lbl_ADD, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlProp(Me.Name, Me.lbl_TEL, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlProp(Me.Name, Me.lbl_FAX, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlProp(Me.Name, Me.lbl_TAN_NM, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlProp(Me.Name, Me.cbo_KEY1, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlProp(Me.Name, Me.cbo_KEY2, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlITY011txt(Me.Name, Me.txt_MSE_KANA, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlITY011txt(Me.Name, Me.txt_MSE_NM, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlITY011txt(Me.Name, Me.txt_PST_CD, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlITY011txt(Me.Name, Me.txt_ADD, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlITY011txt(Me.Name, Me.txt_TEL, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlITY011txt(Me.Name, Me.txt_FAX, .p_dsFuncConf.Tables.Item("ITE02"))
                .SetCtlITY011txt(Me.Name, Me.txt_TAN_NM, .p_dsFuncConf.Tables.Item("ITE02"))
            End With
        End If

        ' 店名／共通名称項目設定取得
        With ITZ99Z.p_ITZ09E
            ' Only the first matching configuration row is used; its VALUE is stored on the shared
            ' ITZ99Z, and later Select Case statements and every query compare it with "YES" or
            ' "NO".
            If .GetConfInfo("ITMMSE", "MSEGRP", .p_dsSysConf.Tables(0), drwWNDAYList) Then
                ITZ99Z.MSE_MSE_GRP_ENABLED = drwWNDAYList(0)("VALUE")
            Else
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "店グループ情報の使用有無が特定できません", Me.Text)
                ' Without this setting the key layout cannot be chosen, so the form closes and the
                ' rest of the load is skipped.
                Me.Close()
                Exit Sub
            End If
        End With
        ' With groups, cbo_KEY1 lists group codes and cbo_KEY2 lists shop codes; without them
        ' cbo_KEY1 lists shop codes and cbo_KEY2 is hidden. Any other value leaves both lists
        ' empty.
        Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
            Case "YES"
                ITZ99Z.p_ITZ09G.GetCboStringGRPCD(strGRPCD, 1)
                cbo_KEY1.Items.AddRange(strGRPCD.Clone)
                ITZ99Z.p_ITZ09G.GetCboStringMSECD(strGRPCD, 1)
                cbo_KEY2.Items.AddRange(strGRPCD.Clone)
            Case "NO"
                ITZ99Z.p_ITZ09G.GetCboStringMSECD(strGRPCD, 1)
                cbo_KEY1.Items.AddRange(strGRPCD.Clone)
                cbo_KEY2.Visible = False
                lbl_KEY2.Visible = False
        End Select

        ' キーのレングス変更
        Select Case ITZ99Z.p_intChainMod
            Case 2
                Me.cbo_KEY1.MaxLength = 4
                Me.cbo_KEY2.MaxLength = 5
            Case 9
                Me.cbo_KEY1.MaxLength = 5
        End Select


        ' Status first, then clearing, so the form opens with the key panel enabled and all fields
        ' empty.
        Call LP_SetDisplayStatus()
        Call LP_InitForm()
        Me.Refresh()

        ' Records the start of this form in the operation history with the current chain and
        ' vendor.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    ''' <summary>
    ''' The empty override means closing is never cancelled here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Releases the configuration loaded for this screen, including the "CLSITE012" entry, then
    ''' logs the end of the form in the operation history.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        ' OnClosedのオーバーライド

        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ITE02")
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ITE02", "CLSITE012")

        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    ''' <summary>
    ''' Main toolbar buttons by index: 0 cancel, 1 new, 2 update, 3 delete, 4 execute. Buttons 1 to
    ''' 3 validate the key, read the record and switch to data mode on success; button 4 writes the
    ''' record and returns to key mode. The exit toolbar only closes the form.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
        Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        ' ツールバークリック時のコントロール

        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    '----------------------------------------------
                    Case 0
                        ' キャンセル処理

                        FLG_MODE = ""
                        ' Cancel returns to key mode without touching the database; LP_InitForm
                        ' clears both panels.
                        FLG_CTL = "KEY"

                        Call LP_InitForm()

                        '----------------------------------------------
                    Case 1
                        ' 新規処理

                        If LP_DataCheckProc() = False Then
                            Exit Sub
                        End If

                        ' The mode must be set before LP_DataReadProc, which judges success from
                        ' it; for New, success means no live row exists for this key.
                        FLG_MODE = "NEW"
                        If LP_DataReadProc() = True Then
                            FLG_CTL = "DATA"
                        Else
                            ' Reset so a failed read leaves no pending mode; message 11 is shown
                            ' for a failed New read.
                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(11, Nothing, Me.Text)
                        End If

                        '----------------------------------------------
                    Case 2
                        ' 変更処理

                        If LP_DataCheckProc() = False Then
                            Exit Sub
                        End If

                        ' For Update the read must find a live row; it also fills the data fields
                        ' from that row.
                        FLG_MODE = "UPDATE"
                        If LP_DataReadProc() = True Then
                            FLG_CTL = "DATA"
                        Else
                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        End If

                        '----------------------------------------------
                    Case 3
                        ' 削除処理

                        If LP_DataCheckProc() = False Then
                            Exit Sub
                        End If

                        FLG_MODE = "DELETE"
                        ' A delete reaches data mode only when the read finds a live row and
                        ' LP_DeleteCheckMise finds no live shop rows in its group; if blocked,
                        ' FLG_CTL stays "KEY".
                        If LP_DataReadProc() = True Then
                            If LP_DeleteCheckMise() = True Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "関連する店情報が存在するため､削除できません", Me.Text)
                            Else
                                FLG_CTL = "DATA"
                            End If
                        Else
                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        End If

                        '----------------------------------------------
                    Case 4
                        ' 実行

                        If Format(DateTime.Now, "yyyy").Length < 4 Then
                            ' Uses the four-digit year format when it yields four characters;
                            ' otherwise the date is rebuilt through the ITZ09B helpers from the
                            ' yyMMdd text and a configuration table. strNow is set before
                            ' validation so every write below reads it.
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                        Mid(ITZ99Z.p_ITZ09B.GetSeireki( _
                                                Format(DateTime.Now, "yyMMdd"), _
                                                ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0) _
                                        ), 3, 6) _
                                     ) & " " & Format(DateTime.Now, "HH:mm:ss")
                        Else
                            strNow = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")
                        End If

                        ' In data mode this validates the name and kana fields; a failure stops
                        ' here and keeps the data panel open for correction.
                        If LP_DataCheckProc() = False Then
                            Exit Sub
                        End If
                        ' Nothing is written in key mode, where LP_SetDisplayStatus keeps the
                        ' execute button disabled.
                        If FLG_CTL = "KEY" Then
                            ' キーロック中

                        Else
                            ' データロック中
                            Select Case FLG_MODE
                                Case "NEW"

                                    ' A New whose read found a soft-deleted row rewrites that row
                                    ' through LP_UpdateProc, which also clears its delete flag and
                                    ' resets its add date; otherwise a new row is inserted.
                                    If FLG_LD = "LD" Then
                                        '更新処理
                                        If LP_UpdateProc() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(6, Nothing, Me.Text)
                                        End If
                                    Else
                                        '登録処理
                                        If LP_InsertProc() = False Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(6, Nothing, Me.Text)
                                        End If
                                    End If
                                    ' Key mode is restored whether or not the write succeeded.
                                    FLG_CTL = "KEY"

                                Case "UPDATE"
                                    '更新処理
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

                            ' Clearing after every execute means the next operation starts with a
                            ' fresh key entry and read.
                            Call LP_InitForm()

                        End If

                        '----------------------------------------------
                End Select

                ' Runs after every main-toolbar button that did not exit early, so panels and
                ' buttons match FLG_CTL and FLG_MODE.
                Call LP_SetDisplayStatus()

        End Select

    End Sub

    ''' <summary>
    ''' Key mode enables the key panel and the New, Update and Delete buttons. Data mode enables
    ''' Execute and the data panel instead, except for Delete, where the record is shown read-only.
    ''' Exit and Home stay enabled in both, and any other FLG_CTL value leaves the controls
    ''' unchanged.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()
        ' コントロールの使用可否状態設定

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
    ''' Clears keys, data fields and dates, locks the two date boxes, and removes error marks from
    ''' the three controls LP_DataCheckProc can flag.
    ''' </summary>
    Private Sub LP_InitForm()
        ' 画面初期化処理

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

    End Sub

    ''' <summary>
    ''' Builds a SELECT on the chain and vendor codes plus the parsed key, reads the first matching
    ''' row and returns whether the current FLG_MODE may proceed. It records FLG_LD, strGRP_CD and
    ''' strMSE_CD, and fills the data fields only for Update or Delete on a live row.
    ''' </summary>
    Private Function LP_DataReadProc() As Boolean
        ' キー情報をもとにデータ取得する

        Dim strSQL As String
        Dim intPos As Integer

        With ITZ99Z.p_ITZ09D
            strSQL = ""
            strSQL = strSQL & "SELECT * FROM ITMMSE " & vbNewLine
            strSQL = strSQL & "WHERE MSE_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
            strSQL = strSQL & "AND   MSE_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine

            Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
                Case "YES"

                    ' The text is cut at the first colon: an item such as "0012:Main" gives intPos
                    ' 5 and keeps "0012". With no colon, intPos becomes length plus one and the
                    ' whole trimmed text is kept; empty text gives "".
                    intPos = InStr(Trim(cbo_KEY1.Text), ":")
                    If intPos = 0 Then intPos = Len(Trim(cbo_KEY1.Text)) + 1

                    strGRP_CD = ITE099.SQEdit(Mid(Trim(cbo_KEY1.Text), 1, intPos - 1))

                    intPos = InStr(Trim(cbo_KEY2.Text), ":")
                    If intPos = 0 Then intPos = Len(Trim(cbo_KEY2.Text)) + 1

                    strMSE_CD = ITE099.SQEdit(Mid(Trim(cbo_KEY2.Text), 1, intPos - 1))

                    ' When TextInputCheck accepts cbo_KEY2 the query targets the shop row
                    ' (MSE_DATA_KBN '1') within the group; otherwise it targets the group's own
                    ' row (MSE_DATA_KBN '0').
                    If ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY2) = True Then
                        strSQL = strSQL & "AND   MSE_GRP_CD = '" & strGRP_CD & "'" & vbNewLine
                        strSQL = strSQL & "AND   MSE_MSE_CD = '" & strMSE_CD & "'" & vbNewLine
                        strSQL = strSQL & "AND   MSE_DATA_KBN = '1'"
                    Else
                        strSQL = strSQL & "AND   MSE_GRP_CD = '" & strGRP_CD & "'" & vbNewLine
                        strSQL = strSQL & "AND   MSE_DATA_KBN = '0'" & vbNewLine
                    End If
                ' Without groups only the shop code from cbo_KEY1 is used, and strGRP_CD keeps
                ' whatever value it had.
                Case "NO"

                    intPos = InStr(Trim(cbo_KEY1.Text), ":")
                    If intPos = 0 Then intPos = Len(Trim(cbo_KEY1.Text)) + 1
                    strMSE_CD = ITE099.SQEdit(Mid(Trim(cbo_KEY1.Text), 1, intPos - 1))

                    strSQL = strSQL & "AND   MSE_MSE_CD = '" & strMSE_CD & "'" & vbNewLine
                    strSQL = strSQL & "AND   MSE_DATA_KBN = '1'" & vbNewLine
            End Select

            If .OpenReader(.p_oleRdr, strSQL) = True Then

                ' Only the first returned row is examined.
                If .p_oleRdr.Read() = True Then

                    '※ＤＢ登録データＯＫ
                    ' 削除データ判定
                    If .GetDouble(.p_oleRdr, "MSE_DEL_F") = 0 Then
                        FLG_LD = ""
                    Else
                        FLG_LD = "LD"
                    End If

                    '変更処理および削除処理なら削除データはエラー
                    'そうでなければＯＫ
                    If FLG_LD = "LD" Then
                        If FLG_MODE = "UPDATE" Or FLG_MODE = "DELETE" Then
                            .p_oleRdr.Close()
                            Return False
                        Else
                            .p_oleRdr.Close()
                            Return True
                        End If
                    ElseIf FLG_LD = "" And FLG_MODE = "NEW" Then
                        '新規処理で既に存在したらエラー
                        .p_oleRdr.Close()
                        Return False
                    Else
                        ' データ存在し通常引当
                        txt_MSE_NM.Text = .GetString(.p_oleRdr, "MSE_MSE_NM")
                        txt_MSE_KANA.Text = .GetString(.p_oleRdr, "MSE_MSE_KANA")
                        txt_PST_CD.Text = .GetString(.p_oleRdr, "MSE_PST_CD")
                        txt_ADD.Text = .GetString(.p_oleRdr, "MSE_ADD")
                        txt_TEL.Text = .GetString(.p_oleRdr, "MSE_TEL")
                        txt_FAX.Text = .GetString(.p_oleRdr, "MSE_FAX")
                        txt_TAN_NM.Text = .GetString(.p_oleRdr, "MSE_TAN_NM")
                        txt_ADD_DT.Text = Format(.GetDate(.p_oleRdr, "MSE_ADD_DT"), "F")
                        ' The update-date box shows the current time, not the stored update date;
                        ' the value actually written is strNow at Execute.
                        txt_UPD_DT.Text = Format(Now(), "F")

                        .p_oleRdr.Close()
                        Return True
                    End If
                Else
                    '※ＤＢ登録データＮＧ
                    FLG_LD = ""
                    .p_oleRdr.Close()
                    '新規処理ならＯＫ
                    If FLG_MODE = "NEW" Then
                        Return True
                    Else
                        Return False
                    End If
                End If

            Else
                '== DBErrプロシージャ
                .p_oleRdr.Close()
                Return False
            End If

        End With

    End Function

    ''' <summary>
    ''' Inserts one row with positional VALUES, so the value order must follow the column order of
    ''' ITMMSE. The first value is the data kind, '1' for a shop row and '0' for a group row,
    ''' matching the MSE_DATA_KBN filters used by the other queries.
    ''' </summary>
    Private Function LP_InsertProc() As Boolean
        ' 登録処理

        Dim strSQL As String

        Dim strKEY_CD As String
        Dim strDataBasis As String = ""

        Dim intPos As Integer

        ' Parsed as in LP_DataReadProc; cbo_KEY1 holds the group code with groups and the shop
        ' code without them.
        intPos = InStr(Trim(cbo_KEY1.Text), ":")
        If intPos = 0 Then intPos = Len(Trim(cbo_KEY1.Text)) + 1

        strKEY_CD = ITE099.SQEdit(Mid(Trim(cbo_KEY1.Text), 1, intPos - 1))

        ' With groups and no accepted shop code the new row is a group row; every other case
        ' produces a shop row.
        Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
            Case "YES"

                If ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY2) = True Then
                    strDataBasis = "MSE"
                Else
                    strDataBasis = "GRP"
                End If

            Case Else
                strDataBasis = "MSE"
        End Select

        strSQL = ""
        strSQL = strSQL & "INSERT INTO ITMMSE VALUES("

        If strDataBasis = "MSE" Then
            strSQL = strSQL & "'" & "1" & "',"
        Else
            strSQL = strSQL & "'" & "0" & "',"
        End If
        strSQL = strSQL & "'" & ITZ99Z.p_strChainCD & "',"

        ' A group row carries the group code in both code positions, and a shop row without groups
        ' carries the shop code in both. With groups, a shop row carries the group code and then
        ' the shop code from cbo_KEY2, and strMSE_CD is overwritten with it.
        If strDataBasis = "MSE" Then
            strSQL = strSQL & "'" & strKEY_CD & "',"

            Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
                Case "YES"
                    intPos = InStr(Trim(cbo_KEY2.Text), ":")
                    If intPos = 0 Then intPos = Len(Trim(cbo_KEY2.Text)) + 1
                    strMSE_CD = ITE099.SQEdit(Mid(Trim(cbo_KEY2.Text), 1, intPos - 1))

                    strSQL = strSQL & "'" & strMSE_CD & "',"
                Case Else
                    strSQL = strSQL & "'" & strKEY_CD & "',"
            End Select
        Else
            strSQL = strSQL & "'" & strKEY_CD & "',"
            strSQL = strSQL & "'" & strKEY_CD & "',"
        End If

        strSQL = strSQL & "'" & ITZ99Z.p_strVenderCD & "',"
        strSQL = strSQL & "'" & ITE099.SQEdit(txt_MSE_NM.Text) & "',"
        strSQL = strSQL & "'" & ITE099.SQEdit(txt_MSE_KANA.Text) & "',"
        strSQL = strSQL & "'" & ITE099.SQEdit(txt_PST_CD.Text) & "',"
        strSQL = strSQL & "'" & ITE099.SQEdit(txt_ADD.Text) & "',"
        strSQL = strSQL & "'" & ITE099.SQEdit(txt_TEL.Text) & "',"
        strSQL = strSQL & "'" & ITE099.SQEdit(txt_FAX.Text) & "',"
        strSQL = strSQL & "'" & ITE099.SQEdit(txt_TAN_NM.Text) & "',"
        strSQL = strSQL & "''," '交換項目
        strSQL = strSQL & "''," '交換項目
        strSQL = strSQL & "0,"  '交換項目
        strSQL = strSQL & "0,"  '交換項目
        strSQL = strSQL & "1,"

        ' strNow is written twice, so a new row starts with identical add and update timestamps.
        strSQL = strSQL & "'" & strNow & "',"
        strSQL = strSQL & "1,"

        strSQL = strSQL & "'" & strNow & "',"

        strSQL = strSQL & "0)"

        ' The single INSERT runs in its own transaction, committed on success and rolled back on
        ' failure.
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
    ''' Overwrites the editable fields of the row found by the last read and clears its delete flag.
    ''' When that row was soft-deleted it also resets the add kind and add date, so a revived row
    ''' counts as added at strNow.
    ''' </summary>
    Private Function LP_UpdateProc() As Boolean
        ' 更新処理
        Dim strSQL As String

        ' The transaction opens before the statement is built and is closed by the commit or
        ' rollback at the end.
        ITZ99Z.p_ITZ09D.BeginTrans()

        With ITZ99Z.p_ITZ09C
            Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
                Case "YES"

                    If .TextInputCheck(Me.cbo_KEY2) = True Then
                    End If
            End Select
        End With

        strSQL = ""
        strSQL = strSQL & "UPDATE ITMMSE SET "
        strSQL = strSQL & "MSE_MSE_NM = '" & ITE099.SQEdit(txt_MSE_NM.Text) & "',"
        strSQL = strSQL & "MSE_MSE_KANA = '" & ITE099.SQEdit(txt_MSE_KANA.Text) & "',"
        strSQL = strSQL & "MSE_PST_CD = '" & ITE099.SQEdit(txt_PST_CD.Text) & "',"
        strSQL = strSQL & "MSE_ADD = '" & ITE099.SQEdit(txt_ADD.Text) & "',"
        strSQL = strSQL & "MSE_TEL = '" & ITE099.SQEdit(txt_TEL.Text) & "',"
        strSQL = strSQL & "MSE_FAX = '" & ITE099.SQEdit(txt_FAX.Text) & "',"
        strSQL = strSQL & "MSE_TAN_NM = '" & ITE099.SQEdit(txt_TAN_NM.Text) & "',"

        ' Only a revived row gets new add values; a normal update keeps its original add date.
        If FLG_LD = "LD" Then
            strSQL = strSQL & "MSE_ADD_KBN = 1,"
            strSQL = strSQL & "MSE_ADD_DT = '" & strNow & "',"
        End If

        strSQL = strSQL & "MSE_UPD_KBN = 1,"
        strSQL = strSQL & "MSE_UPD_DT = '" & strNow & "',"

        strSQL = strSQL & "MSE_DEL_F = 0"

        ' The WHERE clause repeats the key conditions of LP_DataReadProc using the strMSE_CD and
        ' strGRP_CD stored by that read, so the read must come first.
        strSQL = strSQL & " WHERE MSE_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & "   AND MSE_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' "

        Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
            Case "YES"
                If ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY2) = True Then
                    strSQL = strSQL & " AND   MSE_MSE_CD = '" & strMSE_CD & "'"
                    strSQL = strSQL & " AND   MSE_DATA_KBN = '1'"
                    strSQL = strSQL & " AND   MSE_GRP_CD = '" & strGRP_CD & "'"
                Else
                    strSQL = strSQL & " AND   MSE_GRP_CD = '" & strGRP_CD & "'"
                    strSQL = strSQL & " AND   MSE_DATA_KBN = '0'"
                End If
            Case Else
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
    ''' Soft-deletes by setting MSE_DEL_F to 1 with the update kind and date. The row stays in the
    ''' table, so a later New on the same key reads it as "LD" and revives it.
    ''' </summary>
    Private Function LP_DeleteProc() As Boolean
        '削除処理

        Dim strSQL As String

        strSQL = "UPDATE ITMMSE SET "
        strSQL = strSQL & "MSE_UPD_KBN = 1,"
        strSQL = strSQL & "MSE_UPD_DT = '" & strNow & "', "
        strSQL = strSQL & "MSE_DEL_F = 1"
        strSQL = strSQL & " WHERE MSE_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & "   AND MSE_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' "
        ' Same key conditions as LP_UpdateProc, built from the codes stored by LP_DataReadProc.
        Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
            Case "YES"
                If ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY2) = True Then
                    strSQL = strSQL & " AND   MSE_MSE_CD = '" & strMSE_CD & "'"
                    strSQL = strSQL & " AND   MSE_DATA_KBN = '1'"
                    strSQL = strSQL & " AND   MSE_GRP_CD = '" & strGRP_CD & "'"
                Else
                    strSQL = strSQL & " AND   MSE_GRP_CD = '" & strGRP_CD & "'"
                    strSQL = strSQL & " AND   MSE_DATA_KBN = '0'"
                End If
            Case Else
                strSQL = strSQL & " AND   MSE_MSE_CD = '" & strMSE_CD & "'"
                strSQL = strSQL & " AND   MSE_DATA_KBN = '1'"
        End Select

        ITZ99Z.p_ITZ09D.BeginTrans()

        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True when deletion must be blocked. Only a group row (groups enabled, cbo_KEY2 not
    ''' accepted) is checked, by looking for any live shop row with the same group code. Shop rows
    ''' and the no-group layout are not blocked. A failed query shows message 5 and also blocks, and
    ''' a setting other than "YES" or "NO" returns the default False.
    ''' </summary>
    Private Function LP_DeleteCheckMise() As Boolean
        '削除チェック処理

        Dim strSQL As String

        '参照整合性チェック
        Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
            Case "YES"

                If ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY2) = True Then
                    Return False
                End If

                ' Uses the strGRP_CD stored by the preceding LP_DataReadProc.
                strSQL = ""
                strSQL = strSQL & "SELECT * FROM ITMMSE "
                strSQL = strSQL & "WHERE MSE_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
                strSQL = strSQL & "AND   MSE_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
                strSQL = strSQL & "AND   MSE_GRP_CD = '" & strGRP_CD & "'"
                strSQL = strSQL & "AND   MSE_DATA_KBN = '1'"
                strSQL = strSQL & "AND   MSE_DEL_F = 0"

                With ITZ99Z.p_ITZ09D
                    If .OpenReader(.p_oleRdr, strSQL) = True Then
                        If .p_oleRdr.Read() = True Then
                            .p_oleRdr.Close()
                            Return True
                        Else
                            .p_oleRdr.Close()
                            Return False
                        End If
                    Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                        .p_oleRdr.Close()
                        Return True
                    End If
                End With
            Case "NO"
                Return False

        End Select

    End Function

    ''' <summary>
    ''' Validates cbo_KEY1 in key mode, or the name and kana fields in data mode; hidden controls
    ''' are skipped. Each failing control gets its message in Tag and is collected, SetCtlError
    ''' marks them, and the result is True only when nothing was collected.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean
        ' データチェック！
        Dim colErrorItem As New Collection


        ' Error marks are released before each check so that a corrected field loses its mark.
        If FLG_CTL = "KEY" Then
            'キー情報チェック
            Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_KEY1)
            If cbo_KEY1.Visible = True Then
                If Trim(cbo_KEY1.Text) = String.Empty Then
                    ' The message wording depends on whether cbo_KEY1 holds a group code or a shop
                    ' code.
                    If ITZ99Z.MSE_MSE_GRP_ENABLED = "YES" Then
                        cbo_KEY1.Tag = "省略できない項目です。"
                    Else
                        cbo_KEY1.Tag = "店コードは必須入力です。"
                    End If

                    colErrorItem.Add(Me.cbo_KEY1)
                End If
            End If
        Else
            Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_MSE_NM)
            If txt_MSE_NM.Visible = True Then
                ' A field fails when TextInputCheck rejects it or when it is blank after trimming.
                If ITZ99Z.p_ITZ09C.TextInputCheck(txt_MSE_NM) = False OrElse Me.txt_MSE_NM.Text.Trim = String.Empty Then
                    txt_MSE_NM.Tag = "店名は必須入力です。"
                    colErrorItem.Add(Me.txt_MSE_NM)
                End If
            End If

            Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_MSE_KANA)
            If Me.txt_MSE_KANA.Visible = True Then
                If ITZ99Z.p_ITZ09C.TextInputCheck(Me.txt_MSE_KANA) = False OrElse Me.txt_MSE_KANA.Text.Trim = String.Empty Then
                    Me.txt_MSE_KANA.Tag = "店カナ名は必須入力です。"
                    colErrorItem.Add(Me.txt_MSE_KANA)
                End If
            End If
        End If

        ' エラー項目に色を着ける
        ITZ99Z.p_ITZ09C.SetCtlError(colErrorItem)

        ' SetCtlError runs even with an empty collection, and the count alone decides the result.
        If colErrorItem.Count = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the key lists through ITZ09G each time a box is clicked: clicking cbo_KEY1 refills
    ''' both lists in group mode, while clicking cbo_KEY2 refills only the shop list. Without
    ''' groups, cbo_KEY2 and its label are hidden again.
    ''' </summary>
    Private Sub cbo_KEY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_KEY1.Click, _
                                                                                           cbo_KEY2.Click
        ' キーアイテムのクリック

        Dim strGRPCD As Object

        Select Case CType(sender, ComboBox).Name
            Case cbo_KEY1.Name  ' キー１
                Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
                    Case "YES"
                        cbo_KEY1.Items.Clear()
                        Call ITZ99Z.p_ITZ09G.GetCboStringGRPCD(strGRPCD, 1)
                        cbo_KEY1.Items.AddRange(strGRPCD.Clone)

                        cbo_KEY2.Items.Clear()
                        Call ITZ99Z.p_ITZ09G.GetCboStringMSECD(strGRPCD, 1)
                        cbo_KEY2.Items.AddRange(strGRPCD.Clone)

                    Case "NO"
                        cbo_KEY1.Items.Clear()
                        Call ITZ99Z.p_ITZ09G.GetCboStringMSECD(strGRPCD, 1)
                        cbo_KEY1.Items.AddRange(strGRPCD.Clone)

                        cbo_KEY2.Visible = False
                        lbl_KEY2.Visible = False
                End Select

            Case cbo_KEY2.Name  'キー２
                Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
                    Case "YES"

                        cbo_KEY2.Items.Clear()
                        Call ITZ99Z.p_ITZ09G.GetCboStringMSECD(strGRPCD, 1)
                        cbo_KEY2.Items.AddRange(strGRPCD.Clone)

                    Case "NO"
                        cbo_KEY2.Visible = False
                        lbl_KEY2.Visible = False
                End Select

        End Select

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class

' Implements the ITEP main menu form. On load it reads the ITEP control configuration, applies it
' to the form and its buttons, and writes a start entry to the operation history. On close it
' drops that configuration and writes an end entry. Button1 to Button5 open child dialogs chosen
' by the shared ITZ99Z context's version string and chain mode, passing it and ITE099 along.
' Button6, Button8 and Button9 resolve a report file and a schema file from system configuration,
' fill a DataSet with an SQL query, and show the result in a ClsITZ014 report dialog.
Imports ITZP
Imports ITYP
Imports ITBP

Public Class ClsITE000
    ''' <summary>
    ''' Shared context used throughout this form: configuration (p_ITZ09E), database access
    ''' (p_ITZ09D), messages and form names (p_ITZ09C), operation history (p_ITZ09F), and the
    ''' session's chain and vendor codes and names. Every child dialog receives this same instance.
    ''' </summary>
    Public ITZ99Z As ClsITZ99Z
    ''' <summary>
    ''' Passed unchanged to the dialogs opened by Button1 to Button5; this form itself never reads
    ''' it.
    ''' </summary>
    Public ITE099 As ClsITE099

#Region "            Windows フォーム デザイナでは必須です             "
    '*********************  ｱﾌﾟﾘｹｰｼｮﾝ情報ドキュメントコメント（ITE000) *************************
    ' <名称>アプリケーション基本情報
    ' <機能>ＩＴＥＰアプリケーション実行時の基本情報を保持する
    ' <備考>
    '**********************************************************************************************
    ' <変更履歴>
    ' V1.00 H24.01.10 新規作成
    '**********************************************************************************************
#End Region

    ''' <summary>
    ''' Standalone entry point: builds its own ITZ99Z and ITE099, so no session values arrive from a
    ''' caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'ﾌｫｰﾑﾃﾞｻﾞｲﾅｰで、ｺﾝﾄﾛｰﾙを初期化します
        Call InitializeComponent()

        'ITZ99Z、ITE099の生成
        ITZ99Z = New ClsITZ99Z
        ITE099 = New ClsITE099
    End Sub

    '
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z)
        ' Reuses the caller's ITZ99Z so chain, vendor and configuration state carry over, while
        ' ITE099 is still created fresh for this form.
        MyBase.New()

        'ﾌｫｰﾑﾃﾞｻﾞｲﾅｰで、ｺﾝﾄﾛｰﾙを初期化します
        Call InitializeComponent()

        ' Keeps the caller's reference, so changes made through it are visible to the caller too.
        ITZ99Z = paraITZ99Z
        'Tablexxx Instance
        ITE099 = New ClsITE099

    End Sub

    ''' <summary>
    ''' GetConfFile must run first, because every SetFrmProp and SetCtlProp call below reads
    ''' p_dsSubConf.Tables(0), which that call provides.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As System.EventArgs)
        Dim colCtl As Collection = New Collection

        '===========================================================================
        '   ｺﾝﾄﾛｰﾙ定義情報の取得処理
        Call ITZ99Z.p_ITZ09E.GetConfFile("ITEP")

        ' Each call passes Me.Name, so the configuration rows are looked up under this form's
        ' name.
        With ITZ99Z.p_ITZ09E
            '自画面のFORM情報取得
            .SetFrmProp(Me.Name, Me, .p_dsSubConf.Tables.Item(0))

            '自画面の配下のｺﾝﾄﾛｰﾙ情報取得
            '＜メニューバー＞
            .SetCtlProp(Me.Name, lblMenu, .p_dsSubConf.Tables.Item(0))
            '＜メニューボタン＞
            .SetCtlProp(Me.Name, Button1, .p_dsSubConf.Tables.Item(0))
            .SetCtlProp(Me.Name, Button2, .p_dsSubConf.Tables.Item(0))
            .SetCtlProp(Me.Name, Button3, .p_dsSubConf.Tables.Item(0))
            .SetCtlProp(Me.Name, Button4, .p_dsSubConf.Tables.Item(0))
            .SetCtlProp(Me.Name, Button5, .p_dsSubConf.Tables.Item(0))
            .SetCtlProp(Me.Name, Button6, .p_dsSubConf.Tables.Item(0))
            .SetCtlProp(Me.Name, Button8, .p_dsSubConf.Tables.Item(0))
            .SetCtlProp(Me.Name, Button7, .p_dsSubConf.Tables.Item(0))
            .SetCtlProp(Me.Name, Button9, .p_dsSubConf.Tables.Item(0))
            .SetCtlProp(Me.Name, Button10, .p_dsSubConf.Tables.Item(0))
            '   ボタンコレクション定義
            If Button7.Enabled = False Then
                colCtl.Add(Button7)
            End If
            If Button9.Enabled = False Then
                colCtl.Add(Button9)
            End If
            If Button10.Enabled = False Then
                colCtl.Add(Button10)
            End If
            '
            .SetCtlProp(Me.Name, colCtl, "DummyButton", .p_dsSubConf.Tables.Item(0))
        End With

        '   ﾌｫｰｶｽ設定に必要
        Me.Refresh()
        '=============================================================================

        '運用履歴の書込み
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                               ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    ''' <summary>
    ''' Toolbar handler: the clicked button is identified by its position in ctlToolBar.Buttons
    ''' rather than by its name.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Dim IntIndex As Integer

        'ボタン名を取得
        IntIndex = ctlToolBar.Buttons.IndexOf(e.Button)
        ' Index 0 closes the form, which leads to OnClosed. Every other index, including -1 for a
        ' button not in the collection, does nothing.
        Select Case IntIndex
            Case 0
                Me.Close()
            Case Else
                '他のボタンの処理
        End Select
    End Sub

    ''' <summary>
    ''' The empty body never sets e.Cancel, so this form never stops itself from closing.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Mirrors OnLoad. The ITEP configuration loaded there is dropped here, and the history entry
    ''' uses the same form name with "終了" instead of "開始".
    ''' </summary>
    Protected Overrides Sub OnClosed(e As System.EventArgs)
        MyBase.OnClosed(e)

        '=============================================================================
        With ITZ99Z.p_ITZ09E
            'ｺﾝﾄﾛｰﾙ定義情報の削除処理
            Call .DropConfData("ITEP")
        End With
        '=============================================================================

        '運用履歴の書込み
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                   ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    ''' <summary>
    ''' One handler serves all ten buttons. It disables the form, runs the branch for the sender's
    ''' Name, then re-enables the form and disposes any dialog it opened.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click
        ' This local starts as Nothing. Branches that open no dialog leave it that way: Button7,
        ' Button10, an error exit, an empty result, or Button9 outside chain mode 2.
        Dim datFrmOpen As Form
        Dim dsSHOPrint As New DataSet
        Dim rowSel() As DataRow
        Dim strRptPath As String
        Dim strSchemaPath As String
        Dim strFile As String

        ' Blocks further clicks on this menu while a dialog or report is being prepared and shown;
        ' it is set back to True after the Select.
        Me.Enabled = False


        ' Dispatch is by the control's Name string, so renaming a button in the designer silently
        ' breaks its branch.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "Button1"
                ' A version equal to "NSK" picks one set of dialogs. Any other value falls back to
                ' the other set, and for Button2 and Button3 the chain mode decides further.
                If ITZ99Z.p_strVersion.Equals("NSK") Then
                    datFrmOpen = New ClsITE012(ITZ99Z, ITE099)
                    datFrmOpen.ShowDialog()
                Else
                    datFrmOpen = New ClsITE011(ITZ99Z, ITE099)
                    datFrmOpen.ShowDialog()
                End If
            Case "Button2"
                If ITZ99Z.p_strVersion.Equals("NSK") Then
                    datFrmOpen = New ClsITE061(ITZ99Z, ITE099)
                    datFrmOpen.ShowDialog()
                Else
                    ' Chain mode 6 opens ClsITE053; every other mode opens ClsITE051. Both receive
                    ' False as the third argument.
                    Select Case ITZ99Z.p_intChainMod
                        Case 6
                            datFrmOpen = New ClsITE053(ITZ99Z, ITE099, False)
                            datFrmOpen.ShowDialog()
                        Case Else
                            datFrmOpen = New ClsITE051(ITZ99Z, ITE099, False)
                            datFrmOpen.ShowDialog()
                    End Select
                End If
            Case "Button3"
                If ITZ99Z.p_strVersion.Equals("NSK") Then
                    datFrmOpen = New ClsITE071(ITZ99Z, ITE099)
                    datFrmOpen.ShowDialog()
                Else
                    ' Chain mode 3 opens ClsITE022 and mode 6 opens ClsITE061, the same dialog
                    ' Button2 opens under "NSK". Any other mode opens ClsITE021.
                    Select Case ITZ99Z.p_intChainMod
                        Case 3
                            datFrmOpen = New ClsITE022(ITZ99Z, ITE099)
                            datFrmOpen.ShowDialog()
                        Case 6
                            datFrmOpen = New ClsITE061(ITZ99Z, ITE099)
                            datFrmOpen.ShowDialog()
                        Case Else
                            datFrmOpen = New ClsITE021(ITZ99Z, ITE099)
                            datFrmOpen.ShowDialog()
                    End Select
                End If
            Case "Button4"
                If ITZ99Z.p_strVersion.Equals("NSK") Then
                    datFrmOpen = New ClsITE032(ITZ99Z, ITE099)
                    datFrmOpen.ShowDialog()
                Else
                    datFrmOpen = New ClsITE031(ITZ99Z, ITE099)
                    datFrmOpen.ShowDialog()
                End If
            Case "Button5"
                If ITZ99Z.p_strVersion.Equals("NSK") Then
                    datFrmOpen = New ClsITE052(ITZ99Z, ITE099, False)
                    datFrmOpen.ShowDialog()
                Else
                    datFrmOpen = New ClsITE041(ITZ99Z, ITE099)
                    datFrmOpen.ShowDialog()
                End If
            Case "Button6"

                Me.Enabled = False
                'リポートファイルの存在チェック
                strRptPath = String.Empty
                ' Looks up the REPORT and SCHEMA entries for RPTITE012 in the system configuration
                ' table. A path is built only when the lookup succeeds and the VALUE column is not
                ' DBNull; otherwise it stays String.Empty.
                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITE012", _
                                           "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables.Item(0), rowSel) Then


                    If Not IsDBNull(rowSel(0).Item("VALUE")) Then
                        strFile = rowSel(0).Item("VALUE")
                        ' The configured file name is combined with the report folder from ITZ99Z,
                        ' so configuration holds only the file name.
                        strRptPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strFile)
                    End If
                End If
                'スキーマファイルの存在チェック
                strSchemaPath = String.Empty
                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITE012", _
                                    "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables.Item(0), rowSel) Then

                    If Not IsDBNull(rowSel(0).Item("VALUE")) Then
                        strFile = rowSel(0).Item("VALUE")
                        strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strFile)
                    End If
                End If
                'リポートファイル、またはスキーマファイル未設定の場合はエラー終了
                If strRptPath = String.Empty Then
                    ' Message 3 means the report file is not configured and message 4 the schema.
                    ' Exit Select jumps to the common cleanup, so the form is still re-enabled.
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                    Exit Select
                End If
                If strSchemaPath = String.Empty Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                    Exit Select
                End If
                ' The SHO query runs only after both paths are known, so a missing configuration
                ' never reaches the database.
                Call LP_CreateDataSetSHO(dsSHOPrint)
                ' An empty result shows message 10 instead of an empty report, and no dialog is
                ' created.
                If dsSHOPrint.Tables.Item(0).Rows.Count = 0 Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                Else
                    ' PrepareReport receives the report path, the report name and the filled
                    ' DataSet before ShowDialog, so the dialog opens with the report already
                    ' bound. The schema path is only checked for presence and is not passed on.
                    datFrmOpen = New ClsITZ014(ITZ99Z)
                    CType(datFrmOpen, ClsITZ014).PrepareReport(strRptPath, "RptITE012", dsSHOPrint)
                    datFrmOpen.ShowDialog()
                End If
            ' Button7 and Button10 have empty branches, so clicking them only toggles Enabled.
            Case "Button7"
            Case "Button8"
                ' Same pattern as Button6, using the RPTITE022 configuration entries and the RE022
                ' query.
                Me.Enabled = False
                'リポートファイルの存在チェック
                strRptPath = String.Empty
                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITE022", _
                                           "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables.Item(0), rowSel) Then

                    If Not IsDBNull(rowSel(0).Item("VALUE")) Then
                        strFile = rowSel(0).Item("VALUE")
                        strRptPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strFile)
                    End If
                End If
                'スキーマファイルの存在チェック
                strSchemaPath = String.Empty
                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITE022", _
                                    "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables.Item(0), rowSel) Then

                    If Not IsDBNull(rowSel(0).Item("VALUE")) Then
                        strFile = rowSel(0).Item("VALUE")
                        strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strFile)
                    End If
                End If
                'リポートファイル、またはスキーマファイル未設定の場合はエラー終了
                If strRptPath = String.Empty Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                    Exit Select
                End If
                If strSchemaPath = String.Empty Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                    Exit Select
                End If
                'ソースセットアップ
                Select Case ITZ99Z.p_intChainMod
                    ' Chain mode 6 reads ITMCOP through the COP variant, which returns the same
                    ' RE022 column names, so one report layout serves both sources.
                    Case 6
                        Call LP_CreateDataSetMSE_COP(dsSHOPrint)
                    Case Else
                        Call LP_CreateDataSetMSE(dsSHOPrint)
                End Select
                If dsSHOPrint.Tables.Item(0).Rows.Count = 0 Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                Else
                    datFrmOpen = New ClsITZ014(ITZ99Z)
                    CType(datFrmOpen, ClsITZ014).PrepareReport(strRptPath, "RptITE022", dsSHOPrint)
                    datFrmOpen.ShowDialog()
                End If
            Case "Button9"
                ' Only chain mode 2 produces a report here; every other mode does nothing.
                Select Case ITZ99Z.p_intChainMod
                    'チェーン区分がコピー併用の場合
                    Case 2
                        Me.Enabled = False
                        'リポートファイルの存在チェック
                        strRptPath = String.Empty
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITE023", _
                                                   "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables.Item(0), rowSel) Then

                            If Not IsDBNull(rowSel(0).Item("VALUE")) Then
                                strFile = rowSel(0).Item("VALUE")
                                strRptPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strFile)
                            End If
                        End If
                        'スキーマファイルの存在チェック
                        strSchemaPath = String.Empty
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITE023", _
                                            "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables.Item(0), rowSel) Then

                            If Not IsDBNull(rowSel(0).Item("VALUE")) Then
                                strFile = rowSel(0).Item("VALUE")
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strFile)
                            End If
                        End If
                        'リポートファイル、またはスキーマファイル未設定の場合はエラー終了
                        If strRptPath = String.Empty Then
                            ' An ElseIf chain replaces Exit Select here, because Exit Select
                            ' inside this nested Select would leave only the inner Select.
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                        ElseIf strSchemaPath = String.Empty Then
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                        Else
                            Call LP_CreateDataSetMSE(dsSHOPrint)
                            If dsSHOPrint.Tables.Item(0).Rows.Count = 0 Then
                                Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                            Else
                                datFrmOpen = New ClsITZ014(ITZ99Z)
                                ' Reuses the RE022 query from LP_CreateDataSetMSE, but prints it
                                ' with the RPTITE023 layout.
                                CType(datFrmOpen, ClsITZ014).PrepareReport(strRptPath, "RPTITE023", dsSHOPrint)
                                datFrmOpen.ShowDialog()
                            End If
                        End If
                End Select
            Case "Button10"
        End Select

        ' Runs after every branch, including the error exits, so the menu never stays disabled.
        Me.Enabled = True

        ' Each dialog is disposed after ShowDialog returns, since a modal form is not disposed
        ' automatically on close.
        If Not IsNothing(datFrmOpen) Then
            datFrmOpen.Dispose()
        End If
        datFrmOpen = Nothing

    End Sub

    ''' <summary>
    ''' Builds the product list for the RPTITE012 report. It reads ITMSHO rows for the current chain
    ''' and vendor codes that have SHO_DEL_F = 0, ordered by JAN code, and aliases each column with
    ''' the RE012_ prefix the report binds to. The two name columns come back as empty strings.
    ''' </summary>
    Private Sub LP_CreateDataSetSHO(ByVal paraDS As DataSet)
        Dim strSELECT As String
        '
        strSELECT = "SELECT "
        strSELECT &= " SHO_SYA_CD  as RE012_SYA_CD, "
        strSELECT &= " ''          as RE012_SYA_NM, "
        strSELECT &= " SHO_TRI_CD  as RE012_TRI_CD, "
        strSELECT &= " ''          as RE012_TRI_NM, "
        strSELECT &= " SHO_JAN_CD  as RE012_JAN_CD, "
        strSELECT &= " SHO_SHO_CD  as RE012_SHO_CD, "
        strSELECT &= " SHO_HSH_CD  as RE012_HSH_CD, "
        strSELECT &= " SHO_SHO_NM  as RE012_SHO_NM, "
        strSELECT &= " SHO_SHO_KKK as RE012_SHO_KKK, "
        strSELECT &= " SHO_SHO_IRO as RE012_SHO_IRO, "
        strSELECT &= " SHO_SHO_SIZ as RE012_SHO_SIZ, "
        strSELECT &= " SHO_IRISU   as RE012_IRISU, "
        strSELECT &= " SHO_TANI    as RE012_TANI, "
        strSELECT &= " SHO_GEN_TAN as RE012_GEN_TAN, "
        'チェーン区分毎の処理
        Select Case ITZ99Z.p_intChainMod
            ' In chain mode 6 the price columns are crossed: SHO_BAI_TAN is returned as
            ' RE012_OPT_TAN and SHO_OPT_TAN as RE012_BAI_TAN. So a row with BAI 100 and OPT 80
            ' prints 80 under BAI and 100 under OPT.
            Case 6
                strSELECT &= " SHO_BAI_TAN as RE012_OPT_TAN, "
                strSELECT &= " SHO_OPT_TAN as RE012_BAI_TAN, "
            Case Else
                strSELECT &= " SHO_BAI_TAN as RE012_BAI_TAN, "
                strSELECT &= " SHO_OPT_TAN as RE012_OPT_TAN, "
        End Select

        strSELECT &= " SHO_BUN_CD  as RE012_BUN_CD, "
        strSELECT &= " SHO_FIL_CHR1  as RE012_FIL_CHR1, "
        strSELECT &= " SHO_FIL_CHR2  as RE012_FIL_CHR2, "
        strSELECT &= " SHO_FIL_NUM1  as RE012_FIL_NUM1, "
        strSELECT &= " SHO_FIL_NUM2  as RE012_FIL_NUM2, "
        strSELECT &= " SHO_ADD_DT  as RE012_ADD_DT, "
        strSELECT &= " SHO_UPD_DT  as RE012_UPD_DT "
        strSELECT &= " FROM ITMSHO WHERE "
        ' Single quotes are doubled before the codes are placed in the literal, so a code such as
        ' O'K becomes 'O''K' and stays one string in the SQL.
        strSELECT &= " SHO_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' AND "
        strSELECT &= " SHO_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' AND "
        strSELECT &= " SHO_DEL_F = 0 "
        strSELECT &= " ORDER BY SHO_JAN_CD "

        ' The result is loaded into the caller's DataSet under the name RE012. The caller then
        ' reads Tables(0), so it relies on this being the only table.
        Call ITZ99Z.p_ITZ09D.OpenDataSet(paraDS, "RE012", strSELECT)

    End Sub

    ''' <summary>
    ''' Builds the store list for the RE022 data shape from ITMMSE, filtered by chain and vendor
    ''' codes and SHO-style deletion flag MSE_DEL_F = 0, ordered by group and then store code.
    ''' </summary>
    Private Sub LP_CreateDataSetMSE(ByVal paraDS As DataSet)
        Dim strSELECT As String
        '
        strSELECT = "SELECT "
        strSELECT &= " MSE_DATA_KBN as RE022_DATA_KBN, "
        strSELECT &= " MSE_SYA_CD   as RE022_SYA_CD, "
        ' The chain and vendor names come from the session rather than the table and are inlined
        ' as quoted literals, with quotes doubled, so every row carries the same names.
        strSELECT &= " '" & Replace(ITZ99Z.p_strChainNM, "'", "''") & "' as RE022_SYA_NM, "
        strSELECT &= " MSE_GRP_CD   as RE022_GRP_CD, "
        strSELECT &= " ''           as RE022_GRP_NM, "
        strSELECT &= " MSE_MSE_CD   as RE022_MSE_CD, "
        strSELECT &= " MSE_TRI_CD   as RE022_TRI_CD, "
        strSELECT &= " '" & Replace(ITZ99Z.p_strVenderNM, "'", "''") & "' as RE022_TRI_NM, "
        strSELECT &= " MSE_MSE_NM   as RE022_MSE_NM, "
        strSELECT &= " MSE_MSE_KANA as RE022_MSE_KANA, "
        strSELECT &= " MSE_PST_CD   as RE022_PST_CD, "
        strSELECT &= " MSE_ADD      as RE022_ADD, "
        strSELECT &= " MSE_TEL      as RE022_TEL, "
        strSELECT &= " MSE_FAX      as RE022_FAX, "
        strSELECT &= " MSE_TAN_NM   as RE022_TAN_NM, "
        strSELECT &= " MSE_FIL_CHR1   as RE022_FIL_CHR1, "
        strSELECT &= " MSE_FIL_CHR2   as RE022_FIL_CHR2, "
        strSELECT &= " MSE_FIL_NUM1   as RE022_FIL_NUM1, "
        strSELECT &= " MSE_FIL_NUM2   as RE022_FIL_NUM2, "
        strSELECT &= " MSE_ADD_DT   as RE022_ADD_DT, "
        strSELECT &= " MSE_UPD_DT   as RE022_UPD_DT "
        strSELECT &= " FROM ITMMSE WHERE "
        strSELECT &= " MSE_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' AND "
        strSELECT &= " MSE_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' AND"
        strSELECT &= " MSE_DEL_F = 0 "
        strSELECT &= " ORDER BY MSE_GRP_CD,MSE_MSE_CD "

        Call ITZ99Z.p_ITZ09D.OpenDataSet(paraDS, "RE022", strSELECT)

    End Sub

    ''' <summary>
    ''' Produces the same RE022 column set from ITMCOP so the RPTITE022 report can print it
    ''' unchanged. COP columns are mapped onto the nearest RE022 names: the COP code becomes
    ''' RE022_MSE_KANA and the HSI code and name become RE022_GRP_CD and RE022_FIL_CHR1.
    ''' </summary>
    Private Sub LP_CreateDataSetMSE_COP(ByVal paraDS As DataSet)
        Dim strSELECT As String
        '
        strSELECT = "SELECT "
        strSELECT &= " COP_COP_CD  as RE022_MSE_KANA, "
        strSELECT &= " COP_HSI_CD  as RE022_GRP_CD, "
        strSELECT &= " COP_HSI_NM  as RE022_FIL_CHR1, "
        strSELECT &= " COP_MSE_CD  as RE022_MSE_CD, "
        strSELECT &= " COP_MSE_NM  as RE022_MSE_NM, "
        strSELECT &= " COP_UPD_DT   as RE022_UPD_DT, "
        ' Columns with no ITMCOP source are filled with fixed literals, so the result keeps every
        ' column the report expects.
        strSELECT &= " '0'  as RE022_DATA_KBN, "
        strSELECT &= " '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'  as RE022_SYA_CD, "
        strSELECT &= " 'A'  as RE022_SYA_NM, "
        strSELECT &= " '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'  as RE022_TRI_CD, "
        strSELECT &= " 'A'  as RE022_TRI_NM, "
        strSELECT &= " 'A'  as RE022_PST_CD, "
        strSELECT &= " 'A'  as RE022_ADD, "
        strSELECT &= " 'A'  as RE022_TEL, "
        strSELECT &= " 'A'  as RE022_FAX, "
        strSELECT &= " 'A'  as RE022_TAN_NM, "
        strSELECT &= " 'A'  as RE022_FIL_CHR2, "
        strSELECT &= " 1  as RE022_FIL_NUM1, "
        strSELECT &= " 0  as RE022_FIL_NUM2, "
        ' COP_UPD_DT fills both the add and the update date columns.
        strSELECT &= " COP_UPD_DT  as RE022_ADD_DT "
        strSELECT &= " FROM ITMCOP WHERE "
        strSELECT &= " COP_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' AND "
        strSELECT &= " COP_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' "
        strSELECT &= " AND COP_DEL_F = 0 "
        strSELECT &= " ORDER BY COP_COP_CD "

        ' Uses the same RE022 table name as LP_CreateDataSetMSE, so the caller's row count check
        ' and the report work the same for either query.
        Call ITZ99Z.p_ITZ09D.OpenDataSet(paraDS, "RE022", strSELECT)

    End Sub

End Class

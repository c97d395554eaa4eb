' Edits the lot detail lines (manufacture date, best-before date, unit count, quantity) that
' belong to one master row, which is identified by DEN_NO, REN_NO, GYO_NO, NOU_DT and SEI_CD. The
' data constructor copies the caller's detail table into a working table and finds the master's
' contiguous run of lines. OnLoad applies the module configuration and calls LPsubChangeMode,
' which pads the run with empty lines up to intMaxRows and shows nine lines at a time through the
' scroll bar. The TextChanged and Leave handlers write each edit straight into the working row
' that LPintGetDataIndex finds, and they are detached while the screen is filled by code. On the
' update button, LPblnCheckDetail validates the lines and drops empty ones, then LPsubUpdateDSS
' rebuilds the caller's table from the working copy and writes summary values into the master row.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITYP

''' <summary>
''' Edits go only to dtDSSTemp, a scratch copy; the caller's table dtDSSTemp2 and master row are
''' written only by LPsubUpdateDSS, so closing without updating leaves them as they were.
''' </summary>
Public Class ClsITA026
    ''' <summary>
    ''' Number of visible detail rows; the row controls carry the suffixes 1 to this value. Several
    ''' loops use a literal 9 instead, so changing this constant alone does not change the row
    ''' count.
    ''' </summary>
    Private Const c_INTMAXDETAIL As Integer = 9 '明細行数
    ''' <summary>
    ''' Name of the module configuration table loaded by GetConfFile in OnLoad, read by
    ''' LPstrGetFuncInfo and dropped again in OnClosed.
    ''' </summary>
    Private Const c_STRMODCONF As String = "ClsITA026"
    Private Const c_strSep As String = ":"
    Private Const c_INTKEY As Integer = 0     '特定DS文字列用キー位置
    Private Const c_INTKEY2 As Integer = 2    '特定DS文字列用キー位置
    Private Const c_INTDATA As Integer = 1   '特定DS文字列用データ位置

    ''' <summary>
    ''' Application context passed in by the caller; it supplies configuration lookup, date
    ''' conversion, message boxes and history writing.
    ''' </summary>
    Private ITZ99Z As ClsITZ99Z
    Private ITA099 As ClsITA099
    Private dtDSM As DataTable
    ''' <summary>
    ''' Caller's original detail table, used only to compare against the working rows after
    ''' validation.
    ''' </summary>
    Private dtDSS As DataTable
    Private dtDSMTemp As DataTable
    ''' <summary>
    ''' Working copy that receives every edit, padding line and deletion.
    ''' </summary>
    Private dtDSSTemp As DataTable
    ''' <summary>
    ''' Caller's table, cleared and refilled only by LPsubUpdateDSS.
    ''' </summary>
    Private dtDSSTemp2 As DataTable

    Private drcDSM As DataRowCollection
    Private drcDSS As DataRowCollection
    ''' <summary>
    ''' Caller's master row; it is read for the key and header values and written only by
    ''' LPsubUpdateDSS.
    ''' </summary>
    Private drDSMTemp As DataRow
    Private drcDSSTemp As DataRowCollection
    Private drcDSSTemp2 As DataRowCollection

    ''' <summary>
    ''' Detail controls keyed by control name, filled in OnLoad; the handlers find a row's partner
    ''' field by prefix plus row number, e.g. "numTanisu" &amp; 3.
    ''' </summary>
    Private clcDetail As New Collection

    Dim intGamenMode As Integer
    ''' <summary>
    ''' intStartRow is the DSS_SEI_GYO line number shown in screen row 1: it is 1 after the initial
    ''' display and then follows the scroll value.
    ''' </summary>
    Dim intStartRow, intDataPos, intDataMax As Integer
    ''' <summary>
    ''' Unsaved-edit flag read by OnClosing; the text handlers set it and the update button clears
    ''' it.
    ''' </summary>
    Dim blnChange As Boolean
    Dim blnEdit As Boolean

    Dim intGyo As Integer
    Dim strDen, strRen, strSei As String
    Dim intNou As Integer
    ''' <summary>
    ''' intSPos and intEPos are 1-based positions, in the working rows, of the first and last line
    ''' of the master's first contiguous run, and both are 0 when no line matches; intDspCount is
    ''' the run's length.
    ''' </summary>
    Dim intSPos, intEPos, intDspCount As Integer
    ''' <summary>
    ''' Total lines per master, padding included; the SSMAXROWS option replaces this value when
    ''' present.
    ''' </summary>
    Dim intMaxRows As Integer = 99
    Dim strGroupUse As String = "NO"
    Dim strBusitenUse As String = "NO"
    ''' <summary>
    ''' Decimal places for quantities: 2 when DSM_HTK_KBN is "1", else 0. A value of 2 also switches
    ''' off the whole-number check in LPblnCheckDetail.
    ''' </summary>
    Dim intDP As Integer
    ''' <summary>
    ''' Today as yyyyMMdd text, compared with the entered dates in LPblnCheckWarninng.
    ''' </summary>
    Dim strNowYMD As String


    ''' <summary>
    ''' Creates its own ITZ99Z and ITA099 and sets no tables, master row or key values.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ITZ99Z = New ClsITZ99Z(False)
        ITA099 = New ClsITA099

    End Sub
    ''' <summary>
    ''' Stores the caller's objects and keeps paradtDSSTemp as the write-back target while working
    ''' on a copy of it. It then reads the five key values from the master row and scans the working
    ''' rows for the matching run.
    ''' </summary>
    Public Sub New( _
            ByRef paraITZ99Z As ClsITZ99Z, _
            ByRef paraPRISATRO099 As ClsITA099, _
            ByRef paradrDSM As DataRow, _
            ByRef paradtDSS As DataTable, _
            ByRef paradtDSSTemp As DataTable _
        )
        MyBase.New()
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITA099 = paraPRISATRO099
        dtDSS = paradtDSS
        dtDSSTemp2 = paradtDSSTemp
        ' DataTable.Copy duplicates both structure and rows, so padding, edits and deletions stay
        ' off the caller's table until LPsubUpdateDSS runs.
        dtDSSTemp = dtDSSTemp2.Copy

        drDSMTemp = paradrDSM
        drcDSS = dtDSS.Rows
        drcDSSTemp = dtDSSTemp.Rows
        drcDSSTemp2 = dtDSSTemp2.Rows

        Dim drTemp As DataRow
        Dim intDetailNo As Integer
        intGyo = Val(drDSMTemp.Item("DSM_GYO_NO"))
        strRen = drDSMTemp.Item("DSM_REN_NO") & ""
        strDen = drDSMTemp.Item("DSM_DEN_NO") & ""
        strSei = drDSMTemp.Item("DSM_SEI_CD") & ""
        intNou = Val(drDSMTemp.Item("DSM_NOU_DT"))
        intDetailNo = 0
        intSPos = 0
        intEPos = 0
        ' Rows with a null DSS_GYO_NO are skipped without ending the run. Example: non-matching,
        ' match, match, non-matching gives intSPos 2, and intEPos becomes 3 when row 4 is seen;
        ' matches after the run has ended are ignored.
        For Each drTemp In drcDSSTemp
            intDetailNo = intDetailNo + 1
            If Not IsDBNull(drTemp.Item("DSS_GYO_NO")) Then
                If (drTemp.Item("DSS_DEN_NO") & "") = strDen And _
                        (drTemp.Item("DSS_REN_NO") & "") = strRen And _
                        Val(drTemp.Item("DSS_GYO_NO")) = intGyo And _
                        (drTemp.Item("DSS_NOU_DT") & "") = intNou And _
                        drTemp.Item("DSS_SEI_CD") & "" = strSei Then
                    If intSPos = 0 Then
                        intSPos = intDetailNo
                    End If
                Else
                    If intSPos <> 0 And intEPos = 0 Then
                        intEPos = intDetailNo - 1
                    End If
                End If
            End If
        Next
        ' The run reaches the last row, so it is closed at the final position. Example: three
        ' matching rows at the end of a five-row table give intSPos 3, intEPos 5 and intDspCount
        ' 3.
        If intSPos <> 0 And intEPos = 0 Then
            intEPos = intDetailNo
        End If
        If intSPos <> 0 And intEPos <> 0 Then
            intDspCount = intEPos - intSPos + 1
        End If

    End Sub

    ''' <summary>
    ''' Configures the form from the subsystem and module configuration, fixes today's date and the
    ''' decimal places, then builds the first display. If the module configuration cannot be loaded,
    ''' it returns before LPsubChangeMode, leaving the screen empty and the detail handlers
    ''' detached.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        Dim strName As String = Me.Text               ' 処理名称

        '明細部行コレクション設定
        Dim ctlMeisaiTmp As System.Windows.Forms.Control
        ' Keys are the designer control names, so lookups such as clcDetail.Item("numSuryo3")
        ' depend on those names.
        For Each ctlMeisaiTmp In grpDetail.Controls
            clcDetail.Add(ctlMeisaiTmp, ctlMeisaiTmp.Name)
        Next

        '------------------------------------------------------------------------------------------------------------------------------------
        '   サブシステムコンフィグオプション項目取得
        '------------------------------------------------------------------------------------------------------------------------------------
        Dim drSubConfig As DataRow()
        With ITZ99Z.p_ITZ09E
            ' SSMAXROWS decides how many lines exist per master; without it, the field keeps 99.
            If .GetConfInfo("OPTION", "SSMAXROWS", .p_dsSubConf.Tables(0), drSubConfig) = True Then
                intMaxRows = Val(drSubConfig(0).Item("VALUE"))
            End If
        End With

        '------------------------------------------------------------------------------------------------------------------------------------
        '   変更チェックの設定
        '------------------------------------------------------------------------------------------------------------------------------------
        If ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ITA02", c_STRMODCONF) = True Then
            With ITZ99Z.p_ITZ09E


                ' Applies per-control settings from the module table: labels go through SetCtlProp
                ' or ITA099.SetHeaderProp, and each nine-row field group goes through
                ' SetDetailProp with the range 1 to c_INTMAXDETAIL.
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, grpHeader, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, grpDetail, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMJanCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMNaibuCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMIrisu, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMTanisu, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMShoNM, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMTani, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMSuryo, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, lblJanCD, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, lblNaibuCD, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, lblIrisu, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, lblTanisu, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, lblShoNM, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, lblTani, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, lblSuryo, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMSeizoubi, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMSyoumibi, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMTanisu2, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, lblMSuryo2, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetDetailProp(Me.Name, "txtSeizoubi", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "txtSyoumibi", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "numTanisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "numSuryo", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, c_INTMAXDETAIL)
                .SetCtlProp(Me.Name, lblMSuryoSum, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, numSuryoSum, .p_dsModConf.Tables(c_STRMODCONF))
            End With
        Else
            Exit Sub
        End If

        '本日年月日取得
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
            strNowYMD = ITZ99Z.p_ITZ09B.GetSeireki( _
                Format(System.DateTime.Now, "yyMMdd"), _
                ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
        Else
            strNowYMD = Format(System.DateTime.Now, "yyyyMMdd")
        End If


        '不定貫端数処理桁数
        If (drDSMTemp.Item("DSM_HTK_KBN") & "") = "1" Then '品揃数量計算済（=１)
            '品揃数量計算ありの場合
            intDP = 2
        Else
            intDP = 0
        End If

        '初期表示
        LPsubChangeMode(0)

    End Sub


    ''' <summary>
    ''' Runs for both the toolbar exit and the update path. The update path clears blnChange first,
    ''' so only unsaved edits raise the prompt, and choosing Cancel keeps the form open.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

        '内容が変更されている場合、キャンセル可
        If blnChange = True Then
            ' The title is the form caption up to the first "("; the other confirmation dialogs
            ' use the same trimming.
            If MsgBox("内容が変更されています。", MsgBoxStyle.Information + MsgBoxStyle.OKCancel, Me.Text.Split("(")(0)) = MsgBoxResult.Cancel Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' After closing, releases the module configuration loaded in OnLoad and writes an operation
    ''' history entry labelled with the form name plus 終了.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)

        '履歴制御
        With ITZ99Z
            '終わりの履歴書き込みシーケンス
            .p_ITZ09E.DropConfData("ITAP", "ITA02", c_STRMODCONF)
            .p_ITZ09F.WriteOPHistory(2, _
                                .p_strChainCD, _
                                .p_strChainNM, _
                                .p_strVenderCD, _
                                .p_strVenderNM, _
                                .p_ITZ09C.GetFormName(Me), _
                                .p_ITZ09C.GetFormName(Me) & "終了")
        End With


    End Sub

#Region "***** 共通処理 *****************************************************************************************************"
    ''' <summary>
    ''' Rebuilds the screen: handlers off, fields cleared, data shown and padded, focus on the first
    ''' manufacture date, handlers back on, and change flags reset. The handlers must be off while
    ''' LPsubInitForm and LPsubDisplay set Text; otherwise txtDetail_TextChanged and
    ''' numDetail_TextChanged would write the cleared values into the working rows and mark the form
    ''' changed. The argument is not read.
    ''' </summary>
    Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer)

        '------------------------------------------------------------------------------------------------------------------------------------
        '   画面項目の使用不能、表示色の設定
        '------------------------------------------------------------------------------------------------------------------------------------
        grpHeader.Enabled = True
        grpDetail.Enabled = True

        tbbRtn.Enabled = True
        tbbExit.Enabled = True

        '------------------------------------------------------------------------------------------------------------------------------------
        '   画面項目クリア、背景色設定
        '------------------------------------------------------------------------------------------------------------------------------------
        Call LPsubSetEvent(False)
        Call LPsubInitForm()

        '------------------------------------------------------------------------------------------------------------------------------------
        '   表示
        '------------------------------------------------------------------------------------------------------------------------------------
        LPsubDisplay(True)

        '------------------------------------------------------------------------------------------------------------------------------------
        '   カーソル初期位置移動
        '------------------------------------------------------------------------------------------------------------------------------------
        txtSeizoubi1.Focus()

        '------------------------------------------------------------------------------------------------------------------------------------
        'イベントの追加
        '------------------------------------------------------------------------------------------------------------------------------------
        Call LPsubSetEvent(True)

        ' Reset after the filling done by code, so opening the form without edits never triggers
        ' the close prompt.
        blnChange = False
        blnEdit = False

        intDataPos = 0  '画面先頭行のデータ配列上の位置を初期化


    End Sub

    ''' <summary>
    ''' Clears the header labels and every detail field, and resets the scroll bar. Fields are
    ''' matched by exact runtime type, so a subclass of ClsITY011 or ClsITY012 would not be cleared.
    ''' </summary>
    Private Sub LPsubInitForm()
        lblJanCD.Text = String.Empty
        lblNaibuCD.Text = String.Empty
        lblIrisu.Text = String.Empty
        lblTanisu.Text = String.Empty
        lblShoNM.Text = String.Empty
        lblTani.Text = String.Empty
        lblSuryo.Text = String.Empty

        Dim ctlTemp As Control
        ' This throwaway instance serves only to supply the type for the comparison.
        Dim ctlType As Control = New ClsITY011

        For Each ctlTemp In grpDetail.Controls
            If ctlTemp.GetType Is ctlType.GetType Then
                CType(ctlTemp, ClsITY011).Text = String.Empty
            End If
        Next ctlTemp

        ctlType = New ClsITY012
        For Each ctlTemp In grpDetail.Controls
            If ctlTemp.GetType Is ctlType.GetType Then
                CType(ctlTemp, ClsITY012).Text = String.Empty
            End If
        Next ctlTemp

        ctlVScrollBar.Maximum = intMaxRows
        ctlVScrollBar.LargeChange = 9
        ctlVScrollBar.Value = 1

        ctlVScrollBar.Visible = True

        ' A tenth row of controls exists but is kept hidden; only rows 1 to 9 are used.
        txtSeizoubi10.Visible = False
        txtSyoumibi10.Visible = False
        numTanisu10.Visible = False
        numSuryo10.Visible = False

    End Sub

    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        '-------------------------------------------------------------------------------
        '   機能:イベントの追加、削除を行う
        '   引数:(I)blnOn イベントを追加する場合 True, 削除する場合 False
        '   備考:イベント処理中はイベントを削除する
        '-------------------------------------------------------------------------------
        Dim ctlTmp As Control
        Dim intCount As Integer

        ' Quantity fields get both numCalc_TextChanged and numDetail_TextChanged. numCalc is added
        ' first, so it runs first, and its recomputed unit count is already in numTanisu when
        ' numDetail copies it into the row.
        If blnOn = True Then
            'イベント（Add）
            '   数量_TextChanged
            For intCount = 1 To 9
                AddHandler CType(clcDetail.Item("numSuryo" & intCount.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next

            '   数量、単位数
            Dim numTmp As New ClsITY012

            ' Covers every ClsITY012 in the group, numTanisu included; numDetail_TextChanged
            ' filters by name, so only the quantity fields act.
            For Each ctl As Control In grpDetail.Controls
                If ctl.GetType Is numTmp.GetType Then
                    AddHandler ctl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next

            '   製造日、賞味期限日
            Dim txtTmp As New ClsITY011

            ' Covers every ClsITY011 in the group, i.e. both date columns; Leave normalises the
            ' date and TextChanged stores it.
            For Each ctl As Control In grpDetail.Controls
                If ctl.GetType Is txtTmp.GetType Then
                    AddHandler ctl.TextChanged, AddressOf txtDetail_TextChanged
                    AddHandler ctl.Leave, AddressOf txtDetail_Leave
                End If
            Next

            '   ScrollBar
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        Else
            'イベント（Delete)

            For intCount = 1 To 9
                ' Removal mirrors the Add branch. RemoveHandler on a handler that is not attached
                ' does nothing, so the first call from LPsubChangeMode passes through.
                RemoveHandler CType(clcDetail.Item("numSuryo" & intCount.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next

            Dim numTmp As New ClsITY012
            For Each ctl As Control In grpDetail.Controls
                If ctl.GetType Is numTmp.GetType Then
                    RemoveHandler ctl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next

            Dim txtTmp As New ClsITY011
            For Each ctl As Control In grpDetail.Controls
                If ctl.GetType Is txtTmp.GetType Then
                    RemoveHandler ctl.TextChanged, AddressOf txtDetail_TextChanged
                    RemoveHandler ctl.Leave, AddressOf txtDetail_Leave
                End If
            Next

            ' Only the subscription added by AddHandler is removed; the Handles clause on
            ' ctlVScrollBar_ValueChanged stays attached.
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        End If
    End Sub

    ''' <summary>
    ''' Fills the nine rows from the working table starting at line intStartRow and refreshes the
    ''' total. With blnInit it also fills the header from the master row and pads the master's run
    ''' with empty lines up to intMaxRows. Padding happens only on the init call from
    ''' LPsubChangeMode, and the lines it adds are what later scroll positions show.
    ''' </summary>
    Private Sub LPsubDisplay(ByVal blnInit As Boolean)

        Dim intDispCurrentIndex As Integer          '現在の明細入力欄index（１−）
        Dim intDataCurrentIndex As Integer          '現在の明細入力欄→データ配列index（０−）

        Dim drDSSTemp As DataRow

        '明示的に初期化する場合
        '   キー項目、ヘッダー見出し項目を表示する

        If blnInit Then
            ctlVScrollBar.Maximum = intMaxRows
            ctlVScrollBar.Value = 1
            intStartRow = 1

            With drDSMTemp
                ' The JAN code turns red when DSM_KJN_CD is set and differs from it; nothing in
                ' this class resets the colour.
                lblJanCD.Text = IIf(IsDBNull(.Item("DSM_JAN_CD")), String.Empty, .Item("DSM_JAN_CD"))
                If (.Item("DSM_JAN_CD") & "") <> (.Item("DSM_KJN_CD") & "") And _
                        (.Item("DSM_KJN_CD") & "") <> "" Then
                    lblJanCD.ForeColor = Color.Red
                End If
                lblNaibuCD.Text = IIf(IsDBNull(.Item("DSM_HSH_CD")), String.Empty, .Item("DSM_HSH_CD"))
                lblIrisu.Text = IIf(IsDBNull(.Item("DSM_IRISU")), String.Empty, Format(.Item("DSM_IRISU"), "##,##0"))
                lblTanisu.Text = IIf(IsDBNull(.Item("DSM_HTN_SU")), String.Empty, Format(.Item("DSM_HTN_SU"), "##,##0"))
                lblShoNM.Text = IIf(IsDBNull(.Item("DSM_SHO_KANA")), String.Empty, .Item("DSM_SHO_KANA"))

                If IsDBNull(.Item("DSM_HTN_KBN")) Then
                    lblTani.Text = String.Empty
                Else
                    lblTani.Text = LPstrTANIName(.Item("DSM_HTN_KBN"))
                End If

                If IsDBNull(.Item("DSM_SU")) Then
                    lblSuryo.Text = String.Empty
                Else
                    ' The master quantity is passed to ITA099.RoundDown with intDP places, then
                    ' formatted with two decimals or none to match.
                    If intDP = 2 Then
                        lblSuryo.Text = Format(ITA099.RoundDown(.Item("DSM_SU"), intDP), "##,##0.00")
                    Else
                        lblSuryo.Text = Format(ITA099.RoundDown(.Item("DSM_SU"), intDP), "##,##0")
                    End If
                End If


            End With
        End If      '初期化時の場合分け 終 

        Dim intDspLast As Integer

        ' The init call shows only the existing lines, because padding is not inserted yet; later
        ' calls always show nine. Example: intDspCount 4 at init fills rows 1 to 4, and rows 5 to
        ' 9 stay cleared.
        If intDspCount > 9 Then
            intDspLast = 9  '10行目以降ある
        Else
            intDspLast = IIf(blnInit = True, intDspCount, 9)
        End If

        '入力欄１−９に対して
        '　データ側からDS値を移送
        For intDispCurrentIndex = 1 To intDspLast
            '画面添え字と対応するデータ配列上の添え字を求める
            If intDspCount = 0 Then
                intDataCurrentIndex = intSPos + intDispCurrentIndex - 1 + (intStartRow - 1)
            Else
                intDataCurrentIndex = intSPos + intDispCurrentIndex - 2 + (intStartRow - 1)
            End If
            drDSSTemp = drcDSSTemp.Item(intDataCurrentIndex)

            ' A null or zero date shows as blank; any other value is zero-padded to eight digits.
            If Not IsDBNull(drDSSTemp.Item("DSS_SEI_DT")) Then
                If drDSSTemp.Item("DSS_SEI_DT") <> 0 Then
                    CType(clcDetail.Item("txtSeizoubi" & intDispCurrentIndex.ToString), ClsITY011).Text = Format(drDSSTemp.Item("DSS_SEI_DT"), "00000000")
                Else
                    CType(clcDetail.Item("txtSeizoubi" & intDispCurrentIndex.ToString), ClsITY011).Text = String.Empty
                End If
            Else
                CType(clcDetail.Item("txtSeizoubi" & intDispCurrentIndex.ToString), ClsITY011).Text = String.Empty
            End If

            If Not IsDBNull(drDSSTemp.Item("DSS_SHO_DT")) Then
                If drDSSTemp.Item("DSS_SHO_DT") <> 0 Then
                    CType(clcDetail.Item("txtSyoumibi" & intDispCurrentIndex.ToString), ClsITY011).Text = Format(drDSSTemp.Item("DSS_SHO_DT"), "00000000")
                Else
                    CType(clcDetail.Item("txtSyoumibi" & intDispCurrentIndex.ToString), ClsITY011).Text = String.Empty
                End If
            Else
                CType(clcDetail.Item("txtSyoumibi" & intDispCurrentIndex.ToString), ClsITY011).Text = String.Empty
            End If

            ' ValueText takes the raw column value; the handlers are off here, so these writes do
            ' not flow back into the row.
            With CType(clcDetail.Item("numTanisu" & intDispCurrentIndex.ToString), ClsITY012)
                .ValueText = drDSSTemp.Item("DSS_STN_SU")
            End With
            With CType(clcDetail.Item("numSuryo" & intDispCurrentIndex.ToString), ClsITY012)
                .ValueText = drDSSTemp.Item("DSS_SU")
            End With
        Next

        ' The sum covers all matching working lines, not only the nine visible ones.
        LPsubSum()

        '**************************************************************************************
        If blnInit = True Then
            Dim intIndex As Integer
            Dim drDSS As DataRow
            For intIndex = intDspCount + 1 To intMaxRows
                drDSS = dtDSSTemp.NewRow
                drDSS.Item("DSS_GYO_NO") = intGyo
                drDSS.Item("DSS_DEN_NO") = strDen
                drDSS.Item("DSS_REN_NO") = strRen
                drDSS.Item("DSS_SEI_CD") = strSei
                drDSS.Item("DSS_NOU_DT") = intNou
                drDSS.Item("DSS_SEI_GYO") = intIndex
                ' Zeros mark the line as empty for the row removal in LPblnCheckDetail, which
                ' drops lines whose dates and quantity are all 0.
                drDSS.Item("DSS_SEI_DT") = 0
                drDSS.Item("DSS_SHO_DT") = 0
                drDSS.Item("DSS_STN_SU") = 0
                drDSS.Item("DSS_SU") = 0
                drDSS.Item("DSS_FIL_NUM1") = 0
                drDSS.Item("DSS_FIL_NUM2") = 0
                drDSS.Item("DSS_FIL_NUM3") = 0
                drDSS.Item("DSS_FIL_NUM4") = 0
                drDSS.Item("DSS_FIL_NUM5") = 0
                drcDSSTemp.InsertAt(drDSS, intEPos + intIndex - intDspCount - 1)
            Next

        End If
        '******************************************************************************

    End Sub

    ''' <summary>
    ''' Looks up the unit name for a unit code under COMBSET/TANINM in the subsystem configuration.
    ''' An empty code, a failed lookup, no rows or a null VALUE all give an empty string.
    ''' </summary>
    Private Function LPstrTANIName(ByVal strKubun As String) As String

        Dim drTaniName As DataRow()

        If strKubun = String.Empty Then
            LPstrTANIName = String.Empty
            Exit Function
        End If
        '   単位名取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("COMBSET", "TANINM", strKubun, ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), drTaniName) = False Then
            LPstrTANIName = String.Empty
        ElseIf drTaniName.GetLength(0) = 0 Then
            LPstrTANIName = String.Empty
        Else
            If IsDBNull(drTaniName(0).Item("VALUE")) Then
                LPstrTANIName = String.Empty
            Else
                LPstrTANIName = drTaniName(0).Item("VALUE")
            End If
        End If
    End Function

    ''' <summary>
    ''' Totals DSS_SU over every working line with the master's key, skipping nulls, and shows the
    ''' result in numSuryoSum. LPblnCheckDetail compares this shown total with DSM_SU, so it must be
    ''' refreshed after every quantity change.
    ''' </summary>
    Private Sub LPsubSum()
        '-------------------------------------------------------------------------------
        '   機能:数量合計処理を行う(2001.11.21)ロジック変更
        '   引数:なし
        '-------------------------------------------------------------------------------

        Dim drTmp1 As DataRow
        Dim decTmp As Decimal

        For Each drTmp1 In drcDSSTemp
            If (drTmp1.Item("DSS_DEN_NO") & "") = strDen And _
                (drTmp1.Item("DSS_REN_NO") & "") = strRen And _
                Val(drTmp1.Item("DSS_NOU_DT")) = intNou And _
                drTmp1.Item("DSS_SEI_CD") = strSei And _
                Val(drTmp1.Item("DSS_GYO_NO")) = intGyo _
                        Then
                If Not IsDBNull(drTmp1.Item("DSS_SU")) Then
                    decTmp += drTmp1.Item("DSS_SU")
                End If
            End If
        Next

        numSuryoSum.ValueText = decTmp

    End Sub

    ''' <summary>
    ''' Concatenates every digit in the name, so "numSuryo3" gives 3 and "txtSeizoubi10" gives 10;
    ''' names must carry no other digits.
    ''' </summary>
    Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer
        '-------------------------------------------------------------------------------
        '   機能:コントロール名をもとに表示上の添え字(1-9)を返す
        '   引数:strName コントロール名
        '        (I)
        '   返値:表示上の添え字
        '-------------------------------------------------------------------------------

        Dim intI As Integer
        Dim strWork As String

        For intI = 0 To strName.Length - 1
            If IsNumeric(strName.Chars(intI)) Then
                strWork = strWork & strName.Chars(intI)
            Else
                'DO NOTHING
            End If
        Next

        Return Val(strWork)

    End Function

    Private Function LPintGetDataIndex(ByVal strName As String) As Integer
        '-------------------------------------------------------------------------------
        '   機能:コントロール名をもとにデータ配列上の添え字(0-)を返す
        '   引数:strName コントロール名
        '        (I)
        '   返値:データ配列上の添え字
        '   備考:
        '-------------------------------------------------------------------------------
        Dim intI As Integer
        Dim intTmp As Integer
        Dim drTmp As DataRow

        intTmp = LPintGetDisplayIndex(strName)
        intTmp = intTmp + (intStartRow - 1)

        For intI = 0 To drcDSSTemp.Count - 1
            drTmp = drcDSSTemp.Item(intI)

            If (drTmp.Item("DSS_DEN_NO") & "") = strDen _
                    And (drTmp.Item("DSS_REN_NO") & "") = strRen _
                    And Val(drTmp.Item("DSS_GYO_NO")) = intGyo _
                    And (drTmp.Item("DSS_SEI_CD") & "") = strSei _
                    And Val(drTmp.Item("DSS_NOU_DT")) = intNou _
                    And drTmp.Item("DSS_SEI_GYO") = intTmp Then

                Return intI
            End If
        Next

        Return -1

    End Function


    ''' <summary>
    ''' Validates the nine visible rows and writes normalised dates into the working rows. With
    ''' blnKakutei False it stops there and returns True (the scroll path); with True it checks the
    ''' whole run, asks about warnings, deletes empty lines, compares with the original table and
    ''' fills in missing key columns. Because it clears blnChange, ctlVScrollBar_ValueChanged saves
    ''' and restores the flag around the call.
    ''' </summary>
    Private Function LPblnCheckDetail(ByVal blnKakutei As Boolean) As Boolean
        '----------------------------------------------------------------------------------------------------------------------------------------------
        '   機能：入力チェック処理(確定行キー押下時）
        '   戻値：True:OK/False:NG
        '----------------------------------------------------------------------------------------------------------------------------------------------
        Dim strMSG As String
        Dim slJan As New SortedList
        Const STR_CAPTION As String = "ClsPRISATRO02.LPblnCheck"
        Dim ctlTmp As Control
        Dim arejanTmp As New SortedList
        Dim slReadJan As New SortedList
        Dim slDisplayJan As New SortedList
        Dim colSelectedJan As New Collection
        Dim slTempJan As New SortedList
        Dim colRows As New Collection
        Dim strKey(c_INTMAXDETAIL) As String

        Dim blnRet As Boolean

        Dim drDSSTemp As DataRow
        Dim intDataIndex As Integer

        Dim txtSeizoubi As ClsITY011
        Dim txtSyoumibi As ClsITY011

        '------------------------------------------------------------------------------------------------------------------
        '   単項目チェック
        '-----------------------------------------------------------------------------------------------------------------
        Dim intIndex As Integer
        Dim strCheck As String
        Dim strCheck1, strCheck2 As String
        Dim sMsg As String

        Dim intDetailCount As Integer
        Dim blnUmu As Boolean = False

        Dim blnWarmSeizou As Boolean = True
        Dim blnWarmEximu As Boolean = True

        ' Clears the error marks on the quantity fields before LPblnCheckRound can set them again.
        LPsubReleaseAllError()

        For intIndex = 1 To 9
            txtSeizoubi = CType(clcDetail.Item("txtSeizoubi" & intIndex.ToString), ClsITY011)   '製造日
            txtSyoumibi = CType(clcDetail.Item("txtSyoumibi" & intIndex.ToString), ClsITY011)   '賞味期限日

            If txtSeizoubi.Text.Length <> 0 Then
                ' CheckDateChange returns the normalised date text, or empty for an invalid date;
                ' the first invalid field gets focus and ends the check.
                strCheck1 = ITZ99Z.p_ITZ09B.CheckDateChange(txtSeizoubi.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                If strCheck1 = String.Empty Then

                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Me.Text)
                    txtSeizoubi.Focus()
                    Return False
                Else
                    txtSeizoubi.Text = strCheck1
                    ' The index is taken from the best-before field's name; both fields of a
                    ' screen row share one number, so this is the same line.
                    intDataIndex = LPintGetDataIndex(txtSyoumibi.Name) '添え字を求める
                    drDSSTemp = drcDSSTemp.Item(intDataIndex)
                    drDSSTemp.Item("DSS_SEI_DT") = txtSeizoubi.Text
                End If
            End If

            If txtSyoumibi.Text.Length <> 0 Then
                strCheck2 = ITZ99Z.p_ITZ09B.CheckDateChange(txtSyoumibi.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                If strCheck2 = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Me.Text)
                    txtSyoumibi.Focus()
                    Return False
                Else
                    txtSyoumibi.Text = strCheck2
                    intDataIndex = LPintGetDataIndex(txtSyoumibi.Name) '添え字を求める
                    drDSSTemp = drcDSSTemp.Item(intDataIndex)
                    drDSSTemp.Item("DSS_SHO_DT") = txtSyoumibi.Text
                End If

            End If

            ' A quantity without either date is rejected; a row with no quantity and no dates
            ' passes.
            If txtSeizoubi.Text.Trim.Length = 0 And txtSyoumibi.Text.Trim.Length = 0 _
                    And CType(clcDetail.Item("numSuryo" & intIndex.ToString), ClsITY012).ValueText > 0 Then

                strMSG = "製造年月日、賞味期限年月日どちらか一方は設定して下さい。" & strMSG
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMSG, Me.Text)
                txtSeizoubi.Focus()

                Return False
            End If

            ' The whole-number check applies only when decimals are not allowed and the row has a
            ' date. With default 2 in LPblnCheckRound, a decimal quantity fails unless the
            ' ROUNDCHECK option sets another mode.
            If txtSeizoubi.Text.Trim.Length <> 0 Or txtSyoumibi.Text.Trim.Length _
                    <> 0 Then
                If intDP <> 2 Then
                    If LPblnCheckRound("numSuryo", _
                        CType(clcDetail.Item("numSuryo" & intIndex.ToString), ClsITY012), 2) = False Then
                        strMSG = "不定貫エラーが発生しました。" & strMSG
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMSG, Me.Text)
                        CType(clcDetail.Item("numSuryo" & intIndex.ToString), ClsITY012).Focus()
                        Return False
                    End If
                End If
            End If
        Next


        '   1行も入力がない場合
        If drcDSSTemp.Count = 0 Then
            Return False
        End If

        ' Cleared here so the scroll path starts from no change; the scroll handler restores its
        ' saved value afterwards.
        blnChange = False

        If blnKakutei = True Then
            Dim drDSSTemp2 As DataRow

            'DSS後ろからチェック
            For intIndex = drcDSSTemp.Count - 1 To 0 Step -1
                drDSSTemp2 = drcDSSTemp.Item(intIndex)

                If Val(drDSSTemp2.Item("DSS_GYO_NO")) = intGyo And _
                        (drDSSTemp2.Item("DSS_DEN_NO") & "") = strDen And _
                        (drDSSTemp2.Item("DSS_SEI_CD") & "") = strSei And _
                        Val(drDSSTemp2.Item("DSS_NOU_DT")) = intNou And _
                        (drDSSTemp2.Item("DSS_REN_NO") & "") = strRen Then

                    If Not (drDSSTemp2.Item("DSS_SEI_DT") = 0 And _
                            drDSSTemp2.Item("DSS_SHO_DT") = 0 And _
                            drDSSTemp2.Item("DSS_SU") = 0) Then
                        blnWarmSeizou = False
                    End If

                    If (drDSSTemp2.Item("DSS_SEI_DT") <> 0 Or _
                            drDSSTemp2.Item("DSS_SHO_DT") <> 0) AndAlso _
                            drDSSTemp2.Item("DSS_SU") = 0 Then
                        blnWarmEximu = False
                    End If

                End If

            Next

            If blnWarmEximu = False Then
                strMSG = "数量が設定されていない行があります。"
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMSG, Me.Text)
                Return False
            End If

            ' When at least one line is filled, the shown total must equal the master quantity
            ' DSM_SU exactly. Example: DSM_SU 24 with lines of 10 and 12 fails, while 10 and 14
            ' passes.
            If blnWarmSeizou = False And _
                    Val(drDSMTemp.Item("DSM_SU")) <> Val(numSuryoSum.ValueText) Then
                strMSG = "数量の設定に誤りがあります。"
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMSG, Me.Text)
                Return False
            End If

            '   連続製造日付入力チェック
            If blnWarmSeizou = True Then
                ' Saving with all lines empty is allowed only after the user confirms with OK.
                strMSG = "製造日が1件も登録されていません。"
                strMSG = strMSG & vbCrLf & "このまま登録してもよろしいですか。"
                If MsgBox(strMSG, MsgBoxStyle.Information + MsgBoxStyle.OKCancel, Me.Text.Split("(")(0)) <> MsgBoxResult.Ok Then
                    Return False
                End If
            End If

        Else

            '確定行キーがオフの場合
            Return True

        End If

        '   警告チェック
        If LPblnCheckWarninng() = False Then
            ' Cancel in the warning dialog returns here, before any line is removed.
            Return False
        End If

        '   製造日、賞味期限ともに入力されていない行は削除する
        For intIndex = (drcDSSTemp.Count - 1) To 0 Step -1
            ' Walking backwards keeps the unvisited indexes valid as rows are removed. Any working
            ' row, of this master or another, whose dates and quantity are all 0 is dropped,
            ' padding included.
            drDSSTemp = drcDSSTemp.Item(intIndex)

            If intIndex = 5 Then
                blnChange = False
            End If
            If drDSSTemp.Item("DSS_SEI_DT") = 0 And drDSSTemp.Item("DSS_SHO_DT") = 0 And _
                    drDSSTemp.Item("DSS_SU") = 0 Then
                drcDSSTemp.Remove(drDSSTemp)
            End If
        Next

        ' Compares by position with the caller's original table: a different row count, or any
        ' difference in dates, unit count or quantity at the same index, sets blnChange.
        If drcDSS.Count = drcDSSTemp.Count Then
            Dim drDSS As DataRow
            For intIndex = 0 To drcDSS.Count - 1
                drDSS = drcDSS.Item(intIndex)
                drDSSTemp = drcDSSTemp.Item(intIndex)
                If drDSS.Item("DSS_SEI_DT") = drDSSTemp.Item("DSS_SEI_DT") And _
                        drDSS.Item("DSS_SHO_DT") = drDSSTemp.Item("DSS_SHO_DT") And _
                        drDSS.Item("DSS_STN_SU") = drDSSTemp.Item("DSS_STN_SU") And _
                        drDSS.Item("DSS_SU") = drDSSTemp.Item("DSS_SU") Then
                    'DO NOTHNIG
                Else
                    blnChange = True
                End If
            Next
        Else
            blnChange = True
        End If

        Dim drDSM As DataRow
        drDSM = drDSMTemp
        ' Lines without DSS_SYA_CD, such as padding lines, receive the master's code and key
        ' columns so they carry the same identity as the existing lines when written back.
        For intIndex = 0 To drcDSSTemp.Count - 1

            blnRet = False

            drDSSTemp = drcDSSTemp.Item(intIndex)
            If IsDBNull(drDSSTemp.Item("DSS_SYA_CD")) Then
                blnRet = True
            ElseIf drDSSTemp.Item("DSS_SYA_CD") = 0 Then
                blnRet = True
            End If

            If blnRet = True Then
                drDSSTemp.Item("DSS_SYA_CD") = drDSM.Item("DSM_SYA_CD")
                drDSSTemp.Item("DSS_BST_CD") = drDSM.Item("DSM_BST_CD")
                drDSSTemp.Item("DSS_MSE_CD") = drDSM.Item("DSM_MSE_CD")
                drDSSTemp.Item("DSS_SEI_CD") = drDSM.Item("DSM_SEI_CD")
                drDSSTemp.Item("DSS_TRI_CD") = drDSM.Item("DSM_TRI_CD")
                drDSSTemp.Item("DSS_NOU_DT") = drDSM.Item("DSM_NOU_DT")
                drDSSTemp.Item("DSS_DEN_NO") = drDSM.Item("DSM_DEN_NO")
                drDSSTemp.Item("DSS_REN_NO") = drDSM.Item("DSM_REN_NO")
                drDSSTemp.Item("DSS_GYO_NO") = intGyo
            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' A required-field check driven by the control's Tag. An empty Tag passes unless blnDefault is
    ''' set, and a Tag of False passes; otherwise a numeric field fails on 0 and a text field fails
    ''' when blank.
    ''' </summary>
    Private Function LPblnCheckInput(ByRef ctl As Control, ByVal blnNumber As Boolean, _
                                      ByVal blnDefault As Boolean) As Boolean
        '----------------------------------------------------------------------------------------------------------------------------------------
        '   機能：内容に応じた入力チェック処理（単項目チェック※親子関連連項目　初期値設定処理）
        '   引数：ctl        チェック対象のコントロール（(I/O)
        '         blnNumber  数字（数字：True　文字列:False）    (I)
        '         blnDefault 初期値を行う場合 True               (I)
        '   戻値：True:OK/False:NG
        '   備考：
        '----------------------------------------------------------------------------------------------------------------------------------------
        If ctl.Tag = String.Empty Then
            If blnDefault = False Then
                'チェック済み
                Return True
            End If
        ElseIf CBool(ctl.Tag) = False Then
            Return True
        End If

        If blnNumber = True Then
            '数字の場合 
            If CType(ctl, ClsITY012).ValueText = 0 Then
                Return False
            End If
        Else
            '数字以外の場合
            If ctl.Text.TrimEnd = String.Empty Then
                Return False
            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' Reads the ROUNDCHECK option for strName; a missing or 0 value falls back to intDefault. Mode
    ''' 2 marks the control and fails when ValueText has a decimal part; mode 1 and any other value
    ''' pass.
    ''' </summary>
    Private Function LPblnCheckRound(ByVal strName As String, ByRef num As ClsITY012, ByVal intDefault As Integer) As Boolean
        '-------------------------------------------------------------------------------
        '   機能:不定貫チェック処理
        '   引数:strName デフォルトの名前
        '        (I)
        '        num コントロール
        '        (I)
        '        intDeafualt デフォルトキー
        '        (I)
        '   返値:
        '   備考:
        '-------------------------------------------------------------------------------
        Dim intRoundCheck As Integer = 1
        Dim intPos As Integer

        intRoundCheck = Val(LPstrGetFuncInfo(strName, "ROUNDCHECK"))
        If intRoundCheck = 0 Then
            intRoundCheck = intDefault
        End If

        Select Case intRoundCheck
            Case 1
                'DO NOTHING
            Case 2
                '小数点がある場合エラー
                If ITA099.IsExistDecimal(num.ValueText) = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(num)
                    Return False
                End If
        End Select

        Return True


    End Function

    ''' <summary>
    ''' Picks the rounding helper from the ROUNDOPERATION option for strName: 1 RoundDown, 2 Round,
    ''' 3 RoundUp, anything else RoundDown; a missing or 0 option uses intDefault. Example: no
    ''' option with intDefault 1 gives ITA099.RoundDown(decPara, intDec).
    ''' </summary>
    Private Function LPdecOpeRound(ByVal strName As String, ByVal decPara As Decimal, ByVal intDec As Integer, ByVal intDefault As Integer) As Decimal
        '-------------------------------------------------------------------------------
        '   機能:オペレーションラウンド制御処理
        '   引数:strName デフォルトの名前
        '        (I)
        '        decPara 計算前のパラメータ
        '        (I)
        '        intDec 小数点位置
        '        (I)
        '   返値:変換値
        '   備考:
        '-------------------------------------------------------------------------------
        Dim intPos As Integer = 1
        intPos = Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION"))
        If intPos = 0 Then
            intPos = intDefault
        End If

        Select Case intPos
            Case 1
                Return ITA099.RoundDown(decPara, intDec)
            Case 2
                Return ITA099.Round(decPara, intDec)
            Case 3
                Return ITA099.RoundUp(decPara, intDec)
            Case Else
                Return ITA099.RoundDown(decPara, intDec)
        End Select

    End Function

    ''' <summary>
    ''' Returns VALUE from the first CONTROL entry for this form, control name and option name in
    ''' the module table, or empty when nothing matches. Val of the empty result is 0, which both
    ''' callers treat as "use the default".
    ''' </summary>
    Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String
        '-------------------------------------------------------------------------------
        '   機能:オブジェクト情報を取得する
        '   引数:strName コントロール名
        '        (I)
        '        strOptionName 情報種別
        '   返値:情報
        '   備考:
        '-------------------------------------------------------------------------------
        Dim drTmp() As DataRow


        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, strOptionName, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), drTmp)

        If drTmp.GetLength(0) = 0 Then
            Return String.Empty
        Else
            Return drTmp(0).Item("VALUE")
        End If


    End Function


#End Region

#Region "***** イベント処理 *****************************************************************************************************"
    ''' <summary>
    ''' Tells the two toolbars apart by control name. Exit closes the form, which lets OnClosing
    ''' prompt about unsaved edits; button 0 of the main toolbar runs the full check, writes back
    ''' and closes.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()

            Case "ctlToolBar"
                ' ０：更新ボタンが押された場合
                Dim intIndex As Integer = ctlToolBar.Buttons.IndexOf(e.Button)
                If intIndex = 0 Then
                    If LPblnCheckDetail(True) = False Then   '確定行キーありの場合
                        Return
                    End If
                    ' Cleared after a successful check so that Me.Close below does not ask about
                    ' unsaved changes.
                    blnChange = False '確定処理行が１行もない場合でも画面を抜けられる事
                    LPsubUpdateDSS()
                    ITZ99Z.p_ITZ09C.ShowMsgBox(12, String.Empty, Me.Text)
                    Me.Close()
                End If

        End Select
    End Sub


    ''' <summary>
    ''' Copies a quantity field and its row's unit count into the working row, marks the form
    ''' changed and refreshes the total; read-only fields are ignored.
    ''' </summary>
    Private Sub numDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '-------------------------------------------------------------------------------
        '   機能:数量入力時の処理
        '   備考:
        '-------------------------------------------------------------------------------
        Dim strName As String
        Dim strRow As String
        Dim intDataCurrentIndex As Integer

        Dim drDSSTemp As DataRow
        If CType(sender, ClsITY012).ReadOnly = True Then Return

        strName = CType(sender, Control).Name
        Select Case strName
            ' This is a string range test on the name: numTanisu and numSuryoSum sort outside it,
            ' while numSuryo10 sorts inside it.
            Case "numSuryo1" To "numSuryo" & 9.ToString
                strRow = LPintGetDisplayIndex(CType(sender, Control).Name).ToString '行判定
                intDataCurrentIndex = LPintGetDataIndex(CType(sender, Control).Name)  '添え字を求める
                drDSSTemp = drcDSSTemp.Item(intDataCurrentIndex)
                drDSSTemp.Item("DSS_SU") = CType(sender, ClsITY012).ValueText

                drDSSTemp.Item("DSS_STN_SU") = CType(clcDetail.Item("numTanisu" & strRow), ClsITY012).ValueText
                blnChange = True
                LPsubSum()
        End Select

    End Sub

    ''' <summary>
    ''' Any edit marks the form changed. The stored date follows the text only when the text is
    ''' empty (stored as 0) or is 4, 6 or 8 characters long, so other partial input keeps the
    ''' previous value.
    ''' </summary>
    Private Sub txtDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '-------------------------------------------------------------------------------
        '   機能:文字入力時の処理
        '   備考:
        '-------------------------------------------------------------------------------
        Dim strName As String
        Dim strRow As String
        Dim intDataCurrentIndex As Integer

        If CType(sender, ClsITY011).ReadOnly = True Then Return
        blnChange = True

        Select Case CType(sender, Control).Name
            ' txtSyoumibi names sort after txtSeizoubi9, so each date column reaches only its own
            ' branch.
            Case "txtSeizoubi1" To "txtSeizoubi" & 9.ToString
                If CType(sender, ClsITY011).Text.Length = 0 Then
                    strRow = LPintGetDisplayIndex(CType(sender, Control).Name).ToString
                    intDataCurrentIndex = LPintGetDataIndex(CType(sender, Control).Name)  '添え字を求める
                    drcDSSTemp.Item(intDataCurrentIndex).Item("DSS_SEI_DT") = 0
                End If

                If CType(sender, ClsITY011).Text.Length = 4 _
                    Or CType(sender, ClsITY011).Text.Length = 6 _
                    Or CType(sender, ClsITY011).Text.Length = 8 Then

                    strRow = LPintGetDisplayIndex(CType(sender, Control).Name).ToString
                    intDataCurrentIndex = LPintGetDataIndex(CType(sender, Control).Name)  '添え字を求める
                    ' The raw text goes into the numeric column; LPblnCheckDetail later overwrites
                    ' it with the normalised date.
                    drcDSSTemp.Item(intDataCurrentIndex).Item("DSS_SEI_DT") = CType(sender, ClsITY011).Text

                End If

            Case "txtSyoumibi1" To "txtSyoumibi" & 9.ToString

                If CType(sender, ClsITY011).Text.Length = 0 Then
                    strRow = LPintGetDisplayIndex(CType(sender, Control).Name).ToString
                    intDataCurrentIndex = LPintGetDataIndex(CType(sender, Control).Name)  '添え字を求める
                    drcDSSTemp.Item(intDataCurrentIndex).Item("DSS_SHO_DT") = 0
                End If
                If CType(sender, ClsITY011).Text.Length = 4 _
                    Or CType(sender, ClsITY011).Text.Length = 6 _
                    Or CType(sender, ClsITY011).Text.Length = 8 Then

                    strRow = LPintGetDisplayIndex(CType(sender, Control).Name).ToString
                    intDataCurrentIndex = LPintGetDataIndex(CType(sender, Control).Name)  '添え字を求める
                    drcDSSTemp.Item(intDataCurrentIndex).Item("DSS_SHO_DT") = CType(sender, ClsITY011).Text
                End If

        End Select


    End Sub

    ''' <summary>
    ''' On leaving a date field, an empty text stores 0. Otherwise the text is normalised by
    ''' CheckDateChange and written back, and setting Text raises TextChanged, so
    ''' txtDetail_TextChanged stores the normalised form. An invalid date only shows a message, and
    ''' the row keeps what TextChanged last stored.
    ''' </summary>
    Private Sub txtDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        '-------------------------------------------------------------------------------
        '   機能:文字入力完了時のチェック処理
        '   備考:
        '-------------------------------------------------------------------------------
        Dim strName As String
        Dim intDataCurrentIndex As Integer
        Dim strValue As String

        If CType(sender, ClsITY011).ReadOnly = True Then Return

        ' Skips disabled fields unless the call passes EventArgs.Empty.
        If CType(sender, Control).Enabled = False And (e Is EventArgs.Empty) = False Then Return

        Select Case CType(sender, Control).Name
            Case "txtSeizoubi1" To "txtSeizoubi" & 9.ToString
                If CType(sender, ClsITY011).Text.Length = 0 Then
                    strName = LPintGetDisplayIndex(CType(sender, Control).Name).ToString
                    intDataCurrentIndex = LPintGetDataIndex(CType(sender, Control).Name)
                    drcDSSTemp.Item(intDataCurrentIndex).Item("DSS_SEI_DT") = 0
                    Return
                End If

                strValue = ITZ99Z.p_ITZ09B.CheckDateChange(CType(sender, ClsITY011).Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                If strValue = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Me.Text)
                    Exit Sub
                Else
                    CType(sender, ClsITY011).Text = strValue

                End If

            Case "txtSyoumibi1" To "txtSyoumibi" & 9.ToString

                If CType(sender, ClsITY011).Text.Length = 0 Then
                    strName = LPintGetDisplayIndex(CType(sender, Control).Name).ToString
                    intDataCurrentIndex = LPintGetDataIndex(CType(sender, Control).Name)
                    drcDSSTemp.Item(intDataCurrentIndex).Item("DSS_SHO_DT") = 0
                    Return
                End If
                strValue = ITZ99Z.p_ITZ09B.CheckDateChange(CType(sender, ClsITY011).Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                If strValue = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Me.Text)
                    Exit Sub
                Else
                    CType(sender, ClsITY011).Text = strValue
                End If
        End Select


    End Sub


    ''' <summary>
    ''' Derives a row's unit count from its quantity and the case size in lblIrisu and rounds it by
    ''' the ROUNDOPERATION option for numTanisu (default 1) to the decimal places of numTanisu1. It
    ''' shows the result and stores both values in the working row.
    ''' </summary>
    Private Sub numCalc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '-------------------------------------------------------------------------------
        '   機能:数量入力時の処理
        '   備考:
        '-------------------------------------------------------------------------------
        Dim strDispIndex As String
        Dim strRow As String
        Dim intDataIndex As Integer
        Dim drDSSTmp As DataRow

        Dim dblTanisu As Double
        Dim dblIrisu As Double
        Dim dblSuryo As Double

        strDispIndex = LPintGetDisplayIndex(CType(sender, Control).Name).ToString '行判定

        intDataIndex = LPintGetDataIndex(CType(sender, Control).Name)  '添え字を求める

        ' Returns when the line index lies past the last working row.
        If intDataIndex > drcDSSTemp.Count - 1 Then Exit Sub

        drDSSTmp = drcDSSTemp.Item(intDataIndex)
        ' The case size is parsed from the formatted label; an empty label or 0 gives a unit count
        ' of 0 instead of dividing. Example: a quantity of 36 with a case size of 12 gives 3
        ' before rounding.
        If lblIrisu.Text.Length <> 0 Then
            dblIrisu = CType(lblIrisu.Text, Double)
        End If
        dblSuryo = CType(clcDetail.Item("numSuryo" & strDispIndex), ClsITY012).ValueText
        If dblIrisu = 0 Then
            dblTanisu = 0
        Else
            dblTanisu = CType(dblSuryo / dblIrisu, Double)
        End If
        dblTanisu = LPdecOpeRound("numTanisu", dblTanisu, numTanisu1.DecimalPlace, 1)
        ' Setting numTanisu raises numDetail_TextChanged, which ignores this name because it lies
        ' outside the numSuryo range.
        CType(clcDetail.Item("numTanisu" & strDispIndex), ClsITY012).ValueText = dblTanisu

        drDSSTmp.Item("DSS_SU") = CType(sender, ClsITY012).ValueText
        drDSSTmp.Item("DSS_STN_SU") = CType(clcDetail.Item("numTanisu" & strDispIndex), ClsITY012).ValueText

    End Sub

    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged
        '-------------------------------------------------------------------------------
        '   機能:スクロールバー操作時の処理。
        '   引数:なし
        '   備考:スクロールバー操作により１行だけ移動する
        '-------------------------------------------------------------------------------
        Dim blnChangeTmp As Boolean = blnChange
        '入力された内容のチェックを行う
        If LPblnCheckDetail(False) = False Then
            Call LPsubSetEvent(False)
            ctlVScrollBar.Value = intStartRow
            Call LPsubSetEvent(True)
            Exit Sub
        End If
        ' LPblnCheckDetail clears blnChange, so the saved value is restored to keep the close
        ' prompt for edits made before scrolling.
        blnChange = blnChangeTmp
        ' The scroll value becomes the line shown in row 1, which both LPsubDisplay and
        ' LPintGetDataIndex use.
        intStartRow = ctlVScrollBar.Value
        '行選択値更新
        Call LPsubSetEvent(False)
        Call LPsubDisplay(False)    '表示処理

        '   イベント追加
        Call LPsubSetEvent(True)
    End Sub


    ''' <summary>
    ''' Fails when the manufacture date is after today, or, when DSM_USE_DT is set and nonzero, when
    ''' it is before that date.
    ''' </summary>
    Private Function LPblnCheckSeiDate(ByVal txtSDate As TextBox) As Boolean
        '-------------------------------------------------------------------------------
        '   機能:製造日チェック処理
        '   引数:txtSDate 製造日
        '        (I)
        '   返値:
        '   備考:
        '-------------------------------------------------------------------------------

        If txtSDate.Text > strNowYMD Then
            Return False
        End If

        If IIf(IsDBNull(drDSMTemp.Item("DSM_USE_DT")), 0, drDSMTemp.Item("DSM_USE_DT")) <> 0 Then
            If txtSDate.Text < drDSMTemp.Item("DSM_USE_DT") Then
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the caller's detail table from the working rows in their current order. Lines of
    ''' this master are renumbered 1 to n in DSS_SEI_GYO, and lines of other masters keep their
    ''' numbers. The master row then gets the first line's two dates and the count n in DSM_SEI_GYO.
    ''' Example: remaining lines numbered 1, 3 and 7 become 1, 2 and 3, and DSM_SEI_GYO is 3.
    ''' </summary>
    Private Sub LPsubUpdateDSS()
        '-------------------------------------------------------------------------------
        '   機能:他にもデータのある行があればデータを追加する
        '   引数:
        '   備考:
        '       
        '-------------------------------------------------------------------------------
        Dim intIndex As Integer
        Dim drTmp As DataRow
        Dim intTmp As Integer
        Dim drDSS As DataRow
        Dim intSeiDt As Integer
        Dim intShoDt As Integer

        intTmp = 0
        ' Clearing first works because the working copy holds every row of the caller's table,
        ' including other masters' lines copied in the constructor.
        dtDSSTemp2.Clear()
        For intIndex = 0 To drcDSSTemp.Count - 1

            drDSS = dtDSSTemp2.NewRow
            drDSS.Item("DSS_SYA_CD") = drcDSSTemp.Item(intIndex).Item("DSS_SYA_CD")
            drDSS.Item("DSS_BST_CD") = drcDSSTemp.Item(intIndex).Item("DSS_BST_CD")
            drDSS.Item("DSS_MSE_CD") = drcDSSTemp.Item(intIndex).Item("DSS_MSE_CD")
            drDSS.Item("DSS_SEI_CD") = drcDSSTemp.Item(intIndex).Item("DSS_SEI_CD")
            drDSS.Item("DSS_TRI_CD") = drcDSSTemp.Item(intIndex).Item("DSS_TRI_CD")
            drDSS.Item("DSS_NOU_DT") = drcDSSTemp.Item(intIndex).Item("DSS_NOU_DT")
            drDSS.Item("DSS_DEN_NO") = drcDSSTemp.Item(intIndex).Item("DSS_DEN_NO")
            drDSS.Item("DSS_GYO_NO") = drcDSSTemp.Item(intIndex).Item("DSS_GYO_NO")
            drDSS.Item("DSS_REN_NO") = drcDSSTemp.Item(intIndex).Item("DSS_REN_NO")
            drDSS.Item("DSS_SEI_DT") = drcDSSTemp.Item(intIndex).Item("DSS_SEI_DT")
            drDSS.Item("DSS_SHO_DT") = drcDSSTemp.Item(intIndex).Item("DSS_SHO_DT")

            If drDSS.Item("DSS_DEN_NO") & "" = strDen And _
                    drDSS.Item("DSS_REN_NO") & "" = strRen And _
                    drDSS.Item("DSS_SEI_CD") & "" = strSei And _
                    Val(drDSS.Item("DSS_NOU_DT")) = intNou And _
                    Val(drDSS.Item("DSS_GYO_NO")) = intGyo Then
                intTmp = intTmp + 1
                drDSS.Item("DSS_SEI_GYO") = intTmp
                ' The first matching line in table order supplies the master's dates; with no
                ' matching line, they stay 0.
                If intTmp = 1 Then
                    intSeiDt = drDSS.Item("DSS_SEI_DT")
                    intShoDt = drDSS.Item("DSS_SHO_DT")
                End If
            Else
                drDSS.Item("DSS_SEI_GYO") = drcDSSTemp.Item(intIndex).Item("DSS_SEI_GYO")
            End If
            drDSS.Item("DSS_SEI_DT") = drcDSSTemp.Item(intIndex).Item("DSS_SEI_DT")
            drDSS.Item("DSS_SHO_DT") = drcDSSTemp.Item(intIndex).Item("DSS_SHO_DT")
            drDSS.Item("DSS_STN_SU") = drcDSSTemp.Item(intIndex).Item("DSS_STN_SU")
            drDSS.Item("DSS_SU") = drcDSSTemp.Item(intIndex).Item("DSS_SU")
            drDSS.Item("DSS_FIL_NUM1") = drcDSSTemp.Item(intIndex).Item("DSS_FIL_NUM1")
            drDSS.Item("DSS_FIL_NUM2") = drcDSSTemp.Item(intIndex).Item("DSS_FIL_NUM2")
            drDSS.Item("DSS_FIL_NUM3") = drcDSSTemp.Item(intIndex).Item("DSS_FIL_NUM3")
            drDSS.Item("DSS_FIL_NUM4") = drcDSSTemp.Item(intIndex).Item("DSS_FIL_NUM4")
            drDSS.Item("DSS_FIL_NUM5") = drcDSSTemp.Item(intIndex).Item("DSS_FIL_NUM5")

            drcDSSTemp2.Add(drDSS)

        Next

        drDSMTemp.Item("DSM_SEI_DT") = intSeiDt
        drDSMTemp.Item("DSM_SHO_DT") = intShoDt
        drDSMTemp.Item("DSM_SEI_GYO") = intTmp


    End Sub

    ''' <summary>
    ''' Tag is saved and restored around ReleaseCtlError, so the value that LPblnCheckInput reads
    ''' survives the release.
    ''' </summary>
    Private Sub LPsubReleaseAllError()
        '-------------------------------------------------------------------------------
        '   機能:エラー解除（表示にあらわれるコントロールのみを対象)
        '   引数:
        '   備考:全解されてしまう罠、不定貫ならまた立ちます 
        '-------------------------------------------------------------------------------
        Dim intIndex As Integer

        For intIndex = 1 To c_INTMAXDETAIL
            Dim strTmp As String = CStr(clcDetail.Item("numSuryo" & intIndex.ToString).Tag)
            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numSuryo" & intIndex.ToString))
            clcDetail.Item("numSuryo" & intIndex.ToString).Tag = strTmp
        Next

    End Sub

    ''' <summary>
    ''' Scans the master's lines and sets one flag per warning kind for each date column, then shows
    ''' a single OK/Cancel dialog listing them; OK, or having no warnings, returns True. The loop
    ''' stops early once all three manufacture flags are set, so best-before flags from later lines
    ''' are not gathered.
    ''' </summary>
    Private Function LPblnCheckWarninng() As Boolean
        '-------------------------------------------------------------------------------
        '   機能:警告チェック
        '   引数:
        '   返り値: True = 続行　False = キャンセル
        '   備考:
        '-------------------------------------------------------------------------------
        Dim intIndex As Integer
        Dim strSeiDt As String
        Dim strShoDt As String
        Dim strMsgSeizou As String
        Dim strMsgEximu As String
        Dim drDSSTmp As DataRow

        Dim blnSeiNull As Boolean = False
        Dim blnSeiKako As Boolean = False
        Dim blnSeiNow As Boolean = False
        Dim blnShoNull As Boolean = False
        Dim blnShoKako As Boolean = False
        Dim blnShoNow As Boolean = False

        For intIndex = 0 To drcDSSTemp.Count - 1
            drDSSTmp = drcDSSTemp.Item(intIndex)
            If Val(drDSSTmp.Item("DSS_GYO_NO")) = intGyo And _
                    (drDSSTmp.Item("DSS_DEN_NO") & "") = strDen And _
                    (drDSSTmp.Item("DSS_SEI_CD") & "") = strSei And _
                    Val(drDSSTmp.Item("DSS_NOU_DT")) = intNou And _
                    (drDSSTmp.Item("DSS_REN_NO") & "") = strRen Then


                ' The manufacture date counts as missing when it is null, or when it is 0 or
                ' invalid on a line that has a quantity or a valid best-before date.
                If IsDBNull(drDSSTmp.Item("DSS_SEI_DT")) Then
                    '入力がない場合
                    blnSeiNull = True
                Else
                    ' A valid date after today sets blnSeiKako; otherwise, a date before
                    ' DSM_USE_DT sets blnSeiNow.
                    strSeiDt = ITZ99Z.p_ITZ09B.CheckDateChange(drDSSTmp.Item("DSS_SEI_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    If drDSSTmp.Item("DSS_SEI_DT") = 0 Or strSeiDt = String.Empty Then
                        If Not IsDBNull(drDSSTmp.Item("DSS_SU")) Then
                            If drDSSTmp.Item("DSS_SU") > 0 Then
                                blnSeiNull = True
                            End If
                        End If
                        If Not IsDBNull(drDSSTmp.Item("DSS_SHO_DT")) Then
                            strShoDt = ITZ99Z.p_ITZ09B.CheckDateChange(drDSSTmp.Item("DSS_SHO_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                            If Not (drDSSTmp.Item("DSS_SHO_DT") = 0 Or strShoDt = String.Empty) Then
                                blnSeiNull = True
                            End If
                        End If

                    Else
                        '未来日チェック
                        If drDSSTmp.Item("DSS_SEI_DT") > strNowYMD Then
                            blnSeiKako = True
                        Else
                            '使用期限
                            If Not IsDBNull(drDSMTemp.Item("DSM_USE_DT")) Then
                                If drDSSTmp.Item("DSS_SEI_DT") <> 0 Then
                                    If drDSSTmp.Item("DSS_SEI_DT") < drDSMTemp.Item("DSM_USE_DT") Then
                                        blnSeiNow = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If IsDBNull(drDSSTmp.Item("DSS_SHO_DT")) Then
                    '入力がない場合
                    blnShoNull = True
                Else
                    ' The best-before date counts as missing when it is 0 or invalid on a line
                    ' with a quantity. A valid one before today sets blnShoKako, and one before
                    ' DSM_UGS_DT sets blnShoNow, each independently.
                    strShoDt = ITZ99Z.p_ITZ09B.CheckDateChange(drDSSTmp.Item("DSS_SHO_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    If drDSSTmp.Item("DSS_SHO_DT") = 0 Or strShoDt = String.Empty Then
                        If Not IsDBNull(drDSSTmp.Item("DSS_SU")) Then
                            If drDSSTmp.Item("DSS_SU") > 0 Then
                                blnShoNull = True
                            End If
                        End If
                    Else
                        If drDSSTmp.Item("DSS_SHO_DT") < strNowYMD Then
                            blnShoKako = True
                        End If

                        '受納期限
                        If Not IsDBNull(drDSMTemp.Item("DSM_UGS_DT")) Then
                            If drDSSTmp.Item("DSS_SHO_DT") <> 0 Then
                                If drDSSTmp.Item("DSS_SHO_DT") < drDSMTemp.Item("DSM_UGS_DT") Then
                                    blnShoNow = True
                                End If
                            End If
                        End If
                    End If

                End If
                '全てのケースを通過したらループを抜ける
                If blnSeiNull = True And _
                        blnSeiKako = True And _
                        blnSeiNow = True Then
                    Exit For
                End If
            End If
        Next


        strMsgSeizou = String.Empty
        strMsgEximu = String.Empty

        '   製造日の場合
        If blnSeiNull = True Then
            '入力がない場合
            strMsgSeizou = "未入力" & vbCrLf
        End If

        ' Each assignment replaces the column's text rather than appending to it, so only the last
        ' set kind is listed. Example: with blnSeiNull and blnSeiKako both True, only 未来日 appears.
        If blnSeiKako = True Then
            '現在よりも未来の場合
            strMsgSeizou = "未来日" & vbCrLf
        End If

        If blnSeiNow = True Then
            '使用期限より過去の場合
            strMsgSeizou = "受入限界製造日を経過した日付" & vbCrLf
        End If

        If blnShoNull = True Then
            '入力がない場合
            strMsgEximu = "未入力" & vbCrLf
        End If

        If blnShoKako = True Then
            '現在よりも過去の場合
            strMsgEximu = "過去日" & vbCrLf
        End If

        If blnShoNow = True Then
            '受納期限より過去の場合
            strMsgEximu = "受入限界賞味期限日より過去の日付" & vbCrLf
        End If

        If strMsgSeizou <> String.Empty Then
            strMsgSeizou = "製造日に以下のような日付が指定されました。" & vbCrLf & strMsgSeizou
            strMsgSeizou = strMsgSeizou & vbCrLf
        End If

        If strMsgEximu <> String.Empty Then
            strMsgEximu = "賞味期限日に以下のような日付が指定されました。" & vbCrLf & strMsgEximu
            strMsgEximu = strMsgEximu & vbCrLf
        End If

        ' Both sections are joined and the user decides; Cancel returns False, which stops
        ' LPblnCheckDetail before any line is removed.
        If strMsgSeizou <> String.Empty Or strMsgEximu <> String.Empty Then
            strMsgSeizou = strMsgSeizou & strMsgEximu
            strMsgSeizou = strMsgSeizou & "処理を続けてよろしいですか。"
            If MsgBox(strMsgSeizou, MsgBoxStyle.OKCancel + MsgBoxStyle.Information, Me.Text.Split("(")(0)) = MsgBoxResult.Ok Then
                Return True
            Else
                Return False
            End If
        End If

        Return True

    End Function


#End Region
End Class

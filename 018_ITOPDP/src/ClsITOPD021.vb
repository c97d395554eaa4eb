' Sends shipment-report data for the chain and vendor codes held in ITZ99Z, and can optionally
' print a proof list afterwards. The data is either sent for the first time, filtered by delivery
' date, or sent again, filtered by an earlier send timestamp when chkSaiSoushin is checked.
' Loading the form applies configuration, fills cboSyoriDate through LPblnSetcboDate and writes a
' start entry to the operation history; closing drops that configuration and writes an end entry.
' The send button runs a fixed chain: input check, LP_DataCheckProc, LP_CreateDataSet into dsTemp,
' getGenTankCheck, ClsITOPD022.ControlProc, LPblnUpdCMH and then the optional ClsITOPD031
' printing. The checkbox state drives the combo list, the label and the WHERE clause of every
' query, so those queries must stay in step with one another.
Imports ITZP
Imports ITOP

Public Class ClsITOPD021
    Inherits ClsITZ013

#Region " 変数設定 "

    'クラス
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Shared helper object; it is created here or passed in, and is then handed on unchanged to
    ''' ClsITOPD022 and ClsITOPD031.
    ''' </summary>
    Private ITOPD099 As ClsITOPD099

    ''' <summary>
    ''' Set only by the three-argument constructor; the other two constructors leave it Nothing, and
    ''' it is passed on as is to ClsITOPD022 and ClsITOPD031.
    ''' </summary>
    Private ITO99Z As ClsITO99Z

    'データセット
    Public dsTemp As DataSet        '一時保存
    ''' <summary>
    ''' Filled only by LP_CreateDataSetProof, whose table layout comes from the report schema file
    ''' rather than from the query.
    ''' </summary>
    Public dsTempProof As DataSet        '一時保存(プルーフリスト用)
    ''' <summary>
    ''' Receives the combo text in LP_DataCheckProc whenever a date or timestamp filter is applied
    ''' there.
    ''' </summary>
    Private datSyori As String      '処理年月日
    ''' <summary>
    ''' Copied from objITOPD022.datEnd only after a successful send; LP_CreateDataSetProof reads it
    ''' to fill RC032_SHS_DT for every proof row.
    ''' </summary>
    Private datEnd As String        '処理終了年月日

#End Region

#Region " ユーザー定数定義 "

    ''' <summary>
    ''' Together with strSysSubID, this is the key for GetConfFile and DropConfData; the sub ID also
    ''' names the table read from p_dsFuncConf.
    ''' </summary>
    Private Const strSysID As String = "ITOPD"        'システムID
    Private Const strSysSubID As String = "ITOPD02"     'サブシステムID

#End Region

#Region " コンストラクタ "

    ''' <summary>
    ''' Builds its own ITZ99Z and ITOPD099, so this screen then has no session codes in common with
    ''' its caller unless they are set on the new objects.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' New instances are created here; the overloads below store the caller's instances
        ' instead.
        ITZ99Z = New ClsITZ99Z()
        ITOPD099 = New ClsITOPD099()

    End Sub

    ''' <summary>
    ''' Stores the caller's ITZ99Z, so p_strChainCD and p_strVenderCD, which every query here
    ''' filters on, come from the caller's session.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099)
        MyBase.New()
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITOPD099 = paraITOPD099

    End Sub

    ''' <summary>
    ''' Same as the two-argument overload, and also keeps the ITO99Z that ClsITOPD022 and
    ''' ClsITOPD031 receive later.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099, ByVal paraITO99Z As ClsITO99Z)
        MyBase.New()
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITOPD099 = paraITOPD099

        ITO99Z = paraITO99Z

    End Sub

#End Region

#Region " フォームロード処理 & フォームクローズ処理 "

    ''' <summary>
    ''' Order on load: apply configured form properties, fill the combo for the checkbox's initial
    ''' state, hide the toolbar, set the label, repaint, then log the start of the screen.
    ''' </summary>
    Protected Overloads Overrides Sub OnLoad(ByVal e As EventArgs)

        '-------------------------------------------------------------------------------
        ' 構成情報 取得処理
        '-------------------------------------------------------------------------------
        If ITZ99Z.p_ITZ09E.GetConfFile(strSysID, strSysSubID) = True Then
            With ITZ99Z.p_ITZ09E
                ' SetFrmProp runs only when GetConfFile returns True; otherwise the form keeps its
                ' designer settings.
                Call .SetFrmProp("ClsITOPD021", Me, .p_dsFuncConf.Tables(strSysSubID))
            End With
        End If

        ' The combo list depends on chkSaiSoushin, so it is built from the checkbox state the form
        ' starts with.
        Call LPblnSetcboDate()
        Call LP_SetDisplayStatus()
        Call LP_InitForm()

        ' Repaints the form so the filled combo and the label show before the history write runs.
        Me.Refresh()

        '-------------------------------------------------------------------------------
        ' オペレーション履歴の出力（画面の開始）
        '-------------------------------------------------------------------------------
        With ITZ99Z
            ' The history text is the form name plus "開始"; OnClosed writes the matching "終了" entry
            ' with the same chain and vendor fields.
            Call .p_ITZ09F.WriteOPHistory(2, .p_strChainCD, .p_strChainNM, .p_strVenderCD, .p_strVenderNM, .p_ITZ09C.GetFormName(Me), .p_ITZ09C.GetFormName(Me) & "開始")
        End With

    End Sub

    ''' <summary>
    ''' Has an empty body, so closing the form runs no code here.
    ''' </summary>
    Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Releases the configuration loaded in OnLoad, using the same system and subsystem IDs, and
    ''' then logs the end of the screen.
    ''' </summary>
    Protected Overloads Overrides Sub OnClosed(ByVal e As EventArgs)

        ' Both calls go through the shared ITZ99Z, so its chain and vendor names at close time are
        ' what get logged.
        With ITZ99Z
            '-------------------------------------------------------------------------------
            ' 構成情報 破棄処理
            '-------------------------------------------------------------------------------
            Call .p_ITZ09E.DropConfData(strSysID, strSysSubID)

            '-------------------------------------------------------------------------------
            ' オペレーション履歴の出力（画面の終了）
            '-------------------------------------------------------------------------------
            Call .p_ITZ09F.WriteOPHistory(2, .p_strChainCD, .p_strChainNM, .p_strVenderCD, .p_strVenderNM, .p_ITZ09C.GetFormName(Me), .p_ITZ09C.GetFormName(Me) & "終了")
        End With

    End Sub

#End Region

#Region " ツールバー制御関連 "

    ' *******************************************************************************
    '   機能      : ツールバーのイベントを制御する
    '   返り値    : なし
    '               
    '   機能説明  : ツールバーの、「終了」ボタンが押された場合に処理を行う
    '   備考      : 
    ' *******************************************************************************
    Protected Overloads Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, _
                                                   ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                                   Handles ctlToolBar_Exit.ButtonClick

        ' Position of the clicked button within the ctlToolBar_Exit button collection.
        Dim intIndex As Integer

        ' IndexOf returns the button's position, so the behaviour depends on the order of buttons
        ' on that toolbar.
        intIndex = Me.ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        ' Only the first button (index 0) does anything; clicks on any other button fall through
        ' with no effect.
        Select Case intIndex
            Case 0
                '「終了」ボタン
                Me.Close()
            ' Any other index is ignored.
            Case Else

        End Select
    End Sub

#End Region

#Region " 画面初期制御処理 "

    ' *******************************************************************************
    '   機能      : 画面項目の表示制御を行う
    '   返り値    : なし
    '               
    '   機能説明  : 画面項目の表示制御を行う
    '   備考      : 
    ' *******************************************************************************
    Private Sub LP_SetDisplayStatus()

        '-------------------------------------------------------------------------------
        ' ツールバーの処理
        '-------------------------------------------------------------------------------
        ctlToolBar.Visible = False

    End Sub
#End Region

#Region " 画面IN/OUT(初期表示)処理 "
    ' *******************************************************************************
    '   機能      : 初期表示処理
    '   返り値    : なし
    '               
    '   機能説明  : 初期表示処理
    '   備考      : 
    ' *******************************************************************************
    Private Sub LP_InitForm()

        ' Clears any error marking left on the combo from an earlier validation.
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

        ' The label follows the checkbox: a send timestamp is chosen in resend mode and a delivery
        ' date otherwise. chkSaiSoushin_CheckedChanged repeats this rule.
        If chkSaiSoushin.Checked = True Then
            lblSyoriDate.Text = "送信日時"
        Else
            lblSyoriDate.Text = "納品日"
        End If

    End Sub

#End Region

#Region " 送信処理 "

    ' *******************************************************************************
    '   機能      : 出荷報告送信処理
    '   返り値    : なし
    '               
    '   機能説明  : 
    '   備考      : 
    ' *******************************************************************************
    Private Sub btnSoushin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSoushin.Click
        '-------------------------------------------------------------------------------
        ' *** (1) 変数宣言 
        '-------------------------------------------------------------------------------
        Dim objITOPD022 As ClsITOPD022
        ' Typed as Form, so every report-specific member below is reached through a CType to
        ' ClsITOPD031.
        Dim objRptForm As System.Windows.Forms.Form
        ' Receives the PrintReport result.
        Dim blnPrintCheck As Boolean
        ' SetCtlError receives this collection; each control in it carries its message in Tag.
        Dim ErrControl As New Collection

        '-------------------------------------------------------------------------------
        ' *** (2) エラーメッセージの設定項目をクリア
        '-------------------------------------------------------------------------------
        'エラーコントロール初期化
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

        '-------------------------------------------------------------------------------
        ' *** (3) 必須入力の判別処理 
        '-------------------------------------------------------------------------------
        If chkSaiSoushin.Checked = True Then
            ' A value is required only in resend mode. In first-send mode an empty combo is
            ' allowed, and the queries then drop the delivery-date filter and take every shipped
            ' but unsent row.
            If Trim(cboSyoriDate.Text) = String.Empty Then
                'エラーコントロール設定
                cboSyoriDate.Tag = "送信日時を入力してください"
                ' The message is stored in Tag before the control is added, because that is where
                ' SetCtlError reads it.
                ErrControl.Add(cboSyoriDate)
                'エラーメッセージ表示
                Call ITZ99Z.p_ITZ09C.SetCtlError(ErrControl)
                ' Stops before any database work, so nothing is sent without a resend timestamp.
                Exit Sub
            End If
        End If

        '-------------------------------------------------------------------------------
        ' *** (4) データチェック処理          
        '-------------------------------------------------------------------------------
        If LP_DataCheckProc() = False Then
            ' LP_DataCheckProc has already shown its own message. The cursor has not been changed
            ' yet, so no restore is needed here.
            Exit Sub
        End If

        '*******************************************************
        ' カーソルをビジー状態に
        '*******************************************************
        Me.Cursor = Cursors.WaitCursor

        '-------------------------------------------------------------------------------
        ' *** (5) データセット作成処理
        '       データセット：ITTDNHMデータテーブルからデータセット作成.      
        '-------------------------------------------------------------------------------
        Call LP_CreateDataSet()

        ' Must follow LP_CreateDataSet, because it scans the freshly loaded dsTemp. It shows its
        ' own message and blocks the send if any detail has a zero cost price.
        If getGenTankCheck() = False Then
            ' Each early exit from here on restores the cursor that was set to WaitCursor above.
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        '-------------------------------------------------------------------------------
        ' *** (6) 出荷報告データ作成
        '-------------------------------------------------------------------------------
        objITOPD022 = New ClsITOPD022(ITZ99Z, ITOPD099, ITO99Z)
        ' The dataset itself is handed over; ClsITOPD022 builds the send data from dsTemp's rows
        ' in the query's sort order.
        objITOPD022.dsTemp = dsTemp
        ' The file ID and format are fixed values for this screen; ClsITOPD022 interprets them.
        objITOPD022.strFileID = "TNYFMT"
        objITOPD022.strFormat = "FIXED"

        If chkSaiSoushin.Checked = True Then
            ' "R" marks a resend run; a first send passes an empty mode.
            objITOPD022.strReRunMode = "R"
        Else
            objITOPD022.strReRunMode = String.Empty
        End If

        ' Later steps read strFileName, strIdtLine, intBaseLen, datEnd and InsTime from
        ' objITOPD022, so they run only after ControlProc returns True.
        Dim blnRtn As Boolean = objITOPD022.ControlProc()

        ' On failure the routine only drops the object and restores the cursor; no completion
        ' message is shown and no count update is made.
        If blnRtn = False Then
            ' Releases the reference before the early exit.
            objITOPD022 = Nothing
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' LPblnUpdCMH reads the file named by objITOPD022.strFileName, so it must come after
        ' a successful ControlProc.
        Call LPblnUpdCMH(objITOPD022)

        '送信完了メッセージを表示
        Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "送信完了しました。", Me.Text)

        '処理日時を格納（帳票引数として利用）
        datEnd = objITOPD022.datEnd

        '-------------------------------------------------------------------------------
        ' *** (7) プルーフリスト印刷を行う 
        '-------------------------------------------------------------------------------
        If chkProofList.Checked = True Then
            '------------------------------------------------------
            'プルーフリスト印刷画面立ち上げ
            '------------------------------------------------------
            Me.Enabled = False                      '他の画面操作を禁止

            Dim drSysConf() As DataRow
            Dim strTemp As String

            ' Created only to build the proof-list data and print it. It is disposed below within
            ' the same click.
            objRptForm = New ClsITOPD031(ITZ99Z, ITOPD099, 0, ITO99Z)

            ' When ControlProc left InsTime blank, the combo text becomes the key passed to
            ' LPblnCreateDS.
            If Trim(objITOPD022.InsTime) = String.Empty Then
                ' In resend mode this is the chosen send timestamp; in first-send mode it is the
                ' chosen delivery date, or empty.
                objITOPD022.InsTime = cboSyoriDate.Text
            End If

            'スキーマパス取得処理
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", CType(objRptForm, ClsITOPD031).strReportID, "SCHEMA", _
                                          ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSysConf) = True Then

                ' Takes VALUE from the first matching REPORT/SCHEMA setting for the report's own
                ' strReportID, and combines it with the shared schema folder.
                strTemp = drSysConf(0).Item("VALUE")
                If IsDBNull(strTemp) = False Then
                    ' strSchemaPath is overwritten only when the setting is found; otherwise the
                    ' report form keeps whatever value it already holds.
                    CType(objRptForm, ClsITOPD031).strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strTemp)
                End If

            End If

            ' The report data must be built before PrintReport runs.
            Call CType(objRptForm, ClsITOPD031).LPblnCreateDS(objITOPD022.InsTime)

            blnPrintCheck = False
            ' The initial False is replaced straight away by PrintReport's result.
            blnPrintCheck = CType(objRptForm, ClsITOPD031).PrintReport

            ' Disposes the report form after printing, before the main form is enabled again.
            objRptForm.Dispose()
            objRptForm = Nothing

            ' Re-enables the screen that was disabled before the report form was created.
            Me.Enabled = True

        End If

        ' Drops the send object once its file name, datEnd and InsTime are no longer needed.
        objITOPD022 = Nothing

        '*******************************************************
        ' カーソルを元に戻す
        '*******************************************************
        Me.Cursor = Cursors.Default

        '*******************************************************
        '送信日数セット処理
        '*******************************************************
        If chkSaiSoushin.Checked = False Then
            ' Only first-send mode reloads the list, because its query lists dates of rows whose
            ' DNH_SHS_DT is still null. The resend list of timestamps is left as the user had it.
            Call LPblnSetcboDate()      '送信日数再セット処理
        End If

    End Sub

#End Region

#Region " データセット作成処理 "

    ' *******************************************************************************
    '   機能      : データセットを作成する
    '   返り値    : Boolean
    '   機能説明  : データセットの作成を行う
    ' 
    '   備考      : 
    ' *******************************************************************************
    Public Function LP_CreateDataSet() As Boolean

        '-------------------------------------------------------------------------------
        ' *** データセット作成   
        '-------------------------------------------------------------------------------
        With ITZ99Z
            '
            Dim strSql As String
            ' Builds the header-to-detail join for the current chain and vendor and loads it into
            ' dsTemp. The result is a table named ITTDNHM that later code reads as Tables(0).
            Dim drSysConf() As DataRow
            Dim intRowId As Integer = 0          '行ID 

            '一時保管
            Dim datTemp As String

            ' Discards the dataset of the previous send before the new query runs.
            dsTemp = Nothing
            dsTemp = New DataSet()

            ' Each column is aliased to its own name, so getGenTankCheck and LP_CreateDataSetProof
            ' can read header (DNH_*) and detail (DNM_*) fields by name from one flat row.
            strSql = "SELECT "
            strSql = strSql & " ITTDNH.DNH_SYA_CD AS DNH_SYA_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_BST_CD AS DNH_BST_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_GRP_CD AS DNH_GRP_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_MSE_CD AS DNH_MSE_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_TRI_CD AS DNH_TRI_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_NOU_DT AS DNH_NOU_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_DEN_NO AS DNH_DEN_NO, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_DEN_EDA AS DNH_DEN_EDA, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_CMH_NO AS DNH_CMH_NO, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_DAT_KBN AS DNH_DAT_KBN, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_SYA_NM AS DNH_SYA_NM, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_GRP_NM AS DNH_GRP_NM, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_MSE_NM AS DNH_MSE_NM, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_BUN_CD AS DNH_BUN_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_DEN_KBN AS DNH_DEN_KBN, " & ControlChars.CrLf
            ' The three name parts are joined with & in the query's dialect, and the joined name
            ' is returned under each of DNH_TRI_NM1, DNH_TRI_NM2 and DNH_TRI_NM3, so any of the
            ' three holds the whole name.
            strSql = strSql & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
            strSql = strSql & " AS DNH_TRI_NM1, " & ControlChars.CrLf
            strSql = strSql & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
            strSql = strSql & " AS DNH_TRI_NM2, " & ControlChars.CrLf
            strSql = strSql & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
            strSql = strSql & " AS DNH_TRI_NM3, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_HAT_DT AS DNH_HAT_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_BIN AS DNH_BIN, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_URI_KBN AS DNH_URI_KBN, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_BIKO AS DNH_BIKO, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_FIL_CHR1 AS DNH_FIL_CHR1, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_FIL_CHR2 AS DNH_FIL_CHR2, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_FIL_CHR3 AS DNH_FIL_CHR3, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_FIL_CHR4 AS DNH_FIL_CHR4, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_FIL_CHR5 AS DNH_FIL_CHR5, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_FIL_NUM1 AS DNH_FIL_NUM1, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_FIL_NUM2 AS DNH_FIL_NUM2, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_FIL_NUM3 AS DNH_FIL_NUM3, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_FIL_NUM4 AS DNH_FIL_NUM4, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_FIL_NUM5 AS DNH_FIL_NUM5, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_TNH_DT AS DNH_TNH_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_RCV_DT AS DNH_RCV_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_TEL_DT AS DNH_TEL_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_JTS_DT AS DNH_JTS_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_PCK_DT AS DNH_PCK_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_DHK_DT AS DNH_DHK_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_SHK_DT AS DNH_SHK_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_SHH_DT AS DNH_SHH_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_SHS_DT AS DNH_SHS_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_SES_DT AS DNH_SES_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_SEL_DT AS DNH_SEL_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_SED_DT AS DNH_SED_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_SEI_ID AS DNH_SEI_ID, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_ADD_KBN AS DNH_ADD_KBN, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_ADD_DT AS DNH_ADD_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_UPD_KBN AS DNH_UPD_KBN, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_UPD_DT AS DNH_UPD_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_DEL_F AS DNH_DEL_F, " & ControlChars.CrLf
            ' DNH_RCD_CNT and DNH_SEQ_CNT are both filled from DNH_FIL_NUM5, so these column names
            ' exist in the dataset and carry that value.
            strSql = strSql & " ITTDNH.DNH_FIL_NUM5 AS DNH_RCD_CNT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNH.DNH_FIL_NUM5 AS DNH_SEQ_CNT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_SYA_CD AS DNM_SYA_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_BST_CD AS DNM_BST_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_GRP_CD AS DNM_GRP_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_MSE_CD AS DNM_MSE_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_TRI_CD AS DNM_TRI_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_NOU_DT AS DNM_NOU_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_DEN_NO AS DNM_DEN_NO, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_DEN_EDA AS DNM_DEN_EDA, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_GYO_NO AS DNM_GYO_NO, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_CMH_NO AS DNM_CMH_NO, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_DAT_KBN AS DNM_DAT_KBN, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_JAN_CD AS DNM_JAN_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_SHO_CD AS DNM_SHO_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_HSH_CD AS DNM_HSH_CD, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_SHO_NM AS DNM_SHO_NM, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_SHO_KKK AS DNM_SHO_KKK, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_SHO_IRO AS DNM_SHO_IRO, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_SHO_SIZ AS DNM_SHO_SIZ, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_IRISU AS DNM_IRISU, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_HTN_SU AS DNM_HTN_SU, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_TANI AS DNM_TANI, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_SU AS DNM_SU, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_GEN_TAN AS DNM_GEN_TAN, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_BAI_TAN AS DNM_BAI_TAN, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_GEN_GAK AS DNM_GEN_GAK, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_BAI_GAK AS DNM_BAI_GAK," & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_OPT_TAN AS DNM_OPT_TAN," & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_TEI_OPT AS DNM_TEI_OPT," & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_TEI_SU AS DNM_TEI_SU, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_TEI_HTN AS DNM_TEI_HTN, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_TEI_GEN AS DNM_TEI_GEN, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_TEI_BAI AS DNM_TEI_BAI, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_TEI_GNK AS DNM_TEI_GNK, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_TEI_BIK AS DNM_TEI_BIK, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_KPN_RYU AS DNM_KPN_RYU, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_FIL_CHR1 AS DNM_FIL_CHR1, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_FIL_CHR2 AS DNM_FIL_CHR2, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_FIL_CHR3 AS DNM_FIL_CHR3, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_FIL_CHR4 AS DNM_FIL_CHR4, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_FIL_CHR5 AS DNM_FIL_CHR5, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_FIL_NUM1 AS DNM_FIL_NUM1, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_FIL_NUM2 AS DNM_FIL_NUM2, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_FIL_NUM3 AS DNM_FIL_NUM3, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_FIL_NUM4 AS DNM_FIL_NUM4, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_FIL_NUM5 AS DNM_FIL_NUM5, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_JTS_DT AS DNM_JTS_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_ADD_KBN AS DNM_ADD_KBN, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_ADD_DT AS DNM_ADD_DT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_UPD_KBN AS DNM_UPD_KBN, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_UPD_DT AS DNM_UPD_DT, " & ControlChars.CrLf
            ' DNM_SEQ_CNT is likewise an alias of DNM_FIL_NUM5.
            strSql = strSql & " ITTDNM.DNM_FIL_NUM5 AS DNM_SEQ_CNT, " & ControlChars.CrLf
            strSql = strSql & " ITTDNM.DNM_DEL_F AS DNM_DEL_F " & ControlChars.CrLf

            ' The LEFT JOIN keeps headers that have no detail lines; on those rows every DNM_*
            ' column is DBNull.
            strSql = strSql & " FROM  ITTDNH LEFT JOIN ITTDNM ON " & ControlChars.CrLf
            strSql = strSql & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & ControlChars.CrLf
            strSql = strSql & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & ControlChars.CrLf
            strSql = strSql & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & ControlChars.CrLf
            strSql = strSql & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & ControlChars.CrLf

            '検索条件
            strSql = strSql & " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrSqlText(.p_strChainCD) & "'" & ControlChars.CrLf
            ' Both codes go through LPstrSqlText before being quoted. The same chain, vendor,
            ' delete-flag and cleared-date filters appear in LP_DataCheckProc and LPblnSetcboDate.
            strSql = strSql & " And ITTDNH.DNH_TRI_CD = '" & LPstrSqlText(.p_strVenderCD) & "'" & ControlChars.CrLf
            '削除していないこと
            strSql = strSql & " AND ITTDNH.DNH_DEL_F = 0 " & ControlChars.CrLf
            '消し込んでいないこと
            strSql = strSql & " AND ITTDNH.DNH_TEL_DT IS NULL " & ControlChars.CrLf

            ' Resend mode matches rows whose send timestamp, formatted to the second, equals the
            ' combo text exactly. LPblnSetcboDate lists timestamps with the same format string, so
            ' a picked entry matches.
            If chkSaiSoushin.Checked = True Then
                datTemp = cboSyoriDate.Text
                strSql = strSql & " And ITTDNH.DNH_SHK_DT IS NOT NULL "
                ' The format string here must stay identical to the one in LPblnSetcboDate; a
                ' different pattern would make a picked timestamp match no row.
                strSql = strSql & " And FORMAT(ITTDNH.DNH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & LPstrSqlText(datTemp) & "'"
            Else
                ' In first-send mode the delivery-date filter is applied only when the combo is
                ' not blank.
                If Trim(cboSyoriDate.Text) <> String.Empty Then
                    datTemp = cboSyoriDate.Text
                    ' DNH_TNH_DT is formatted as a digit pattern, so 12345678 becomes
                    ' "1234/56/78". The combo text must have that shape to match.
                    strSql = strSql & " And FORMAT(ITTDNH.DNH_TNH_DT,'0000/00/00') = '" & LPstrSqlText(datTemp) & "'"
                End If

                ' Shipment completed but not yet reported: this pair of conditions defines what a
                ' first send picks up.
                strSql = strSql & " And ITTDNH.DNH_SHK_DT IS NOT NULL "
                strSql = strSql & " And ITTDNH.DNH_SHS_DT IS NULL "
            End If

            ' The sort ends with the slip number, branch and DNM_GYO_NO, so the detail lines of
            ' one slip come out together in line order.
            strSql = strSql & " order by ITTDNH.DNH_BST_CD,ITTDNH.DNH_FIL_CHR2,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD, "
            strSql = strSql & " ITTDNH.DNH_NOU_DT,ITTDNH.DNH_FIL_CHR2,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_FIL_NUM1,ITTDNH.DNH_FIL_CHR4,"
            strSql = strSql & " ITTDNH.DNH_FIL_NUM2,ITTDNH.DNH_FIL_NUM3,ITTDNH.DNH_DEN_NO,ITTDNH.DNH_DEN_EDA,ITTDNM.DNM_GYO_NO " & ControlChars.CrLf

            strSql = strSql & ""

            ' dsTemp is passed to OpenDataSet after being set to Nothing, and the table name
            ' ITTDNHM is given there.
            dsTemp = Nothing
            Call .p_ITZ09D.OpenDataSet(dsTemp, "ITTDNHM", strSql)

        End With

    End Function

#End Region

#Region " データチェック処理 "

    ' *******************************************************************************
    '   機能      : データチェック
    '   返り値    : Boolean
    '               True：該当データあり, False：該当データなし
    '   機能説明  : 指定された条件でデータがあるか確認を行う
    ' 
    '   備考      : 
    ' *******************************************************************************
    Private Function LP_DataCheckProc() As Boolean

        '-------------------------------------------------------------------------------
        ' *** データ件数チェック   
        '-------------------------------------------------------------------------------
        With ITZ99Z
            ' Counts the rows the send would pick up, so an empty selection is reported before the
            ' cursor changes or any file is made. Its filters must be kept in step with
            ' LP_CreateDataSet.
            Dim strSql As String
            Dim drSysConf() As DataRow


            ' The same FROM clause and LEFT JOIN as LP_CreateDataSet are used, so the count is of
            ' joined rows (one per detail line, or one per header with no details), not of headers
            ' alone.
            strSql = "SELECT "
            strSql = strSql & " COUNT(*) " & ControlChars.CrLf

            strSql = strSql & " FROM  ITTDNH LEFT JOIN ITTDNM ON " & ControlChars.CrLf
            strSql = strSql & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & ControlChars.CrLf
            strSql = strSql & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & ControlChars.CrLf
            strSql = strSql & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & ControlChars.CrLf
            strSql = strSql & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & ControlChars.CrLf

            ' 検索条件
            strSql = strSql & " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrSqlText(.p_strChainCD) & "'" & ControlChars.CrLf
            ' The same chain and vendor filter as the data query, with quotes doubled by
            ' LPstrSqlText.
            strSql = strSql & " And ITTDNH.DNH_TRI_CD = '" & LPstrSqlText(.p_strVenderCD) & "'" & ControlChars.CrLf
            '削除していないこと
            strSql = strSql & " AND ITTDNH.DNH_DEL_F = 0 " & ControlChars.CrLf
            '消し込んでいないこと
            strSql = strSql & " AND ITTDNH.DNH_TEL_DT IS NULL " & ControlChars.CrLf

            ' Resend mode filters only on the formatted send timestamp.
            If chkSaiSoushin.Checked = True Then
                datSyori = cboSyoriDate.Text
                strSql = strSql & " And FORMAT(ITTDNH.DNH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & LPstrSqlText(datSyori) & "'"

            Else
                ' First-send mode always requires shipped-but-unsent rows, and adds the
                ' delivery-date match only when the combo is not blank.
                If Trim(cboSyoriDate.Text) <> String.Empty Then
                    datSyori = cboSyoriDate.Text

                    strSql = strSql & " And ITTDNH.DNH_SHK_DT IS NOT NULL "
                    strSql = strSql & " And ITTDNH.DNH_SHS_DT IS NULL "

                    strSql = strSql & " And FORMAT(ITTDNH.DNH_TNH_DT,'0000/00/00') = '" & LPstrSqlText(datSyori) & "'"
                Else
                    strSql = strSql & " And ITTDNH.DNH_SHK_DT IS NOT NULL "
                    strSql = strSql & " And ITTDNH.DNH_SHS_DT IS NULL "
                End If
            End If

            With .p_ITZ09D
                ' If the reader cannot be opened, a message is shown and False is returned; the
                ' reader is not closed on that path.
                If .OpenReader(.p_oleRdr, strSql) Then

                    ' An empty read is treated the same as a failure to open: a message is shown
                    ' and False is returned.
                    If .p_oleRdr.Read Then
                        ' COUNT(*) is read as a string and converted with CDbl; a count of 0 shows
                        ' a different message number from the open and read failures.
                        If CDbl(.GetString(.p_oleRdr, 0)) = 0 Then
                            'メッセージ出力(該当データなし)
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                            ' The reader is closed before each early False return after a
                            ' successful open.
                            .p_oleRdr.Close()
                            Return False
                        End If
                    Else
                        'メッセージ出力(該当データなし)
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                        .p_oleRdr.Close()
                        Return False
                    End If
                Else
                    'メッセージ出力(該当データなし)
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    Return False
                End If
                ' Normal path: the count is above zero, so the reader is closed and the check
                ' passes.
                .p_oleRdr.Close()

            End With

        End With

        ' Reached only when the count query returned a non-zero value.
        Return True

    End Function

#End Region

#Region " プルーフリストデータセット作成処理 "

    ' *******************************************************************************
    '   機能     : プルーフリストデータセットを作成する
    '   返り値   : Boolean
    '               True：正常終了, False：異常終了
    '   機能説明 : プルーフリストデータセットの作成を行う
    ' 
    '   備考      : 
    ' *******************************************************************************
    Private Function LP_CreateDataSetProof() As Boolean

        '-------------------------------------------------------------------------------
        ' *** データセット作成   
        '-------------------------------------------------------------------------------
        With ITZ99Z
            ' Reused first for the schema setting rows and then for the data rows of dsTemp.
            Dim drSysConf() As DataRow
            ' The report ID used to look up the proof-list schema setting.
            Dim strReportID As String = "RPTOPD001"
            Dim intRowId As Integer = 0          '行ID 
            Dim strTemp As String
            Dim drNewData As DataRow

            'スキーマパス格納用
            Dim strSchema As String = String.Empty

            'スキーマパス取得処理
            If .p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", _
                                      .p_ITZ09E.p_dsSysConf.Tables(0), drSysConf) = True Then

                ' VALUE from the first matching setting row, combined with the shared schema
                ' folder.
                strTemp = drSysConf(0).Item("VALUE")
                If IsDBNull(strTemp) = False Then
                    strSchema = .Combine(.p_strSchemaPath, strTemp)
                End If

            End If

            'Excel用項目を設定(スキーマ指定)
            dsTempProof = New DataSet()
            ' The schema file defines the columns of dsTempProof.Tables(0); every RC032_* name
            ' assigned below must exist in it.
            dsTempProof.ReadXmlSchema(strSchema)

            'データ set
            drSysConf = dsTemp.Tables(0).Select()
            ' Select() with no filter returns all rows of dsTemp, and the loop runs from index 0
            ' to Length-1, so an empty dataset adds no proof rows.
            For intRowId = drSysConf.GetLowerBound(0) To drSysConf.GetUpperBound(0)

                '行追加処理
                drNewData = dsTempProof.Tables(0).NewRow()

                ' Every proof row gets data type 0.
                drNewData.Item("RC032_DATA_KBN") = 0                                                    'データ区分
                drNewData.Item("RC032_SHK_DT") = drSysConf(intRowId).Item("DNH_SHK_DT")                 '出荷完了日付

                '出荷報告送信日付
                If Format(datEnd, "yyyy").Length < 4 Then
                    ' The length of Format(datEnd, "yyyy") chooses the branch. A result shorter
                    ' than four characters sends the yyMMdd text through GetSeireki with the
                    ' p_dsiTeranConf table and EditDateSrash, and then appends the HH:mm:ss time.
                    drNewData.Item("RC032_SHS_DT") = _
                        .p_ITZ09B.EditDateSrash(.p_ITZ09B.GetSeireki(Format(datEnd, "yyMMdd"), _
                                                                      .p_ITZ09E.p_dsiTeranConf.Tables(0))) & " " & _
                                                             Format(datEnd, "HH:mm:ss")
                Else
                    ' Otherwise datEnd is stored exactly as ClsITOPD022 returned it.
                    drNewData.Item("RC032_SHS_DT") = datEnd.ToString
                End If

                'EXCEL出力の場合
                If drSysConf(intRowId).Item("DNH_NOU_DT") = 0 Then
                    '納入（取引先）日付
                    drNewData.Item("RC032_NOU_DT") = ""
                Else
                    ' Only a non-zero DNH_NOU_DT reaches this point. When p_intChainMod is 6 the
                    ' shown date comes from DNH_TNH_DT; any other value uses DNH_NOU_DT itself.
                    Select Case .p_intChainMod
                        Case 6
                            '納入（取引先）日付
                            drNewData.Item("RC032_NOU_DT") = _
                                        .p_ITZ09B.EditDateSrash(CType(drSysConf(intRowId).Item("DNH_TNH_DT"), String))
                        ' All other p_intChainMod values format DNH_NOU_DT.
                        Case Else
                            '納入（取引先）日付
                            drNewData.Item("RC032_NOU_DT") = _
                                        .p_ITZ09B.EditDateSrash(CType(drSysConf(intRowId).Item("DNH_NOU_DT"), String))
                    End Select
                End If

                'EXCEL出力の場合
                If drSysConf(intRowId).Item("DNH_HAT_DT") = 0 Then
                    '発生（店）日付
                    drNewData.Item("RC032_HAT_DT") = ""
                Else
                    '発生（店）日付
                    drNewData.Item("RC032_HAT_DT") = _
                                .p_ITZ09B.EditDateSrash(CType(drSysConf(intRowId).Item("DNH_HAT_DT"), String))
                End If

                ' Codes are copied unchanged from the header columns.
                drNewData.Item("RC032_SYA_CD") = drSysConf(intRowId).Item("DNH_SYA_CD")                 '社コード
                drNewData.Item("RC032_GRP_CD") = drSysConf(intRowId).Item("DNH_GRP_CD")                 'グループコード
                drNewData.Item("RC032_MSE_CD") = drSysConf(intRowId).Item("DNH_MSE_CD")                 '店コード
                drNewData.Item("RC032_TRI_CD") = drSysConf(intRowId).Item("DNH_TRI_CD")                 '取引先コード

                drNewData.Item("RC032_SYA_NM") = drSysConf(intRowId).Item("DNH_SYA_NM")                 '社名
                drNewData.Item("RC032_GRP_NM") = drSysConf(intRowId).Item("DNH_GRP_NM")                 'グループ名
                drNewData.Item("RC032_MSE_NM") = drSysConf(intRowId).Item("DNH_MSE_NM")                 '店名
                drNewData.Item("RC032_DEN_KBN") = drSysConf(intRowId).Item("DNH_DEN_KBN")               '伝票区分
                drNewData.Item("RC032_GRP_NM") = drSysConf(intRowId).Item("DNH_GRP_NM")                 'グループ名
                ' DNH_TRI_NM1 already holds the three name parts joined by the query, so one
                ' column carries the full name.
                drNewData.Item("RC032_TRI_NM") = drSysConf(intRowId).Item("DNH_TRI_NM1")                '取引先名
                drNewData.Item("RC032_TRI_NM") = drSysConf(intRowId).Item("DNH_TRI_NM1")                '取引先名
                drNewData.Item("RC032_DEN_NO") = drSysConf(intRowId).Item("DNH_DEN_NO")                 '伝票番号
                ' Detail columns come from the LEFT JOIN, so for headers without lines they are
                ' assigned DBNull.
                drNewData.Item("RC032_GYO_NO") = drSysConf(intRowId).Item("DNM_GYO_NO")                 '行Ｎｏ
                drNewData.Item("RC032_JAN_CD") = drSysConf(intRowId).Item("DNM_JAN_CD")                 'ＪＡＮコード
                drNewData.Item("RC032_SHO_CD") = drSysConf(intRowId).Item("DNM_SHO_CD")                 '商品コード
                drNewData.Item("RC032_HSH_CD") = drSysConf(intRowId).Item("DNM_HSH_CD")                 '表示コード
                drNewData.Item("RC032_SHO_NM") = drSysConf(intRowId).Item("DNM_SHO_NM")                 '商品名
                drNewData.Item("RC032_SHO_KKK") = drSysConf(intRowId).Item("DNM_SHO_KKK")               '商品規格
                drNewData.Item("RC032_SHO_IRO") = drSysConf(intRowId).Item("DNM_SHO_IRO")               '商品色
                drNewData.Item("RC032_SHO_SIZ") = drSysConf(intRowId).Item("DNM_SHO_SIZ")               '商品サイズ
                drNewData.Item("RC032_IRISU") = drSysConf(intRowId).Item("DNM_IRISU")                   '入数
                drNewData.Item("RC032_HTN_SU") = drSysConf(intRowId).Item("DNM_HTN_SU")                 '梱包数
                drNewData.Item("RC032_TANI") = drSysConf(intRowId).Item("DNM_TANI")                     '単位
                drNewData.Item("RC032_SU") = drSysConf(intRowId).Item("DNM_SU")                         '数量
                drNewData.Item("RC032_GEN_TAN") = drSysConf(intRowId).Item("DNM_GEN_TAN")               '原単価
                drNewData.Item("RC032_GEN_GAK") = drSysConf(intRowId).Item("DNM_GEN_GAK")               '原金額
                drNewData.Item("RC032_BAI_TAN") = drSysConf(intRowId).Item("DNM_BAI_TAN")               '売単価
                drNewData.Item("RC032_BAI_GAK") = drSysConf(intRowId).Item("DNM_BAI_GAK")               '売金額

                'データセットに値をセット
                dsTempProof.Tables(0).Rows.Add(drNewData)

            Next intRowId

            ' Marks all added rows as unchanged, so the table holds no pending changes.
            dsTempProof.Tables(0).AcceptChanges()

            ' Set after the loop; the function returns True once every row has been added.
            LP_CreateDataSetProof = True

        End With

    End Function

#End Region

#Region " 一時保管処理 "
    ' *******************************************************************************
    '   機能      : コンボボックスに送信日時・納品日をセットする
    '   返り値    : なし
    '               
    '   機能説明  : 
    '   備考      : 
    ' *******************************************************************************
    Private Sub LPblnSetcboDate()

        ' Both branches build a DISTINCT list for the combo, newest first, using the same format
        ' strings as the filters in the two queries that read the choice back.
        Dim strSql As String

        ' Resend mode lists the timestamps of earlier sends for rows that are neither cleared nor
        ' deleted.
        If chkSaiSoushin.Checked = True Then

            strSql = strSql & " SELECT DISTINCT format(ITTDNH.DNH_SHS_DT,'yyyy/mm/dd hh:mm:ss')" & ControlChars.CrLf
            strSql = strSql & " FROM ITTDNH " & ControlChars.CrLf

            strSql = strSql & " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & ControlChars.CrLf
            strSql = strSql & "  AND ITTDNH.DNH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & ControlChars.CrLf
            strSql = strSql & "  AND ITTDNH.DNH_SHS_DT IS NOT NULL " & ControlChars.CrLf
            strSql = strSql & "  AND ITTDNH.DNH_TEL_DT IS NULL " & ControlChars.CrLf
            '以下条件削除していないこと
            strSql = strSql & "  AND ITTDNH.DNH_DEL_F = 0" & ControlChars.CrLf
            ' Sorting on the formatted text works because the year-first pattern sorts the same
            ' way as time.
            strSql = strSql & " ORDER BY format(ITTDNH.DNH_SHS_DT,'yyyy/mm/dd hh:mm:ss') DESC"

        Else
            ' First-send mode lists the delivery dates of shipped, unsent, uncleared and undeleted
            ' rows. A zero or null date is left out, so it never appears as a choice.
            strSql = strSql & " SELECT DISTINCT format(ITTDNH.DNH_TNH_DT,'0000/00/00') " & ControlChars.CrLf
            strSql = strSql & " FROM ITTDNH " & ControlChars.CrLf

            strSql = strSql & " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & ControlChars.CrLf
            strSql = strSql & "  AND ITTDNH.DNH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & ControlChars.CrLf
            strSql = strSql & "  AND ITTDNH.DNH_TNH_DT <> 0 "                                   '納品（取引先様）日付が0でないこと
            strSql = strSql & "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " & ControlChars.CrLf          '納品（取引先様）日付が空でないこと
            strSql = strSql & "  AND ITTDNH.DNH_SHS_DT IS NULL " & ControlChars.CrLf             '出荷報告送付日時が空であること
            strSql = strSql & "  AND ITTDNH.DNH_SHK_DT IS NOT NULL " & ControlChars.CrLf         '出荷完了日付が空でないこと
            strSql = strSql & "  AND ITTDNH.DNH_TEL_DT IS NULL " & ControlChars.CrLf             '消し込み日付が空であること
            '以下条件削除されていないこと
            strSql = strSql & "  AND ITTDNH.DNH_DEL_F = 0" & ControlChars.CrLf
            strSql = strSql & " ORDER BY format(ITTDNH.DNH_TNH_DT,'0000/00/00') DESC"

        End If

        Dim objReturn()
        ' Fills objReturn with the values of column 0 of the query result.
        Call ITZ99Z.p_ITZ09G.GetCboString(objReturn, 0, strSql, True)
        ' The list is cleared before the empty-result check, so stale entries from the other mode
        ' are removed even when nothing new is found.
        Call Me.cboSyoriDate.Items.Clear()
        ' With no rows the combo stays empty, and in first-send mode the send then applies no date
        ' filter.
        If objReturn.GetLength(0) = 0 Then
            Return
        End If
        With Me.cboSyoriDate
            ' Adds a copy of the returned array as the combo items.
            Call .Items.AddRange(objReturn.Clone)
        End With

    End Sub

    ''' <summary>
    ''' Toggling resend mode reloads the list first, then switches the label and clears any error
    ''' marking, so the combo never keeps values from the other mode.
    ''' </summary>
    Private Sub chkSaiSoushin_CheckedChanged(ByVal sender As Object, _
                                             ByVal e As System.EventArgs) _
                                             Handles chkSaiSoushin.CheckedChanged

        '*******************************************************
        '送信日数セット処理
        '*******************************************************
        Call LPblnSetcboDate()

        ' The same label rule as LP_InitForm.
        If chkSaiSoushin.Checked = True Then
            lblSyoriDate.Text = "送信日時"
        Else
            lblSyoriDate.Text = "納品日"
        End If

        ' The error marking is cleared because a required-input error only applies to the mode in
        ' which it was raised.
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

    End Sub


#End Region

#Region " 更新処理 "

    ''' <summary>
    ''' Counts the records in the generated file and writes that count to CMH_SR_CNT. Returns the
    ''' result of Execute.
    ''' </summary>
    Public Function LPblnUpdCMH(ByVal objITOPD022 As ClsITOPD022) As Boolean

        ' The count written below comes entirely from the file that ControlProc produced, not from
        ' dsTemp.
        Dim strSQL As String
        Dim objStreamReader As System.IO.StreamReader
        Dim strFileBuf As String = String.Empty         'ファイル内容

        'StreamReaderのオープン
        objStreamReader = New System.IO.StreamReader(objITOPD022.strFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
        strFileBuf = objStreamReader.ReadToEnd()

        ' Starts with one element, so a fixed-length file whose LenB is 0 still leaves intCnt at
        ' 1.
        Dim strWork(0) As String
        Dim intLoopcnt As Integer                       'ループカウンタ
        Dim strControlCode As String                    '改行コードを格納
        Dim intCnt As Integer                           '改行コードの数

        'レコードセパレータ優先＋改行カナの制御文字判定
        Select Case objITOPD022.strIdtLine
            ' With no separator, the text is cut into records of intBaseLen bytes. For LenB 250
            ' and intBaseLen 100 the loop runs for counts 0, 1 and 2 (300 >= 250 stops it), giving
            ' 3 records with the last one shorter.
            Case String.Empty
                'ファイル末尾まで固定長で分割
                Do Until intLoopcnt * objITOPD022.intBaseLen >= ITZ99Z.p_ITZ09A.LenB(strFileBuf)
                    ' Grows the array by one slot for each record while keeping the earlier ones.
                    ReDim Preserve strWork(intLoopcnt)
                    ' MidB positions are 1-based, hence the +1 on the start offset.
                    strWork(intLoopcnt) = ITZ99Z.p_ITZ09A.MidB(strFileBuf, _
                                                               intLoopcnt * objITOPD022.intBaseLen + 1, _
                                                               objITOPD022.intBaseLen)

                    intLoopcnt = intLoopcnt + 1

                Loop

                ' In fixed-length mode the count is the number of slices.
                intCnt = strWork.Length
            ' Each separator name maps to its control string; any other name leaves strControlCode
            ' unset.
            Case "CRLF" : strControlCode = vbCrLf
            Case "CR" : strControlCode = vbCr
            Case "LF" : strControlCode = vbLf
            Case "TAB" : strControlCode = vbTab
            Case Else
        End Select

        '制御コードが空でない場合 
        If objITOPD022.strIdtLine <> String.Empty Then
            ' CChar keeps only the first character, so "CRLF" splits on CR and each later piece
            ' starts with LF.
            strWork = strFileBuf.Split(CChar(strControlCode))
            '合計件数 
            intCnt = strWork.Length - 1
        End If

        ' The reader stays open until the count is known and is closed before the update runs.
        objStreamReader.Close()

        '--------------------------------------------------------
        ' 出荷データにて出荷データ連番を更新 
        '--------------------------------------------------------
        strSQL = "UPDATE ITCCMH SET "
        ' Writes the record count only to the newest ITCCMH row for this chain and vendor. It also
        ' requires CMH_SR_KBN '2', so the update matches only when that newest row has this kind
        ' value.
        strSQL = strSQL & " ITCCMH.CMH_SR_CNT = " & intCnt & vbCrLf
        strSQL = strSQL & " WHERE ITCCMH.CMH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_SR_KBN = '2'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_ADD_DT = "
        ' The subquery takes the latest CMH_ADD_DT across all kinds for the pair.
        strSQL = strSQL & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'"
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "')"

        ' Returns whatever Execute reports for the update.
        Return ITZ99Z.p_ITZ09D.Execute(strSQL)

    End Function

#End Region

#Region "原単価'0'円チェック"

    ''' <summary>
    ''' Scans dsTemp after LP_CreateDataSet and stops at the first detail row whose DNM_GEN_TAN is
    ''' 0. It shows that row's slip number and JAN code and returns False, which cancels the send.
    ''' </summary>
    Public Function getGenTankCheck() As Boolean

        Dim drOldData() As DataRow = dsTemp.Tables(0).Select()
        Dim intRowID As Integer

        ' Covers every joined row; an empty dataset passes at once.
        For intRowID = 0 To drOldData.Length - 1

            ' AndAlso keeps DBNull rows (headers without detail lines) from reaching the
            ' comparison with 0, so they are skipped.
            If IsDBNull(drOldData(intRowID).Item("DNM_GEN_TAN")) = False AndAlso drOldData(intRowID).Item("DNM_GEN_TAN") = 0 Then

                MsgBox("送信対象の入荷予定データの中に、原単価０円の明細が存在します。" & vbCrLf & _
                "原単価０円の明細がある場合、入荷予定データ送信は行うことが出来ません。" & vbCrLf & vbCrLf & _
                "伝票別オンライン受注訂正画面、もしくは商品別オンライン受注訂正画面にて" & vbCrLf & _
                "対象の明細を確認後、原単価を修正してください。 " & vbCrLf & vbCrLf & _
                "また、対象の商品が商品マスタに未登録となっている可能性があります。" & vbCrLf & _
                "商品マスタの確認も合わせて行ってください。" & vbCrLf & vbCrLf & _
                "   該当伝票番号 ： 【" & drOldData(intRowID).Item("DNM_DEN_NO") & "】" & vbCrLf & _
                "   該当商品コード： 【" & drOldData(intRowID).Item("DNM_JAN_CD") & "】", _
                MsgBoxStyle.Exclamation, Me.Text)
                ' Only the first offending row is reported; the loop does not gather further ones.
                Return False
            End If

        Next intRowID

        ' No zero cost price was found, so the send may go on.
        Return True

    End Function
#End Region

#Region " SQL文字列処理 "

    ' *******************************************************************************
    '   機能      : SQL文字列リテラル用に単一引用符をエスケープする
    '   返り値    : String
    ' *******************************************************************************
    Private Function LPstrSqlText(ByVal strValue As String) As String
        ' Doubles each single quote so a value stays inside its '...' literal: A'B becomes A''B.
        ' Every code and combo value spliced into SQL in this class goes through here.
        Return Replace(strValue, "'", "''")
    End Function

#End Region


End Class

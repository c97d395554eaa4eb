' A Windows Forms screen that sends delivery data. The user picks a delivery date, or in resend
' mode (chkSaiSoushin checked) a previous send timestamp, from cboSyoriDate. A send first counts
' matching rows, then loads header and detail rows into dsTemp and hands them to ClsITOPIP022 to
' write the file. After a successful send it stores the file's record count in ITCCMH and can
' print a proof list through CLSITOPIP031. LPblnSetcboDate, LP_DataCheckProc and
' LP_CreateDataSet_V2 all branch on the same checkbox and use the same FORMAT expressions, so the
' combo text matches the SQL filters only while the three stay in step.
Imports System.Data.OleDb
Public Class ClsITOPIP021

#Region "サブルーチン"

#Region "初期処理"
    ''' <summary>
    ''' Creates its own ITZ99Z and ITO99Z, so session codes and database access come from fresh
    ''' helper objects rather than from a caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()     'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z()
        ITO99Z = New ITOP.ClsITO99Z()
    End Sub

    ''' <summary>
    ''' Stores the caller's helper objects, so this form uses the same session codes, configuration
    ''' and database access as the screen that opened it.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()     'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

    ''' <summary>
    ''' Every query, message, history entry and configuration lookup on this form goes through
    ''' ITZ99Z, including the chain and vendor codes that every WHERE clause filters on.
    ''' </summary>
    Dim ITZ99Z As ITZP.ClsITZ99Z
    Dim ITO99Z As ITOP.ClsITO99Z
#End Region

#End Region

#Region "メソッド"

#Region "All"

    ''' <summary>
    ''' Form properties are overridden from the ITOPIP02 configuration only when GetConfFile returns
    ''' True; otherwise the designer settings stay. The combo is filled for the checkbox's initial
    ''' state before the toolbar is hidden and the label is set.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '---- 20080828 僻地対応 開始 ----
        'ファンクション個別情報取得
        If ITZ99Z.p_ITZ09E.GetConfFile("ITOPIP", "ITOPIP02") Then
            'ファンクション個別情報設定
            With ITZ99Z.p_ITZ09E
                .SetFrmProp("ClsITOPIP021", Me, .p_dsFuncConf.Tables("ITOPIP02"))
                .SetCtlProp(Me.Name, lblSyoriDate, .p_dsFuncConf.Tables("ITOPIP02"))
            End With
        End If

        Call LPblnSetcboDate()

        Call LP_SetDisplayStatus()

        Call LP_InitForm()

        Me.Refresh()     'フォームを再描画
        ' Writes a start entry with code 2 and the form name; OnClosed writes the matching end
        ' entry with the same arguments.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                        ITZ99Z.p_strChainCD, _
                                        ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, _
                                        ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    ''' <summary>
    ''' Drops the configuration that OnLoad loaded under the same two keys, so it does not outlive
    ''' the form.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ITZ99Z.p_ITZ09E.DropConfData("ITOPIP", "ITOPIP02")
        '---- 20080828 僻地対応 終了 ----
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                       ITZ99Z.p_strChainCD, _
                                       ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, _
                                       ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    ''' <summary>
    ''' Handles only ctlToolBar_Exit. Button index 0 closes the form and any other button index does
    ''' nothing.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        Select Case ctlToolBar_Exit.Buttons.IndexOf(e.Button)
            Case 0
                Me.Close()
        End Select

    End Sub

    ''' <summary>
    ''' Only ctlToolBar is hidden; the exit toolbar is a separate control and stays as the designer
    ''' left it.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()

        'ツールバーを不可視モードに設定
        ctlToolBar.Visible = False

    End Sub

    ''' <summary>
    ''' Clears any error mark left on the combo and sets the label to match the checkbox, using the
    ''' same texts as chkSaiSoushin_CheckedChanged.
    ''' </summary>
    Private Sub LP_InitForm()

        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

        If chkSaiSoushin.Checked = True Then
            lblSyoriDate.Text = "送信日時"
        Else
            lblSyoriDate.Text = "納品日"
        End If

    End Sub

    '--------------------------------------------------------------------------------
    '   機能：　送信ボタンクリック時処理
    ' 　引数：　IN　sender
    ' 　　　：　IN　e
    '--------------------------------------------------------------------------------
    Private Sub btnSoushin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoushin.Click

        ' The send runs in this order: validate the input, count matching rows, load dsTemp, run
        ' ClsITOPIP022, update ITCCMH, then optionally print. Each failure returns before the
        ' later steps run.
        Dim objITOPIP022 As ClsITOPIP022
        Dim colError As New Collection

        ' Clears the previous error mark so that a corrected entry is not still flagged.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

        If chkSaiSoushin.Checked = True Then
            ' Resend mode needs a timestamp. In normal mode a blank combo is allowed and means
            ' every unsent delivery date.
            If Trim(cboSyoriDate.Text) = String.Empty Then
                ' The message travels in the control's Tag, and SetCtlError receives the
                ' collection holding the control.
                cboSyoriDate.Tag = "送信日時を入力してください"
                colError.Add(cboSyoriDate)
                ITZ99Z.p_ITZ09C.SetCtlError(colError)
                Exit Sub
            End If
        End If

        ' LP_DataCheckProc shows its own message, so nothing more is reported here on failure.
        If LP_DataCheckProc() = False Then
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Call LP_CreateDataSet_V2()

        objITOPIP022 = New ClsITOPIP022(ITZ99Z, ITO99Z)

        ' The sender receives both datasets, file ID TSYFMT and the FIXED format; strReRunMode "R"
        ' marks a resend and an empty string marks a normal send.
        objITOPIP022.dsTemp = dsTemp
        objITOPIP022.dsTemp_KPN = dsTemp_KPN
        objITOPIP022.strFileID = "TSYFMT"
        objITOPIP022.strFormat = "FIXED"

        If chkSaiSoushin.Checked = True Then
            objITOPIP022.strReRunMode = "R"
        Else
            objITOPIP022.strReRunMode = String.Empty
        End If

        Dim blnCtlProc As Boolean = objITOPIP022.ControlProc()

        ' On failure the wait cursor is reset and ITCCMH, datEnd and the proof list are all left
        ' untouched.
        If blnCtlProc = False Then
            objITOPIP022 = Nothing
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        Else
            '---- 20080514 CMH設定 開始　----
            Call LPblnUpdCMH(objITOPIP022)
            '---- 20080514 CMH設定 終了 ----
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "送信完了しました。", Me.Text)
            ' datEnd must be set before LP_CreateDataSetProof runs, because every proof row takes
            ' its send timestamp from it.
            datEnd = CStr(objITOPIP022.datEnd)
        End If

        ' The form is disabled while CLSITOPIP031 prints so the user cannot start another send.
        ' The proof rows are built from the same dsTemp that was just sent.
        If chkProofList.Checked = True Then
            Me.Enabled = False
            Dim objITOPIP031 As New CLSITOPIP031(ITZ99Z, ITO99Z)
            Call LP_CreateDataSetProof()
            objITOPIP031.dsTemp = dsTempProof
            objITOPIP031.PrintReport()
            objITOPIP031.Dispose()
            Me.Enabled = True
        End If

        objITOPIP022 = Nothing
        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' Only normal mode reloads the list, so it shows the dates that still meet its unsent-row
        ' filter; in resend mode the list and the chosen timestamp stay as they are.
        If chkSaiSoushin.Checked = False Then
            Call LPblnSetcboDate()
        End If

    End Sub

#Region "送信対象データ取得"
    ''' <summary>
    ''' Builds one SELECT over ITTNHH joined to ITTNHM and repeats it for NHM_KPN_FLG '0' and '1'
    ''' with UNION ALL. The mode filters are the same in both halves, and the rows land in table
    ''' ITTNHHM of a new dsTemp.
    ''' </summary>
    Public Function LP_CreateDataSet_V2() As Boolean
        ' Any dataset from an earlier send is dropped, so rows from a previous run never mix into
        ' this one.
        dsTemp = Nothing

        dsTemp = New DataSet
        '---- 20090410 抽出条件のテーブル名が取得されていなかったため修正 開始 ----
        Dim strSQL As String = "SELECT "
        '---- ヘッダ部 ----        
        strSQL &= " ITTNHH.NHH_SYA_CD, " & vbCrLf
        strSQL &= " ITTNHH.NHH_TRI_CD, " & vbCrLf
        strSQL &= " ITTNHH.NHH_NOU_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_MSE_CD, " & vbCrLf
        strSQL &= " ITTNHH.NHH_BUN_CD, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KEY_DATE, " & vbCrLf
        strSQL &= " ITTNHH.NHH_NOU_TIME, " & vbCrLf
        strSQL &= " ITTNHH.NHH_SHK_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_SHK_TIME, " & vbCrLf
        strSQL &= " ITTNHH.NHH_TTL_KONSU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_TTL_HTNSU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_TTL_SU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_TRN_METHD, " & vbCrLf
        strSQL &= " ITTNHH.NHH_HTN_SU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_SU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_TRI_NM, " & vbCrLf
        strSQL &= " ITTNHH.NHH_MSE_NM, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KON_NO, " & vbCrLf
        strSQL &= " ITTNHH.NHH_SHK_KONSU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_SWK_CD, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KON_HTNSU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KON_SOSU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KSIZ_TATE, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KSIZ_YOKO, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KSIZ_TAKA, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KON_JURYO, " & vbCrLf
        strSQL &= " ITTNHH.NHH_CASE_KBN, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_CHR1, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_CHR2, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_CHR3, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_CHR4, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_CHR5, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_NUM1, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_NUM2, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_NUM3, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_NUM4, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_NUM5, " & vbCrLf
        strSQL &= " ITTNHH.NHH_NHL_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KGL_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_SKL_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_ASNK_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_ASNS_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_ADD_KBN, " & vbCrLf
        strSQL &= " ITTNHH.NHH_ADD_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_UPD_KBN, " & vbCrLf
        strSQL &= " ITTNHH.NHH_UPD_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_DEL_F, " & vbCrLf

        '---- 明細部 ----
        strSQL &= " ITTNHM.NHM_SYA_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_TRI_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_NOU_DT, " & vbCrLf
        strSQL &= " ITTNHM.NHM_MSE_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_BUN_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_DEN_NO, " & vbCrLf
        strSQL &= " ITTNHM.NHM_GYO_NO, " & vbCrLf
        strSQL &= " ITTNHM.NHM_KPN_FLG, " & vbCrLf
        strSQL &= " ITTNHM.NHM_JAN_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_SHO_NM, " & vbCrLf
        strSQL &= " ITTNHM.NHM_H_JAN_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_S_JAN_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_HAT_DT, " & vbCrLf
        strSQL &= " ITTNHM.NHM_IRISU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_HTN_SU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_SU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_SYU_SU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_GEN_TAN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_BAI_TAN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_GEN_KEI, " & vbCrLf
        strSQL &= " ITTNHM.NHM_BAI_KEI, " & vbCrLf
        strSQL &= " ITTNHM.NHM_KPN_SU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_KPN_RYU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_HAT_KBN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_DEN_KBN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_URI_KBN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_SHO_KBN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_SHO_RITU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_CHR1, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_CHR2, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_CHR3, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_CHR4, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_CHR5, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_NUM1, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_NUM2, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_NUM3, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_NUM4, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_NUM5, " & vbCrLf
        strSQL &= " ITTNHM.NHM_ADD_KBN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_ADD_DT, " & vbCrLf
        strSQL &= " ITTNHM.NHM_UPD_KBN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_UPD_DT, " & vbCrLf
        strSQL &= " ITTNHM.NHM_DEL_F " & vbCrLf

        ' A detail row joins its header on company, partner, store, BUN_CD and delivery date, and
        ' also on the header's NHH_KEY_DATE matching the detail's NHM_ADD_DT.
        strSQL &= " FROM  ITTNHH LEFT JOIN ITTNHM ON " & vbCrLf
        strSQL &= " (ITTNHH.NHH_SYA_CD = ITTNHM.NHM_SYA_CD) " & vbCrLf
        strSQL &= " And (ITTNHH.NHH_TRI_CD = ITTNHM.NHM_TRI_CD) And (ITTNHH.NHH_MSE_CD = ITTNHM.NHM_MSE_CD) " & vbCrLf
        strSQL &= " And  (ITTNHH.NHH_BUN_CD = ITTNHM.NHM_BUN_CD) AND (ITTNHH.NHH_KEY_DATE = ITTNHM.NHM_ADD_DT) " & vbCrLf
        strSQL &= " And (ITTNHH.NHH_NOU_DT = ITTNHM.NHM_NOU_DT) " & vbCrLf
        ' The session codes go through LP_EscapeSQL, so a quote inside a code cannot end the
        ' string literal.
        strSQL &= " WHERE ITTNHH.NHH_SYA_CD = '" & LP_EscapeSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL &= " And ITTNHH.NHH_TRI_CD = '" & LP_EscapeSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        ' This condition tests a detail column, so a header row without any matching detail row
        ' has a null flag and drops out of this half.
        strSQL &= " And ITTNHM.NHM_KPN_FLG = '0'" & vbCrLf
        strSQL &= " AND ITTNHH.NHH_DEL_F = 0 " & vbCrLf

        ' In resend mode the send timestamp, formatted exactly as LPblnSetcboDate lists it (down
        ' to the second), must equal the combo text.
        If chkSaiSoushin.Checked = True Then
            Dim str As String = cboSyoriDate.Text

            strSQL &= " And ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
            strSQL &= " And FORMAT(ITTNHH.NHH_ASNS_DT,'yyyy/mm/dd hh:mm:ss') = '" & LP_EscapeSQL(str) & "'" & vbCrLf
        Else
            ' A chosen delivery date is compared as the text FORMAT builds with '0000/00/00', the
            ' same expression that produced the combo entries.
            If Trim(cboSyoriDate.Text) <> String.Empty Then
                Dim str As String = cboSyoriDate.Text

                strSQL &= " And ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
                strSQL &= " And ITTNHH.NHH_ASNS_DT IS NULL " & vbCrLf
                strSQL &= " And FORMAT(ITTNHH.NHH_NOU_DT,'0000/00/00') = '" & LP_EscapeSQL(str) & "'" & vbCrLf
            End If
            ' Without a date, every row that has NHH_ASNK_DT but no NHH_ASNS_DT is selected,
            ' whatever its delivery date.
            strSQL &= " And ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
            strSQL &= " And ITTNHH.NHH_ASNS_DT IS NULL " & vbCrLf
        End If

        ' UNION ALL keeps every row from both halves. Both SELECT lists must keep the same columns
        ' in the same order for the union to line up.
        strSQL &= " UNION ALL " & vbCrLf

        strSQL &= " SELECT "
        '---- ヘッダ部 ----        
        strSQL &= " ITTNHH.NHH_SYA_CD, " & vbCrLf
        strSQL &= " ITTNHH.NHH_TRI_CD, " & vbCrLf
        strSQL &= " ITTNHH.NHH_NOU_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_MSE_CD, " & vbCrLf
        strSQL &= " ITTNHH.NHH_BUN_CD, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KEY_DATE, " & vbCrLf
        strSQL &= " ITTNHH.NHH_NOU_TIME, " & vbCrLf
        strSQL &= " ITTNHH.NHH_SHK_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_SHK_TIME, " & vbCrLf
        strSQL &= " ITTNHH.NHH_TTL_KONSU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_TTL_HTNSU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_TTL_SU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_TRN_METHD, " & vbCrLf
        strSQL &= " ITTNHH.NHH_HTN_SU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_SU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_TRI_NM, " & vbCrLf
        strSQL &= " ITTNHH.NHH_MSE_NM, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KON_NO, " & vbCrLf
        strSQL &= " ITTNHH.NHH_SHK_KONSU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_SWK_CD, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KON_HTNSU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KON_SOSU, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KSIZ_TATE, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KSIZ_YOKO, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KSIZ_TAKA, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KON_JURYO, " & vbCrLf
        strSQL &= " ITTNHH.NHH_CASE_KBN, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_CHR1, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_CHR2, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_CHR3, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_CHR4, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_CHR5, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_NUM1, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_NUM2, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_NUM3, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_NUM4, " & vbCrLf
        strSQL &= " ITTNHH.NHH_FIL_NUM5, " & vbCrLf
        strSQL &= " ITTNHH.NHH_NHL_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_KGL_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_SKL_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_ASNK_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_ASNS_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_ADD_KBN, " & vbCrLf
        strSQL &= " ITTNHH.NHH_ADD_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_UPD_KBN, " & vbCrLf
        strSQL &= " ITTNHH.NHH_UPD_DT, " & vbCrLf
        strSQL &= " ITTNHH.NHH_DEL_F, " & vbCrLf

        '---- 明細部 ----

        strSQL &= " ITTNHM.NHM_SYA_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_TRI_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_NOU_DT, " & vbCrLf
        strSQL &= " ITTNHM.NHM_MSE_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_BUN_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_DEN_NO, " & vbCrLf
        strSQL &= " ITTNHM.NHM_GYO_NO, " & vbCrLf
        strSQL &= " ITTNHM.NHM_KPN_FLG, " & vbCrLf
        strSQL &= " ITTNHM.NHM_JAN_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_SHO_NM, " & vbCrLf
        strSQL &= " ITTNHM.NHM_H_JAN_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_S_JAN_CD, " & vbCrLf
        strSQL &= " ITTNHM.NHM_HAT_DT, " & vbCrLf
        strSQL &= " ITTNHM.NHM_IRISU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_HTN_SU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_SU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_SYU_SU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_GEN_TAN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_BAI_TAN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_GEN_KEI, " & vbCrLf
        strSQL &= " ITTNHM.NHM_BAI_KEI, " & vbCrLf
        strSQL &= " ITTNHM.NHM_KPN_SU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_KPN_RYU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_HAT_KBN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_DEN_KBN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_URI_KBN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_SHO_KBN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_SHO_RITU, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_CHR1, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_CHR2, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_CHR3, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_CHR4, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_CHR5, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_NUM1, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_NUM2, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_NUM3, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_NUM4, " & vbCrLf
        strSQL &= " ITTNHM.NHM_FIL_NUM5, " & vbCrLf
        strSQL &= " ITTNHM.NHM_ADD_KBN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_ADD_DT, " & vbCrLf
        strSQL &= " ITTNHM.NHM_UPD_KBN, " & vbCrLf
        strSQL &= " ITTNHM.NHM_UPD_DT, " & vbCrLf
        strSQL &= " ITTNHM.NHM_DEL_F " & vbCrLf

        strSQL &= " FROM  ITTNHH LEFT JOIN ITTNHM ON " & vbCrLf
        strSQL &= " (ITTNHH.NHH_SYA_CD = ITTNHM.NHM_SYA_CD) " & vbCrLf
        strSQL &= " And (ITTNHH.NHH_TRI_CD = ITTNHM.NHM_TRI_CD) And (ITTNHH.NHH_MSE_CD = ITTNHM.NHM_MSE_CD) " & vbCrLf
        strSQL &= " And  (ITTNHH.NHH_BUN_CD = ITTNHM.NHM_BUN_CD) AND (ITTNHH.NHH_KEY_DATE = ITTNHM.NHM_ADD_DT) " & vbCrLf
        strSQL &= " And (ITTNHH.NHH_NOU_DT = ITTNHM.NHM_NOU_DT) " & vbCrLf
        strSQL &= " WHERE ITTNHH.NHH_SYA_CD = '" & LP_EscapeSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL &= " And ITTNHH.NHH_TRI_CD = '" & LP_EscapeSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        ' The second half takes the detail rows whose flag is '1'.
        strSQL &= " And ITTNHM.NHM_KPN_FLG = '1'" & vbCrLf

        If chkSaiSoushin.Checked = True Then
            Dim str As String = cboSyoriDate.Text

            strSQL &= " And ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
            strSQL &= " And FORMAT(ITTNHH.NHH_ASNS_DT,'yyyy/mm/dd hh:mm:ss') = '" & LP_EscapeSQL(str) & "'" & vbCrLf
        Else
            If Trim(cboSyoriDate.Text) <> String.Empty Then
                Dim str As String = cboSyoriDate.Text

                strSQL &= " And ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
                strSQL &= " And ITTNHH.NHH_ASNS_DT IS NULL " & vbCrLf
                strSQL &= " And FORMAT(ITTNHH.NHH_NOU_DT,'0000/00/00') = '" & LP_EscapeSQL(str) & "'" & vbCrLf
            End If
            strSQL &= " And ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
            strSQL &= " And ITTNHH.NHH_ASNS_DT IS NULL " & vbCrLf
        End If

        ' Here the deletion filter comes after the mode conditions, but it is ANDed just like in
        ' the first half, so both halves filter the same way.
        strSQL &= " AND ITTNHH.NHH_DEL_F = 0 " & vbCrLf

        ' This ORDER BY sorts the combined result by store, BUN_CD and delivery date. Within each
        ' group, flag '0' rows come before flag '1' rows, then rows sort by slip and line.
        strSQL &= " order by ITTNHH.NHH_MSE_CD, ITTNHH.NHH_BUN_CD, ITTNHH.NHH_NOU_DT, " & vbCrLf
        strSQL &= " ITTNHM.NHM_KPN_FLG,ITTNHM.NHM_DEN_NO,ITTNHM.NHM_GYO_NO " & vbCrLf
        '---- 20090410 抽出条件のテーブル名が取得されていなかったため修正 終了 ----
        'データセットに取得
        ITZ99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTNHHM", strSQL)
    End Function

#End Region

    ''' <summary>
    ''' Counts the joined rows for the current mode before any data is loaded. It shows message 5
    ''' when the reader cannot be opened or returns no row, and message 10 when the count is zero.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean

        Dim strSQL As String

        strSQL = "SELECT "
        strSQL = strSQL & " COUNT(*) " & vbCrLf

        strSQL = strSQL & " FROM  ITTNHH LEFT JOIN ITTNHM ON " & vbCrLf
        strSQL = strSQL & " (ITTNHH.NHH_SYA_CD = ITTNHM.NHM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " And (ITTNHH.NHH_TRI_CD = ITTNHM.NHM_TRI_CD) And (ITTNHH.NHH_MSE_CD = ITTNHM.NHM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " And  (ITTNHH.NHH_BUN_CD = ITTNHM.NHM_BUN_CD) AND (ITTNHH.NHH_KEY_DATE = ITTNHM.NHM_ADD_DT) " & vbCrLf
        strSQL = strSQL & " And (ITTNHH.NHH_NOU_DT = ITTNHM.NHM_NOU_DT) " & vbCrLf

        ' This count has no NHM_KPN_FLG condition, so it counts joined rows with either flag as
        ' well as headers that have no detail.
        strSQL = strSQL & " WHERE ITTNHH.NHH_SYA_CD = '" & LP_EscapeSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " And ITTNHH.NHH_TRI_CD = '" & LP_EscapeSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTNHH.NHH_DEL_F = 0 " & vbCrLf

        ' In resend mode only the send timestamp is compared; NHH_ASNK_DT is not tested in this
        ' branch.
        If chkSaiSoushin.Checked = True Then

            ' datSyori keeps the combo text used for the filter.
            datSyori = cboSyoriDate.Text

            strSQL = strSQL & " And FORMAT(ITTNHH.NHH_ASNS_DT,'yyyy/mm/dd hh:mm:ss') = '" & LP_EscapeSQL(datSyori) & "'"

        Else
            If Trim(cboSyoriDate.Text) <> String.Empty Then
                datSyori = cboSyoriDate.Text

                strSQL = strSQL & " And ITTNHH.NHH_ASNK_DT IS NOT NULL "
                strSQL = strSQL & " And ITTNHH.NHH_ASNS_DT IS NULL "
                strSQL = strSQL & " And FORMAT(ITTNHH.NHH_NOU_DT,'0000/00/00') = '" & LP_EscapeSQL(datSyori) & "'"
            Else
                strSQL = strSQL & " And ITTNHH.NHH_ASNK_DT IS NOT NULL "
                strSQL = strSQL & " And ITTNHH.NHH_ASNS_DT IS NULL "
            End If
        End If


        With ITZ99Z.p_ITZ09D
            ' On every early return the shared reader is closed first, except when OpenReader
            ' itself failed.
            If .OpenReader(.p_oleRdr, strSQL) = True Then

                If .p_oleRdr.Read() = True Then
                    ' The count comes back through GetString and is compared with 0, so a count of
                    ' "0" counts as no data.
                    If .GetString(.p_oleRdr, 0) = 0 Then
                        'データ件数が正常でない場合、エラーを表示
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                        'カーソルの取得を解放
                        .p_oleRdr.Close()
                        Return False
                    End If
                Else
                    'データが存在しない場合、エラーを表示
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                    'カーソルの取得を解放
                    .p_oleRdr.Close()
                    Return False
                End If

            Else
                'データが存在しない場合、エラーを表示
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                Return False
            End If

            'カーソルの取得を解放
            .p_oleRdr.Close()

        End With

        ' Reaching here means the count was non-zero and the reader is already closed.
        Return True
        
    End Function

#Region "送信対象データ取得"
    ''' <summary>
    ''' Builds one proof-list row for each row of dsTemp table 0, using a table layout read from the
    ''' report's XML schema, and always returns True.
    ''' </summary>
    Private Function LP_CreateDataSetProof() As Boolean

        '********************************************************************************
        '*  機能     : 送信対象データ取得関数                                           *
        '*  関数名   : LP_CreateDataSetProof                                            *
        '*  処理説明 :                                                                  *
        '*  備考）   : なし                                                             *
        '********************************************************************************
        'XMLスキーマファイルPATH変換用
        Dim strValue As String
        'システム情報取得用
        Dim strRPTID As String = "RPTITOPIP031"
        'システム情報DATAROW配列
        Dim drsyscon() As DataRow
        'XMLスキーマファイルPath
        Dim strXMLSchemaname As String = ""
        Dim intLOOP As Integer = 0
        Dim drwNew As DataRow

        'システム情報の取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strRPTID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drsyscon) Then
            If Not IsDBNull(drsyscon(0).Item("VALUE")) Then
                strValue = drsyscon(0).Item("VALUE")
                strXMLSchemaname = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)
            End If
        End If
        '帳票用データセットに取得
        dsTempProof = New DataSet
        dsTempProof.ReadXmlSchema(strXMLSchemaname)

        ' Select with no filter returns every row. For an empty table the loop runs from 0 to -1,
        ' so no rows are added.
        Dim allDRW() As DataRow = dsTemp.Tables(0).Select
        For intLOOP = allDRW.GetLowerBound(0) To allDRW.GetUpperBound(0)
            drwNew = dsTempProof.Tables(0).NewRow()
            ' This value is replaced in both branches below; the send timestamp always comes from
            ' datEnd.
            drwNew.Item("RIP031_ASNS_DT") = CType(datEnd, String)
            '陰暦日付を和暦に変換しない
            If CStr(Format(CDate(datEnd), "yyyy")).Length < 4 Then
                drwNew.Item("RIP031_ASNS_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(CDate(datEnd), "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))) & " " & _
                                              Format(CDate(datEnd), "HH:mm:ss")
            Else
                drwNew.Item("RIP031_ASNS_DT") = CType(datEnd, String).ToString
            End If

            ' A zero delivery or order date prints as blank instead of going through
            ' EditDateSrash.
            If allDRW(intLOOP).Item("NHH_NOU_DT") = 0 Then
                drwNew.Item("RIP031_NOU_DT") = ""
            Else
                drwNew.Item("RIP031_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(allDRW(intLOOP).Item("NHH_NOU_DT"))
            End If

            If allDRW(intLOOP).Item("NHM_HAT_DT") = 0 Then
                drwNew.Item("RIP031_HAT_DT") = ""
            Else
                drwNew.Item("RIP031_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(allDRW(intLOOP).Item("NHM_HAT_DT"))
            End If

            drwNew.Item("RIP031_MSE_CD") = allDRW(intLOOP).Item("NHH_MSE_CD")
            drwNew.Item("RIP031_TRI_CD") = allDRW(intLOOP).Item("NHH_TRI_CD")
            drwNew.Item("RIP031_TRI_NM") = allDRW(intLOOP).Item("NHH_TRI_NM")
            drwNew.Item("RIP031_BUN_CD") = allDRW(intLOOP).Item("NHH_BUN_CD")
            drwNew.Item("RIP031_DEN_KBN") = allDRW(intLOOP).Item("NHM_DEN_KBN")
            ' The names differ between the two tables: header NHH_HTN_SU and NHH_SU fill the case
            ' and box counts, detail NHM_SU fills RIP031_HAT_SU, NHM_SYU_SU fills RIP031_SHK_SU,
            ' and NHM_KPN_RYU fills RIP031_KPN_KBN.
            drwNew.Item("RIP031_SHK_CASESU") = allDRW(intLOOP).Item("NHH_HTN_SU")
            drwNew.Item("RIP031_SHK_HAKOSU") = allDRW(intLOOP).Item("NHH_SU")
            drwNew.Item("RIP031_DEN_NO") = allDRW(intLOOP).Item("NHM_DEN_NO")
            drwNew.Item("RIP031_GYO_NO") = allDRW(intLOOP).Item("NHM_GYO_NO")
            drwNew.Item("RIP031_JAN_CD") = allDRW(intLOOP).Item("NHM_JAN_CD")
            drwNew.Item("RIP031_SHO_NM") = allDRW(intLOOP).Item("NHM_SHO_NM")
            drwNew.Item("RIP031_IRISU") = allDRW(intLOOP).Item("NHM_IRISU")
            drwNew.Item("RIP031_HTN_SU") = allDRW(intLOOP).Item("NHM_HTN_SU")
            drwNew.Item("RIP031_HAT_SU") = allDRW(intLOOP).Item("NHM_SU")
            drwNew.Item("RIP031_SHK_SU") = allDRW(intLOOP).Item("NHM_SYU_SU")
            drwNew.Item("RIP031_GEN_TAN") = allDRW(intLOOP).Item("NHM_GEN_TAN")
            drwNew.Item("RIP031_GEN_KEI") = allDRW(intLOOP).Item("NHM_GEN_KEI")
            drwNew.Item("RIP031_BAI_TAN") = allDRW(intLOOP).Item("NHM_BAI_TAN")
            drwNew.Item("RIP031_BAI_KEI") = allDRW(intLOOP).Item("NHM_BAI_KEI")
            drwNew.Item("RIP031_KPN_SU") = allDRW(intLOOP).Item("NHM_KPN_SU")
            drwNew.Item("RIP031_KPN_KBN") = allDRW(intLOOP).Item("NHM_KPN_RYU")

            dsTempProof.Tables(0).Rows.Add(drwNew)
        Next
        ' AcceptChanges marks the added rows as unchanged before the dataset goes to the report.
        dsTempProof.Tables(0).AcceptChanges()

        Return True

    End Function

#End Region

    ''' <summary>
    ''' Refills cboSyoriDate for the current mode: distinct send timestamps in resend mode, or
    ''' distinct delivery dates of unsent rows otherwise, newest first in both cases.
    ''' </summary>
    Private Sub LPblnSetcboDate()

        '納品日文字列取得処理
        Dim strKeys As String

        '---- 20080514  抽出条件変更 開始 ----
        'チェックボックス状態別にSQL文字列を設定
        If chkSaiSoushin.Checked = True Then
            ' Lists only headers that already have both NHH_ASNK_DT and NHH_ASNS_DT, formatted the
            ' same way LP_DataCheckProc and LP_CreateDataSet_V2 compare them.
            strKeys = " SELECT DISTINCT format(ITTNHH.NHH_ASNS_DT,'yyyy/mm/dd hh:mm:ss')" & vbCrLf
            strKeys &= " FROM ITTNHH " & vbCrLf
            strKeys &= " WHERE ITTNHH.NHH_SYA_CD = '" & LP_EscapeSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
            strKeys &= "  AND ITTNHH.NHH_TRI_CD = '" & LP_EscapeSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
            strKeys &= "  AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
            strKeys &= "  AND ITTNHH.NHH_ASNS_DT IS NOT NULL " & vbCrLf
            strKeys &= "  AND ITTNHH.NHH_DEL_F = 0" & vbCrLf
            strKeys &= " ORDER BY format(ITTNHH.NHH_ASNS_DT,'yyyy/mm/dd hh:mm:ss') DESC"
        Else
            ' Lists non-zero delivery dates of rows that have NHH_ASNK_DT but no NHH_ASNS_DT.
            ' These match the rows a normal send with that date would select.
            strKeys = " SELECT DISTINCT format(ITTNHH.NHH_NOU_DT,'0000/00/00') " & vbCrLf
            strKeys &= " FROM ITTNHH " & vbCrLf
            strKeys &= " WHERE ITTNHH.NHH_SYA_CD = '" & LP_EscapeSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
            strKeys &= "  AND ITTNHH.NHH_TRI_CD = '" & LP_EscapeSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
            strKeys &= "  AND ITTNHH.NHH_NOU_DT <> 0 "
            strKeys &= "  AND ITTNHH.NHH_NOU_DT IS NOT NULL " & vbCrLf
            strKeys &= "  AND ITTNHH.NHH_ASNS_DT IS NULL " & vbCrLf
            strKeys &= "  AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
            strKeys &= "  AND ITTNHH.NHH_DEL_F = 0" & vbCrLf
            strKeys &= " ORDER BY format(ITTNHH.NHH_NOU_DT,'0000/00/00') DESC"
        End If

        Dim strList() As Object         '文字列を取得する変数
        '納品日の取得
        ITZ99Z.p_ITZ09G.GetCboString(strList, _
                                       0, _
                                       strKeys, True)

        '取得した内容をコンボボックスに設定する
        cboSyoriDate.Items.Clear()
        ' The list is cleared first, so when the query finds nothing the combo ends up empty
        ' rather than keeping entries from the other mode.
        If strList.GetLength(0) <> 0 Then
            cboSyoriDate.Items.AddRange(strList.Clone())
        End If
        
    End Sub

    ''' <summary>
    ''' Switching modes reloads the list, relabels the field and clears any error mark that belonged
    ''' to the other mode's validation.
    ''' </summary>
    Private Sub chkSaiSoushin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaiSoushin.CheckedChanged

        Call LPblnSetcboDate()
        'チェック状態が変わったとき、ラベルを操作する
        If chkSaiSoushin.Checked = True Then
            lblSyoriDate.Text = "送信日時"
        Else
            lblSyoriDate.Text = "納品日"
        End If
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

    End Sub

    ''' <summary>
    ''' Counts the records in the file that ClsITOPIP022 wrote and stores the count in CMH_SR_CNT of
    ''' the latest ITCCMH row for this chain and vendor.
    ''' </summary>
    Public Function LPblnUpdCMH(ByVal objITOPIP022 As ClsITOPIP022) As Boolean
        Dim strFileText As String = String.Empty
        Dim strReadFile As System.IO.StreamReader

        Dim strSQL As String
        Dim strSpArr() As String

        Dim intLoop As Integer

        Dim strSP As String
        Dim intRowCnt As Integer

        ' Reads the whole generated file as Shift_JIS, so the byte lengths that LenB and MidB
        ' measure follow that encoding.
        strReadFile = New System.IO.StreamReader(objITOPIP022.strFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))

        strFileText = strReadFile.ReadToEnd()

        ' Gives the array one element before the fixed-length loop, whose ReDim Preserve then
        ' grows it by one slot per block.
        ReDim strSpArr(0)
        ' An empty strIdtLine means fixed-length records of intBaseLen bytes. The other values
        ' name the character used to split the text into records.
        Select Case objITOPIP022.strIdtLine
            Case String.Empty
                intLoop = 0

                ' The loop stops once the next start offset reaches the byte length of the text, so
                ' a short last block still counts. For example, 250 bytes with intBaseLen 100 give
                ' blocks at 1, 101 and 201, so the count is 3.
                Do Until intLoop * objITOPIP022.intBaseLen >= ITZ99Z.p_ITZ09A.LenB(strFileText)

                    ReDim Preserve strSpArr(intLoop)

                    ' MidB offsets are 1-based, so block n starts at byte n times intBaseLen plus
                    ' 1.
                    strSpArr(intLoop) = ITZ99Z.p_ITZ09A.MidB(strFileText, _
                                                             (intLoop * objITOPIP022.intBaseLen) + 1, _
                                                             objITOPIP022.intBaseLen)
                    intLoop = intLoop + 1
                Loop
                intRowCnt = strSpArr.Length
            Case "CRLF"
                strSP = vbCrLf
            Case "CR"
                strSP = vbCr
            Case "LF"
                strSP = vbLf
            Case "TAB"
                strSP = vbTab
        End Select

        If objITOPIP022.strIdtLine <> String.Empty Then
            ' CChar keeps only the first character, so CRLF splits on CR alone. With "A", CR LF,
            ' "B", CR LF the pieces are "A", LF "B" and LF, and the count is 3 - 1 = 2.
            strSpArr = strFileText.Split(CChar(strSP))
            ' Subtracting one drops the empty or partial piece after the last separator.
            intRowCnt = strSpArr.Length - 1
        End If

        ' The file is closed before the database update, so it is not held open while the UPDATE
        ' runs.
        strReadFile.Close()
        strSQL = "UPDATE ITCCMH SET "
        strSQL = strSQL & " ITCCMH.CMH_SR_CNT = " & intRowCnt & vbCrLf

        strSQL = strSQL & " WHERE ITCCMH.CMH_SYA_CD = '" & LP_EscapeSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LP_EscapeSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        ' Only rows with CMH_SR_KBN '2' are updated.
        strSQL = strSQL & " AND ITCCMH.CMH_SR_KBN = '2'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_ADD_DT = "
        ' The subquery takes the newest CMH_ADD_DT for the pair across all CMH_SR_KBN values, so
        ' the updated row must carry that exact date.
        strSQL = strSQL & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & LP_EscapeSQL(ITZ99Z.p_strChainCD) & "'"
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LP_EscapeSQL(ITZ99Z.p_strVenderCD) & "')"

        ' Returns whether Execute reported success.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            Return True
        Else
            Return False
        End If


    End Function

    'SQL文字列リテラル用に単一引用符をエスケープする
    Private Function LP_EscapeSQL(ByVal strValue As String) As String
        ' For example, ab'c becomes ab''c, so the quote is read as part of the value instead of
        ' ending the literal.
        Return Replace(strValue, "'", "''")
    End Function

#End Region

#End Region

#Region "プロパティ"
    ''' <summary>
    ''' Set by LP_DataCheckProc to the combo text it filtered on.
    ''' </summary>
    Private datSyori As String
    ''' <summary>
    ''' The send end time taken from ClsITOPIP022 after a successful send; LP_CreateDataSetProof
    ''' reads it for every proof row.
    ''' </summary>
    Private datEnd As String
    ''' <summary>
    ''' Rebuilt by LP_CreateDataSet_V2 for each send; it feeds both ClsITOPIP022 and the proof list.
    ''' </summary>
    Public dsTemp As DataSet
    ''' <summary>
    ''' Passed to ClsITOPIP022 as it stands, together with dsTemp.
    ''' </summary>
    Public dsTemp_KPN As DataSet
    ''' <summary>
    ''' Recreated from the report schema each time a proof list is printed.
    ''' </summary>
    Public dsTempProof As DataSet
#End Region

End Class

' Windows form that exports one delivery date's header and line records for the current chain and
' vendor to a text file, either fixed-length or CSV. On load it applies configured properties,
' hides the main toolbar, fills the date combo with distinct delivery dates and writes an
' operation-start history record; closing drops the configuration and writes the end record. The
' submit button checks the date, the format and the path (it proves the path by opening a
' Shift_JIS writer), then runs a count query. Only when matching lines exist does it build a
' dataset of joined header and line rows and hand it to ClsITOPIP022, together with the file name,
' file ID and format, to write. The combo's yyyy/mm/dd strings tie the steps together: the count
' query compares them as text, and the dataset query parses them with CDate.
Partial Public Class ClsITOPIP061
    Inherits ITZP.ClsITZ013

    ''' <summary>
    ''' Shared service object that every handler here uses for configuration, messages, history and
    ''' the chain and vendor codes; the parameterless constructor creates its own, and the other
    ''' constructor takes the caller's.
    ''' </summary>
    Dim ITZ99Z As ITZP.ClsITZ99Z                        'ITZ99Z初期処理
    ''' <summary>
    ''' Second service object, used for database access (OpenReader, OpenDataSet) and for loading
    ''' the date combo; both constructors set it up alongside ITZ99Z.
    ''' </summary>
    Dim ITO99Z As ITOP.ClsITO99Z                        'ITO99Z初期処理
    ''' <summary>
    ''' LP_CreateDataSet rebuilds this on each export with one table named ITTNHHM, and it is then
    ''' handed to ClsITOPIP022.
    ''' </summary>
    Public dsTemp As DataSet                             ''クラス宣言
    ''' <summary>
    ''' LP_DataCheckProc puts the raw combo text here; LP_CreateDataSet declares its own Date local
    ''' with the same name, so this field is not read there.
    ''' </summary>
    Dim datSyori As String
    ''' <summary>
    ''' Path taken from txtpath once a writer could be opened on it; it is passed on to ClsITOPIP022
    ''' as the output file.
    ''' </summary>
    Dim strFileName As String
    ''' <summary>
    ''' Writer opened in Button_Click to prove the path can be created; it is closed on both the
    ''' export branch and the no-data branch.
    ''' </summary>
    Dim objSwriter As System.IO.StreamWriter
#Region "システム開発標準事前定義"

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim wkblnSysProcess As Boolean                                                          'ITZ99Zパラメータ用
        ' wkblnSysProcess is never assigned, so both objects receive its default False value.
        ITZ99Z = New ITZP.ClsITZ99Z(wkblnSysProcess)
        ITO99Z = New ITOP.ClsITO99Z(wkblnSysProcess)
    End Sub
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ' The caller's instances are stored as they are, so this form shares whatever state they
        ' hold with the caller, including the chain and vendor codes that every query reads.
        ITO99Z = paraITO99Z
    End Sub

    ''' <summary>
    ''' フォームロード時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Form and label properties are applied only when the ITOPIP061 configuration loads;
        ' otherwise the designer defaults stay and loading still goes on.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITOPIP", "ITOPIP061") Then
            'プロパティの設定
            With ITZ99Z.p_ITZ09E
                ' Both settings read the same ITOPIP061 table from the loaded function
                ' configuration.
                .SetFrmProp("ClsITOPIP061", Me, .p_dsFuncConf.Tables("ITOPIP061"))
                .SetCtlProp(MyBase.Name, Me.lblSyoriDate, .p_dsFuncConf.Tables("ITOPIP061"))
            End With
        End If

        ' The main toolbar is hidden, so the Exit toolbar is the way back from this form.
        Call LP_SetDisplayStatus()
        ' The combo must be filled here, because Button_Click and both queries read its text.
        Call LPblnSetcboDate()

        Call Me.Refresh()

        '操作履歴開始処理
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    ''' <summary>
    ''' 表示状態の設定
    ''' </summary>
    ''' <remarks>使用可能・不可能の制御を行う</remarks>
    Private Sub LP_SetDisplayStatus()
        '上段のメニューを利用不可にする
        Me.ctlToolBar.Visible = False
    End Sub

    ''' <summary>
    ''' 戻るボタンの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        Dim intButton As Integer                                                '押されたボタン

        ' Position of the clicked button in the Exit toolbar; only the first button (index 0) does
        ' anything, and any other index falls through with no action.
        intButton = ctlToolBar_Exit.Buttons.IndexOf(e.Button)
        Select Case intButton
            '戻る。
            Case 0                                                              ' 戻るボタン
                ' Closing runs OnClosed, which drops the configuration and writes the end history
                ' record.
                MyBase.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Closeボタンの処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Releases the configuration loaded in OnLoad, then writes a history record in the same
        ' shape as the start record, with 終了 in place of 開始.
        ITZ99Z.p_ITZ09E.DropConfData("ITOPIP", "ITOPIP061")
        '操作履歴終了処理
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub
#End Region

    ''' <summary>
    ''' クリックボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim objError As New Collection
        Dim ClsITOPIP022 As ClsITOPIP022
        '納品日付存在チェック
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboSyoriDate)                    '納品日付
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtpath)

        ' An empty date stops the click at once, before the other checks run, so format and path
        ' problems are not reported together with it; the message is put in the control's Tag
        ' before SetCtlError is called.
        If Trim(Me.cboSyoriDate.Text) = String.Empty Then
            Me.cboSyoriDate.Tag = "作成対象日を選択してください"
            objError.Add(Me.cboSyoriDate)

            ITZ99Z.p_ITZ09C.SetCtlError(objError)
            Exit Sub
        End If
        '固定長かCSV形式指定チェック
        If Me.rdoFixed.Checked = False And Me.rdoCSV.Checked = False Then
            ' The format choice gets no control mark; a message box is shown and the click ends.
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "書式を指定してください", Me.Text)
            Exit Sub
        End If
        'アドレス（保存パス及びファイル名）存在チェック
        If ITZ99Z.p_ITZ09C.TextInputCheck(Me.txtpath) = False Then
            Me.txtpath.Tag = "保存パスを入力して下さい"
            objError.Add(Me.txtpath)
        Else
            ' Opening with append set to False creates the file, or empties an existing one,
            ' already during validation; any failure to open, whatever its cause, is reported as a
            ' path that does not exist.
            strFileName = Me.txtpath.Text
            Try
                objSwriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Catch
                Me.txtpath.Tag = "指定したパスは存在しません"
                objError.Add(Me.txtpath)
            End Try

        End If

        ' Path errors are shown together and the click ends; in that case no writer was opened.
        If objError.Count > 0 Then
            ITZ99Z.p_ITZ09C.SetCtlError(objError)
            Exit Sub
        End If

        ' The export runs only when the count query finds at least one line; otherwise
        ' LP_DataCheckProc shows its own message and returns False.
        If LP_DataCheckProc() Then
            Me.Cursor = Cursors.WaitCursor
            ' dsTemp is refilled here and read below; the function's return value is not used.
            LP_CreateDataSet()
            ClsITOPIP022 = New ClsITOPIP022(ITZ99Z, ITO99Z)
            ClsITOPIP022.strFileName = strFileName
            ' The writer is closed before ControlProc runs, so this form no longer holds the file
            ' open while the export writes to strFileName.
            objSwriter.Close()
            ' Any state other than fixed goes to CSV, and the earlier check ensures one of the two
            ' options is checked. Fixed uses file ID FSYFMT and CSV uses CSYFMT; in both cases
            ' ControlProc returning False gives message 91, and anything else gives 93.
            If Me.rdoFixed.Checked Then
                ClsITOPIP022.dsTemp = dsTemp
                ClsITOPIP022.strFileID = "FSYFMT"
                ClsITOPIP022.strFormat = "FIXED"
                If ClsITOPIP022.ControlProc() = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                End If
            Else
                ClsITOPIP022.dsTemp = dsTemp
                ClsITOPIP022.strFileID = "CSYFMT"
                ClsITOPIP022.strFormat = "CSV"
                If ClsITOPIP022.ControlProc() = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                End If
            End If
            ' Drops the exporter and restores the cursor that was set before the export started.
            ClsITOPIP022 = Nothing
            Me.Cursor = Cursors.Default
        Else
            ' No data: the writer opened during validation is closed, which leaves the file
            ' created or emptied but not written.
            objSwriter.Close()
        End If
    End Sub

    ''' <summary>
    ''' 納品日データ抽出SQL
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LP_CreateDataSet() As Boolean
        Dim strSql As String
        Dim datSyori As Date

        ' Each call starts from an empty dataset, so rows from an earlier export never carry over.
        dsTemp = Nothing
        dsTemp = New DataSet


        ' CDate parses the combo text, which LPblnSetcboDate filled in yyyy/mm/dd form; the same
        ' text is parsed again before each date filter, with the same result.
        datSyori = CDate(cboSyoriDate.Text)
        ' First half of a UNION ALL, holding header columns then line columns for lines with
        ' NHM_KPN_FLG '0'. Both halves must keep the same column list in the same order.
        strSql = "SELECT "
        strSql = strSql & " ITTNHH.NHH_SYA_CD, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_TRI_CD, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_NOU_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_MSE_CD, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_BUN_CD, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KEY_DATE, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_NOU_TIME, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_SHK_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_SHK_TIME, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_TTL_KONSU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_TTL_HTNSU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_TTL_SU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_TRN_METHD, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_HTN_SU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_SU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_TRI_NM, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_MSE_NM, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KON_NO, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_SHK_KONSU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_SWK_CD, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KON_HTNSU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KON_SOSU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KSIZ_TATE, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KSIZ_YOKO, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KSIZ_TAKA, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KON_JURYO, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_CASE_KBN, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_CHR1, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_CHR2, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_CHR3, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_CHR4, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_CHR5, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_NUM1, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_NUM2, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_NUM3, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_NUM4, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_NUM5, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_NHL_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KGL_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_SKL_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_ASNK_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_ASNS_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_ADD_KBN, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_ADD_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_UPD_KBN, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_UPD_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_DEL_F, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_SYA_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_TRI_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_NOU_DT, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_MSE_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_BUN_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_DEN_NO, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_GYO_NO, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_KPN_FLG, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_JAN_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_SHO_NM, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_H_JAN_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_S_JAN_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_HAT_DT, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_IRISU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_HTN_SU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_SU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_SYU_SU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_GEN_TAN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_BAI_TAN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_GEN_KEI, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_BAI_KEI, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_KPN_SU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_KPN_RYU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_HAT_KBN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_DEN_KBN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_URI_KBN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_SHO_KBN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_SHO_RITU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_CHR1, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_CHR2, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_CHR3, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_CHR4, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_CHR5, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_NUM1, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_NUM2, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_NUM3, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_NUM4, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_NUM5, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_ADD_KBN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_ADD_DT, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_UPD_KBN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_UPD_DT, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_DEL_F " & vbCrLf
        ' Lines join headers on company, vendor, store, BUN_CD and delivery date, and also on the
        ' header key date matching the line add date.
        strSql = strSql & " FROM  ITTNHH LEFT JOIN ITTNHM ON " & vbCrLf
        strSql = strSql & " (ITTNHH.NHH_SYA_CD = ITTNHM.NHM_SYA_CD) " & vbCrLf
        strSql = strSql & " And (ITTNHH.NHH_TRI_CD = ITTNHM.NHM_TRI_CD) And (ITTNHH.NHH_MSE_CD = ITTNHM.NHM_MSE_CD) " & vbCrLf
        strSql = strSql & " And  (ITTNHH.NHH_BUN_CD = ITTNHM.NHM_BUN_CD) AND (ITTNHH.NHH_KEY_DATE = ITTNHM.NHM_ADD_DT) " & vbCrLf
        strSql = strSql & " And (ITTNHH.NHH_NOU_DT = ITTNHM.NHM_NOU_DT) " & vbCrLf
        ' Chain and vendor codes come from ITZ99Z with single quotes doubled, so a quote inside a
        ' code stays inside the SQL literal.
        strSql = strSql & " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " And ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Filtering on a line column keeps only headers that have a matching line, so a header
        ' without lines gives no row despite the LEFT JOIN.
        strSql = strSql & " And ITTNHM.NHM_KPN_FLG = '" & "0" & "'" & vbCrLf
        datSyori = CDate(cboSyoriDate.Text)
        strSql = strSql & " And ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
        ' datSyori is a Date here, so it is rendered as yyyy/MM/dd with the invariant culture.
        ' The match needs that text to equal the yyyy/mm/dd form FORMAT builds from the stored
        ' digits, e.g. 8 digits yyyymmdd become yyyy/mm/dd.
        strSql = strSql & " And FORMAT(ITTNHH.NHH_NOU_DT,'0000/00/00') = '" & datSyori.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) & "'" & vbCrLf
        ' Deleted headers are left out; the line table's own delete flag is selected but not
        ' filtered.
        strSql = strSql & " AND ITTNHH.NHH_DEL_F = 0" & vbCrLf
        ' The second half repeats the first with NHM_KPN_FLG '1'.
        strSql = strSql & " UNION ALL " & vbCrLf
        strSql = strSql & " SELECT "
        strSql = strSql & " ITTNHH.NHH_SYA_CD, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_TRI_CD, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_NOU_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_MSE_CD, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_BUN_CD, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KEY_DATE, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_NOU_TIME, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_SHK_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_SHK_TIME, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_TTL_KONSU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_TTL_HTNSU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_TTL_SU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_TRN_METHD, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_HTN_SU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_SU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_TRI_NM, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_MSE_NM, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KON_NO, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_SHK_KONSU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_SWK_CD, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KON_HTNSU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KON_SOSU, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KSIZ_TATE, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KSIZ_YOKO, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KSIZ_TAKA, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KON_JURYO, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_CASE_KBN, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_CHR1, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_CHR2, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_CHR3, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_CHR4, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_CHR5, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_NUM1, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_NUM2, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_NUM3, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_NUM4, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_FIL_NUM5, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_NHL_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_KGL_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_SKL_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_ASNK_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_ASNS_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_ADD_KBN, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_ADD_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_UPD_KBN, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_UPD_DT, " & vbCrLf
        strSql = strSql & " ITTNHH.NHH_DEL_F, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_SYA_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_TRI_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_NOU_DT, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_MSE_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_BUN_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_DEN_NO, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_GYO_NO, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_KPN_FLG, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_JAN_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_SHO_NM, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_H_JAN_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_S_JAN_CD, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_HAT_DT, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_IRISU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_HTN_SU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_SU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_SYU_SU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_GEN_TAN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_BAI_TAN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_GEN_KEI, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_BAI_KEI, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_KPN_SU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_KPN_RYU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_HAT_KBN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_DEN_KBN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_URI_KBN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_SHO_KBN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_SHO_RITU, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_CHR1, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_CHR2, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_CHR3, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_CHR4, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_CHR5, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_NUM1, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_NUM2, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_NUM3, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_NUM4, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_FIL_NUM5, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_ADD_KBN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_ADD_DT, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_UPD_KBN, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_UPD_DT, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_DEL_F " & vbCrLf
        strSql = strSql & " FROM  ITTNHH LEFT JOIN ITTNHM ON " & vbCrLf
        strSql = strSql & " (ITTNHH.NHH_SYA_CD = ITTNHM.NHM_SYA_CD) " & vbCrLf
        strSql = strSql & " And (ITTNHH.NHH_TRI_CD = ITTNHM.NHM_TRI_CD) And (ITTNHH.NHH_MSE_CD = ITTNHM.NHM_MSE_CD) " & vbCrLf
        strSql = strSql & " And  (ITTNHH.NHH_BUN_CD = ITTNHM.NHM_BUN_CD) AND (ITTNHH.NHH_KEY_DATE = ITTNHM.NHM_ADD_DT) " & vbCrLf
        strSql = strSql & " And (ITTNHH.NHH_NOU_DT = ITTNHM.NHM_NOU_DT) " & vbCrLf
        strSql = strSql & " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " And ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " And ITTNHM.NHM_KPN_FLG = '" & "1" & "'" & vbCrLf
        datSyori = CDate(cboSyoriDate.Text)
        strSql = strSql & " And ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
        strSql = strSql & " And FORMAT(ITTNHH.NHH_NOU_DT,'0000/00/00') = '" & datSyori.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) & "'" & vbCrLf
        strSql = strSql & " AND ITTNHH.NHH_DEL_F = 0" & vbCrLf
        ' ORDER BY applies to the whole union. Rows sort by store, BUN_CD and date, and within one
        ' such group flag 0 lines come before flag 1, then by DEN_NO and GYO_NO. For example, in
        ' one group a flag 0 line with DEN_NO 9 is listed before a flag 1 line with DEN_NO 5.
        strSql = strSql & " order by ITTNHH.NHH_MSE_CD, ITTNHH.NHH_BUN_CD, ITTNHH.NHH_NOU_DT, " & vbCrLf
        strSql = strSql & " ITTNHM.NHM_KPN_FLG,ITTNHM.NHM_DEN_NO,ITTNHM.NHM_GYO_NO " & vbCrLf

        'データセッターにデータセットを設定
        ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTNHHM", strSql)

    End Function

    ''' <summary>
    ''' データチェック処理SQL
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LP_DataCheckProc() As Boolean
        Dim strSql As String
        ' The combo text goes into the String field unchanged, ready for the text comparison in
        ' the query.
        datSyori = cboSyoriDate.Text
        ' Same join and filters as LP_CreateDataSet, but returning only COUNT(*) over both flag
        ' values.
        strSql = "SELECT "
        strSql = strSql & " COUNT(*) " & vbCrLf
        strSql = strSql & " FROM  ITTNHH LEFT JOIN ITTNHM ON " & vbCrLf
        strSql = strSql & " (ITTNHH.NHH_SYA_CD = ITTNHM.NHM_SYA_CD) " & vbCrLf
        strSql = strSql & " And (ITTNHH.NHH_TRI_CD = ITTNHM.NHM_TRI_CD) And (ITTNHH.NHH_MSE_CD = ITTNHM.NHM_MSE_CD) " & vbCrLf
        strSql = strSql & " And  (ITTNHH.NHH_BUN_CD = ITTNHM.NHM_BUN_CD) AND (ITTNHH.NHH_NOU_DT = ITTNHM.NHM_NOU_DT) " & vbCrLf
        strSql = strSql & " And (ITTNHH.NHH_KEY_DATE = ITTNHM.NHM_ADD_DT) " & vbCrLf
        strSql = strSql & " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " And ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Here the combo text is used as it is, with quotes doubled, and no Date conversion. The
        ' count takes only joined rows with NHM_KPN_FLG 0 or 1, as the export does, so headers
        ' without lines are not counted.
        strSql = strSql & " And FORMAT(ITTNHH.NHH_NOU_DT,'0000/00/00') = '" & Replace(datSyori, "'", "''") & "'"
        strSql = strSql & " And ITTNHM.NHM_KPN_FLG IN ('0','1') " & vbCrLf
        strSql = strSql & " AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
        strSql = strSql & " AND ITTNHH.NHH_DEL_F = 0" & vbCrLf
        With ITO99Z.p_ITZ09D
            ' Three outcomes: a non-zero count returns True, a zero count shows message 10, and no
            ' row read or a failed open shows message 5. Each path that opened the reader closes
            ' it before leaving.
            If .OpenReader(.p_oleRdr, strSql) Then
                If .p_oleRdr.Read Then
                    ' The count column's value is compared with 0 through VB's implicit
                    ' conversion, so only a count of zero is treated as no data.
                    If .GetString(.p_oleRdr, 0) <> 0 Then
                        .p_oleRdr.Close()
                        LP_DataCheckProc = True
                        Return LP_DataCheckProc
                    Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        .p_oleRdr.Close()
                        LP_DataCheckProc = False
                        Exit Function
                    End If
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    .p_oleRdr.Close()
                    LP_DataCheckProc = False
                    Exit Function
                End If
            Else    'DBエラー
                'システムエラー
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                LP_DataCheckProc = False
                Exit Function
            End If
        End With
    End Function
    ''' <summary>
    ''' 納品日設定処理（comboボックス）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LPblnSetcboDate()
        Dim strSql As String
        Dim strSyaCD() As Object

        ' Distinct delivery dates come back as yyyy/mm/dd text; this text is what the combo shows
        ' and what both later queries compare or parse.
        strSql += " SELECT DISTINCT format(ITTNHH.NHH_NOU_DT,'0000/00/00') " & vbCrLf
        strSql += " FROM ITTNHH " & vbCrLf
        strSql = strSql & " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & "  AND ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Zero and null delivery dates are excluded, so no empty date reaches the combo. No line
        ' rows are required here, unlike the export, so a listed date can still count zero and
        ' give message 10.
        strSql += "  AND ITTNHH.NHH_NOU_DT <> 0 "
        strSql += "  AND ITTNHH.NHH_NOU_DT IS NOT NULL " & vbCrLf
        strSql += "  AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
        strSql = strSql & "  AND ITTNHH.NHH_DEL_F = 0" & vbCrLf
        ' Fixed-width yyyy/mm/dd strings sort in date order, so DESC puts the newest delivery date
        ' first.
        strSql += " ORDER BY format(ITTNHH.NHH_NOU_DT,'0000/00/00') DESC"
        With ITO99Z.p_ITZ09G
            ' Column 0 of each result row is loaded into strSyaCD.
            Call .GetCboString(strSyaCD, 0, strSql, True)
        End With
        ' The combo is cleared and refilled only when dates came back; when none did, its current
        ' items stay.
        If strSyaCD.GetLength(0) <> 0 Then
            'コンボボックスのクリア
            Me.cboSyoriDate.Items.Clear()
            Me.cboSyoriDate.Items.AddRange(strSyaCD.Clone)
        End If
    End Sub


    ''' <summary>
    ''' 参照ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Dim sysInfoRow() As DataRow
        Dim strWKPATH As String


        '作業パスを取得
        With ITZ99Z.p_ITZ09E
            ' Work path comes from the WKPATH row of the system configuration, and the VALUE of
            ' the first matching row is used.
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), sysInfoRow) = True Then
                strWKPATH = CType(sysInfoRow(0).Item("VALUE"), String)
            Else                                                    'データが存在していないときには既定のパスを使う
                ' Fallback used when WKPATH is not configured.
                strWKPATH = "c:\"
            End If
        End With

        ctlDlg.InitialDirectory = ITZ99Z.Combine(strWKPATH, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' FilterIndex counts from 1, so 2 preselects the all-files (*.*) filter.
        ctlDlg.FilterIndex = 2
        ' RestoreDirectory puts the process's current directory back after the dialog closes, so
        ' choosing a file does not change it.
        ctlDlg.RestoreDirectory = True


        If ctlDlg.ShowDialog() = DialogResult.OK Then
            ' The path box changes only on OK; the file itself is written when the submit button
            ' is clicked.
            Me.txtpath.Text = ctlDlg.FileName
        End If

    End Sub

End Class

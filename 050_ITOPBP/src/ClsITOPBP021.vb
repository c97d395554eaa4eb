' A Windows form that exports one of three record sets for the session's chain and vendor codes
' over a date window chosen in two pickers, writing it in a fixed-length or CSV layout. The
' rbo_Jyuryo set is read from ITTJRH, rbo_Henpin from ITTHPH joined to ITTHPM, and rbo_Shiharai
' from ITTSHH joined to ITTSHM and ITTSHT. Button_Click validates the inputs and checks that the
' output file can be opened. It then runs the matching COUNT check, builds dsTemp with the
' matching SELECT, and hands dsTemp, the file name and a layout ID to ClsITOPBP022, whose
' ControlProc writes the file. The date fields and dsTemp are shared between these steps.
Imports ITZP
Imports ITOP
Imports System
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb

Public Class ClsITOPBP021
    Inherits ITZP.ClsITZ013

    ''' <summary>
    ''' Supplies the session's chain and vendor codes, config loading, message boxes and
    ''' operation-history logging.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITOPBP99 As ClsITOPBP099
    ''' <summary>
    ''' Supplies the data-access object p_ITZ09D, whose shared reader p_oleRdr and OpenDataSet serve
    ''' every query here, and the path input checks.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    ''' <summary>
    ''' Filled by whichever LP_CreateDataSet method matches the chosen data type, then passed as-is
    ''' to ClsITOPBP022 by Button_Click.
    ''' </summary>
    Public dsTemp As System.Data.DataSet
    Private datSyori As String
    ''' <summary>
    ''' Together with datSTART_DT, holds the pickers' dates as yyyyMMdd text; every check and create
    ''' method rewrites both before building its SQL.
    ''' </summary>
    Private datEnd_DT As String
    Private datSTART_DT As String
    ''' <summary>
    ''' Path from txtpath, set only when the path passed the input check; ClsITOPBP022 receives this
    ''' name, not the stream.
    ''' </summary>
    Private strFileName As String
    ''' <summary>
    ''' Used only to check that strFileName can be opened for writing; it is closed before any query
    ''' runs.
    ''' </summary>
    Private objSwriter As StreamWriter

#Region "初期処理・消滅処理イベント"

    '**********************************************************************
    ' Name          : Public Sub New
    ' Content       : コンストラクタ
    ' Argument      : なし
    ' Return        : なし
    '**********************************************************************
    Public Sub New()
        ' This overload creates its own helper objects, so it does not share state with a caller.
        MyBase.New()

        Call InitializeComponent()

        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITO99Z = New ITOP.ClsITO99Z(False)
    End Sub

    ''' <summary>
    ''' Shares the caller's helper instances, so session codes and the data-access reader are the
    ''' caller's own.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        Call InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

#End Region

#Region "フォームロード時処理"
    '**********************************************************************
    ' Name          : Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
    ' Content       : フォームロード処理
    ' Argument      : System.EventArgs
    ' Return        : なし
    '**********************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '初期処理
        If ITZ99Z.p_ITZ09E.GetConfFile("ITOPBP", "ITOPBP02") = True Then
            ' Form properties come from the ITOPBP02 table only when GetConfFile returns True;
            ' OnClosed drops the same config pair.
            With ITZ99Z.p_ITZ09E
                .SetFrmProp("ClsITOPBP021", Me, .p_dsFuncConf.Tables("ITOPBP02"))
            End With
        End If

        ' The form's toolbar is hidden; ctlToolBar_Exit remains the one whose clicks are handled.
        Call LP_SetDisplayStatus()

        Me.Refresh()

        ' Logs the start of this form with the session codes; OnClosed writes the matching end
        ' record.
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    Private Sub LP_SetDisplayStatus()
        ctlToolBar.Visible = False
    End Sub

    '**********************************************************************
    ' Name          : Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
    ' Content       : ユーザーがツールバーボタンをクリックした時のイベントハンドラー
    ' Argument      : System.Object, System.Windows.Forms.ToolBarButtonClickEventArgs
    ' Return        : なし
    '**********************************************************************
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        ' Index of the clicked button in ctlToolBar_Exit; only index 0 acts, so any other button
        ' does nothing.
        Dim intIdx As Integer

        'ユーザーイベント処理
        intIdx = ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        Select Case intIdx
            Case 0
                ' 終了ボタン
                Me.Close()
        End Select

    End Sub

    ''' <summary>
    ''' Releases the ITOPBP02 config loaded in OnLoad and logs the form's end, after which the
    ''' helpers keep no data for this screen.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '後処理
        Call ITZ99Z.p_ITZ09E.DropConfData("ITOPBP", "ITOPBP02")
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

#End Region

#Region "ボタンコントロール"

    '**********************************************************************
    ' Name          : Private Sub Button_Click
    ' Content       : 連携データ作成ボタン押下処理
    ' Argument      : sender As System.Object, ByVal e As System.EventArgs
    ' Return        : なし
    '**********************************************************************
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        ' Runs the export in a fixed order: format, date range, data type and path checks, then
        ' the path check by opening a writer, then a row count, then the dataset query, then the
        ' file write.
        Dim objITOPBP022 As ClsITOPBP022
        Dim colErr As Collection = New Collection
        ' Clears txtpath's error state from an earlier click before the checks below may add it to
        ' colErr again.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)
        ' One of the two layout radios must be set, so the later If/Else treats anything other
        ' than rdoFixed as CSV.
        If rdoFixed.Checked = False And rdoCSV.Checked = False Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "書式を指定してください。", Me.Text)
            Exit Sub
        End If
        ' Converts the pickers' Text to dates, so this check follows calendar order whatever the
        ' displayed format.
        If CDate(dtp_NOU_ST.Text) > CDate(dtp_NOU_end.Text) Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "開始日 <= 終了日を指定して下さい", Me.Text)
            Exit Sub
        End If
        ' Guarantees one of the If/ElseIf branches below runs for each of the check, create and
        ' file-ID steps.
        If rbo_Shiharai.Checked = False And rbo_Henpin.Checked = False And rbo_Jyuryo.Checked = False Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "データ種類を選択してください", Me.Text)
            Exit Sub
        End If
        ' Both path failures are only gathered into colErr, with the message kept in Tag, and
        ' shown together through SetCtlError.
        If Not ITO99Z.p_ITZ09C.TextInputCheck(txtpath) Then
            txtpath.Tag = "保存パスを入力して下さい"
            colErr.Add(txtpath)
        Else
            strFileName = txtpath.Text
            Try
                ' Opening with append False creates the file or empties an existing one, so a bad
                ' folder or locked file is caught here before any database work.
                objSwriter = New IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Catch
                txtpath.Tag = "指定したパスは存在しません。"
                colErr.Add(txtpath)
            End Try
        End If
        ' Any collected error stops the export before the writer is touched, because it never
        ' opened in that case.
        If colErr.Count > 0 Then
            Call ITO99Z.p_ITZ09C.SetCtlError(colErr)
            Exit Sub
        End If
        ' Reaching this line means the StreamWriter constructor succeeded; it is closed at once so
        ' ClsITOPBP022 can open the file by name.
        objSwriter.Close()
        ' The count check shows its own message and returns False on zero rows or a failed query,
        ' which ends the click before dsTemp is rebuilt.
        If rbo_Jyuryo.Checked Then
            If Not LP_DataCheckProc_Jyuryo() Then
                Exit Sub
            End If
        ElseIf rbo_Henpin.Checked Then
            If Not LP_DataCheckProc_Henpin() Then
                Exit Sub
            End If
        ElseIf rbo_Shiharai.Checked Then
            If Not LP_DataCheckProc_Shiharai() Then
                Exit Sub
            End If
        End If

        Cursor = Cursors.WaitCursor
        If rbo_Jyuryo.Checked Then
            'データセット作成処理
            LP_CreateDataSet_Jyuryo()
        ElseIf rbo_Henpin.Checked Then
            'データセット作成処理
            LP_CreateDataSet_Henpin()
        ElseIf rbo_Shiharai.Checked Then
            'データセット作成処理
            LP_CreateDataSet_Shiharai()
        End If

        ' ClsITOPBP022 gets ITZ99Z only; everything it writes comes from the fields set below.
        objITOPBP022 = New ClsITOPBP022(ITZ99Z)
        objITOPBP022.strFileName = strFileName
        'Fixed
        If rdoFixed.Checked = True Then
            objITOPBP022.dsTemp = dsTemp
            If rbo_Jyuryo.Checked Then
                ' A file ID is built from F for fixed or C for CSV, a two-letter code for the data
                ' type, and FMT, so the six IDs differ only in those parts.
                objITOPBP022.strFileID = "FJRFMT"
            ElseIf rbo_Henpin.Checked Then
                objITOPBP022.strFileID = "FHPFMT"
            ElseIf rbo_Shiharai.Checked Then
                objITOPBP022.strFileID = "FSHFMT"
            End If
            objITOPBP022.strFormat = "FIXED"
            ' ControlProc's Boolean result picks the failure or the completion message.
            If objITOPBP022.ControlProc = False Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
            Else
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
            End If
        Else
            'CSV
            objITOPBP022.dsTemp = dsTemp
            ' Same three-way choice as the fixed branch, with the C prefix.
            If rbo_Jyuryo.Checked Then
                objITOPBP022.strFileID = "CJRFMT"
            ElseIf rbo_Henpin.Checked Then
                objITOPBP022.strFileID = "CHPFMT"
            ElseIf rbo_Shiharai.Checked Then
                objITOPBP022.strFileID = "CSHFMT"
            End If
            objITOPBP022.strFormat = "CSV"
            If objITOPBP022.ControlProc = False Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
            Else
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
            End If
        End If
        ' The exporter is released after each click, so each run starts with a fresh instance.
        objITOPBP022 = Nothing
        Cursor = Cursors.Default

    End Sub

    '**********************************************************************
    ' Name          : Private Function LP_CreateDataSet_Jyuryo() As Boolean
    ' Content       :データセット作成処理(受領連携)
    ' Argument      : なし
    ' Return        : True  - 正常終了
    '               : False - 異常終了
    '**********************************************************************
    Private Function LP_CreateDataSet_Jyuryo() As Boolean

        Dim strSQL As String
        dsTemp = Nothing
        dsTemp = New DataSet
        ' The pickers' Text is turned into a date and formatted as eight digits, year then month
        ' then day, so comparing them as numbers matches calendar order.
        datSTART_DT = Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd")
        datEnd_DT = Format(CDate(dtp_NOU_end.Text), "yyyyMMdd")
        strSQL = "SELECT " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_REC_KBN AS JRH_REC_KBN, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_DAT_KBN AS JRH_DAT_KBN, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_SYA_CD AS JRH_SYA_CD, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_MSE_CD AS JRH_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_TRI_CD AS JRH_TRI_CD, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_NOU_DT AS JRH_NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_DEN_NO AS JRH_DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_MSE_NM AS JRH_MSE_NM, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_BUN_CD AS JRH_BUN_CD, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_DEN_KBN AS JRH_DEN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_TRI_NM AS JRH_TRI_NM, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_PAY_DT AS JRH_PAY_DT, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_DEN_SYU AS JRH_DEN_SYU, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_GEN_KEI AS JRH_GEN_KEI, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_FIL_CHR1 AS JRH_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_FIL_CHR2 AS JRH_FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_FIL_CHR3 AS JRH_FIL_CHR3, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_FIL_CHR4 AS JRH_FIL_CHR4, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_FIL_CHR5 AS JRH_FIL_CHR5, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_FIL_NUM1 AS JRH_FIL_NUM1, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_FIL_NUM2 AS JRH_FIL_NUM2, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_FIL_NUM3 AS JRH_FIL_NUM3, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_FIL_NUM4 AS JRH_FIL_NUM4, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_FIL_NUM5 AS JRH_FIL_NUM5, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_JRL_DT AS JJRH_RL_DT, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_ADD_KBN AS JRH_ADD_KBN, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_ADD_DT AS JRH_ADD_DT, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_UPD_KBN AS JRH_UPD_KBN, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_UPD_DT AS JRH_UPD_DT, " & vbCrLf
        strSQL = strSQL & " ITTJRH.JRH_DEL_F AS JRH_DEL_F " & vbCrLf
        strSQL = strSQL & " FROM  ITTJRH " & vbCrLf
        ' Doubling each single quote keeps the code inside its quoted literal; a code A'B is
        ' written as 'A''B'.
        strSQL = strSQL & " WHERE ITTJRH.JRH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTJRH.JRH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' The bounds are inserted without quotes, so JRH_NOU_DT is compared as a number and both
        ' ends are inclusive.
        strSQL = strSQL & " And ITTJRH.JRH_NOU_DT >= " & datSTART_DT & vbCrLf
        strSQL = strSQL & " And ITTJRH.JRH_NOU_DT <= " & datEnd_DT & vbCrLf
        strSQL = strSQL & " AND ITTJRH.JRH_DEL_F = 0" & vbCrLf
        ' Rows are ordered by date, then MSE code, then slip number, so one slip's rows stay
        ' together in the output.
        strSQL = strSQL & " order by ITTJRH.JRH_NOU_DT,ITTJRH.JRH_MSE_CD,ITTJRH.JRH_DEN_NO " & vbCrLf
        strSQL = strSQL & ""

        dsTemp = Nothing
        ' Loads the result into dsTemp under the table name ITTJRH, which is the dataset later
        ' given to ClsITOPBP022.
        Call ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTJRH", strSQL)

    End Function

    '**********************************************************************
    ' Name          : Private Function LP_CreateDataSet_Henpin() As Boolean
    ' Content       :データセット作成処理(返品値引き連携)
    ' Argument      : なし
    ' Return        : True  - 正常終了
    '               : False - 異常終了
    '**********************************************************************
    Private Function LP_CreateDataSet_Henpin() As Boolean

        Dim strSQL As String
        dsTemp = Nothing
        dsTemp = New DataSet
        datSTART_DT = Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd")
        datEnd_DT = Format(CDate(dtp_NOU_end.Text), "yyyyMMdd")
        ' All header and detail columns are selected, so column names in dsTemp come straight from
        ' ITTHPH and ITTHPM.
        strSQL = "SELECT HPH.* ,HPM.*"
        ' A LEFT JOIN on the five key columns keeps headers that have no detail rows; their detail
        ' columns are then null.
        strSQL = strSQL & " FROM  ITTHPH HPH LEFT JOIN ITTHPM HPM ON " & vbCrLf
        strSQL = strSQL & " (HPH.HPH_SYA_CD = HPM.HPM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " And (HPH.HPH_TRI_CD = HPM.HPM_TRI_CD) And (HPH.HPH_MSE_CD = HPM.HPM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " And  (HPH.HPH_DEN_NO = HPM.HPM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " And (HPH.HPH_HEN_DT = HPM.HPM_HEN_DT) " & vbCrLf
        strSQL = strSQL & " WHERE HPH.HPH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And HPH.HPH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And HPH.HPH_HEN_DT >= " & datSTART_DT & vbCrLf
        strSQL = strSQL & " And HPH.HPH_HEN_DT <= " & datEnd_DT & vbCrLf
        strSQL = strSQL & " AND HPH.HPH_DEL_F = 0" & vbCrLf
        ' HPM_GYO_NO is added to the header ordering so detail lines of one slip come out in line
        ' order.
        strSQL = strSQL & " order by HPH.HPH_HEN_DT,HPH.HPH_MSE_CD,HPH.HPH_DEN_NO,HPM.HPM_GYO_NO " & vbCrLf
        strSQL = strSQL & ""

        dsTemp = Nothing
        ' Loads the joined rows under the table name ITTHPHM.
        Call ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTHPHM", strSQL)

    End Function

    '**********************************************************************
    ' Name          : Private Function LP_CreateDataSet_Shiharai() As Boolean
    ' Content       :データセット作成処理(支払連携)
    ' Argument      : なし
    ' Return        : True  - 正常終了
    '               : False - 異常終了
    '**********************************************************************
    Private Function LP_CreateDataSet_Shiharai() As Boolean

        Dim strSQL As String
        dsTemp = Nothing
        dsTemp = New DataSet
        datSTART_DT = Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd")
        datEnd_DT = Format(CDate(dtp_NOU_end.Text), "yyyyMMdd")

        ' Both joins are inner joins on chain, vendor and the KIKAN_ST/KIKAN_ED period, so a
        ' header without matching rows in both ITTSHM and ITTSHT yields nothing.
        strSQL = "SELECT a.*, b.*, c.* "
        strSQL = strSQL & " FROM (ITTSHH a inner join ITTSHM b on a.SHH_SYA_CD = b.SHM_SYA_CD " & vbCrLf
        strSQL = strSQL & " And a.SHH_TRI_CD = b.SHM_TRI_CD And a.SHH_KIKAN_ST = b.SHM_KIKAN_ST " & vbCrLf
        strSQL = strSQL & " And a.SHH_KIKAN_ED = b.SHM_KIKAN_ED) " & vbCrLf
        strSQL = strSQL & " inner JOIN ITTSHT c ON a.SHH_SYA_CD = c.SHT_SYA_CD " & vbCrLf
        strSQL = strSQL & " And (a.SHH_TRI_CD = c.SHT_TRI_CD) And (a.SHH_KIKAN_ST = c.SHT_KIKAN_ST) " & vbCrLf
        strSQL = strSQL & " And (a.SHH_KIKAN_ED = c.SHT_KIKAN_ED) " & vbCrLf
        strSQL = strSQL & " WHERE a.SHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And a.SHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' The date window applies to SHM_KEN_DT on each ITTSHM row, not to the header's period
        ' columns, so one period can be only partly exported.
        strSQL = strSQL & " And b.SHM_KEN_DT >= " & datSTART_DT & vbCrLf
        strSQL = strSQL & " And b.SHM_KEN_DT <= " & datEnd_DT & vbCrLf
        strSQL = strSQL & " AND a.SHH_DEL_F = 0 " & vbCrLf
        dsTemp = Nothing
        ' Loads the joined rows under the table name ITTSHHMT.
        Call ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTSHHMT", strSQL)

    End Function

#End Region

#Region "データチェック"
    '**********************************************************************
    ' Name          : Private Function LP_DataCheckProc_Jyuryo() As Boolean
    ' Content       : データチェック処理(受領連携)
    ' Argument      : なし
    ' Return        : True  - 正常終了
    '               : False - 異常終了
    '**********************************************************************
    Private Function LP_DataCheckProc_Jyuryo() As Boolean
        ' Counts rows with the same tables, joins and WHERE clause as LP_CreateDataSet_Jyuryo, so
        ' zero here means the export would be empty.
        Dim strSQL As String
        Dim intDataCount As Integer
        datSTART_DT = Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd")
        datEnd_DT = Format(CDate(dtp_NOU_end.Text), "yyyyMMdd")

        strSQL = "SELECT " & vbCrLf
        strSQL = strSQL & " COUNT(*) " & vbCrLf
        strSQL = strSQL & " FROM  ITTJRH " & vbCrLf
        strSQL = strSQL & " WHERE ITTJRH.JRH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTJRH.JRH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTJRH.JRH_NOU_DT >= " & datSTART_DT & vbCrLf
        strSQL = strSQL & " And ITTJRH.JRH_NOU_DT <= " & datEnd_DT & vbCrLf
        strSQL = strSQL & " AND ITTJRH.JRH_DEL_F = 0" & vbCrLf

        With ITO99Z.p_ITZ09D
            ' OpenReader fills the shared p_oleRdr, which each check reuses, so it is closed on
            ' every path where it was opened.
            If .OpenReader(.p_oleRdr, strSQL) Then
                If .p_oleRdr.Read Then
                    ' COUNT(*) is read as text and converted to a number before being stored as an
                    ' Integer.
                    intDataCount = CDbl(.GetString(.p_oleRdr, 0))
                    ' Zero matching rows shows message code 10 and ends the export before any
                    ' dataset is built.
                    If intDataCount = 0 Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        .p_oleRdr.Close()

                        LP_DataCheckProc_Jyuryo = False
                        Exit Function
                    End If
                Else  'レコードが1件も存在しない場合
                    ' A COUNT query that yields no row at all is treated like a query failure and
                    ' gets message code 5.
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text) 'エラーメッセージ出力
                    .p_oleRdr.Close()

                    LP_DataCheckProc_Jyuryo = False
                    Exit Function
                End If
            Else 'SQL文異常の場合
                ' The reader did not open, so there is nothing to close here.
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text) 'エラーメッセージ出力

                LP_DataCheckProc_Jyuryo = False
                Exit Function
            End If

            ' Closed after a non-zero count so the next OpenReader call can reuse p_oleRdr.
            .p_oleRdr.Close()

        End With

        LP_DataCheckProc_Jyuryo = True
    End Function

    ''' <summary>
    ''' Same control flow as LP_DataCheckProc_Jyuryo, using the ITTHPH/ITTHPM join and HPH_HEN_DT
    ''' window.
    ''' </summary>
    Private Function LP_DataCheckProc_Henpin() As Boolean
        Dim strSQL As String
        Dim intDataCount As Integer
        datSTART_DT = Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd")
        datEnd_DT = Format(CDate(dtp_NOU_end.Text), "yyyyMMdd")

        strSQL = "SELECT " & vbCrLf
        strSQL = strSQL & " COUNT(*) " & vbCrLf
        ' Counts joined rows, so one header with three detail lines counts as 3; a header with
        ' none still counts 1 through the LEFT JOIN.
        strSQL = strSQL & " FROM  ITTHPH LEFT JOIN ITTHPM ON " & vbCrLf
        strSQL = strSQL & " (ITTHPH.HPH_SYA_CD = ITTHPM.HPM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " And (ITTHPH.HPH_TRI_CD = ITTHPM.HPM_TRI_CD) And (ITTHPH.HPH_MSE_CD = ITTHPM.HPM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " And  (ITTHPH.HPH_DEN_NO = ITTHPM.HPM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " And (ITTHPH.HPH_HEN_DT = ITTHPM.HPM_HEN_DT) " & vbCrLf
        strSQL = strSQL & " WHERE ITTHPH.HPH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTHPH.HPH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTHPH.HPH_HEN_DT >= " & datSTART_DT & vbCrLf
        strSQL = strSQL & " And ITTHPH.HPH_HEN_DT <= " & datEnd_DT & vbCrLf
        strSQL = strSQL & " AND ITTHPH.HPH_DEL_F = 0" & vbCrLf

        With ITO99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                If .p_oleRdr.Read Then
                    intDataCount = CDbl(.GetString(.p_oleRdr, 0))
                    If intDataCount = 0 Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        .p_oleRdr.Close()

                        LP_DataCheckProc_Henpin = False
                        Exit Function
                    End If
                Else  'レコードが1件も存在しない場合
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text) 'エラーメッセージ出力
                    .p_oleRdr.Close()

                    LP_DataCheckProc_Henpin = False
                    Exit Function
                End If
            Else 'SQL文異常の場合
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text) 'エラーメッセージ出力

                LP_DataCheckProc_Henpin = False
                Exit Function
            End If

            .p_oleRdr.Close()

        End With

        LP_DataCheckProc_Henpin = True
    End Function

    ''' <summary>
    ''' Same control flow as the other checks, over the three-table payment join.
    ''' </summary>
    Private Function LP_DataCheckProc_Shiharai() As Boolean
        Dim strSQL As String
        Dim intDataCount As Integer
        datSTART_DT = Format(CDate(dtp_NOU_ST.Text), "yyyyMMdd")
        datEnd_DT = Format(CDate(dtp_NOU_end.Text), "yyyyMMdd")

        strSQL = "SELECT " & vbCrLf
        strSQL = strSQL & " COUNT(*) " & vbCrLf
        ' Mirrors LP_CreateDataSet_Shiharai's joins and SHM_KEN_DT filter, so the count equals the
        ' rows that would be exported.
        strSQL = strSQL & " FROM (ITTSHH inner join ITTSHM on ITTSHH.SHH_SYA_CD = ITTSHM.SHM_SYA_CD " & vbCrLf
        strSQL = strSQL & " And ITTSHH.SHH_TRI_CD = ITTSHM.SHM_TRI_CD And ITTSHH.SHH_KIKAN_ST = ITTSHM.SHM_KIKAN_ST " & vbCrLf
        strSQL = strSQL & " And ITTSHH.SHH_KIKAN_ED = ITTSHM.SHM_KIKAN_ED) " & vbCrLf
        strSQL = strSQL & " inner JOIN ITTSHT ON ITTSHH.SHH_SYA_CD = ITTSHT.SHT_SYA_CD " & vbCrLf
        strSQL = strSQL & " And (ITTSHH.SHH_TRI_CD = ITTSHT.SHT_TRI_CD) And (ITTSHH.SHH_KIKAN_ST = ITTSHT.SHT_KIKAN_ST) " & vbCrLf
        strSQL = strSQL & " And (ITTSHH.SHH_KIKAN_ED = ITTSHT.SHT_KIKAN_ED) " & vbCrLf
        strSQL = strSQL & " WHERE ITTSHH.SHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTSHH.SHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTSHM.SHM_KEN_DT >= " & datSTART_DT & vbCrLf
        strSQL = strSQL & " And ITTSHM.SHM_KEN_DT <= " & datEnd_DT & vbCrLf
        strSQL = strSQL & " AND ITTSHH.SHH_DEL_F = 0 " & vbCrLf
        With ITO99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                If .p_oleRdr.Read Then
                    intDataCount = CDbl(.GetString(.p_oleRdr, 0))
                    If intDataCount = 0 Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        .p_oleRdr.Close()

                        LP_DataCheckProc_Shiharai = False
                        Exit Function
                    End If
                Else  'レコードが1件も存在しない場合
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text) 'エラーメッセージ出力
                    .p_oleRdr.Close()

                    LP_DataCheckProc_Shiharai = False
                    Exit Function
                End If
            Else 'SQL文異常の場合
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text) 'エラーメッセージ出力

                LP_DataCheckProc_Shiharai = False
                Exit Function
            End If

            .p_oleRdr.Close()

        End With

        LP_DataCheckProc_Shiharai = True
    End Function

#End Region

    ''' <summary>
    ''' Lets the user pick the output path with ctlDlg, starting in the configured WKPATH folder.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim strPath As String
        Dim drWK() As DataRow

        With ITZ99Z.p_ITZ09E
            ' The first matching row's VALUE is used; when no WKPATH entry is found, the dialog
            ' starts at c:\.
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), drWK) Then
                strPath = drWK(0).Item("VALUE")
            Else
                strPath = "c:\"
            End If
        End With

        ctlDlg.InitialDirectory = ITZ99Z.Combine(strPath, String.Empty) '初期パス
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' FilterIndex counts from 1, so 2 selects the all-files entry first.
        ctlDlg.FilterIndex = 2
        ' RestoreDirectory puts the process's current folder back after the dialog closes.
        ctlDlg.RestoreDirectory = True

        ' txtpath changes only when the dialog ends with OK; cancelling keeps the previous path.
        If ctlDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtpath.Text = ctlDlg.FileName
        End If
    End Sub
End Class

''' <summary>
''' A Windows Forms screen that lets the user pick a delivery-date range, lists matching product
''' lines six at a time, and prints or previews a report built from the same records. OnLoad loads
''' the date combos from distinct delivery dates, maps the grid controls into clcControl, and starts
''' in "KEY" mode. The toolbar handler runs LPblnDataCheck, then either reads grouped lines into
''' clcLine through LP_DataReadProc and switches to "DATA" mode, or builds dsTemp through
''' LPblnCreateDS and hands it to the report form. FLG_CTL, intTopRow and intMaxRow are shared by
''' the display, scroll and toolbar code, and the scroll bar pages through clcLine via
''' LP_SetDataFrm.
''' </summary>
Public Class ClsITA081
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One on-screen detail row: eight text boxes that LP_SetDataFrm fills, and a ninth label
    ''' control that is only shown or hidden with the row, never given text.
    ''' </summary>
    Public Structure strControl
        Dim ctl_KOU_1 As Control
        Dim ctl_KOU_2 As Control
        Dim ctl_KOU_3 As Control
        Dim ctl_KOU_4 As Control
        Dim ctl_KOU_5 As Control
        Dim ctl_KOU_6 As Control
        Dim ctl_KOU_7 As Control
        Dim ctl_KOU_8 As Control
        Dim ctl_KOU_9 As Control
    End Structure

    ''' <summary>
    ''' Display text for one result line, filled by LP_DataReadProc; KOUMOKU1..8 map in order onto
    ''' ctl_KOU_1..8 of a screen row.
    ''' </summary>
    Public Structure strLine
        Dim wk_KOUMOKU1 As String
        Dim wk_KOUMOKU2 As String
        Dim wk_KOUMOKU3 As String
        Dim wk_KOUMOKU4 As String
        Dim wk_KOUMOKU5 As String
        Dim wk_KOUMOKU6 As String
        Dim wk_KOUMOKU7 As String
        Dim wk_KOUMOKU8 As String
    End Structure

    ''' <summary>
    ''' Supplied by the caller or created in the parameterless constructor; every database,
    ''' configuration, message and logging call goes through it.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITA099 As ClsITA099

    Dim strReportPath As String
    ''' <summary>
    ''' Key used to look up both the schema path and the report path in the system configuration
    ''' when printing.
    ''' </summary>
    Private strReportID As String = "RPTITA082"
    ''' <summary>
    ''' Set by the print/preview branch just before LPblnCreateDS, which reads the schema from it,
    ''' so that order must be kept.
    ''' </summary>
    Private strSchemaPath As String
    ''' <summary>
    ''' Rebuilt on every print or preview and passed to the report form.
    ''' </summary>
    Public dsTemp As New DataSet
    Public tempDR As DataRow

    ''' <summary>
    ''' Screen mode, either "KEY" (entering conditions) or "DATA" (showing results); toolbar button
    ''' 0 acts differently in each.
    ''' </summary>
    Private FLG_CTL As String = ""
    ''' <summary>
    ''' 1-based index in clcLine of the line shown in the first screen row.
    ''' </summary>
    Private intTopRow As Integer = 1
    ''' <summary>
    ''' Number of lines loaded into clcLine; it is only updated when a read returns at least one
    ''' row.
    ''' </summary>
    Private intMaxRow As Integer
    ''' <summary>
    ''' Indexes 1 to 6 are the six screen rows; index 0 is never used.
    ''' </summary>
    Dim clcControl(6) As strControl
    ''' <summary>
    ''' 1-based like clcControl; LP_DataReadProc resets it to a single unused element 0 before each
    ''' read.
    ''' </summary>
    Dim clcLine() As strLine

    ''' <summary>
    ''' Creates its own shared helpers, for use when no caller supplies them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化を InitializeComponent() 呼び出しの後で追加します。
        Dim intRet As Boolean
        ' The flag returned by the helper's constructor is not checked here.
        ITZ99Z = New ITZP.ClsITZ99Z(intRet)
        ITA099 = New ClsITA099

    End Sub

    ''' <summary>
    ''' Uses the caller's helper instances so this form shares their state and connections.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化を InitializeComponent() 呼び出しの後で追加します。
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
    End Sub

#Region " ユーザー定義関数 "

    ''' <summary>
    ''' Skips all setup when the "ITAP"/"ITA08" configuration cannot be loaded, so the form then
    ''' opens with no combos, control map or mode.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim frm As ITZP.ClsITZ09E = ITZ99Z.p_ITZ09E

        ' OnClosed drops the same configuration pair that is loaded here.
        If frm.GetConfFile("ITAP", "ITA08") = True Then
            'フォーム プロパティーファイル読み込み
            frm.SetFrmProp(Me.Name, Me, frm.p_dsFuncConf.Tables(0))
            frm = Nothing

            ' Combo lists are loaded before LP_Key_Init clears the text, so the lists stay but
            ' nothing is preselected.
            LPblnSetcboDate()

            'コントロールの指定
            LP_SetControl()

            'キー部の初期化
            LP_Key_Init()

            '初期表示制御フラグの設定
            FLG_CTL = "KEY"
            ' KEY mode clears and hides the detail rows, so the form opens showing only the
            ' conditions.
            LP_SetDisplayStatus(FLG_CTL)

            ' Records the start of this screen; OnClosed writes the matching end entry.
            ITZ99Z.p_ITZ09F.WriteOPHistory( _
                                2, _
                                ITZ99Z.p_strChainCD, _
                                ITZ99Z.p_strChainNM, _
                                ITZ99Z.p_strVenderCD, _
                                ITZ99Z.p_strVenderNM, _
                                ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
            Me.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Builds the row lookup used by LP_SetDataFrm and LP_SetDisplayStatus; it must run before
    ''' either touches clcControl.
    ''' </summary>
    Private Sub LP_SetControl()
        ReDim clcControl(6)

        clcControl(1).ctl_KOU_1 = txtKoumoku1_1
        clcControl(1).ctl_KOU_2 = txtKoumoku2_1
        clcControl(1).ctl_KOU_3 = txtKoumoku3_1
        clcControl(1).ctl_KOU_4 = txtKoumoku4_1
        clcControl(1).ctl_KOU_5 = txtKoumoku5_1
        clcControl(1).ctl_KOU_6 = txtKoumoku6_1
        clcControl(1).ctl_KOU_7 = txtKoumoku7_1
        clcControl(1).ctl_KOU_8 = txtKoumoku8_1
        clcControl(1).ctl_KOU_9 = lblWk1

        clcControl(2).ctl_KOU_1 = txtKoumoku1_2
        clcControl(2).ctl_KOU_2 = txtKoumoku2_2
        clcControl(2).ctl_KOU_3 = txtKoumoku3_2
        clcControl(2).ctl_KOU_4 = txtKoumoku4_2
        clcControl(2).ctl_KOU_5 = txtKoumoku5_2
        clcControl(2).ctl_KOU_6 = txtKoumoku6_2
        clcControl(2).ctl_KOU_7 = txtKoumoku7_2
        clcControl(2).ctl_KOU_8 = txtKoumoku8_2
        clcControl(2).ctl_KOU_9 = lblWk2

        clcControl(3).ctl_KOU_1 = txtKoumoku1_3
        clcControl(3).ctl_KOU_2 = txtKoumoku2_3
        clcControl(3).ctl_KOU_3 = txtKoumoku3_3
        clcControl(3).ctl_KOU_4 = txtKoumoku4_3
        clcControl(3).ctl_KOU_5 = txtKoumoku5_3
        clcControl(3).ctl_KOU_6 = txtKoumoku6_3
        clcControl(3).ctl_KOU_7 = txtKoumoku7_3
        clcControl(3).ctl_KOU_8 = txtKoumoku8_3
        clcControl(3).ctl_KOU_9 = lblWk3

        clcControl(4).ctl_KOU_1 = txtKoumoku1_4
        clcControl(4).ctl_KOU_2 = txtKoumoku2_4
        clcControl(4).ctl_KOU_3 = txtKoumoku3_4
        clcControl(4).ctl_KOU_4 = txtKoumoku4_4
        clcControl(4).ctl_KOU_5 = txtKoumoku5_4
        clcControl(4).ctl_KOU_6 = txtKoumoku6_4
        clcControl(4).ctl_KOU_7 = txtKoumoku7_4
        clcControl(4).ctl_KOU_8 = txtKoumoku8_4
        clcControl(4).ctl_KOU_9 = lblWk4

        clcControl(5).ctl_KOU_1 = txtKoumoku1_5
        clcControl(5).ctl_KOU_2 = txtKoumoku2_5
        clcControl(5).ctl_KOU_3 = txtKoumoku3_5
        clcControl(5).ctl_KOU_4 = txtKoumoku4_5
        clcControl(5).ctl_KOU_5 = txtKoumoku5_5
        clcControl(5).ctl_KOU_6 = txtKoumoku6_5
        clcControl(5).ctl_KOU_7 = txtKoumoku7_5
        clcControl(5).ctl_KOU_8 = txtKoumoku8_5
        clcControl(5).ctl_KOU_9 = lblWk5

        clcControl(6).ctl_KOU_1 = txtKoumoku1_6
        clcControl(6).ctl_KOU_2 = txtKoumoku2_6
        clcControl(6).ctl_KOU_3 = txtKoumoku3_6
        clcControl(6).ctl_KOU_4 = txtKoumoku4_6
        clcControl(6).ctl_KOU_5 = txtKoumoku5_6
        clcControl(6).ctl_KOU_6 = txtKoumoku6_6
        clcControl(6).ctl_KOU_7 = txtKoumoku7_6
        clcControl(6).ctl_KOU_8 = txtKoumoku8_6
        clcControl(6).ctl_KOU_9 = lblWk6

    End Sub

    ''' <summary>
    ''' Only empties the entered text; the combo item lists are kept.
    ''' </summary>
    Private Sub LP_Key_Init()

        cboFrom.Text = String.Empty
        cboTo.Text = String.Empty

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

    End Sub

    ''' <summary>
    ''' Releases the configuration loaded in OnLoad and logs the end of the screen.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA08")
        ITZ99Z.p_ITZ09F.WriteOPHistory( _
                                 2, _
                                 ITZ99Z.p_strChainCD, _
                                 ITZ99Z.p_strChainNM, _
                                 ITZ99Z.p_strVenderCD, _
                                 ITZ99Z.p_strVenderNM, _
                                 ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                 ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    Private Sub LP_SetDataFrm()

        Dim intLineMax As Integer = intTopRow + 5
        Dim intLoopCount As Long
        Dim intLineCount As Integer
        '枠内容に表示

        intLineCount = 0
        For intLoopCount = intTopRow To intLineMax
            ' Stops at the last loaded line rather than reading past the end of clcLine.
            If intLoopCount > intMaxRow Then Exit Sub

            intLineCount = intLineCount + 1

            With clcControl(intLineCount)

                .ctl_KOU_1.Text = clcLine(intLoopCount).wk_KOUMOKU1
                .ctl_KOU_2.Text = clcLine(intLoopCount).wk_KOUMOKU2
                .ctl_KOU_3.Text = clcLine(intLoopCount).wk_KOUMOKU3
                .ctl_KOU_4.Text = clcLine(intLoopCount).wk_KOUMOKU4
                .ctl_KOU_5.Text = clcLine(intLoopCount).wk_KOUMOKU5
                .ctl_KOU_6.Text = clcLine(intLoopCount).wk_KOUMOKU6
                .ctl_KOU_7.Text = clcLine(intLoopCount).wk_KOUMOKU7
                .ctl_KOU_8.Text = clcLine(intLoopCount).wk_KOUMOKU8

            End With

        Next

    End Sub

    ''' <summary>
    ''' With Maximum = intMaxRow - 5 and LargeChange = 2, WinForms lets the user reach Value
    ''' intMaxRow - 6 at most. For example, 10 lines give Values 0 to 4, top rows 1 to 5, and a last
    ''' visible line of 10.
    ''' </summary>
    Private Sub ctlScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlScrollBar.ValueChanged
        ' Refuses any position that would leave fewer than six lines on screen.
        If ctlScrollBar.Value + 5 > intMaxRow Then Exit Sub
        intTopRow = ctlScrollBar.Value + 1
        LP_SetDataFrm()
    End Sub
    ''' <summary>
    ''' Fills both date combos with the distinct delivery dates for the current chain and vendor,
    ''' rebuilt as yyyy/MM/dd from the eight-character stored value.
    ''' </summary>
    Private Sub LPblnSetcboDate()

        Dim strSQL As String
        Dim ObjList(-1) As Object


        strSQL = ""
        strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf
        ' Doubling single quotes keeps the codes inside the SQL string literal.
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        ' Only dates on non-deleted records that have both a delivery date and a receive date are
        ' offered.
        strSQL = strSQL & " AND ITTDNH.DNH_RCV_DT IS NOT NULL " & vbCrLf

        ' The list is read back from ObjList. When it is still empty, the combos keep whatever
        ' items they already had.
        ITZ99Z.p_ITZ09G.GetCboString(ObjList, 0, strSQL, True)

        If Not ObjList.GetLength(0) = 0 Then

            cboFrom.Items.Clear()
            ' Each combo gets its own clone, so the two item lists are independent copies of the
            ' same values.
            cboFrom.Items.AddRange(CType(ObjList.Clone(), Object()))

            cboTo.Items.Clear()
            cboTo.Items.AddRange(CType(ObjList.Clone(), Object()))

        End If

    End Sub

    ''' <summary>
    ''' Reads the ungrouped report query into a new dsTemp whose columns come from the schema file
    ''' at strSchemaPath. It returns True only when at least one row was added. When the reader
    ''' cannot be opened, it jumps to Err_ and falls out with the default False and no message.
    ''' </summary>
    Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        Dim intLoopCount As Integer = 0

        dsTemp = Nothing

        'DataSetの作成
        dsTemp = New DataSet
        ' strSchemaPath must already be set by the caller; the RA082_ columns below must exist in
        ' this schema.
        dsTemp.ReadXmlSchema(strSchemaPath)

        Dim dsRst As ITZP.ClsITZ09D = ITZ99Z.p_ITZ09D

        If dsRst.OpenReader(dsRst.p_oleRdr, strSQL) = False Then
            GoTo Err_
        End If

        Do While dsRst.p_oleRdr.Read()

            'TempDRの作成
            tempDR = dsTemp.Tables(0).NewRow

            'DataSetへのデータ追加
            tempDR.Item("RA082_TRI_CD") = dsRst.GetString(dsRst.p_oleRdr, "TRI_CD")
            tempDR.Item("RA082_TRI_NM") = dsRst.GetString(dsRst.p_oleRdr, "TRI_NM")
            tempDR.Item("RA082_SYA_CD") = dsRst.GetString(dsRst.p_oleRdr, "SYA_CD")
            tempDR.Item("RA082_SYA_NM") = dsRst.GetString(dsRst.p_oleRdr, "SYA_NM")
            ' Both dates are passed through the shared slash-formatting helper before they are
            ' stored.
            tempDR.Item("RA082_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(dsRst.p_oleRdr("NOU_DT"))

            ' A stored order date of 0 means there is none, so the report gets an empty string
            ' instead of a formatted date.
            If dsRst.p_oleRdr("HAT_DT") = 0 Then
                tempDR.Item("RA082_HAT_DT") = ""
            Else
                tempDR.Item("RA082_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(dsRst.p_oleRdr("HAT_DT"))
            End If
            tempDR.Item("RA082_JAN_CD") = dsRst.GetString(dsRst.p_oleRdr, "JAN_CD")
            tempDR.Item("RA082_SHO_CD") = dsRst.GetString(dsRst.p_oleRdr, "SHO_CD")
            ' This column is always written empty.
            tempDR.Item("RA082_HSH_CD") = ""
            tempDR.Item("RA082_SHO_NM") = dsRst.GetString(dsRst.p_oleRdr, "SHO_NM")
            tempDR.Item("RA082_SHO_KKK") = dsRst.GetString(dsRst.p_oleRdr, "SHO_KKK")
            tempDR.Item("RA082_SHO_IRO") = dsRst.GetString(dsRst.p_oleRdr, "SHO_IRO")
            tempDR.Item("RA082_SHO_SIZ") = dsRst.GetString(dsRst.p_oleRdr, "SHO_SIZ")
            tempDR.Item("RA082_SU") = dsRst.GetDouble(dsRst.p_oleRdr, "SU")
            tempDR.Item("RA082_GEN_TAN") = dsRst.GetDouble(dsRst.p_oleRdr, "GEN_TAN")
            tempDR.Item("RA082_GEN_GAK") = dsRst.GetDouble(dsRst.p_oleRdr, "GEN_GAK")
            tempDR.Item("RA082_BAI_TAN") = dsRst.GetDouble(dsRst.p_oleRdr, "BAI_TAN")
            tempDR.Item("RA082_BAI_GAK") = dsRst.GetDouble(dsRst.p_oleRdr, "BAI_GAK")
            tempDR.Item("RA082_YOBI1") = dsRst.GetString(dsRst.p_oleRdr, "FIL_CHR1")
            tempDR.Item("RA082_YOBI2") = dsRst.GetString(dsRst.p_oleRdr, "FIL_CHR2")
            tempDR.Item("RA082_YOBI3") = dsRst.GetString(dsRst.p_oleRdr, "FIL_CHR3")


            ' Counts added rows so an empty result can be reported below.
            intLoopCount += 1
            dsTemp.Tables(0).Rows.Add(tempDR)

        Loop

        ' The shared reader is closed and cleared so the next OpenReader on the same helper starts
        ' fresh.
        dsRst.p_oleRdr.Close()
        dsRst.p_oleRdr = Nothing

        ' No rows: shows message 10 and returns False, and the caller then skips the report.
        If intLoopCount = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            LPblnCreateDS = False
        Else
            LPblnCreateDS = True
        End If

        Exit Function

' Error path: closes the shared reader if it is open, ignoring any failure, and returns False.
Err_:

        Try


            dsRst.p_oleRdr.Close()
            dsRst.p_oleRdr = Nothing

        Catch ex As Exception

        End Try
        dsRst = Nothing

    End Function

    ''' <summary>
    ''' Builds the line query for the current chain, vendor and date conditions. With blnItitran
    ''' True (used for the on-screen list), lines are grouped per product only, with MAX taken for
    ''' the dates. With False (used for the report), delivery date and order date are also grouping
    ''' keys, so each product appears once per date pair.
    ''' </summary>
    Private Function LPstrMakeSQL(Optional ByVal blnItitran As Boolean = False) As String

        Dim strSQL As String

        strSQL = "select "
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD as TRI_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM1) & ' ' & MAX(ITTDNH.DNH_TRI_NM2) & ' ' & MAX(ITTDNH.DNH_TRI_NM3) as TRI_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SYA_CD as SYA_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_SYA_NM) as SYA_NM, " & vbCrLf

        If blnItitran = True Then
            strSQL = strSQL & " MAX(ITTDNH.DNH_HAT_DT) as HAT_DT, " & vbCrLf
            strSQL = strSQL & " MAX(ITTDNH.DNH_TNH_DT) as NOU_DT, " & vbCrLf
        Else
            strSQL = strSQL & " ITTDNH.DNH_HAT_DT as HAT_DT, " & vbCrLf
            strSQL = strSQL & " ITTDNH.DNH_TNH_DT as NOU_DT, " & vbCrLf
        End If

        strSQL = strSQL & " MAX(ITTDNM.DNM_JAN_CD) as JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD as SHO_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_IRO) as SHO_IRO, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_SIZ) as SHO_SIZ, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK as SHO_KKK," & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM  as SHO_NM," & vbCrLf
        strSQL = strSQL & " SUM(ITTDNM.DNM_SU) as SU, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_GEN_TAN) as GEN_TAN, " & vbCrLf
        strSQL = strSQL & " SUM(ITTDNM.DNM_GEN_GAK) as GEN_GAK," & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_BAI_TAN) as BAI_TAN, " & vbCrLf
        strSQL = strSQL & " SUM(ITTDNM.DNM_BAI_GAK) as BAI_GAK," & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR1) as FIL_CHR1," & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR2) as FIL_CHR2," & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR3) as FIL_CHR3" & vbCrLf

        ' LEFT JOIN keeps header rows that have no detail lines; their detail columns come back
        ' null.
        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM " & vbCrLf
        strSQL = strSQL & " ON  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf


        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        ' Both dates set gives a BETWEEN filter, and only From set gives >= From. Each entry, for
        ' example yyyy/MM/dd, is parsed as a Date and written as an unquoted yyyyMMdd number.
        ' LPblnDataCheck requires From, so the case with no From is not reached from the toolbar.
        If Not Trim(cboFrom.Text) = String.Empty And Not Trim(cboTo.Text) = String.Empty Then
            strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT BETWEEN " & Format(CType(cboFrom.Text, Date), "yyyyMMdd") & " and " & Format(CType(cboTo.Text, Date), "yyyyMMdd") & vbCrLf
        ElseIf Trim(cboTo.Text) = String.Empty Then
            strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT >= " & Format(CType(cboFrom.Text, Date), "yyyyMMdd") & vbCrLf
        End If
        ' Deleted headers are excluded in both modes.
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        If blnItitran = True Then
            strSQL = strSQL & " GROUP BY ITTDNH.DNH_TRI_CD,ITTDNH.DNH_SYA_CD,ITTDNM.DNM_SHO_CD,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM " & vbCrLf
            strSQL = strSQL & " ORDER BY ITTDNM.DNM_SHO_CD,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM " & vbCrLf
        Else
            strSQL = strSQL & " GROUP BY ITTDNH.DNH_TRI_CD,ITTDNH.DNH_SYA_CD,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_HAT_DT,ITTDNM.DNM_SHO_CD,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM " & vbCrLf
            strSQL = strSQL & " ORDER BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_HAT_DT " & vbCrLf

        End If

        LPstrMakeSQL = strSQL

    End Function
#End Region

#Region " イベント関数 "
    ''' <summary>
    ''' Serves both toolbars. The exit toolbar closes the form, and the main toolbar is routed by
    ''' button index: 0 clears or goes back, 1 reads and lists, 2 prints, and 3 previews.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        Dim drReportPath() As DataRow
        Dim strMsg As String = ""
        Dim strSQL As String


        '「閉じる」ボタン押下
        Select Case DirectCast(sender, Control).Name
            ' Returns before Me.Enabled is changed, so closing never leaves the form disabled.
            Case Is = "ctlToolBar_Exit"
                Me.Close()
                Exit Sub
            Case Is = "ctlToolBar"

            Case Else
                Exit Sub
        End Select

        Select Case ctlToolBar.Buttons.IndexOf(e.Button)
            Case Is = 0
                ' In KEY mode this only clears the dates. In DATA mode it returns to KEY mode,
                ' which unlocks the conditions and hides the list.
                If FLG_CTL = "KEY" Then
                    LP_Key_Init()

                Else
                    FLG_CTL = "KEY"

                    'フォーム部初期表示
                    LP_SetDisplayStatus(FLG_CTL)

                End If

            Case Is = 1
                ' Validation or an empty or failed read leaves the screen in KEY mode.
                If LPblnDataCheck() = False Then Exit Sub
                If LP_DataReadProc() = False Then Exit Sub

                FLG_CTL = "DATA"

                'フォーム部初期表示
                LP_SetDisplayStatus(FLG_CTL)

                ' intTopRow was reset to 1 by the read, so the first six lines are shown.
                LP_SetDataFrm()

            Case Is = 2, Is = 3
                If LPblnDataCheck() = False Then Exit Sub

                ' The form stays disabled during report work. Every Exit Select below falls
                ' through to the Me.Enabled = True after the Select, so it is re-enabled on each
                ' path.
                Me.Enabled = False
                ' The report uses the ungrouped query, not the product-grouped one used for the
                ' list.
                strSQL = LPstrMakeSQL()

                'スキーマファイル名取得
                strSchemaPath = String.Empty
                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", _
                                ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drReportPath) = True Then
                    If Not IsDBNull(drReportPath(0).Item("VALUE")) Then
                        strMsg = drReportPath(0).Item("VALUE")
                        strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strMsg)
                    End If
                End If

                ' No schema configured: message 4 and no report.
                If strSchemaPath = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                    Exit Select
                End If

                ' LPblnCreateDS shows its own message for an empty result.
                If LPblnCreateDS(strSQL) = False Then
                    Exit Select
                End If

                'レポート格納パスの取得
                strReportPath = String.Empty
                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", _
                                ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drReportPath) = True Then
                    If Not IsDBNull(drReportPath(0).Item("VALUE")) Then
                        strMsg = drReportPath(0).Item("VALUE")
                        strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strMsg)
                    End If
                End If

                ' No report file configured: message 5 and no report.
                If strReportPath = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    Exit Select
                End If

                Dim frmReport As New ITZP.ClsITZ014(ITZ99Z)

                '印刷準備（レポートオブジェクトの生成）
                frmReport.PrepareReport(strReportPath, strReportID, dsTemp)

                ' Button 3 opens a modal preview; button 2 prints directly.
                If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                    '印刷プレビュー
                    frmReport.ShowDialog()
                Else
                    '印刷処理
                    frmReport.PrintReport()
                End If

                frmReport.Dispose()
                frmReport = Nothing

        End Select

        Me.Enabled = True

    End Sub
    ''' <summary>
    ''' Clears earlier error marks, then collects the controls in error, with their message in Tag,
    ''' and passes them to SetCtlError. From is required and To is optional. When both are set, the
    ''' strings are compared as text, which orders correctly for zero-padded yyyy/MM/dd values. At
    ''' most one error can be raised, because the range check runs only when From is filled.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean
        Dim clcError As New Collection

        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboFrom)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboTo)

        If Not Trim(cboFrom.Text) = String.Empty Then
        Else
            cboFrom.Tag = "納品日を指定して下さい"
            clcError.Add(cboFrom)
        End If
        If Not Trim(cboFrom.Text) = String.Empty And Not Trim(cboTo.Text) = String.Empty Then
            If cboFrom.Text > cboTo.Text Then
                cboFrom.Tag = "納品日の範囲を正しく指定して下さい"
                clcError.Add(cboFrom)
            End If
        End If

        ITZ99Z.p_ITZ09C.SetCtlError(clcError)

        If clcError.Count = 0 Then
            LPblnDataCheck = True
        Else
            LPblnDataCheck = False
        End If

    End Function
    ''' <summary>
    ''' Switches between the two screen modes. KEY unlocks the conditions, disables printing, and
    ''' empties and hides every detail control except those whose names start with "lblKoumoku".
    ''' DATA locks the conditions, enables printing, and shows as many rows as there are loaded
    ''' lines: with intMaxRow = 4, rows 1 to 4 are shown and 5 to 6 are hidden, and six or more
    ''' lines show all six rows.
    ''' </summary>
    Private Sub LP_SetDisplayStatus(ByVal strFlg As String)
        Dim frmControl As Control
        Dim intLoopCount As Integer

        Select Case strFlg

            Case Is = "KEY"
                grpJoken.Enabled = True

                tbbPrint.Enabled = False
                tbbPreview.Enabled = False

                tbbExit.Enabled = True
                tbbItiran.Enabled = True
                tbbRtn.Enabled = True

                For Each frmControl In grpMesai.Controls

                    ' Compares the first 10 characters, the length of "lblKoumoku", so header
                    ' labels stay visible in both modes.
                    If Not Mid(frmControl.Name, 1, 10) = "lblKoumoku" Then
                        frmControl.Text = String.Empty
                        frmControl.Visible = False
                    End If

                Next

            Case Is = "DATA"
                grpJoken.Enabled = False
                tbbItiran.Enabled = False

                tbbPreview.Enabled = True
                tbbExit.Enabled = True
                tbbRtn.Enabled = True
                tbbPrint.Enabled = True

                If intMaxRow < 6 Then
                    For intLoopCount = 1 To intMaxRow

                        clcControl(intLoopCount).ctl_KOU_1.Visible = True
                        clcControl(intLoopCount).ctl_KOU_2.Visible = True
                        clcControl(intLoopCount).ctl_KOU_3.Visible = True
                        clcControl(intLoopCount).ctl_KOU_4.Visible = True
                        clcControl(intLoopCount).ctl_KOU_5.Visible = True
                        clcControl(intLoopCount).ctl_KOU_6.Visible = True
                        clcControl(intLoopCount).ctl_KOU_7.Visible = True
                        clcControl(intLoopCount).ctl_KOU_8.Visible = True
                        clcControl(intLoopCount).ctl_KOU_9.Visible = True

                    Next
                    ' Continues from the first row past the data and hides rows up to 6.
                    intLoopCount = intMaxRow + 1
                    For intLoopCount = intLoopCount To 6

                        clcControl(intLoopCount).ctl_KOU_1.Visible = False
                        clcControl(intLoopCount).ctl_KOU_2.Visible = False
                        clcControl(intLoopCount).ctl_KOU_3.Visible = False
                        clcControl(intLoopCount).ctl_KOU_4.Visible = False
                        clcControl(intLoopCount).ctl_KOU_5.Visible = False
                        clcControl(intLoopCount).ctl_KOU_6.Visible = False
                        clcControl(intLoopCount).ctl_KOU_7.Visible = False
                        clcControl(intLoopCount).ctl_KOU_8.Visible = False
                        clcControl(intLoopCount).ctl_KOU_9.Visible = False

                    Next

                Else
                    For intLoopCount = 1 To 6

                        clcControl(intLoopCount).ctl_KOU_1.Visible = True
                        clcControl(intLoopCount).ctl_KOU_2.Visible = True
                        clcControl(intLoopCount).ctl_KOU_3.Visible = True
                        clcControl(intLoopCount).ctl_KOU_4.Visible = True
                        clcControl(intLoopCount).ctl_KOU_5.Visible = True
                        clcControl(intLoopCount).ctl_KOU_6.Visible = True
                        clcControl(intLoopCount).ctl_KOU_7.Visible = True
                        clcControl(intLoopCount).ctl_KOU_8.Visible = True
                        clcControl(intLoopCount).ctl_KOU_9.Visible = True

                    Next

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Runs the product-grouped query and stores each line's display text in clcLine from index 1.
    ''' On zero rows it shows message 10 and returns False without changing intMaxRow or intTopRow.
    ''' Otherwise it resets paging to the first line and sets up the scroll bar when there are more
    ''' than six lines.
    ''' </summary>
    Private Function LP_DataReadProc() As Boolean
        Dim strSQL As String
        Dim lngRecCount As Long

        ReDim clcLine(0)

        strSQL = LPstrMakeSQL(True)

        Dim dsRst As ITZP.ClsITZ09D = ITZ99Z.p_ITZ09D

        If dsRst.OpenReader(dsRst.p_oleRdr, strSQL) = False Then
            LP_DataReadProc = False
            Exit Function
        End If

        lngRecCount = 0

        Do While dsRst.p_oleRdr.Read()

            lngRecCount = lngRecCount + 1
            ' Grows the array by one element per row, keeping earlier lines.
            ReDim Preserve clcLine(lngRecCount)

            clcLine(lngRecCount).wk_KOUMOKU1 = dsRst.GetString(dsRst.p_oleRdr, "SHO_KKK")
            clcLine(lngRecCount).wk_KOUMOKU2 = dsRst.GetString(dsRst.p_oleRdr, "SHO_NM")
            clcLine(lngRecCount).wk_KOUMOKU3 = dsRst.GetString(dsRst.p_oleRdr, "JAN_CD")
            clcLine(lngRecCount).wk_KOUMOKU4 = dsRst.GetString(dsRst.p_oleRdr, "SHO_CD")
            ' The summed quantity is read as a string for display.
            clcLine(lngRecCount).wk_KOUMOKU5 = dsRst.GetString(dsRst.p_oleRdr, "SU")
            clcLine(lngRecCount).wk_KOUMOKU6 = dsRst.GetString(dsRst.p_oleRdr, "FIL_CHR1")
            clcLine(lngRecCount).wk_KOUMOKU7 = dsRst.GetString(dsRst.p_oleRdr, "SHO_IRO")
            clcLine(lngRecCount).wk_KOUMOKU8 = dsRst.GetString(dsRst.p_oleRdr, "SHO_SIZ")


        Loop

        dsRst.p_oleRdr.Close()
        dsRst.p_oleRdr = Nothing

        dsRst = Nothing
        If lngRecCount = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            LP_DataReadProc = False
        Else
            intMaxRow = lngRecCount
            intTopRow = 1

            If intMaxRow > 6 Then
                ctlScrollBar.Visible = True
                ctlScrollBar.Value = 0
                ' Maximum of intMaxRow - 5 with LargeChange 2 limits the reachable top row so the
                ' last screen is always full; see ctlScrollBar_ValueChanged.
                ctlScrollBar.Maximum = intMaxRow - 5
                ctlScrollBar.Minimum = 0
                ctlScrollBar.LargeChange = 2
                ctlScrollBar.SmallChange = 1
            End If

            LP_DataReadProc = True
        End If

    End Function
#End Region

End Class

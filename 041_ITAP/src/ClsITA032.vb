' A Windows form that reads delivery slip header rows from ITTDNH, left-joined to their detail
' rows in ITTDNM, for ITZ99Z.p_strChainCD and p_strVenderCD, filtered by received date or by
' delivery date, and prints or previews them as report RPTITA032. On load it applies configured
' form and control properties, fills the date combo boxes from distinct dates in ITTDNH, and logs
' a start entry; closing drops that configuration and logs an end entry. A toolbar click runs
' LPblnDataCheck, then LPstrMakeSQL into the strSQL field, resolves the schema path, fills dsTemp
' through LPblnCreateDS, and hands dsTemp to ClsITZ014 for preview or print. The public
' PrintReport overloads reuse whatever dsTemp currently holds. The DNH_SHS_DT radio buttons
' rebuild both date lists, but only after start_flg has been set by a successful first fill.
Imports ITZP

Public Class ClsITA032
    Inherits ClsITZ013

    ''' <summary>
    ''' Supplies the codes, configuration, reader, message boxes and history logging used
    ''' throughout. It is either created here or shared from the caller, depending on the
    ''' constructor.
    ''' </summary>
    Private ITZ99Z As ClsITZ99Z
    Private ITA099 As ClsITA099
    Private strReportPath As String
    ''' <summary>
    ''' Key looked up under "REPORT" in the system configuration table to find both the XML schema
    ''' file and the report file. It is also passed to ClsITZ014.PrepareReport.
    ''' </summary>
    Private strReportID As String = "RPTITA032"
    Private strSchemaPath As String
    ''' <summary>
    ''' Filled by LPblnCreateDS with one row per query row and read by the toolbar handler and both
    ''' PrintReport overloads. It starts as an empty DataSet, so it is not Nothing even before any
    ''' query has run.
    ''' </summary>
    Public dsTemp As New DataSet
    ''' <summary>
    ''' Reused for each row built in LPblnCreateDS. After the loop it refers to the last row added.
    ''' </summary>
    Public tempDR As DataRow
    ''' <summary>
    ''' Holds the query built by LPstrMakeSQL. The toolbar handler then passes it to LPblnCreateDS,
    ''' so LPstrMakeSQL must run first.
    ''' </summary>
    Private strSQL As String
    ''' <summary>
    ''' Set to 1 by LPblnSetcboDate only when both date lists came back non-empty.
    ''' rdpSYU_Button_CheckedChanged returns at once while it is still 0.
    ''' </summary>
    Private start_flg As Integer = 0
    ''' <summary>
    ''' Read by LPblnSetcboDate to choose rows whose DNH_SHS_DT is null (0, the default) or not null
    ''' (any other value).
    ''' </summary>
    Dim intflg As Integer
    Private obj As Object

    ''' <summary>
    ''' Standalone constructor that builds its own ITZ99Z and ClsITA099 and fills in fixed codes
    ''' through LPsubSetDebugInfo.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Must exist before LPsubSetDebugInfo runs, because that method writes into it.
        ITZ99Z = New ClsITZ99Z(False)
        Call LPsubSetDebugInfo()

        ITA099 = New ClsITA099
    End Sub
    ''' <summary>
    ''' Constructor for use from another form. It shares the caller's ITZ99Z and ClsITA099, so codes
    ''' and configuration set by the caller apply here and no fixed codes are written.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITA099 As ClsITA099)

        MyBase.New()

        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099

    End Sub

    ''' <summary>
    ''' Writes fixed chain and vendor codes, plus the same chain value into p_ITZ09E.p_strChainID.
    ''' Every query in this form filters on p_strChainCD and p_strVenderCD.
    ''' </summary>
    Private Sub LPsubSetDebugInfo()
        ITZ99Z.p_strChainCD = "53854455"
        ITZ99Z.p_strVenderCD = "111111"
        ITZ99Z.p_ITZ09E.p_strChainID = "53854455"
    End Sub

    ''' <summary>
    ''' Order matters: the base load runs first, then the "ITAP"/"ITA03" configuration is loaded and
    ''' applied to the form and its criteria controls, then the combo lists are filled, and only
    ''' then the start entry is logged.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim bln As Boolean
        Dim ITZ09E As ClsITZ09E

        MyBase.OnLoad(e)
        ITZ09E = ITZ99Z.p_ITZ09E

        bln = ITZ09E.GetConfFile("ITAP", "ITA03")
        ' If the configuration file cannot be read, the form stays as designed: no configured
        ' properties, no date lists and no history entry.
        If bln = False Then Exit Sub

        bln = ITZ09E.SetFrmProp(Me.Name, Me, ITZ09E.p_dsFuncConf.Tables(0))
        bln = ITZ09E.SetCtlProp(Me.Name, Me.grpCriteria, ITZ09E.p_dsFuncConf.Tables(0))
        bln = ITZ09E.SetCtlProp(Me.Name, Me.rdoJyusin, ITZ09E.p_dsFuncConf.Tables(0))
        bln = ITZ09E.SetCtlProp(Me.Name, Me.rdoNouhin, ITZ09E.p_dsFuncConf.Tables(0))
        bln = ITZ09E.SetCtlProp(Me.Name, Me.cboJyusin, ITZ09E.p_dsFuncConf.Tables(0))
        bln = ITZ09E.SetCtlProp(Me.Name, Me.cboNouhin, ITZ09E.p_dsFuncConf.Tables(0))
        bln = ITZ09E.SetCtlProp(Me.Name, Me.rbo_NY_MISOU, ITZ09E.p_dsFuncConf.Tables(0))
        bln = ITZ09E.SetCtlProp(Me.Name, Me.rbo_NY_SOU, ITZ09E.p_dsFuncConf.Tables(0))
        ' Clears only the local reference; ITZ99Z still holds the object.
        ITZ09E = Nothing

        Me.tbbHome.Visible = False
        Me.tbbSave.Visible = False


        Call LP_InitForm()

        Me.Refresh()


        ' Logs the start with the form name followed by "開始" (start). OnClosed writes the matching
        ' end entry.
        ITZ99Z.p_ITZ09F.WriteOPHistory( _
        ITZP.ClsITZ09F.OpeKbn.StartProcess, _
        ITZ99Z.p_strChainCD, _
        ITZ99Z.p_strChainNM, _
        ITZ99Z.p_strVenderCD, _
        ITZ99Z.p_strVenderNM, _
        ITZ99Z.p_ITZ09C.GetFormName(Me), _
        ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    ''' <summary>
    ''' Fills the date lists first. Checking rdoJyusin raises its CheckedChanged, which enables the
    ''' received-date pair, and the next lines make sure the delivery-date pair starts disabled.
    ''' </summary>
    Private Sub LP_InitForm()
        Call LPblnSetcboDate()
        rdoJyusin.Checked = True
        cboNouhin.Enabled = False
        cboNouhin_OP.Enabled = False
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
    End Sub

    ''' <summary>
    ''' Releases the configuration loaded in OnLoad under the same "ITAP"/"ITA03" keys, then logs
    ''' the end with "終了" (end).
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA03")

        ITZ99Z.p_ITZ09F.WriteOPHistory( _
        ITZP.ClsITZ09F.OpeKbn.EndProcess, _
        ITZ99Z.p_strChainCD, _
        ITZ99Z.p_strChainNM, _
        ITZ99Z.p_strVenderCD, _
        ITZ99Z.p_strVenderNM, _
        ITZ99Z.p_ITZ09C.GetFormName(Me), _
        ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    ''' <summary>
    ''' Handles both toolbars and tells them apart by the sender control's name. The exit toolbar
    ''' closes the form; on the main toolbar, only the buttons at index 2 and 3 do any work.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Dim strTmp As String = ""

        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                With ctlToolBar.Buttons
                    Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                        ' The steps run in a fixed order: validate, build strSQL, resolve
                        ' strSchemaPath, fill dsTemp, resolve the report path, then print or
                        ' preview. LPblnCreateDS reads both strSQL and strSchemaPath, so neither
                        ' of those steps can move after it.
                        Case 2, 3
                            If CBool(LPblnDataCheck) = False Then
                                Exit Sub
                            End If

                            Call LPstrMakeSQL()
                            strSchemaPath = String.Empty
                            Dim aryConfInfo() As DataRow
                            ' The schema path is the configured file name joined to
                            ' ITZ99Z.p_strSchemaPath. A missing entry or a DBNull VALUE leaves it
                            ' empty, which shows message 4 and stops before any query runs.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryConfInfo) = True Then
                                If IsDBNull(aryConfInfo(0).Item("VALUE")) = False Then
                                    strTmp = aryConfInfo(0).Item("VALUE")
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strTmp)
                                End If
                            End If
                            If strSchemaPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                                Exit Sub
                            End If

                            ' Stops when no rows matched or the reader failed to open; in the
                            ' no-rows case LPblnCreateDS has already shown its own message.
                            If CBool(LPblnCreateDS(strSQL)) = False Then
                                Exit Sub
                            End If

                            ' The form stays disabled while the report is prepared and shown.
                            ' Every path after this point reaches Me.Enabled = True below.
                            Me.Enabled = False
                            strReportPath = String.Empty
                            ' Same lookup as for the schema, but under "REPORT". An empty path
                            ' shows message 5 and nothing is printed, though dsTemp stays filled.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryConfInfo) = True Then
                                If IsDBNull(aryConfInfo(0).Item("VALUE")) = False Then
                                    strTmp = aryConfInfo(0).Item("VALUE")
                                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strTmp)
                                End If
                            End If
                            If strReportPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                            Else
                                Dim ITZ014 As New ClsITZ014(ITZ99Z)
                                ITZ014.PrepareReport(strReportPath, strReportID, dsTemp)

                                ' Button index 3 opens the report in a modal dialog and disposes
                                ' it afterwards; index 2 prints it directly.
                                If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                    ITZ014.ShowDialog()
                                    ITZ014.Dispose()
                                Else
                                    ITZ014.PrintReport()
                                End If
                                ITZ014 = Nothing
                            End If

                    End Select
                End With
        End Select

        Me.Enabled = True

ITA032Exit:
        Exit Sub

    End Sub

    ''' <summary>
    ''' Replaces dsTemp with a new DataSet whose structure comes from the XML schema, then copies
    ''' each reader row into Tables(0), mapping DNH_/DNM_ columns to RA032_ columns. With zero rows
    ''' it shows message 10 and returns False. If the reader cannot be opened, it returns False
    ''' without a message.
    ''' </summary>
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        Dim oleRdr As ClsITZ09D
        Dim i As Integer = 0

        dsTemp = Nothing

        dsTemp = New DataSet
        ' strSchemaPath must already be set by the toolbar handler, because the schema supplies
        ' Tables(0) and its RA032_ columns.
        dsTemp.ReadXmlSchema(strSchemaPath)


        oleRdr = ITZ99Z.p_ITZ09D

        ' On success, the reader is closed and released in Finally even if a column read throws.
        If oleRdr.OpenReader(oleRdr.p_oleRdr, strSQL) = True Then
            Try
            While oleRdr.p_oleRdr.Read = True
                tempDR = dsTemp.Tables(0).NewRow()

                ' Header values repeat on every detail row of the same slip, because the query
                ' left-joins ITTDNM onto ITTDNH.
                tempDR("RA032_RCV_DT") = oleRdr.GetDate(oleRdr.p_oleRdr, "DNH_RCV_DT")
                tempDR("RA032_TRI_CD") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_TRI_CD")

                ' DNH_TRI_NM is the alias that LPstrMakeSQL builds from three name parts joined
                ' with spaces.
                tempDR("RA032_TRI_NM") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_TRI_NM")
                tempDR("RA032_SYA_CD") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_SYA_CD")
                tempDR("RA032_SYA_NM") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_SYA_NM")
                ' Always set to an empty string; nothing from the query feeds this column.
                tempDR("RA032_DEN_JH") = ""
                ' These dates arrive as numbers: DBNull or 0 becomes an empty string, and any
                ' other value goes through EditDateSrash. OrElse keeps the zero comparison from
                ' running on DBNull.
                If IsDBNull(oleRdr.p_oleRdr("DNH_TNH_DT")) OrElse oleRdr.p_oleRdr("DNH_TNH_DT") = 0 Then
                    tempDR("RA032_NOU_DT") = ""
                Else
                    tempDR("RA032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(oleRdr.p_oleRdr("DNH_TNH_DT"))
                End If
                If IsDBNull(oleRdr.p_oleRdr("DNH_HAT_DT")) OrElse oleRdr.p_oleRdr("DNH_HAT_DT") = 0 Then
                    tempDR("RA032_HAT_DT") = ""
                Else
                    tempDR("RA032_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(oleRdr.p_oleRdr("DNH_HAT_DT"))
                End If
                tempDR("RA032_MSE_CD") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_MSE_CD")
                tempDR("RA032_BIN") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_BIN")

                tempDR("RA032_MSE_NM") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_MSE_NM")
                tempDR("RA032_DEN_KBN") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_DEN_KBN")
                tempDR("RA032_BUN_CD") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_BUN_CD")
                tempDR("RA032_DEN_NO") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_DEN_NO")
                tempDR("RA032_DAT_KBN") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_DAT_KBN")
                tempDR("RA032_URI_KBN") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_URI_KBN")
                ' RA032_BIKO is filled only when the chain code is exactly "10001". For any other
                ' chain it is not assigned here.
                If ITZ99Z.p_strChainCD = "10001" Then
                    tempDR("RA032_BIKO") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_BIKO")
                End If
                tempDR("RA032_FIL_NUM1") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_FIL_NUM1")
                tempDR("RA032_FIL_NUM2") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_FIL_NUM2")
                tempDR("RA032_FIL_NUM3") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_FIL_NUM3")
                tempDR("RA032_FIL_CHR1") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_FIL_CHR1")
                tempDR("RA032_FIL_CHR2") = oleRdr.GetString(oleRdr.p_oleRdr, "DNM_FIL_CHR2")
                tempDR("RA032_FIL_CHR3") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_FIL_CHR3")
                tempDR("RA032_GYO_NO") = oleRdr.GetString(oleRdr.p_oleRdr, "DNM_GYO_NO")

                tempDR("RA032_JAN_CD") = oleRdr.GetString(oleRdr.p_oleRdr, "DNM_JAN_CD")
                tempDR("RA032_SHO_CD") = oleRdr.GetString(oleRdr.p_oleRdr, "DNM_SHO_CD")
                tempDR("RA032_SHO_NM") = oleRdr.GetString(oleRdr.p_oleRdr, "DNM_SHO_NM")
                tempDR("RA032_SHO_KKK") = oleRdr.GetString(oleRdr.p_oleRdr, "DNM_SHO_KKK")
                tempDR("RA032_SHO_IRO") = oleRdr.GetString(oleRdr.p_oleRdr, "DNM_SHO_IRO")
                tempDR("RA032_SHO_SIZ") = oleRdr.GetString(oleRdr.p_oleRdr, "DNM_SHO_SIZ")
                ' Quantity, price and amount columns are read through GetDouble rather than
                ' GetString.
                tempDR("RA032_DBL_IRISU") = oleRdr.GetDouble(oleRdr.p_oleRdr, "DNM_IRISU")
                tempDR("RA032_TANI") = oleRdr.GetString(oleRdr.p_oleRdr, "DNM_TANI")
                tempDR("RA032_HTN_SU") = oleRdr.GetDouble(oleRdr.p_oleRdr, "DNM_HTN_SU")
                tempDR("RA032_SU") = oleRdr.GetDouble(oleRdr.p_oleRdr, "DNM_SU")
                tempDR("RA032_GEN_TAN") = oleRdr.GetDouble(oleRdr.p_oleRdr, "DNM_GEN_TAN")
                tempDR("RA032_BAI_TAN") = oleRdr.GetDouble(oleRdr.p_oleRdr, "DNM_BAI_TAN")
                tempDR("RA032_GEN_GAK") = oleRdr.GetDouble(oleRdr.p_oleRdr, "DNM_GEN_GAK")
                tempDR("RA032_BAI_GAK") = oleRdr.GetDouble(oleRdr.p_oleRdr, "DNM_BAI_GAK")
                tempDR("RA032_HSH_CD") = oleRdr.GetDouble(oleRdr.p_oleRdr, "DNM_HSH_CD")

                ' Header filler columns feed further report fields: DNH_FIL_CHR2 goes to
                ' RA032_SHO_HIN and DNH_FIL_CHR4/5 to the YOBI columns, alongside DNM_FIL_CHR3.
                tempDR("RA032_SHO_HIN") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_FIL_CHR2")
                tempDR("RA032_YOBI1") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_FIL_CHR4")
                tempDR("RA032_YOBI2") = oleRdr.GetString(oleRdr.p_oleRdr, "DNH_FIL_CHR5")
                tempDR("RA032_YOBI3") = oleRdr.GetString(oleRdr.p_oleRdr, "DNM_FIL_CHR3")
                ' Records which criterion produced the row: 0 for received date, 1 for delivery
                ' date. RA032_ERR_KBN is always 0.
                If rdoJyusin.Checked = True Then
                    tempDR("RA032_SHU_KBN") = 0
                Else
                    tempDR("RA032_SHU_KBN") = 1
                End If
                tempDR("RA032_ERR_KBN") = 0
                ' Counts added rows; the count is used only to detect an empty result.
                i = i + 1
                dsTemp.Tables(0).Rows.Add(tempDR)
            End While
            Finally
            oleRdr.p_oleRdr.Close()
            oleRdr.p_oleRdr = Nothing
            End Try

            If i = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                LPblnCreateDS = False
                Exit Function
            End If
            LPblnCreateDS = True
        Else
            ' When OpenReader fails, the reader is closed if possible and any error from that is
            ' swallowed. The function then returns its default False.
            Try
                oleRdr.p_oleRdr.Close()
                oleRdr.p_oleRdr = Nothing
            Catch
            End Try
        End If
        oleRdr = Nothing

    End Function

    ''' <summary>
    ''' Prints dsTemp as it stands, without re-querying, using the report file configured for
    ''' strReportID. Returns True only when ClsITZ014.PrintReport succeeds. Returns False when the
    ''' path is missing (after message 5), when printing fails, or when dsTemp is Nothing.
    ''' </summary>
    Public Function PrintReport() As Boolean

        Dim strTmp As String

        If Not IsNothing(dsTemp) Then
            strReportPath = String.Empty
            Dim aryConfInfo() As DataRow
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryConfInfo) = True Then
                If IsDBNull(aryConfInfo(0).Item("VALUE")) = False Then
                    strTmp = aryConfInfo(0).Item("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strTmp)
                End If
            End If
            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                Return False
            End If

            Dim ITZ014 As New ClsITZ014(ITZ99Z)
            ITZ014.PrepareReport(strReportPath, strReportID, dsTemp)

            If ITZ014.PrintReport() = False Then
                Return False
            End If
            PrintReport = True
        End If

    End Function

    ''' <summary>
    ''' Works like PrintReport() but looks up the report file under strRPID. PrepareReport still
    ''' receives the form's own strReportID as its ID.
    ''' </summary>
    Public Function PrintReport(ByVal strRPID As String) As Boolean
        Dim strTmp As String

        If Not IsNothing(dsTemp) Then
            strReportPath = String.Empty
            Dim aryConfInfo() As DataRow
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strRPID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryConfInfo) = True Then
                If IsDBNull(aryConfInfo(0).Item("VALUE")) = False Then
                    strTmp = aryConfInfo(0).Item("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strTmp)
                End If
            End If
            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                Return False
            End If

            Dim ITZ014 As New ClsITZ014(ITZ99Z)
            ITZ014.PrepareReport(strReportPath, strReportID, dsTemp)

            If ITZ014.PrintReport() = False Then
                Return False
            Else
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Checks only the criterion chosen by the radio buttons. Errors on both combos are cleared
    ''' first so an old mark does not outlive a corrected entry; a failing combo gets its message in
    ''' Tag and is passed to SetCtlError. Returns True when nothing was collected.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean
        Dim coll As Collection

        coll = New Collection

        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouhin)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJyusin)
        If rdoNouhin.Checked = True Then
            If Trim(cboNouhin.Text) = String.Empty Then
                cboNouhin.Tag = "納品日を指定して下さい"
                coll.Add(cboNouhin)
            ElseIf Not (cboNouhin_OP.SelectedIndex = 0 Or _
                cboNouhin_OP.SelectedIndex = 1 Or _
                cboNouhin_OP.SelectedIndex = 2 Or _
                cboNouhin_OP.SelectedIndex = 3) Then
                ' Compares the texts, not parsed dates. For the zero-padded yyyy/MM/dd items of
                ' the delivery list, text order matches date order.
                If cboNouhin.Text > cboNouhin_OP.Text Then
                    cboNouhin.Tag = "納品日は、開始日 <= 終了日で設定下さい"
                    coll.Add(cboNouhin)
                End If
            End If
        Else
            If Trim(cboJyusin.Text) = String.Empty Then
                cboJyusin.Tag = "受信日を指定して下さい"
                coll.Add(cboJyusin)

            ElseIf Not (cboJyusin_OP.SelectedIndex = 0 Or _
                cboJyusin_OP.SelectedIndex = 1 Or _
                cboJyusin_OP.SelectedIndex = 2 Or _
                cboJyusin_OP.SelectedIndex = 3) Then
                If cboJyusin.Text > cboJyusin_OP.Text Then
                    cboJyusin.Tag = "受信日は、開始日 <= 終了日で設定下さい"
                    coll.Add(cboJyusin)
                End If
            End If
        End If
        ITZ99Z.p_ITZ09C.SetCtlError(coll)

        If coll.Count = 0 Then
            LPblnDataCheck = True
        Else
            LPblnDataCheck = False
        End If

    End Function

    ''' <summary>
    ''' Builds the query into the strSQL field rather than returning it. It always filters on the
    ''' current chain and vendor codes (single quotes doubled), DNH_RCV_DT not null and DNH_DEL_F =
    ''' 0, then adds the chosen date criterion and the DNH_SHS_DT filter.
    ''' </summary>
    Private Function LPstrMakeSQL()
        strSQL = "select "

        strSQL += " ITTDNH.DNH_RCV_DT, " & vbCrLf
        strSQL += " ITTDNH.DNH_TRI_CD, " & vbCrLf
        ' The query uses &, Format, CDATE and Mid, so it needs a database engine that accepts
        ' those expressions.
        strSQL += " ITTDNH.DNH_TRI_NM1 & ' ' & ITTDNH.DNH_TRI_NM2 & ' ' & ITTDNH.DNH_TRI_NM3 as DNH_TRI_NM, " & vbCrLf
        strSQL += " ITTDNH.DNH_SYA_CD, " & vbCrLf
        strSQL += " ITTDNH.DNH_SYA_NM, " & vbCrLf
        strSQL += " ITTDNH.DNH_HAT_DT, " & vbCrLf
        strSQL += " ITTDNH.DNH_MSE_CD, " & vbCrLf
        strSQL += " ITTDNH.DNH_MSE_NM, " & vbCrLf
        strSQL += " ITTDNH.DNH_DEN_KBN, " & vbCrLf
        strSQL += " ITTDNH.DNH_DEN_NO, " & vbCrLf
        strSQL += " ITTDNH.DNH_TNH_DT, " & vbCrLf
        strSQL += " ITTDNH.DNH_BUN_CD, " & vbCrLf
        strSQL += " ITTDNH.DNH_DAT_KBN, " & vbCrLf
        strSQL += " ITTDNH.DNH_BIN, " & vbCrLf
        strSQL += " ITTDNH.DNH_URI_KBN, " & vbCrLf
        strSQL += " ITTDNH.DNH_BIKO, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_CHR1, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_CHR2, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_CHR3, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_CHR4, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_CHR5, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_NUM1, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_NUM2, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_NUM3, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_NUM4, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_NUM5, " & vbCrLf

        strSQL += " ITTDNM.DNM_GYO_NO, " & vbCrLf
        strSQL += " ITTDNM.DNM_JAN_CD, " & vbCrLf
        strSQL += " ITTDNM.DNM_SHO_CD, " & vbCrLf
        strSQL += " ITTDNM.DNM_SHO_NM, " & vbCrLf
        strSQL += " ITTDNM.DNM_SHO_KKK, " & vbCrLf
        strSQL += " ITTDNM.DNM_SHO_IRO, " & vbCrLf
        strSQL += " ITTDNM.DNM_SHO_SIZ, " & vbCrLf
        strSQL += " ITTDNM.DNM_IRISU, " & vbCrLf
        strSQL += " ITTDNM.DNM_TANI, " & vbCrLf
        strSQL += " ITTDNM.DNM_SU, " & vbCrLf
        strSQL += " ITTDNM.DNM_HSH_CD, " & vbCrLf
        strSQL += " ITTDNM.DNM_HTN_SU, " & vbCrLf
        strSQL += " ITTDNM.DNM_GEN_TAN, " & vbCrLf
        strSQL += " ITTDNM.DNM_BAI_TAN, " & vbCrLf
        strSQL += " ITTDNM.DNM_GEN_GAK, " & vbCrLf
        strSQL += " ITTDNM.DNM_BAI_GAK, " & vbCrLf

        strSQL += " ITTDNM.DNM_KPN_RYU, " & vbCrLf
        strSQL += " ITTDNM.DNM_TEI_SU, " & vbCrLf
        strSQL += " ITTDNM.DNM_TEI_HTN, " & vbCrLf
        strSQL += " ITTDNM.DNM_TEI_GEN, " & vbCrLf
        strSQL += " ITTDNM.DNM_TEI_BAI, " & vbCrLf
        strSQL += " ITTDNM.DNM_TEI_OPT, " & vbCrLf
        strSQL += " ITTDNM.DNM_TEI_GNK, " & vbCrLf
        strSQL += " ITTDNM.DNM_TEI_BIK, " & vbCrLf


        strSQL += " ITTDNM.DNM_FIL_CHR1, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_CHR2, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_CHR3, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_CHR4, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_CHR5, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_NUM1, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_NUM2, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_NUM3, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_NUM4, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_NUM5 " & vbCrLf
        ' The left join keeps headers that have no matching detail row; for those, the DNM_
        ' columns come back as DBNull. Seven key columns must all match.
        strSQL += " from ITTDNH left join ITTDNM " & vbCrLf
        strSQL += " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        strSQL += " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL += " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf


        ' In received-date mode, both sides become 'yyyy/MM/dd hh:mm:ss' text and are compared as
        ' text. The combo text is parsed with CDate on the client, then put back as a literal for
        ' CDATE in the query. Index 0 gives =, 1 gives <=, 2 and 3 give >=; any higher index gives
        ' a range from cboJyusin to the date chosen in cboJyusin_OP.
        If rdoJyusin.Checked = True Then

            If cboJyusin_OP.SelectedIndex = 0 Then
                strSQL += " and Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                strSQL += "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
            ElseIf cboJyusin_OP.SelectedIndex = 1 Then
                strSQL += " and Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') <= "
                strSQL += "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
            ElseIf cboJyusin_OP.SelectedIndex = 2 Then
                strSQL += " and Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') >= "
                strSQL += "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
            ElseIf cboJyusin_OP.SelectedIndex = 3 Then
                strSQL += " and Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') >= "
                strSQL += "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
            Else
                ' The parentheses group both bounds of the range.
                strSQL += " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') >= "
                strSQL += "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf

                strSQL += " and Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') <= "
                strSQL += "Format(CDATE('" & CDate(cboJyusin_OP.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf
            End If
        Else
            ' In delivery-date mode, DNH_TNH_DT is compared as a number with the combo date
            ' reformatted to yyyyMMdd, an unquoted eight-digit literal. Operator indexes are
            ' handled as in the received-date branch.
            If cboNouhin_OP.SelectedIndex = 0 Then
                strSQL += " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
            ElseIf cboNouhin_OP.SelectedIndex = 1 Then
                strSQL += " AND ITTDNH.DNH_TNH_DT <= " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf

            ElseIf cboNouhin_OP.SelectedIndex = 2 Then
                strSQL += " AND ITTDNH.DNH_TNH_DT >= " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
            ElseIf cboNouhin_OP.SelectedIndex = 3 Then
                strSQL += " AND ITTDNH.DNH_TNH_DT >= " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
            Else
                strSQL += " AND ITTDNH.DNH_TNH_DT >= " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
                strSQL += " AND ITTDNH.DNH_TNH_DT <= " & Format(CDate(cboNouhin_OP.Text), "yyyyMMdd") & vbCrLf
            End If
        End If
        ' rbo_NY_SOU selects rows whose DNH_SHS_DT is set; otherwise only rows where it is null
        ' are selected.
        If rbo_NY_SOU.Checked = True Then
            strSQL += " AND ITTDNH.DNH_SHS_DT IS NOT NULL " & vbCrLf
        Else
            strSQL += " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf

        End If
        strSQL += " and ITTDNH.DNH_RCV_DT is not null " & vbCrLf
        strSQL += " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        strSQL += ""

        ' With p_intChainMod 8, rows sort by DNH_TRI_CD, DNH_TNH_DT, DNH_MSE_CD, DNH_HAT_DT, the
        ' filler columns and DNM_JAN_CD. Any other value sorts by DNH_MSE_CD, DNH_DEN_NO,
        ' DNH_DEN_EDA and DNM_SHO_CD. This order decides the row order in the report.
        Select Case ITZ99Z.p_intChainMod
            Case 8
                strSQL += " order by ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_HAT_DT,ITTDNH.DNH_FIL_CHR1,ITTDNM.DNM_FIL_CHR2,ITTDNM.DNM_JAN_CD " & vbCrLf
            Case Else
                strSQL += " order by ITTDNH.DNH_MSE_CD,ITTDNH.DNH_DEN_NO,ITTDNH.DNH_DEN_EDA,ITTDNM.DNM_SHO_CD " & vbCrLf
        End Select

    End Function

    ''' <summary>
    ''' Fills the received-date and delivery-date combos and their operator lists from distinct
    ''' ITTDNH dates for the current chain and vendor. The delivery list is built only when the
    ''' received list is non-empty. start_flg and the default operators are set only when both lists
    ''' are non-empty.
    ''' </summary>
    Private Sub LPblnSetcboDate()
        Dim strSQL As String
        Dim aryList() As Object
        strSQL = " SELECT DISTINCT ITTDNH.DNH_RCV_DT" & vbCrLf
        strSQL += " FROM ITTDNH " & vbCrLf
        strSQL += " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL += "  AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL += "  AND ITTDNH.DNH_RCV_DT IS NOT NULL " & vbCrLf
        strSQL += "  AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' This is the class field intflg, not the local of the same name in
        ' rdpSYU_Button_CheckedChanged.
        If intflg = 0 Then
            strSQL += " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
        Else

            strSQL += " AND ITTDNH.DNH_SHS_DT IS NOT NULL " & vbCrLf
        End If

        strSQL += " ORDER BY ITTDNH.DNH_RCV_DT DESC"

        ' aryList is passed to GetCboString and then read as the result list. Each list is added
        ' twice: as plain start dates, and after the three operator words in the _OP combo, which
        ' shifts every date by three indexes there.
        ITZ99Z.p_ITZ09G.GetCboString(aryList, 0, strSQL, True)
        If aryList.GetLength(0) <> 0 Then
            cboJyusin.Items.Clear()
            cboJyusin.Items.AddRange(aryList.Clone)
            cboJyusin_OP.Items.Clear()
            cboJyusin_OP.Items.Add("のみ")
            cboJyusin_OP.Items.Add("以前")
            cboJyusin_OP.Items.Add("以降")

            cboJyusin_OP.Items.AddRange(aryList.Clone)

            strSQL = ""
            ' DNH_TNH_DT digits 1–4, 5–6 and 7–8 are joined with slashes, so YYYYMMDD shows as
            ' YYYY/MM/DD. LPstrMakeSQL later parses that text back with CDate and formats it as
            ' yyyyMMdd.
            strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
            strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
            strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
            strSQL = strSQL & " FROM ITTDNH " & vbCrLf
            strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

            strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
            strSQL = strSQL & " AND ITTDNH.DNH_RCV_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf

            If intflg = 0 Then
                strSQL += " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
            Else
                strSQL += " AND ITTDNH.DNH_SHS_DT IS NOT NULL " & vbCrLf

            End If

            strSQL = strSQL & " ORDER BY Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
            strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
            strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) DESC"

            ITZ99Z.p_ITZ09G.GetCboString(aryList, 0, strSQL, True)
            If aryList.GetLength(0) <> 0 Then
                cboNouhin.Items.Clear()
                cboNouhin.Items.AddRange(aryList.Clone)
                cboNouhin_OP.Items.Clear()
                cboNouhin_OP.Items.Add("のみ")
                cboNouhin_OP.Items.Add("以前")
                cboNouhin_OP.Items.Add("以降")
                cboNouhin_OP.Items.AddRange(aryList.Clone)

                ' Index 0 makes "のみ" the default operator for both date kinds.
                cboJyusin_OP.SelectedIndex = 0
                cboNouhin_OP.SelectedIndex = 0
                start_flg = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables the date combo pair that belongs to the sender's name and disables the other pair.
    ''' LPblnDataCheck and LPstrMakeSQL read the radio buttons, not the enabled state.
    ''' </summary>
    Private Sub rdioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoNouhin.CheckedChanged, rdoJyusin.CheckedChanged
        With CType(sender, System.Windows.Forms.RadioButton)
            Select Case .Name
                Case "rdoJyusin"
                    cboNouhin.Enabled = False
                    cboNouhin_OP.Enabled = False
                    cboJyusin.Enabled = True
                    cboJyusin_OP.Enabled = True
                Case "rdoNouhin"
                    cboNouhin.Enabled = True
                    cboNouhin_OP.Enabled = True
                    cboJyusin.Enabled = False
                    cboJyusin_OP.Enabled = False
                Case Else
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds both date lists for the DNH_SHS_DT state chosen by rbo_NY_MISOU, using the same
    ''' queries as LPblnSetcboDate. It uses a local intflg, so the class field is left unchanged.
    ''' Does nothing until start_flg is 1.
    ''' </summary>
    Private Sub rdpSYU_Button_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbo_NY_MISOU.CheckedChanged, rbo_NY_SOU.CheckedChanged
        Dim strTmp As String
        Dim ary() As Object
        Dim intflg As Integer
        If start_flg = 0 Then Exit Sub
        If rbo_NY_MISOU.Checked = True Then
            intflg = 0
        Else
            intflg = 1
        End If

        ' Resets the operators to "のみ" before requerying. If the received-date query returns
        ' nothing, no combo changes; if only the delivery-date query returns nothing, the delivery
        ' combos keep their previous items.
        cboJyusin_OP.SelectedIndex = 0
        cboNouhin_OP.SelectedIndex = 0
        strTmp = " SELECT DISTINCT ITTDNH.DNH_RCV_DT" & vbCrLf
        strTmp += " FROM ITTDNH " & vbCrLf
        strTmp += " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strTmp += "  AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strTmp += "  AND ITTDNH.DNH_RCV_DT IS NOT NULL " & vbCrLf
        strTmp += "  AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        If intflg = 0 Then
            strTmp += " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
        Else

            strTmp += " AND ITTDNH.DNH_SHS_DT IS NOT NULL " & vbCrLf
        End If

        strTmp += " ORDER BY ITTDNH.DNH_RCV_DT DESC"

        ITZ99Z.p_ITZ09G.GetCboString(ary, 0, strTmp, True)
        If ary.GetLength(0) <> 0 Then

            cboJyusin.Items.Clear()
            cboJyusin.Items.AddRange(ary.Clone)
            cboJyusin_OP.Items.Clear()
            cboJyusin_OP.Items.Add("のみ")
            cboJyusin_OP.Items.Add("以前")
            cboJyusin_OP.Items.Add("以降")
            cboJyusin_OP.Items.AddRange(ary.Clone)

            strTmp = ""
            strTmp = strTmp & " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
            strTmp = strTmp & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
            strTmp = strTmp & " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
            strTmp = strTmp & " FROM ITTDNH " & vbCrLf
            strTmp = strTmp & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strTmp = strTmp & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strTmp = strTmp & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
            strTmp = strTmp & " AND ITTDNH.DNH_RCV_DT IS NOT NULL " & vbCrLf
            strTmp = strTmp & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
            If intflg = 0 Then
                strTmp += " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
            Else

                strTmp += " AND ITTDNH.DNH_SHS_DT IS NOT NULL " & vbCrLf
            End If

            strTmp = strTmp & " ORDER BY Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
            strTmp = strTmp & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
            strTmp = strTmp & " Mid(ITTDNH.DNH_TNH_DT,7,2) DESC"

            ITZ99Z.p_ITZ09G.GetCboString(ary, 0, strTmp, True)
            If ary.GetLength(0) <> 0 Then

                cboNouhin.Items.Clear()
                cboNouhin.Items.AddRange(ary.Clone)
                cboNouhin_OP.Items.Clear()
                cboNouhin_OP.Items.Add("のみ")
                cboNouhin_OP.Items.Add("以前")
                cboNouhin_OP.Items.Add("以降")
                cboNouhin_OP.Items.AddRange(ary.Clone)

                ' Set again because Items.Clear above removes the selection.
                cboJyusin_OP.SelectedIndex = 0
                cboNouhin_OP.SelectedIndex = 0

            End If
        End If
    End Sub

End Class

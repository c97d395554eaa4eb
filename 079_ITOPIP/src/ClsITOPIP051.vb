''' <summary>
''' Prints a summary of ITTNHM.NHM_GEN_KEI totals, grouped by NHH_MSE_CD and NHH_MSE_NM, for the
''' current chain and vendor over a chosen NHH_NOU_DT range. After printing is confirmed, it stamps
''' NHH_SKL_DT on the matching ITTNHH rows. OnLoad applies the configured form and control
''' properties, sets the three date pickers to today and writes a start history entry; OnClosed
''' writes the matching end entry. Toolbar button 2 or 3 runs LPblnDataCheck, looks up the report
''' and schema paths, fills dsTemp through LPblnCreateDS, then prints or previews it. LPblnUpd runs
''' only when p_ITZ014_IsPrinted is set, and it uses the same filter as the extraction query, so the
''' rows it stamps are the rows that were summarised.
''' </summary>
Public Class ClsITOPIP051

    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z

    Private strReportPath As String
    ''' <summary>
    ''' Key for both the REPORT and the SCHEMA entries in the system configuration table, and the
    ''' report ID passed to PrepareReport.
    ''' </summary>
    Private strReportID As String = "RptITOPIP003"
    ''' <summary>
    ''' Rebuilt on every LPblnCreateDS call, so rows from an earlier print never carry over into the
    ''' next report.
    ''' </summary>
    Public dsTemp As New DataSet
    Public drTemp As DataRow

    Private strSchemaPath As String

    Private strNow As String        '登録・更新時刻
    Private strNowYMD As String
    ''' <summary>
    ''' Held as yyyyMMdd; GetWareki converts it to the value written into every output row.
    ''' </summary>
    Private strSEI_DATE As String   '請求日
    ''' <summary>
    ''' The range bounds are held as yyyy/MM/dd and reformatted to yyyyMMdd when they are put into
    ''' SQL, so both queries filter on the same dates.
    ''' </summary>
    Private strSTART_DT As String
    Private strEND_DT As String

    ''' <summary>
    ''' Creates its own helper instances. The overload below shares the caller's instances instead.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Call Me.InitializeComponent()
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITO99Z = New ITOP.ClsITO99Z(False)
    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()
        Call Me.InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        'Conf情報取得
        If ITZ99Z.p_ITZ09E.GetConfFile("ITOPIP", _
                                                "ITOPIP05") = True Then

            ' When the configuration file cannot be loaded, these property settings are skipped,
            ' but date setup and history logging below still run.
            With ITZ99Z.p_ITZ09E

                '画面プロパティ設定
                .SetFrmProp("ClsITOPIP051", Me, .p_dsFuncConf.Tables("ITOPIP05"))

                'コントロールプロパティ設定
                '条件
                .SetCtlProp(Me.Name, lbl_SEI, .p_dsFuncConf.Tables("ITOPIP05"))
                .SetCtlProp(Me.Name, grp_SEIKIKAN, .p_dsFuncConf.Tables("ITOPIP05"))
                .SetCtlProp(Me.Name, lbl_Start, .p_dsFuncConf.Tables("ITOPIP05"))
                .SetCtlProp(Me.Name, lbl_END, .p_dsFuncConf.Tables("ITOPIP05"))
                .SetCtlProp(Me.Name, dtpSEI_Date, .p_dsFuncConf.Tables("ITOPIP05"))
                .SetCtlProp(Me.Name, dtp_SEI_ST, .p_dsFuncConf.Tables("ITOPIP05"))
                .SetCtlProp(Me.Name, dtp_SEI_end, .p_dsFuncConf.Tables("ITOPIP05"))

            End With

        End If


        '年月日データをシステム日付より初期表示
        If Format(Date.Now, "yyyy").Length < 4 Then
            strNowYMD = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), _
                                                                      ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))
        Else
            strNowYMD = ITZ99Z.p_ITZ09B.EditDateSrash(Format(Date.Now, "yyyyMMdd"))
        End If
        ' All three pickers start on the same day, so the first check in LPblnDataCheck passes
        ' until the user changes them.
        dtpSEI_Date.Text = strNowYMD
        dtp_SEI_ST.Text = strNowYMD
        dtp_SEI_end.Text = strNowYMD

        '前準備処理
        Call LP_SetDisplayStatus()


        Me.Refresh()

        ' Logs the form name with a start suffix. OnClosed writes the paired end entry with the
        ' same chain and vendor fields.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                    ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                    ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' Releases the ITOPIP05 configuration loaded in OnLoad before the closing history entry is
        ' written.
        ITZ99Z.p_ITZ09E.DropConfData("ITOPIP", _
                                                "ITOPIP05")

        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                         ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                         ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                         ITZ99Z.p_ITZ09C.GetFormName(Me), _
                         ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#Region "Sub処理"
    ''' <summary>
    ''' Hides the Home and Save buttons and clears their tooltips. It runs on load and again after
    ''' every handled toolbar click, so the buttons stay hidden.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()

        ' ボタンを非表示
        Me.tbbHome.Visible = False
        Me.tbbHome.ToolTipText = ""
        Me.tbbSave.Visible = False
        Me.tbbSave.ToolTipText = ""

    End Sub

#End Region

#Region "コントロールイベント"

    ''' <summary>
    ''' Exit closes the form. On the main toolbar, only buttons 2 and 3 produce the report; any
    ''' other button just re-enables the form and reapplies the button state.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
         Handles ctlToolBar.ButtonClick, _
                    ctlToolBar_Exit.ButtonClick

        Dim objReport As Object = Nothing
        Dim drArray() As DataRow = Nothing
        Dim strReportFname As String = ""
        Dim strKey As String


        ' ボタン情報取得
        strKey = CType(sender, System.Windows.Forms.Control).Name()
        ' ボタンが押された
        Select Case strKey
            Case "ctlToolBar_Exit"
                Me.Close()
                Exit Sub

            Case "ctlToolBar"
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    ' Index 2 prints directly and index 3 opens a preview first. The rest of the
                    ' flow is shared by both.
                    Case 2, 3
                        '条件チェック
                        If LPblnDataCheck() = True Then

                            ' レポートファイルパス名取得
                            strReportPath = String.Empty
                            ' Only the first returned row's VALUE is used. If the lookup fails or
                            ' VALUE is DBNull, strReportPath stays empty and message 3 is shown
                            ' below.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", _
                                                                    strReportID, _
                                                                    "REPORT", _
                                                                    ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                                                    drArray) = True Then

                                If Not IsDBNull(drArray(0)("VALUE")) Then
                                    strReportFname = CStr(drArray(0)("VALUE"))
                                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strReportFname)
                                End If
                            End If

                            ' スキーマファイルパス名取得
                            strSchemaPath = String.Empty
                            ' Same lookup, keyed on SCHEMA. An empty result leaves strSchemaPath
                            ' empty, which triggers message 4.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", _
                                                                    strReportID, _
                                                                    "SCHEMA", _
                                                                    ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                                                    drArray) = True Then

                                If Not IsDBNull(drArray(0)("VALUE")) Then
                                    strReportFname = CStr(drArray(0)("VALUE"))
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strReportFname)
                                End If
                            End If

                            ' The picker texts are parsed with CDate here, after LPblnDataCheck
                            ' has already compared them.
                            strSEI_DATE = Format(CDate(dtpSEI_Date.Text), "yyyyMMdd")
                            strSTART_DT = Format(CDate(dtp_SEI_ST.Text), "yyyy/MM/dd")
                            strEND_DT = Format(CDate(dtp_SEI_end.Text), "yyyy/MM/dd")

                            ' レポートファイル名チェック
                            If strReportPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                            ElseIf strSchemaPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                            ' 印刷用データ抽出処理
                            ElseIf LPblnCreateDS() = True Then
                                ' The form is disabled while the report is prepared and printed.
                                ' The end of the handler re-enables it.
                                Me.Enabled = False
                                objReport = New ITZP.ClsITZ014(ITZ99Z)
                                If CType(objReport, ITZP.ClsITZ014).PrepareReport(strReportPath, strReportID, dsTemp) = False Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                                Else
                                    ' Both branches use the same rule: the update runs only if the
                                    ' report object set p_ITZ014_IsPrinted, so a cancelled preview
                                    ' or print leaves NHH_SKL_DT unchanged.
                                    If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then

                                        '作成後に印刷確認
                                        CType(objReport, ITZP.ClsITZ014).ShowDialog()

                                        '作成後情報保存更新確認
                                        If ITZ99Z.p_ITZ014_IsPrinted = True Then
                                            If LPblnUpd() = False Then
                                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "請求区分別内訳票発行日時の更新に失敗しました。", Me.Text)
                                            End If
                                        End If
                                    Else

                                        '即印刷
                                        CType(objReport, ITZP.ClsITZ014).PrintReport()

                                        '印刷後情報保存更新確認
                                        If ITZ99Z.p_ITZ014_IsPrinted = True Then
                                            If LPblnUpd() = False Then
                                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "請求区分別内訳票発行日時の更新に失敗しました。", Me.Text)
                                            End If
                                        End If
                                    End If
                                    ' Disposed and cleared after a print or preview, so the Dispose
                                    ' below runs only when PrepareReport failed.
                                    CType(objReport, ITZP.ClsITZ014).Dispose()
                                    objReport = Nothing
                                End If
                            End If
                        End If
                End Select

            ' Any other sender leaves the form state untouched and skips the button refresh.
            Case Else
                Exit Sub
        End Select
        ' Reached after every main-toolbar click, including failed checks, so the form never stays
        ' disabled.
        Me.Enabled = True
        If Not IsNothing(objReport) Then
            CType(objReport, ITZP.ClsITZ014).Dispose()
        End If
        Call Me.LP_SetDisplayStatus()

    End Sub

    ''' <summary>
    ''' Loads the report schema into a fresh dsTemp, then adds one row to Tables(0) for each group
    ''' returned by the aggregate query. It returns False on a schema error, a failed reader open or
    ''' an empty result.
    ''' </summary>
    Public Function LPblnCreateDS() As Boolean
        Dim strSQL As String
        Dim intI As Integer = 0
        Dim drRow As DataRow

        '初期化
        dsTemp = Nothing
        dsTemp = New DataSet


        Try
            ' The schema defines Tables(0) and its RIP001_* columns. Without it, the NewRow calls
            ' below would have no table to work on.
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            ITZ99Z.WriteLog(Me.Text, _
                             "LPblnCreateDS_Sai", _
                             "スキーマパス=" & strSchemaPath, _
                             ex.Message)
            Return False
        End Try

        strSQL = " SELECT " & vbCrLf

        strSQL = strSQL & " ITTNHH.NHH_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTNHH.NHH_MSE_NM, " & vbCrLf
        strSQL = strSQL & " SUM(ITTNHM.NHM_GEN_KEI) as GEN_KEI " & vbCrLf

        ' The left join matches detail rows on all six key columns, including NHH_KEY_DATE against
        ' NHM_ADD_DT, before NHM_GEN_KEI is summed for each group.
        strSQL = strSQL & " FROM ITTNHH LEFT JOIN ITTNHM ON" & vbCrLf
        strSQL = strSQL & " (ITTNHH.NHH_TRI_CD = ITTNHM.NHM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTNHH.NHH_MSE_CD = ITTNHM.NHM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTNHH.NHH_SYA_CD = ITTNHM.NHM_SYA_CD)" & vbCrLf
        strSQL = strSQL & " AND (ITTNHH.NHH_NOU_DT = ITTNHM.NHM_NOU_DT) " & vbCrLf
        strSQL = strSQL & " AND (ITTNHH.NHH_BUN_CD = ITTNHM.NHM_BUN_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTNHH.NHH_KEY_DATE = ITTNHM.NHM_ADD_DT) " & vbCrLf

        strSQL = strSQL & " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' The dates are inserted unquoted as numbers. For example, a start of 2024/04/01 becomes
        ' 20240401, and both bounds are inclusive.
        strSQL = strSQL & " AND ITTNHH.NHH_NOU_DT >= " & Format(CDate(strSTART_DT), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTNHH.NHH_NOU_DT <= " & Format(CDate(strEND_DT), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTNHH.NHH_DEL_F = 0 " & vbCrLf
        ' Only headers with both NHH_ASNK_DT and NHH_ASNS_DT set, and with NHH_DEL_F equal to 0,
        ' are counted. LPblnUpd repeats these conditions.
        strSQL = strSQL & " AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " AND ITTNHH.NHH_ASNS_DT IS NOT NULL " & vbCrLf

        strSQL = strSQL & " GROUP BY ITTNHH.NHH_MSE_CD, ITTNHH.NHH_MSE_NM " & vbCrLf
        strSQL = strSQL & " ORDER BY ITTNHH.NHH_MSE_CD, ITTNHH.NHH_MSE_NM " & vbCrLf

        With ITO99Z.p_ITZ09D
            ' If the reader cannot be opened, the function returns False without showing a message
            ' of its own.
            If .OpenReader(.p_oleRdr, strSQL) = False Then
                Return False
            End If
            Do Until .p_oleRdr.Read = False
                '空行設定
                drRow = dsTemp.Tables(0).NewRow
                '請求日を和暦に変換する
                If strSEI_DATE = String.Empty Then
                    drRow("RIP001_SEIKYU_DT") = ""
                Else
                    drRow("RIP001_SEIKYU_DT") = GetWareki(strSEI_DATE, ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0))
                End If
                drRow("RIP001_MSE_CD") = .GetString(.p_oleRdr, "NHH_MSE_CD")
                drRow("RIP001_TRI_CD") = ITZ99Z.p_strVenderCD
                drRow("RIP001_MSE_NM") = .GetString(.p_oleRdr, "NHH_MSE_NM")
                drRow("RIP001_TRI_NM") = ITZ99Z.p_strVenderNM
                drRow("RIP001_ASN_KAIAGE") = .GetDouble(.p_oleRdr, "GEN_KEI")

                ' Counts the rows added, so that an empty result can be reported after the reader
                ' is closed.
                intI += 1

                dsTemp.Tables(0).Rows.Add(drRow)
            Loop

            ' The reader is closed before the empty-result check, so it is released on both return
            ' paths.
            .p_oleRdr.Close()
            .p_oleRdr = Nothing

            ' With no matching groups, message 10 is shown and False is returned, so no report is
            ' prepared.
            If intI = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, _
                                       , _
                                       Me.Text)

                Return False
            End If

            Return True

        End With

    End Function

    ''' <summary>
    ''' The start date may equal the end date. Only a start later than the end is rejected, with
    ''' message 90.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean

        '請求対象期間両方入力された場合
        If CDate(dtp_SEI_ST.Text) > CDate(dtp_SEI_end.Text) Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(90, lbl_Start.Text & " <= " & lbl_END.Text & "を指定して下さい", Me.Text)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Builds a yyyy/MM/dd HH:mm:ss timestamp and writes it to NHH_SKL_DT on every header row that
    ''' matches the extraction filter. It returns the result of Execute.
    ''' </summary>
    Private Function LPblnUpd() As Boolean
        '更新時刻取得
        If Format(Date.Now, "yyyy").Length < 4 Then
            ' In the fallback case, six characters starting at position 3 of the GetSeireki result
            ' are slash-formatted, and the current time is appended.
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), _
                                                                      ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), _
                                                           3, _
                                                           6)) & " " & _
                   Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")

        End If

        Dim strSQL As String

        strSQL = "UPDATE ITTNHH SET "
        ' The timestamp is written as a quoted string, unlike the numeric date bounds in the WHERE
        ' clause.
        strSQL = strSQL & " ITTNHH.NHH_SKL_DT = '" & strNow & "'" & vbCrLf
        strSQL = strSQL & " WHERE ITTNHH.NHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTNHH.NHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTNHH.NHH_NOU_DT >= " & Format(CDate(strSTART_DT), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTNHH.NHH_NOU_DT <= " & Format(CDate(strEND_DT), "yyyyMMdd") & vbCrLf
        strSQL = strSQL & " AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " AND ITTNHH.NHH_ASNS_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " AND ITTNHH.NHH_DEL_F = 0 " & vbCrLf

        With Me.ITO99Z.p_ITZ09D
            If Me.ITO99Z.p_ITZ09D.Execute(strSQL) Then
                Return True
            Else
                Return False
            End If
        End With

    End Function

#End Region

#Region "Functionブロック"

    ''' <summary>
    ''' Looks up the WHENKAN rows in dtPara whose Key1 and Key2 range contains strDate, and
    ''' subtracts that row's VALUE from the date as a number. With no match, it returns strDate
    ''' unchanged.
    ''' </summary>
    Public Function GetWareki(ByVal strDate As String, ByVal dtPara As DataTable) As String

        Dim intCnt As Integer
        Dim strFILTER As String
        Dim d_dataRow() As DataRow

        strFILTER = "Kubun = 'WHENKAN' and "
        ' Key1 is compared against the unquoted date, while Key2 is compared against a quoted
        ' string. Both expect the same yyyyMMdd text.
        strFILTER = strFILTER & "Key1 <= " & strDate & " and "
        strFILTER = strFILTER & "Key2 >= '" & strDate & "'"
        d_dataRow = dtPara.Select(strFILTER)
        If d_dataRow.Length = 0 Then
            GetWareki = strDate
        Else
            ' intCnt is never assigned, so the first matching row is always used. For example,
            ' 20240115 minus a VALUE of 100000 gives 20140115.
            GetWareki = CStr(CLng(strDate) - CLng(d_dataRow(intCnt).Item("VALUE")))
        End If

    End Function

#End Region

End Class

' Shows a Crystal Reports document in a viewer window, prints it, and lets the user edit and store
' page settings for each report ID. PrepareReport (print mode) or ConfigReport (configuration
' mode, which adds filler rows) must run first. Each loads rptTemp, binds it to the viewer,
' captures its PrintOptions in crvPrtOpt, and loads any saved settings with LP_GetPageConfig
' before pushing them onto the report with LP_ApplyPageConfig. The toolbar handler pages, zooms,
' prints, edits settings and picks printers. Saved settings go through ITZ99Z.p_ITZ09E as a table
' named after the report ID. The shared flag blnRen chooses between carrying every setting and
' carrying only printer name and margins.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class ClsITZ014

    ''' <summary>
    ''' Builds its own ClsITZ99Z(False) instead of taking one from the caller, so print flags and
    ''' logging go to an instance only this window holds; the print-all confirmation is off.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期設定
        ITZ99Z = New ClsITZ99Z(False)
        Me.StartPosition = FormStartPosition.CenterScreen
        blnMsg = False  'フォームの初期設定へ

    End Sub

    ''' <summary>
    ''' Keeps the caller's ClsITZ99Z reference, so p_ITZ014_IsPrinted written by this window can be
    ''' read from the same object by the caller afterwards; the print-all confirmation is off.
    ''' </summary>
    Public Sub New(ByRef para_ITZ99Z As ClsITZ99Z)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期設定
        ITZ99Z = para_ITZ99Z
        Me.StartPosition = FormStartPosition.CenterScreen
        blnMsg = False  'フォームの初期設定へ

    End Sub

    ''' <summary>
    ''' paraMsg is copied to blnMsg; when True the print button first asks whether to print every
    ''' record, and answering No cancels the print.
    ''' </summary>
    Public Sub New(ByRef para_ITZ99Z As ClsITZ99Z, ByVal paraMsg As Boolean)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期設定
        ITZ99Z = para_ITZ99Z
        Me.StartPosition = FormStartPosition.CenterScreen
        blnMsg = paraMsg  'フォームの初期設定へ

    End Sub

    ''' <summary>
    ''' paraMod goes into intModFlg, which only matters when p_intChainMod is 7: a value of 1 then
    ''' prints two copies, any other value one copy.
    ''' </summary>
    Public Sub New(ByRef para_ITZ99Z As ClsITZ99Z, ByVal paraMod As Integer)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期設定
        ITZ99Z = para_ITZ99Z
        Me.StartPosition = FormStartPosition.CenterScreen
        blnMsg = False 'フォームの初期設定へ
        intModFlg = paraMod

    End Sub

    Private ITZ99Z As ClsITZ99Z
    ''' <summary>
    ''' The loaded report. PrepareReport and ConfigReport close the previous one before loading a
    ''' new one, printing reads it back from the viewer, and Disposed closes it.
    ''' </summary>
    Private rptTemp As ReportDocument = New ReportDocument
    ''' <summary>
    ''' Zoom level handed to crv.Zoom. Starting from 1, successive zoom clicks step it 1 → 2 → 0 →
    ''' 100 → 1.
    ''' </summary>
    Private intZoomStat As Integer = 1
    ''' <summary>
    ''' Print options of the viewer's current report source. The page dialog, the printer dialog and
    ''' LP_GetPageConfig all edit this object, and LP_ApplyPageConfig copies it onto
    ''' rptTemp.PrintOptions.
    ''' </summary>
    Private crvPrtOpt As CrystalDecisions.CrystalReports.Engine.PrintOptions
    ''' <summary>
    ''' Report ID of the loaded report; it names the settings table, and its first eight characters
    ''' are compared with "RPTITA05" in several methods, so it must be at least eight characters
    ''' long.
    ''' </summary>
    Private strRepID As String
    Private strRepName As String
    ''' <summary>
    ''' Empty until a report loads, then "PRINT" after PrepareReport or "CONFIG" after ConfigReport;
    ''' when settings are saved, "PRINT" stores only the four margins and anything else stores the
    ''' full set.
    ''' </summary>
    Private strProcMode As String = ""
    Private blnMsg As Boolean = False
    Private intModFlg As Integer = 0
    ''' <summary>
    ''' Set only by ConfigReport when the report ID equals DenSet_Val("Rpt_ID"); from then on each
    ''' print from the toolbar ends with a yes/no check that can save DenSet flag 1.
    ''' </summary>
    Private PrintConfFlg As Boolean = False
    ''' <summary>
    ''' Chooses between the reduced mode (printer name and margins only) and the full set of print
    ''' options. LP_EditPageConfig, LP_ApplyPageConfig and LP_GetPageConfig each recompute it, and
    ''' LP_SetPageConfig reads whatever value was left, so the order of calls decides which path
    ''' runs.
    ''' </summary>
    Private blnRen As Boolean = False

    '概要　：ツールバーボタンクリック時の処理
    'INPUT: sender - Object イベント発生元
    '       e - System.Windows.Forms.ToolBarButtonClickEventArgs イベントデータ
    '戻り値：なし
    Protected Overridable Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick,
                                                      ctlToolBar.ButtonClick
        Dim strMSG As String
        Dim nowPath As String, strFolder As String
        Dim r As Integer
        ' Both toolbars are wired to this handler, so it first dispatches on the sending control's
        ' name and then, for the main toolbar, on the index of the clicked button.
        Select Case CType(sender, Control).Name

            Case ctlToolBar_Exit.Name

                Me.Close()

            Case ctlToolBar.Name

                ' Every case compares against Buttons.IndexOf of a named button, so reordering
                ' buttons in the designer does not break the mapping.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case ctlToolBar.Buttons.IndexOf(tbbFirst)
                        crv.ShowFirstPage()
                    Case ctlToolBar.Buttons.IndexOf(tbbPrevious)
                        crv.ShowPreviousPage()
                    Case ctlToolBar.Buttons.IndexOf(tbbNext)
                        crv.ShowNextPage()
                    Case ctlToolBar.Buttons.IndexOf(tbbLast)
                        crv.ShowLastPage()
                    Case ctlToolBar.Buttons.IndexOf(tbbZoom)
                        ' Advances the zoom cycle by one step; for example, the first click after
                        ' loading moves 1 to 2, and the fourth click returns to 1 by way of 0 and
                        ' 100.
                        Select Case intZoomStat
                            Case 100
                                intZoomStat = 1
                            Case 2
                                intZoomStat = 0
                            Case 0
                                intZoomStat = 100
                            Case 1
                                intZoomStat = 2
                        End Select
                        crv.Zoom(intZoomStat)
                    Case ctlToolBar.Buttons.IndexOf(tbbPrint)
                        ' Only windows created with paraMsg True ask this question; answering No
                        ' leaves before anything is printed or any path is computed.
                        If blnMsg = True Then
                            If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "出力条件を指定していません。" & vbCrLf & "全件印刷されますがよろしいでしょうか。" _
                                                    , Me.Text) = MsgBoxResult.No Then
                                Exit Sub
                            End If
                        End If

                        ' Drops the last path segment to leave the assembly's folder, so
                        ' "C:\a\b\x.exe" becomes "C:\a\b" ("/" paths on Mono likewise). The current directory is reset to it
                        ' after printing, so later relative report paths resolve against that
                        ' folder.
                        nowPath = System.Reflection.Assembly.GetExecutingAssembly.Location().Replace("/", "\")
                        strFolder = ""
                        Do While InStr(nowPath, "\") <> 0
                            r = InStr(nowPath, "\")
                            If strFolder <> "" Then strFolder += "\"
                            strFolder += Mid(nowPath, 1, r - 1)
                            nowPath = Mid(nowPath, r + 1)
                        Loop
                        ' The loop leaves the final segment (the file name) in nowPath and the
                        ' joined folder segments in strFolder, so the folder replaces it here.
                        nowPath = strFolder
                        If IO.Path.DirectorySeparatorChar = "/"c Then nowPath = "/" & nowPath.Replace("\", "/")

                        Try
                            ' The flag is cleared before the Try block, so if PrintToPrinter
                            ' throws it stays False and only the message box and log entry record
                            ' the failure.
                            ITZ99Z.p_ITZ014_IsPrinted = False

                            ' Takes the document back from the viewer, so the print uses whatever
                            ' options LP_ApplyPageConfig last set on the object being shown.
                            rptTemp = CType(crv.ReportSource, ReportDocument)

                            Select Case ITZ99Z.p_intChainMod
                                Case 7
                                    If intModFlg = 1 Then
                                        ' PrintToPrinter arguments are copies, collated, start
                                        ' page and end page; 0 and 0 print every page, so this
                                        ' line prints the whole report twice.
                                        rptTemp.PrintToPrinter(2, False, 0, 0)
                                    Else
                                        rptTemp.PrintToPrinter(1, False, 0, 0)
                                    End If

                                Case Else
                                    rptTemp.PrintToPrinter(1, False, 0, 0)
                            End Select

                            ITZ99Z.p_ITZ014_IsPrinted = True
                        Catch ex As Exception
                            MsgBox(ex.Message)
                            ITZ99Z.WriteLog("ClsITZ014", ex.Message)
                        End Try

                        ' Runs after both success and failure, so the working directory is always
                        ' put back to the assembly folder after a toolbar print.
                        System.IO.Directory.SetCurrentDirectory(nowPath)

                        If PrintConfFlg = True Then
                            ' Asked only when the window was opened with ConfigReport for the
                            ' DenSet report ID. Yes stores flag 1 through DenSet_Save; No leaves
                            ' the flag unchanged and tells the user to adjust margins and print
                            ' again.
                            r = MsgBox("伝票が２枚正しく印刷され、印字位置が正しく印刷されましたか？", MsgBoxStyle.YesNo, "印刷確認")
                            If r = MsgBoxResult.Yes Then
                                'フラグ更新
                                ITZ99Z.DenSet_Save(1)
                                MsgBox("設定が完了しました。閉じるボタンにて画面を終了してください", MsgBoxStyle.Information, "印刷確認")
                            Else
                                MsgBox("設定ボタンにて余白等の設定を行い、再度印刷を行ってください", MsgBoxStyle.Information, "印刷確認")
                            End If

                        End If

                    ' Both page-setup buttons share this path; tbbPreview2 forces blnRen True
                    ' before the dialog, so the dialog is seeded with printer name and margins
                    ' only.
                    Case ctlToolBar.Buttons.IndexOf(tbbPreview), ctlToolBar.Buttons.IndexOf(tbbPreview2)

                        '伝票印刷対応
                        blnRen = False
                        If ctlToolBar.Buttons.IndexOf(e.Button) = ctlToolBar.Buttons.IndexOf(tbbPreview2) Then
                            blnRen = True
                        End If

                        ' Re-read on every click so that edits start from the options of the
                        ' report currently in the viewer.
                        Me.crvPrtOpt = crv.ReportSource.PrintOptions
                        ' Only OK or Yes goes on to apply settings. A cancel, or the Cancel that
                        ' LP_EditPageConfig returns after an error, exits with crvPrtOpt
                        ' unchanged, because the dialog returns before writing anything.
                        Dim res As DialogResult = LP_EditPageConfig(strRepID)
                        If res = DialogResult.OK Or res = DialogResult.Yes Then
                            LP_ApplyPageConfig(strRepID)
                        Else
                            Exit Sub
                        End If

                        ' The new settings are already applied to the report by this point;
                        ' answering No keeps them for this window only and writes nothing.
                        strMSG = "設定内容を保存しますか？"
                        If ITZ99Z.p_ITZ09C.ShowMsgBox(94, strMSG, "ページ設定") = MsgBoxResult.Yes Then
                            ' LP_EditPageConfig and LP_ApplyPageConfig have recomputed blnRen from
                            ' the paper size, so for tbbPreview2 it is set again here to make
                            ' LP_SetPageConfig write the DUMMY and DEN marker values.
                            If ctlToolBar.Buttons.IndexOf(e.Button) = ctlToolBar.Buttons.IndexOf(tbbPreview2) Then
                                blnRen = True
                            End If
                            ' After PrepareReport only the margin rows are replaced. In
                            ' configuration mode the whole settings table is cleared and
                            ' rewritten.
                            If Me.strProcMode = "PRINT" Then
                                LP_SetPageConfigMargin(strRepID)
                            Else
                                LP_SetPageConfig(strRepID)
                            End If
                            With ITZ99Z
                                ' The DenSet flag is saved only for the report named by
                                ' DenSet_Val("Rpt_ID") and only when DenSet_Val("Mode") is empty;
                                ' a False return is reported to the user but does not undo the
                                ' saved page settings.
                                If strRepID = .DenSet_Val("Rpt_ID") And .DenSet_Val("Mode") = "" Then
                                    If .DenSet_Save(.Changed_DenSet_Flg) = False Then
                                        MsgBox("伝票設定フラグを保存できませんでした")
                                    End If
                                End If
                            End With
                        End If

                    Case ctlToolBar.Buttons.IndexOf(tbbPrinterSelect)
                        Dim objDialog As New ITZP.ClsITZ030
                        ' The selection dialog opens on the printer currently held in crvPrtOpt,
                        ' so cancelling it changes nothing.
                        objDialog.PrintDocument1.PrinterSettings.PrinterName = crvPrtOpt.PrinterName
                        If objDialog.ShowDialog() = DialogResult.OK Then
                            crvPrtOpt.PrinterName = objDialog.PrintDocument1.PrinterSettings.PrinterName
                            ' Only the PRINTERNAME row is replaced in the stored settings.
                            ' LP_ApplyPageConfig is not called here, so the printer on
                            ' rptTemp.PrintOptions changes only as far as crvPrtOpt shares that
                            ' object.
                            Call LP_SetPageConfigPrinter(strRepID)
                        End If


                End Select
        End Select


    End Sub

    '終了時の処理
    Private Sub ClsITZ014_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing


    End Sub

    Private Sub ClsITZ014_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Releases the last loaded report when the form is disposed; the check covers the case
        ' where no report was ever loaded.
        If rptTemp IsNot Nothing Then rptTemp.Close()
    End Sub

    '概要　：印刷プレビューの準備
    'INPUT: paraRepPath - String[in]  レポートファイルパス
    '       paraRepID - String[in]  レポートID
    '       paraDS - DataSet[in]  レポートソースデータセット 
    '戻り値：True - 正常
    Public Function PrepareReport(ByVal paraRepPath As String, ByVal paraRepID As String, ByVal paraDS As DataSet) As Boolean

        'レポートファイルの読込
        If rptTemp IsNot Nothing Then rptTemp.Close()
        ' The previous document is closed first and a fresh one is created, so a failed Load never
        ' leaves an older report attached to rptTemp.
        rptTemp = New ReportDocument
        Try
            ' Load, then SetDataSource, then binding to the viewer: the viewer only receives a
            ' document that already has its data, and crvPrtOpt is taken from that bound source.
            rptTemp.Load(paraRepPath)
            rptTemp.SetDataSource(paraDS)
            crv.ReportSource = rptTemp
            Me.crvPrtOpt = crv.ReportSource.PrintOptions
        Catch ex As Exception
            ' On failure the message shows both the path as given and its full form resolved
            ' against the current directory, which helps when a relative report path is resolved
            ' from a different working directory.
            MsgBox("レポートファイルの読込に失敗しました。" + vbCrLf + _
                    "相対パス:" + paraRepPath + vbCrLf + _
                    "絶対パス:" + System.IO.Path.GetFullPath(paraRepPath), _
                    MsgBoxStyle.Critical, _
                    "ITZP.ClsITZ014.PrepareReport")
            MsgBox(ex.ToString(), MsgBoxStyle.Critical, "ITZP.ClsITZ014.PrepareReport")
            ITZ99Z.WriteLog(Me.Text, "PrepareReport", "相対パス:" + paraRepPath + _
                                                ",絶対パス:" + System.IO.Path.GetFullPath(paraRepPath), ex.Message)
            ' On this path strRepID, strProcMode and the toolbar are left as they were, and
            ' rptTemp holds the new, unloaded document.
            Return False
        End Try
        ' The ID and mode are set only after a successful load, because LP_GetPageConfig,
        ' LP_ApplyPageConfig and the save branch of the toolbar all read them.
        Me.strRepID = paraRepID
        Me.strProcMode = "PRINT"

        With ITZ99Z
            ' Reset for every newly prepared report, so a print from a previous report is not
            ' reported for this one.
            .p_ITZ014_IsPrinted = False

            ' Print mode enables buttons 0 to 3 and 5 to 7; ConfigReport disables 0 to 3, and
            ' index 4 is never changed in either method.
            ctlToolBar.Buttons(0).Enabled = True
            ctlToolBar.Buttons(1).Enabled = True
            ctlToolBar.Buttons(2).Enabled = True
            ctlToolBar.Buttons(3).Enabled = True
            ctlToolBar.Buttons(5).Enabled = True
            ctlToolBar.Buttons(6).Enabled = True
            ctlToolBar.Buttons(7).Enabled = True
            '--------------------------------------------------------------

            '印刷プレビューのタイトルバーへ
            Dim resultDataRows() As DataRow
            strRepName = "印刷プレビュー"
            ' The window title defaults to the print preview caption and is replaced by the NAME
            ' entry for this report ID from the system configuration when one exists; only the
            ' first matching row is used, and a DBNull value keeps the default.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", Me.strRepID, "NAME", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), resultDataRows) Then
                If IsDBNull(resultDataRows(0).Item("VALUE")) = False Then
                    strRepName = resultDataRows(0).Item("VALUE")

                End If
            End If
            Me.Text = strRepName

            'ページ設定の読込
            If LP_GetPageConfig(paraRepID) Then
                ' Runs only when a saved settings file exists for the report; otherwise the print
                ' options stored in the report file itself stay in effect.
                Call LP_ApplyPageConfig(strRepID)
            End If

        End With

        Return True
    End Function

    '概要　：印刷を実行する
    '戻り値：True - 正常
    Public Function PrintReport() As Boolean

        Dim r As Integer
        Dim Path As String, strFolder As String
        ' Same folder split as the toolbar print. For example, "/opt/app/x.exe" becomes
        ' "\opt\app\x.exe"; the first segment is empty, so strFolder grows "" → "opt" → "opt\app",
        ' and the "/" prefix on the next check restores "/opt/app".
        Path = System.Reflection.Assembly.GetExecutingAssembly.Location().Replace("/", "\")
        strFolder = ""

        Do While InStr(Path, "\") <> 0
            r = InStr(Path, "\")
            If strFolder <> "" Then strFolder += "\"
            strFolder += Mid(Path, 1, r - 1)
            Path = Mid(Path, r + 1)
        Loop

        Path = strFolder
        If System.IO.Path.DirectorySeparatorChar = "/"c Then Path = "/" & Path.Replace("\", "/")

        Try
            ' Reads the document from the viewer, so a PrepareReport that returned False before
            ' any report was shown makes this cast or the print throw, which lands in the Catch
            ' block.
            rptTemp = CType(crv.ReportSource, ReportDocument)

            Select Case ITZ99Z.p_intChainMod
                Case 7
                    If intModFlg = 1 Then
                        rptTemp.PrintToPrinter(2, False, 0, 0)
                    Else
                        rptTemp.PrintToPrinter(1, False, 0, 0)
                    End If

                Case Else
                    rptTemp.PrintToPrinter(1, False, 0, 0)
            End Select

            ' Set only after PrintToPrinter returns; the Catch block sets it False, so callers can
            ' rely on it together with the return value.
            ITZ99Z.p_ITZ014_IsPrinted = True
            ' The directory reset appears in both branches so it happens whether printing
            ' succeeded or failed.
            System.IO.Directory.SetCurrentDirectory(Path)

            Return True
        Catch ex As Exception
            ' Unlike the toolbar print, this path sets the flag False explicitly on failure, so an
            ' earlier successful print does not stay recorded.
            ITZ99Z.p_ITZ014_IsPrinted = False
            MsgBox(ex.Message)
            ITZ99Z.WriteLog(Me.Text, "PrintReport", ex.Message)
            System.IO.Directory.SetCurrentDirectory(Path)

            Return False
        End Try

    End Function

    '概要　：設定画面の準備
    'INPUT: paraRS - String[in]  レポートソース
    '       paraRepID - String[in]  レポートID
    '       paraDS - DataSet[in]  データセット
    Public Function ConfigReport(ByVal paraRS As String, ByVal paraRepID As String, ByVal paraDS As DataSet) As Boolean

        'レポートファイルの読み込み
        If rptTemp IsNot Nothing Then rptTemp.Close()
        ' Like PrepareReport, the previous document is closed and replaced before the load.
        rptTemp = New ReportDocument
        Try
            rptTemp.Load(paraRS)
            ' Set before the dummy data is built because the branch below compares it with the
            ' DenSet report ID; on a later failure the new ID stays set.
            strRepID = paraRepID
            With ITZ99Z
                ' The DenSet report gets the two-row sample and turns on the post-print check; any
                ' other report gets ten rows. Both write into paraDS.Tables(0) before it is bound.
                If strRepID = .DenSet_Val("Rpt_ID") Then
                    LP_CreateDummyData_NSK(paraDS)
                    PrintConfFlg = True
                Else
                    LP_CreateDummyData(paraDS)
                End If

                ' Shows a diagnostic message with the report ID when DenSet_Val("Mode") equals
                ' Debag_Flg.
                If .DenSet_Val("Mode") = .Debag_Flg Then
                    MsgBox("ClsITZ014-1" & vbCrLf & "レポートID：" & strRepID)
                End If

            End With

            ' Binding happens after the dummy rows are added, so the preview lays out filler
            ' values instead of an empty table.
            rptTemp.SetDataSource(paraDS)
            crv.ReportSource = rptTemp
            Me.crvPrtOpt = crv.ReportSource.PrintOptions

            ' Marks configuration mode, so saving from the page-setup button rewrites the full
            ' settings table instead of margins only.
            strProcMode = "CONFIG"
        Catch ex As Exception
            MsgBox("レポートファイルの読込に失敗しました。" + vbCrLf + _
                    "相対パス:" + paraRS + vbCrLf + _
                    "絶対パス:" + System.IO.Path.GetFullPath(paraRS), _
                    MsgBoxStyle.Critical, _
                    "ITZP.ClsITZ014.PrepareReport")
            MsgBox(ex.ToString(), MsgBoxStyle.Critical, "ITZP.ClsITZ014.ConfigReport")
            ITZ99Z.WriteLog(Me.Text, "ConfigReport", "相対パス:" + paraRS + _
                                                ",絶対パス:" + System.IO.Path.GetFullPath(paraRS), ex.Message)
            Return False
        End Try

        ' Configuration mode disables buttons 0 to 3 and enables 5 to 7, the reverse of print mode
        ' for the first four.
        ctlToolBar.Buttons(0).Enabled = False
        ctlToolBar.Buttons(1).Enabled = False
        ctlToolBar.Buttons(2).Enabled = False
        ctlToolBar.Buttons(3).Enabled = False
        ctlToolBar.Buttons(5).Enabled = True
        ctlToolBar.Buttons(6).Enabled = True
        ctlToolBar.Buttons(7).Enabled = True

        'ページ設定の読込
        If LP_GetPageConfig(paraRepID) Then
            ' Saved settings, when present, are applied over the report's own options before the
            ' user starts editing them.
            Call LP_ApplyPageConfig(strRepID)
        End If

        Return True
    End Function

    '概要　：ページ設定
    'INPUT: paraRepID - String[in]  レポートID
    Private Function LP_EditPageConfig(ByVal paraRepID As String) As DialogResult

        Dim res As DialogResult

        Dim objRptdoc As New ReportDocument
        Dim margin As Margins
        Dim objPMargin As New PageMargins()



        ' A new PrintDocument each call means the dialog starts from that printer's defaults and
        ' is then filled in from crvPrtOpt, not from the previous dialog session.
        ctlPrintConfig.Document = New PrintDocument

        ' Every failure inside, including Substring on a report ID shorter than eight characters,
        ' ends in the Catch block, which returns Cancel so the caller exits without applying
        ' anything.
        Try

            '伝票印刷対応
            If paraRepID.Substring(0, 8) = ("RPTITA05") Or blnRen Then
                ' Reduced branch, for "RPTITA05" reports or when blnRen was set by the caller:
                ' only the printer and margins are seeded, and orientation, paper, source and
                ' duplex keep the new document's defaults.
                ctlPrintConfig.PrinterSettings.PrinterName = Me.crvPrtOpt.PrinterName
                margin = ctlPrintConfig.PageSettings.Margins
                ' The report margin is divided by 5.67 to fill the dialog; for example, a margin
                ' of 567 shows as 100.
                margin.Left = Me.crvPrtOpt.PageMargins.leftMargin / 5.67
                margin.Top = Me.crvPrtOpt.PageMargins.topMargin / 5.67
                margin.Right = Me.crvPrtOpt.PageMargins.rightMargin / 5.67
                margin.Bottom = Me.crvPrtOpt.PageMargins.bottomMargin / 5.67

            Else

                ctlPrintConfig.PrinterSettings.PrinterName = Me.crvPrtOpt.PrinterName

                If Me.crvPrtOpt.PaperOrientation = PaperOrientation.Landscape Then
                    ctlPrintConfig.PageSettings.Landscape = True
                Else
                    ctlPrintConfig.PageSettings.Landscape = False
                End If

                ' Scans all paper sizes the printer offers and picks the one whose kind matches
                ' the report's size; if several match, the last one wins, and if none matches the
                ' printer default stays. DefaultPaperSize and PaperA4Small leave the default in
                ' place.
                For Each objPaperSize As System.Drawing.Printing.PaperSize In ctlPrintConfig.PrinterSettings.PaperSizes

                    Select Case Me.crvPrtOpt.PaperSize
                        Case CrystalDecisions.Shared.PaperSize.PaperA4
                            If objPaperSize.Kind = PaperKind.A4 Then
                                ctlPrintConfig.PageSettings.PaperSize = objPaperSize
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperA3
                            If objPaperSize.Kind = PaperKind.A3 Then
                                ctlPrintConfig.PageSettings.PaperSize = objPaperSize
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperA5
                            If objPaperSize.Kind = PaperKind.A5 Then
                                ctlPrintConfig.PageSettings.PaperSize = objPaperSize
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperB4
                            If objPaperSize.Kind = PaperKind.B4 Then
                                ctlPrintConfig.PageSettings.PaperSize = objPaperSize
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperB5
                            If objPaperSize.Kind = PaperKind.B5 Then
                                ctlPrintConfig.PageSettings.PaperSize = objPaperSize
                            End If
                        Case CrystalDecisions.Shared.PaperSize.DefaultPaperSize
                            If objPaperSize.Kind = PaperKind.Custom Then

                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperA4Small
                    End Select
                Next

                ' Same conversion as the reduced branch (value / 5.67), placed after the paper
                ' size is chosen.
                margin = ctlPrintConfig.PageSettings.Margins
                margin.Left = Me.crvPrtOpt.PageMargins.leftMargin / 5.67
                margin.Top = Me.crvPrtOpt.PageMargins.topMargin / 5.67
                margin.Right = Me.crvPrtOpt.PageMargins.rightMargin / 5.67
                margin.Bottom = Me.crvPrtOpt.PageMargins.bottomMargin / 5.67

                ' Same matching as for paper sizes: the last tray whose kind matches the report's
                ' source is selected, and no match keeps the printer default.
                For Each objPaperSource As System.Drawing.Printing.PaperSource In ctlPrintConfig.PrinterSettings.PaperSources

                    Select Case Me.crvPrtOpt.PaperSource
                        Case CrystalDecisions.Shared.PaperSource.Auto
                            If objPaperSource.Kind = PaperSourceKind.AutomaticFeed Then
                                ctlPrintConfig.PageSettings.PaperSource = objPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Cassette
                            If objPaperSource.Kind = PaperSourceKind.Cassette Then
                                ctlPrintConfig.PageSettings.PaperSource = objPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.LargeCapacity
                            If objPaperSource.Kind = PaperSourceKind.LargeCapacity Then
                                ctlPrintConfig.PageSettings.PaperSource = objPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.LargeFmt
                            If objPaperSource.Kind = PaperSourceKind.LargeFormat Then
                                ctlPrintConfig.PageSettings.PaperSource = objPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Lower
                            If objPaperSource.Kind = PaperSourceKind.Lower Then
                                ctlPrintConfig.PageSettings.PaperSource = objPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Manual
                            If objPaperSource.Kind = PaperSourceKind.Manual Then
                                ctlPrintConfig.PageSettings.PaperSource = objPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Middle
                            If objPaperSource.Kind = PaperSourceKind.Middle Then
                                ctlPrintConfig.PageSettings.PaperSource = objPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Tractor
                            If objPaperSource.Kind = PaperSourceKind.TractorFeed Then
                                ctlPrintConfig.PageSettings.PaperSource = objPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Upper
                            If objPaperSource.Kind = PaperSourceKind.Upper Then
                                ctlPrintConfig.PageSettings.PaperSource = objPaperSource
                            End If
                    End Select

                Next

                ' Duplex is copied one to one; a value outside the four cases leaves the dialog's
                ' setting unchanged.
                Select Case Me.crvPrtOpt.PrinterDuplex
                    Case PrinterDuplex.Default
                        ctlPrintConfig.PrinterSettings.Duplex = Duplex.Default
                    Case PrinterDuplex.Horizontal
                        ctlPrintConfig.PrinterSettings.Duplex = Duplex.Horizontal
                    Case PrinterDuplex.Simplex
                        ctlPrintConfig.PrinterSettings.Duplex = Duplex.Simplex
                    Case PrinterDuplex.Vertical
                        ctlPrintConfig.PrinterSettings.Duplex = Duplex.Vertical

                End Select

            End If

            res = ctlPrintConfig.ShowDialog()

            ' Any result other than OK or Yes returns before crvPrtOpt or blnRen is touched, so
            ' cancelling keeps every current setting.
            If res = DialogResult.OK Or res = DialogResult.Yes Then
                'なにもしない
            Else
                Return res
            End If


            '伝票印刷対応
            blnRen = False
            ' blnRen is recomputed from the paper the user chose: A4, A3, A5, B4 and B5 give the
            ' full path, any other kind (for example a custom size) gives the reduced path.
            Select Case ctlPrintConfig.PageSettings.PaperSize.Kind
                Case PaperKind.A4
                Case PaperKind.A3
                Case PaperKind.A5
                Case PaperKind.B4
                Case PaperKind.B5
                Case Else
                    blnRen = True

            End Select

            ' "RPTITA05" reports always take the reduced path, whatever paper was chosen.
            If paraRepID.Substring(0, 8) = ("RPTITA05") Then
                blnRen = True
            End If

            If blnRen Then
                Try
                    ' A printer name the report rejects is ignored silently and the previous
                    ' printer stays in crvPrtOpt; the margins are still applied.
                    Me.crvPrtOpt.PrinterName = ctlPrintConfig.PrinterSettings.PrinterName
                Catch ex As Exception
                End Try

                objPMargin = New PageMargins()

                ' Dialog margins go back to report units as value / 3.93 × 56.7; for example, 39.3
                ' gives 10 × 56.7 = 567.
                objPMargin.leftMargin = ctlPrintConfig.PageSettings.Margins.Left / 3.93 * 56.7
                objPMargin.topMargin = ctlPrintConfig.PageSettings.Margins.Top / 3.93 * 56.7
                objPMargin.rightMargin = ctlPrintConfig.PageSettings.Margins.Right / 3.93 * 56.7
                objPMargin.bottomMargin = ctlPrintConfig.PageSettings.Margins.Bottom / 3.93 * 56.7

                Me.crvPrtOpt.ApplyPageMargins(objPMargin)
                ' The reduced path returns here, so orientation, paper size, source and duplex in
                ' crvPrtOpt are left as they were.
                Return res

            Else
                Try
                    Me.crvPrtOpt.PrinterName = ctlPrintConfig.PrinterSettings.PrinterName
                Catch ex As Exception

                End Try

                ' From here on the full path copies everything the dialog holds back into
                ' crvPrtOpt: orientation, size, margins, tray and duplex.
                If ctlPrintConfig.PageSettings.Landscape Then
                    Me.crvPrtOpt.PaperOrientation = PaperOrientation.Landscape
                Else
                    Me.crvPrtOpt.PaperOrientation = PaperOrientation.Portrait
                End If


                ' Custom maps to DefaultPaperSize; A4Small and any kind not listed leave
                ' crvPrtOpt.PaperSize unchanged.
                Select Case ctlPrintConfig.PageSettings.PaperSize.Kind
                    Case PaperKind.A4
                        Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA4
                    Case PaperKind.A3
                        Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA3
                    Case PaperKind.A5
                        Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA5
                    Case PaperKind.B4
                        Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB4
                    Case PaperKind.B5
                        Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB5
                    Case PaperKind.Custom
                        Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.DefaultPaperSize

                    Case PaperKind.A4Small

                End Select

                ' Same margin conversion as the reduced path, applied before the tray and duplex
                ' settings.
                objPMargin = New PageMargins()

                objPMargin.leftMargin = ctlPrintConfig.PageSettings.Margins.Left / 3.93 * 56.7
                objPMargin.topMargin = ctlPrintConfig.PageSettings.Margins.Top / 3.93 * 56.7
                objPMargin.rightMargin = ctlPrintConfig.PageSettings.Margins.Right / 3.93 * 56.7
                objPMargin.bottomMargin = ctlPrintConfig.PageSettings.Margins.Bottom / 3.93 * 56.7

                Me.crvPrtOpt.ApplyPageMargins(objPMargin)

                ' Custom trays map to Auto. Envelope, ManualFeed, SmallFormat, the raw values 12
                ' and 13, and any kind not listed leave the report's tray unchanged.
                Select Case ctlPrintConfig.PageSettings.PaperSource.Kind

                    Case PaperSourceKind.AutomaticFeed
                        Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Auto
                    Case PaperSourceKind.Cassette
                        Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Cassette
                    Case PaperSourceKind.LargeCapacity
                        Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.LargeCapacity
                    Case PaperSourceKind.LargeFormat
                        Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.LargeFmt
                    Case PaperSourceKind.Lower
                        Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Lower
                    Case PaperSourceKind.Manual
                        Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Manual
                    Case PaperSourceKind.Middle
                        Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Middle
                    Case PaperSourceKind.TractorFeed
                        Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Tractor
                    Case PaperSourceKind.Upper
                        Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Upper
                    Case PaperSourceKind.Custom
                        Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Auto
                    Case PaperSourceKind.Envelope
                    Case PaperSourceKind.ManualFeed
                    Case PaperSourceKind.SmallFormat
                    Case 12
                    Case 13

                End Select
                ' Duplex is copied only when the selected printer supports it; otherwise it is
                ' forced to Simplex, so a duplex setting from an earlier printer does not carry
                ' over.
                If ctlPrintConfig.PrinterSettings.CanDuplex Then
                    Select Case ctlPrintConfig.PrinterSettings.Duplex
                        Case Duplex.Default
                            Me.crvPrtOpt.PrinterDuplex = PrinterDuplex.Default
                        Case Duplex.Horizontal
                            Me.crvPrtOpt.PrinterDuplex = PrinterDuplex.Horizontal
                        Case Duplex.Simplex
                            Me.crvPrtOpt.PrinterDuplex = PrinterDuplex.Simplex
                        Case Duplex.Vertical
                            Me.crvPrtOpt.PrinterDuplex = PrinterDuplex.Vertical

                    End Select
                Else
                    Me.crvPrtOpt.PrinterDuplex = PrinterDuplex.Simplex
                End If
            End If

        Catch ex As Exception
            ' Any exception during seeding, the dialog or the copy-back is shown as a possibly
            ' unusable printer, logged, and turned into Cancel.
            MsgBox("設定の実行に失敗しました。" + vbCrLf + _
                   "使用できないプリンタが選択されている可能性があります。", _
                   MsgBoxStyle.Exclamation, _
                   "印刷プレビュー")
            ITZ99Z.WriteLog("ClsITZ014", ex.Message)
            Return DialogResult.Cancel
        End Try

        Return res

    End Function

    '概要　：ページ設定の適用
    'INPUT: paraRepID - String[in]  レポートID
    Private Function LP_ApplyPageConfig(ByVal paraRepID As String) As Boolean

        '     //用紙設定前にprinternameを入れないとキオスク印刷の際期待通りに動作しない!必要なら現在のプリンタ名を入れてから印刷するようにすること!
        '伝票印刷対応
        blnRen = False
        ' blnRen is recomputed from crvPrtOpt alone: any paper size other than the five standard
        ' ones, or a "RPTITA05" ID, takes the reduced path. This call has no Try block, so an ID
        ' shorter than eight characters throws to the caller.
        Select Case Me.crvPrtOpt.PaperSize

            Case CrystalDecisions.Shared.PaperSize.PaperA4
            Case CrystalDecisions.Shared.PaperSize.PaperA3
            Case CrystalDecisions.Shared.PaperSize.PaperA5
            Case CrystalDecisions.Shared.PaperSize.PaperB4
            Case CrystalDecisions.Shared.PaperSize.PaperB5
            Case Else
                blnRen = True

        End Select

        If paraRepID.Substring(0, 8) = ("RPTITA05") Then
            blnRen = True
        End If

        If blnRen Then
            ' The reduced path sets only the printer and margins on the report; orientation, size,
            ' source and duplex stay as the report file defines them.
            Me.rptTemp.PrintOptions.PrinterName = Me.crvPrtOpt.PrinterName
            Me.rptTemp.PrintOptions.ApplyPageMargins(Me.crvPrtOpt.PageMargins)
            crv.RefreshReport()
            Return True

        Else
            ' The printer name is set first, ahead of the paper settings, in line with the note at
            ' the top of this method.
            Me.rptTemp.PrintOptions.PrinterName = crvPrtOpt.PrinterName
            Me.rptTemp.PrintOptions.PaperOrientation = crvPrtOpt.PaperOrientation
            Me.rptTemp.PrintOptions.PaperSource = crvPrtOpt.PaperSource
            Me.rptTemp.PrintOptions.PrinterDuplex = crvPrtOpt.PrinterDuplex
            Me.rptTemp.PrintOptions.PaperSize = crvPrtOpt.PaperSize
            Me.rptTemp.PrintOptions.ApplyPageMargins(Me.crvPrtOpt.PageMargins)
            ' RefreshReport redraws the viewer so the new page layout is visible; both paths
            ' return True.
            crv.RefreshReport()
            Return True

        End If

    End Function

    '概要　：ページ設定の取得
    'INPUT: paraRepID - String[in]  レポートID
    '戻り値：True - 正常
    Private Function LP_GetPageConfig(ByVal paraRepID As String) As Boolean

        Dim dt_printconfig As DataTable '印刷設定データテーブル
        Dim resultDataRows() As DataRow
        Dim objPMargin As Object = New PageMargins()
        Dim i As Integer


        '印刷設定データテーブルを取得する
        objPMargin = Me.crvPrtOpt.PageMargins

        ' With no settings file the method returns False before touching crvPrtOpt, so callers
        ' skip LP_ApplyPageConfig.
        If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", paraRepID) Then
            Return False
        Else
            dt_printconfig = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(paraRepID)


        End If


        '印刷設定をコントロールする
        '全部の値を取得
        Dim strCriteria As String = ("KUBUN = 'PRINTSETTING'")
        ' Every PRINTSETTING row is read at once; KEY1 is not filtered, so the table is assumed to
        ' hold only this report's rows.
        resultDataRows = dt_printconfig.Select(strCriteria)


        '用紙の指定 (DENもしくはDUMMYの場合あり)
        strCriteria = ("KUBUN = 'PRINTSETTING' AND KEY2 = 'PAPERSIZE'")
        Dim resultDataRowsPaper() As DataRow = dt_printconfig.Select(strCriteria)


        '伝票印刷対応
        '     //設定ファイルから用紙サイズを取得してDEN/DUMMYなら伝票扱い
        blnRen = False

        ' The reduced path is chosen by a "RPTITA05" ID, or by the scan below finding PAPERSIZE =
        ' DEN or a KEY2 of DUMMY with value DUMMY; matching is case-insensitive and the first hit
        ' stops the scan.
        If paraRepID.Substring(0, 8) = ("RPTITA05") Then
            blnRen = True
        End If


        For i = resultDataRows.GetLowerBound(0) To resultDataRows.GetUpperBound(0)
            If (IsDBNull(resultDataRows(i)("VALUE")) = False) Then
                If (UCase(Format(resultDataRows(i)("Key2"), "")) = "PAPERSIZE") And (UCase(Format(resultDataRows(i)("Value"), "")) = "DEN") Then
                    blnRen = True
                    Exit For
                Else
                    If (UCase(Format(resultDataRows(i)("Key2"), "")) = "DUMMY") And (UCase(Format(resultDataRows(i)("Value"), "")) = "DUMMY") Then
                        blnRen = True
                        Exit For

                    End If
                End If
            End If
        Next i

        If (blnRen) Then

            ' Reduced path: only PRINTERNAME and the four margins are read, so stored orientation,
            ' paper, tray and duplex rows are ignored even if they hold real values.
            For i = resultDataRows.GetLowerBound(0) To resultDataRows.GetUpperBound(0)
                If (IsDBNull(resultDataRows(i)("VALUE")) = False) Then

                    Select Case UCase(Format(resultDataRows(i)("Key2"), ""))

                        Case "PRINTERNAME"
                            Try
                                ' A value that cannot be converted to a string clears the printer
                                ' name instead of keeping the old one.
                                Me.crvPrtOpt.PrinterName = CType(resultDataRows(i).Item("VALUE"), String)
                            Catch ex As Exception
                                Me.crvPrtOpt.PrinterName = String.Empty
                            End Try

                        Case "MARGINL"    '左マージン
                            Try

                                ' Stored margins are multiplied by 56.7; for example, a stored 10
                                ' becomes 567. A value that CDbl cannot parse is skipped.
                                objPMargin.leftMargin = CDbl(resultDataRows(i).Item("VALUE")) * 56.7
                            Catch ex As Exception
                                'なにもしない
                            End Try

                        Case "MARGINT"    '上マージン
                            Try

                                objPMargin.topMargin = CDbl(resultDataRows(i).Item("VALUE")) * 56.7
                            Catch ex As Exception
                                'なにもしない
                            End Try

                        Case "MARGINR"    '右マージン
                            Try

                                objPMargin.rightMargin = CDbl(resultDataRows(i).Item("VALUE")) * 56.7
                            Catch ex As Exception
                                'なにもしない
                            End Try

                        Case "MARGINB"    '下マージン
                            Try

                                objPMargin.bottomMargin = CDbl(resultDataRows(i).Item("VALUE")) * 56.7
                            Catch ex As Exception
                                'なにもしない
                            End Try


                    End Select


                End If

            Next i
        Else

            For i = resultDataRows.GetLowerBound(0) To resultDataRows.GetUpperBound(0)
                If (IsDBNull(resultDataRows(i)("VALUE")) = False) Then

                    ' Full path: KEY2 is upper-cased before matching, but the VALUE cases below
                    ' compare exactly, so they match the upper-case words LP_SetPageConfig writes;
                    ' an unknown or lower-case value leaves that option unchanged.
                    Select Case UCase(Format(resultDataRows(i)("Key2"), ""))
                        Case "PRINTERNAME"
                            Try
                                Me.crvPrtOpt.PrinterName = CType(resultDataRows(i).Item("VALUE"), String)
                            Catch ex As Exception
                                Me.crvPrtOpt.PrinterName = String.Empty
                            End Try

                        Case "ORIENTATION" '用紙方向
                            Select Case resultDataRows(i).Item("VALUE")
                                Case "LANDSCAPE", "HORIZONTAL", "YOKO"
                                    Me.crvPrtOpt.PaperOrientation = PaperOrientation.Landscape
                                Case "PORTRAIT", "VERTICAL", "TATE"
                                    Me.crvPrtOpt.PaperOrientation = PaperOrientation.Portrait
                            End Select

                        Case "PAPERSIZE"  '紙のサイズ
                            Select Case resultDataRows(i).Item("VALUE")
                                Case "A4"
                                    Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA4
                                Case "A3"
                                    Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA3
                                Case "A5"
                                    Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA5
                                Case "B4"
                                    Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB4
                                Case "B5"
                                    Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB5
                                Case "DEN"
                                    ' DEN maps to DefaultPaperSize. A later LP_ApplyPageConfig
                                    ' therefore takes the reduced path, because DefaultPaperSize
                                    ' is not one of the five standard sizes.
                                    Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.DefaultPaperSize

                            End Select

                        Case "PAPERSOURCE"        '用紙ソース
                            Select Case resultDataRows(i).Item("VALUE")

                                Case "AUTO"
                                    Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Auto
                                Case "CASSETTE"
                                    Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Cassette
                                Case "LARGECAPACITY"
                                    Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.LargeCapacity
                                Case "LARGEFMT"
                                    Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.LargeFmt
                                Case "LOWER"
                                    Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Lower
                                Case "MANUAL"
                                    Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Manual
                                Case "MIDDLE"
                                    Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Middle
                                Case "TRACTOR"
                                    Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Tractor
                                Case "UPPER"
                                    Me.crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Upper

                            End Select

                        Case "DUPLEX"    'プリンタ両面設定:
                            Select Case resultDataRows(i).Item("VALUE")

                                Case "DEFAULT"
                                    Me.crvPrtOpt.PrinterDuplex = PrinterDuplex.Default
                                Case "HORIZONTAL"
                                    Me.crvPrtOpt.PrinterDuplex = PrinterDuplex.Horizontal
                                Case "SIMPLEX"
                                    Me.crvPrtOpt.PrinterDuplex = PrinterDuplex.Simplex
                                Case "VERTICAL"
                                    Me.crvPrtOpt.PrinterDuplex = PrinterDuplex.Vertical

                            End Select

                        Case "MARGINL"    '左マージン
                            Try
                                objPMargin.leftMargin = CDbl(resultDataRows(i).Item("VALUE")) * 56.7
                            Catch ex As Exception
                                'なにもしない
                            End Try

                        Case "MARGINT"    '上マージン

                            Try
                                objPMargin.topMargin = CDbl(resultDataRows(i).Item("VALUE")) * 56.7
                            Catch ex As Exception
                                'なにもしない
                            End Try

                        Case "MARGINR"    '右マージン

                            Try
                                objPMargin.rightMargin = CDbl(resultDataRows(i).Item("VALUE")) * 56.7
                            Catch ex As Exception
                                'なにもしない
                            End Try

                        Case "MARGINB"    '下マージン

                            Try
                                objPMargin.bottomMargin = CDbl(resultDataRows(i).Item("VALUE")) * 56.7
                            Catch ex As Exception
                                'なにもしない
                            End Try
                    End Select


                End If

            Next i
        End If

        ' All margins are applied in one call after the loop. The loaded data is then dropped
        ' through DropConfData, so the next Get or Set reloads from the file.
        Me.crvPrtOpt.ApplyPageMargins(objPMargin)

        '検索データをすべて削除する
        ITZ99Z.p_ITZ09E.DropConfData("", "", paraRepID)

        ' True means only that a settings file existed; individual rows that failed to parse are
        ' skipped without being reported.
        Return True

    End Function

    '概要　：ページ設定を保管する
    'INPUT: paraRepID - String[in]  レポートID
    '戻り値：True - 正常
    Private Function LP_SetPageConfig(ByVal paraRepID As String) As Boolean

        Dim dt_printconfig As DataTable
        Dim dr_PrintDatas As DataRow


        '印刷設定データテーブルを取得する
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", paraRepID) Then

            '印刷設定データテーブルを取得する
            dt_printconfig = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(paraRepID)

            '既存データを消去する
            dt_printconfig.Clear()
        Else

            '印刷設定データテーブルを作成する
            dt_printconfig = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(paraRepID)
            ' When no file exists, a new table named after the report ID is created with the five
            ' columns the readers expect; KEY3 is created but never filled.
            dt_printconfig.Columns.Add("KUBUN")
            dt_printconfig.Columns.Add("KEY1")
            dt_printconfig.Columns.Add("KEY2")
            dt_printconfig.Columns.Add("KEY3")
            dt_printconfig.Columns.Add("VALUE")

        End If

        'ローカル印刷設定ファイルにデータを書込む
        dr_PrintDatas = dt_printconfig.NewRow
        ' Nine rows are written in a fixed order: printer name, orientation, paper size, paper
        ' source, duplex, then the four margins, all with KUBUN PRINTSETTING and KEY1 set to the
        ' report ID.
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "PRINTERNAME"
        dr_PrintDatas.Item("VALUE") = Me.crvPrtOpt.PrinterName
        dt_printconfig.Rows.Add(dr_PrintDatas)

        '伝票印刷対応
        dr_PrintDatas = dt_printconfig.NewRow
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "ORIENTATION"
        If Me.crvPrtOpt.PaperOrientation = PaperOrientation.Landscape Then
            dr_PrintDatas.Item("VALUE") = "LANDSCAPE"
        Else
            dr_PrintDatas.Item("VALUE") = "PORTRAIT"
        End If

        ' In reduced mode the orientation, paper source and duplex rows hold DUMMY instead of real
        ' values; LP_GetPageConfig ignores them because the DEN paper row already selects the
        ' reduced path.
        If blnRen Then
            dr_PrintDatas.Item("VALUE") = "DUMMY"
        End If

        dt_printconfig.Rows.Add(dr_PrintDatas)


        dr_PrintDatas = dt_printconfig.NewRow
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "PAPERSIZE"
        ' Any size other than the five standard ones is stored as DEN, so saving a custom size
        ' also marks the report for the reduced path on the next load.
        Select Case Me.crvPrtOpt.PaperSize
            Case CrystalDecisions.Shared.PaperSize.PaperA4
                dr_PrintDatas.Item("VALUE") = "A4"
            Case CrystalDecisions.Shared.PaperSize.PaperA3
                dr_PrintDatas.Item("VALUE") = "A3"
            Case CrystalDecisions.Shared.PaperSize.PaperA5
                dr_PrintDatas.Item("VALUE") = "A5"
            Case CrystalDecisions.Shared.PaperSize.PaperB4
                dr_PrintDatas.Item("VALUE") = "B4"
            Case CrystalDecisions.Shared.PaperSize.PaperB5
                dr_PrintDatas.Item("VALUE") = "B5"
            Case Else
                dr_PrintDatas.Item("VALUE") = "DEN"

        End Select

        If blnRen Then
            dr_PrintDatas.Item("VALUE") = "DEN"

        End If

        dt_printconfig.Rows.Add(dr_PrintDatas)

        dr_PrintDatas = dt_printconfig.NewRow
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "PAPERSOURCE"
        ' If the tray is not one of the nine listed, VALUE stays DBNull; LP_GetPageConfig skips
        ' DBNull values, so the tray falls back to the report's own setting.
        Select Case Me.crvPrtOpt.PaperSource
            Case CrystalDecisions.Shared.PaperSource.Auto
                dr_PrintDatas.Item("VALUE") = "AUTO"
            Case CrystalDecisions.Shared.PaperSource.Cassette
                dr_PrintDatas.Item("VALUE") = "CASSETTE"
            Case CrystalDecisions.Shared.PaperSource.LargeCapacity
                dr_PrintDatas.Item("VALUE") = "LARGECAPACITY"
            Case CrystalDecisions.Shared.PaperSource.LargeFmt
                dr_PrintDatas.Item("VALUE") = "LARGEFMT"
            Case CrystalDecisions.Shared.PaperSource.Lower
                dr_PrintDatas.Item("VALUE") = "LOWER"
            Case CrystalDecisions.Shared.PaperSource.Manual
                dr_PrintDatas.Item("VALUE") = "MANUAL"
            Case CrystalDecisions.Shared.PaperSource.Middle
                dr_PrintDatas.Item("VALUE") = "MIDDLE"
            Case CrystalDecisions.Shared.PaperSource.Tractor
                dr_PrintDatas.Item("VALUE") = "TRACTOR"
            Case CrystalDecisions.Shared.PaperSource.Upper
                dr_PrintDatas.Item("VALUE") = "UPPER"
        End Select
        If blnRen Then
            dr_PrintDatas.Item("VALUE") = "DUMMY"

        End If
        dt_printconfig.Rows.Add(dr_PrintDatas)

        dr_PrintDatas = dt_printconfig.NewRow
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "DUPLEX"
        Select Case Me.crvPrtOpt.PrinterDuplex
            Case PrinterDuplex.Default
                dr_PrintDatas.Item("VALUE") = "DEFAULT"
            Case PrinterDuplex.Horizontal
                dr_PrintDatas.Item("VALUE") = "HORIZONTAL"
            Case PrinterDuplex.Simplex
                dr_PrintDatas.Item("VALUE") = "SIMPLEX"
            Case PrinterDuplex.Vertical
                dr_PrintDatas.Item("VALUE") = "VERTICAL"
        End Select

        If blnRen Then
            dr_PrintDatas.Item("VALUE") = "DUMMY"
        End If
        dt_printconfig.Rows.Add(dr_PrintDatas)

        dr_PrintDatas = dt_printconfig.NewRow
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "MARGINL"
        ' Margins are stored divided by 56.7 and rounded to five decimals; for example, 567 is
        ' stored as 10, and LP_GetPageConfig multiplies it back to 567.
        dr_PrintDatas.Item("VALUE") = Math.Round(crvPrtOpt.PageMargins.leftMargin / 56.7, 5)
        dt_printconfig.Rows.Add(dr_PrintDatas)

        dr_PrintDatas = dt_printconfig.NewRow
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "MARGINT"
        dr_PrintDatas.Item("VALUE") = Math.Round(crvPrtOpt.PageMargins.topMargin / 56.7, 5)
        dt_printconfig.Rows.Add(dr_PrintDatas)

        dr_PrintDatas = dt_printconfig.NewRow
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "MARGINR"
        dr_PrintDatas.Item("VALUE") = Math.Round(crvPrtOpt.PageMargins.rightMargin / 56.7, 5)
        dt_printconfig.Rows.Add(dr_PrintDatas)

        dr_PrintDatas = dt_printconfig.NewRow
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "MARGINB"
        dr_PrintDatas.Item("VALUE") = Math.Round(crvPrtOpt.PageMargins.bottomMargin / 56.7, 5)
        dt_printconfig.Rows.Add(dr_PrintDatas)

        ' Rows are committed before PutConfFile is called, so the table is written in an unchanged
        ' state.
        dt_printconfig.AcceptChanges()

        '印刷設定データテーブルをファイルに書込む
        ITZ99Z.p_ITZ09E.PutConfFile("", "", paraRepID)

        ' Always True; PutConfFile's result is not checked.
        Return True

    End Function

    '概要　：ページ設定を保管する(マージンのみ)
    'INPUT: paraRepID - String[in]  レポートID
    '戻り値：True - 正常
    Private Function LP_SetPageConfigMargin(ByVal paraRepID As String) As Boolean

        Dim dt_printconfig As DataTable
        Dim dr_PrintDatas As DataRow


        '印刷設定データテーブルを取得する
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", paraRepID) Then

            '印刷設定データテーブルを取得する
            dt_printconfig = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(paraRepID)
        Else

            '印刷設定データテーブルを作成する
            dt_printconfig = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(paraRepID)
            dt_printconfig.Columns.Add("KUBUN")
            dt_printconfig.Columns.Add("KEY1")
            dt_printconfig.Columns.Add("KEY2")
            dt_printconfig.Columns.Add("KEY3")
            dt_printconfig.Columns.Add("VALUE")

        End If

        '既存データ(マージン)を消去する
        Dim resultDataRows() As DataRow
        ' Quotes in the report ID are doubled so an apostrophe cannot break the filter expression;
        ' only the four margin rows for this ID are selected.
        Dim strCriteria As String = " KUBUN = 'PRINTSETTING' " _
                                    & "AND KEY1  = '" + Replace(paraRepID, "'", "''") + "' " _
                                    & "AND KEY2 IN ('MARGINL', 'MARGINT', 'MARGINR', 'MARGINB') "
        resultDataRows = dt_printconfig.Select(strCriteria)

        Dim dr As DataRow
        For Each dr In resultDataRows

            ' Delete only marks the rows; the AcceptChanges call below removes them, so the old
            ' and new margin rows never both reach the file.
            dr.Delete()

        Next dr

        'ローカル印刷設定ファイルにデータを書込む
        dr_PrintDatas = dt_printconfig.NewRow
        ' The same four margin rows and rounding as LP_SetPageConfig; every other stored row, such
        ' as the printer or paper size, is kept.
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "MARGINL"
        dr_PrintDatas.Item("VALUE") = Math.Round(crvPrtOpt.PageMargins.leftMargin / 56.7, 5)
        dt_printconfig.Rows.Add(dr_PrintDatas)

        dr_PrintDatas = dt_printconfig.NewRow
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "MARGINT"
        dr_PrintDatas.Item("VALUE") = Math.Round(crvPrtOpt.PageMargins.topMargin / 56.7, 5)
        dt_printconfig.Rows.Add(dr_PrintDatas)

        dr_PrintDatas = dt_printconfig.NewRow
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "MARGINR"
        dr_PrintDatas.Item("VALUE") = Math.Round(crvPrtOpt.PageMargins.rightMargin / 56.7, 5)
        dt_printconfig.Rows.Add(dr_PrintDatas)

        dr_PrintDatas = dt_printconfig.NewRow
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "MARGINB"
        dr_PrintDatas.Item("VALUE") = Math.Round(crvPrtOpt.PageMargins.bottomMargin / 56.7, 5)
        dt_printconfig.Rows.Add(dr_PrintDatas)

        ' Deleted rows are removed here, before PutConfFile writes the table.
        dt_printconfig.AcceptChanges()

        '印刷設定データテーブルをファイルに書込む
        ITZ99Z.p_ITZ09E.PutConfFile("", "", paraRepID)

        Return True

    End Function

    '概要　：ページ設定を保管する(プリンタ名のみ)
    'INPUT: paraRepID - String[in]  レポートID
    '戻り値：True - 正常
    Private Function LP_SetPageConfigPrinter(ByVal paraRepID As String) As Boolean

        Dim dt_printconfig As DataTable
        Dim dr_PrintDatas As DataRow

        '印刷設定データテーブルを取得する
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", paraRepID) Then

            '印刷設定データテーブルを取得する
            dt_printconfig = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(paraRepID)
        Else

            '印刷設定データテーブルを作成する
            dt_printconfig = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(paraRepID)
            dt_printconfig.Columns.Add("KUBUN")
            dt_printconfig.Columns.Add("KEY1")
            dt_printconfig.Columns.Add("KEY2")
            dt_printconfig.Columns.Add("KEY3")
            dt_printconfig.Columns.Add("VALUE")

        End If

        '既存データ(プリンタ名のみ)を消去する
        Dim resultDataRows() As DataRow
        ' Same pattern as the margin-only save: the existing PRINTERNAME row for this ID is marked
        ' deleted and replaced by one holding the name now in crvPrtOpt.
        Dim strCriteria As String = " KUBUN = 'PRINTSETTING' " _
                                    & "AND KEY1  = '" + Replace(paraRepID, "'", "''") + "' " _
                                    & "AND KEY2  = 'PRINTERNAME' "
        resultDataRows = dt_printconfig.Select(strCriteria)

        Dim dr As DataRow
        For Each dr In resultDataRows

            dr.Delete()

        Next dr

        'ローカル印刷設定ファイルにデータを書込む
        dr_PrintDatas = dt_printconfig.NewRow
        dr_PrintDatas.Item("KUBUN") = "PRINTSETTING"
        dr_PrintDatas.Item("KEY1") = paraRepID
        dr_PrintDatas.Item("KEY2") = "PRINTERNAME"
        dr_PrintDatas.Item("VALUE") = Me.crvPrtOpt.PrinterName
        dt_printconfig.Rows.Add(dr_PrintDatas)

        ' Commits the deletion and the new row together, so the file gets exactly one PRINTERNAME
        ' row.
        dt_printconfig.AcceptChanges()

        '印刷設定データテーブルをファイルに書込む
        ITZ99Z.p_ITZ09E.PutConfFile("", "", paraRepID)

        Return True

    End Function

    '概要　：ダミーデータ作成
    'INPUT: paraDS - DataSet[in/out]  データセット
    Private Function LP_CreateDummyData(ByRef paraDS As DataSet) As Boolean
        Dim dt_dummy As DataTable
        Dim dr_dummy As DataRow
        Dim i As Integer
        Dim j As Integer
        Dim intColCount As Integer

        ' Only the first table of the DataSet is filled; rows already in it are kept, and the
        ' filler rows are added after them.
        dt_dummy = paraDS.Tables(0)

        intColCount = dt_dummy.Columns.Count

        ' Ten filler rows, each column filled by type; columns of any type other than string, date
        ' or boolean get 9999999999.999, or the type's MaxValue when that does not fit.
        For i = 1 To 10
            '新規の行を追加し
            dr_dummy = dt_dummy.NewRow()
            With dr_dummy
                For j = 0 To intColCount - 1
                    If dt_dummy.Columns(j).DataType Is System.Type.GetType("System.String") Then
                        ' Strings get 30 X characters, enough to show how wide text fields lay
                        ' out.
                        .Item(j) = "XXXXXXXXXXXXXXXXXXXXXXXXXXXXXX"
                    ElseIf dt_dummy.Columns(j).DataType Is System.Type.GetType("System.DateTime") Then
                        ' The DateTime column receives a string, which the DataRow converts to
                        ' that column's type.
                        .Item(j) = "2001/01/01 01:01:01"
                    ElseIf dt_dummy.Columns(j).DataType Is System.Type.GetType("System.Boolean") Then
                        .Item(j) = True
                    Else
                        Try
                            ' For example, an Int32 column cannot hold 9999999999.999, so the
                            ' assignment throws and the Catch sets 2147483647 (Int32.MaxValue); a
                            ' Decimal or Double column takes the value as is.
                            .Item(j) = 9999999999.999
                        Catch ex As Exception
                            .Item(j) = dt_dummy.Columns(j).DataType.GetField("MaxValue").GetValue(Nothing)
                        End Try
                    End If
                Next
                dt_dummy.Rows.Add(dr_dummy)
            End With
        Next

        ' Commits the filler rows so the DataSet has no pending changes when it is bound to the
        ' report.
        dt_dummy.AcceptChanges()

    End Function

    '概要　：ダミーデータ作成2(伝票設定用・2件)
    'INPUT: paraDS - DataSet[in/out]  データセット
    Private Function LP_CreateDummyData_NSK(ByRef paraDS As DataSet) As Boolean
        Dim dt_dummy As DataTable
        Dim dr_dummy As DataRow
        Dim i As Integer
        Dim j As Integer
        Dim intColCount As Integer

        ' Same per-type filling as LP_CreateDummyData, but only two rows, which matches the two
        ' slips the print check in the toolbar asks about.
        dt_dummy = paraDS.Tables(0)

        intColCount = dt_dummy.Columns.Count

        For i = 1 To 2
            '新規の行を追加し
            dr_dummy = dt_dummy.NewRow()
            With dr_dummy
                For j = 0 To intColCount - 1
                    If dt_dummy.Columns(j).DataType Is System.Type.GetType("System.String") Then
                        ' Each string starts with its row number followed by 29 X characters, for
                        ' example "1XXX…" and "2XXX…", so both rows are 30 characters long but can
                        ' be told apart on the preview.
                        .Item(j) = i & "XXXXXXXXXXXXXXXXXXXXXXXXXXXXX"
                    ElseIf dt_dummy.Columns(j).DataType Is System.Type.GetType("System.DateTime") Then
                        .Item(j) = "2001/01/01 01:01:01"
                    ElseIf dt_dummy.Columns(j).DataType Is System.Type.GetType("System.Boolean") Then
                        .Item(j) = True
                    Else
                        Try
                            .Item(j) = 9999999999.999
                        Catch ex As Exception
                            .Item(j) = dt_dummy.Columns(j).DataType.GetField("MaxValue").GetValue(Nothing)
                        End Try
                    End If
                Next
                dt_dummy.Rows.Add(dr_dummy)
            End With
        Next

        ' Commits both rows before ConfigReport binds the DataSet to the report.
        dt_dummy.AcceptChanges()

    End Function

End Class

' Shows a Crystal Reports preview of a DataSet in a form, with paging, zoom, printing, printer
' choice and page settings, and keeps print settings per report ID in an XML settings file. A
' caller builds the form with the data, report file, settings file and report ID, then calls
' PrepareReport, which loads the report into the viewer crv and applies stored settings through
' getPageConfig and ApplyPageConfig. Toolbar clicks and function keys lead to the same viewer
' calls and to PrintReport. The page-setup path runs EditPageConfig, then ApplyPageConfig, then
' SetPageConfig or SetPageConfigMargin, and the printer path reloads the report and saves
' everything. The fields crvPrtOpt and blnRen are read and rewritten by each of these steps, so
' the order of calls matters.
Imports System.Drawing.Printing

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports WeldeVio.clsGeneralXml
Imports System.Reflection

Public Class clsV7Print
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts as an empty document so the first PrepareReport always has an old instance to close;
    ''' afterwards it holds the report currently shown in crv.
    ''' </summary>
    Private rptTemp As ReportDocument = New ReportDocument
    ''' <summary>
    ''' Print options of the report in the viewer; set by PrepareReport and the printer path, then
    ''' read and changed by every settings method below.
    ''' </summary>
    Private crvPrtOpt As PrintOptions
    ''' <summary>
    ''' Empty until PrepareReport sets "CONFIG" or "PRINT"; the Load handler, the print confirmation
    ''' and the save step all branch on it.
    ''' </summary>
    Private strProcMode As String = ""
    ''' <summary>
    ''' True when the paper is outside A4, A3, A5, B4 and B5 (stored as "DEN"); then only printer
    ''' name and margins are edited, applied and saved.
    ''' </summary>
    Private blnRen As Boolean = False
    ''' <summary>
    ''' Used as the entry key under PRINTSETTING for every GnXml read and write.
    ''' </summary>
    Private strReportID As String           'レポートID

    'COMONXMLクラス
    Private GnXml As WeldeVio.clsGeneralXml

    '定数
    Private Const c_PRINTSETTING As String = "PRINTSETTING"

    '帳票データ
    Private printOutDataSet As DataSet

    '拡大・縮小
    Private intZoomStat As Integer = 100
    '帳票出力
    Public PrintOutFlg As Boolean = False

    'ファイル
    Private strGnSetFile As String      '共通設定ファイル
    Private strRptFile As String        '帳票設定ファイル

    ''' <summary>
    ''' Compared with 1 in setOEMDisp, so only a value that converts to 1 switches the alternate
    ''' images.
    ''' </summary>
    Public SystemOemFlg As String

    ''' <summary>
    ''' Only stores the inputs and opens the settings file through GnXml; the report is not loaded
    ''' until PrepareReport is called.
    ''' </summary>
    Public Sub New _
           (ByVal paraDs As DataSet, _
            ByVal paraRptFile As String, _
            ByVal paraSettingFile As String, _
            ByVal paraRptID As String)

        '==================================================================
        '親クラスのコールコントラクタ
        '==================================================================
        MyBase.New()

        'Windows フォーム デザイナでサポートされているメソッドです。
        InitializeComponent()

        Try
            '==================================================================
            '帳票データ
            '==================================================================
            printOutDataSet = paraDs

            '==================================================================
            'ファイル名称
            '==================================================================
            strRptFile = paraRptFile            '帳票ファイル名
            strGnSetFile = paraSettingFile      '共通設定ファイル名

            '==================================================================
            'パラメータ
            '==================================================================
            strReportID = paraRptID             'レポートID

            '==================================================================
            'クラス変数
            '==================================================================
            GnXml = New WeldeVio.clsGeneralXml(strGnSetFile)

        Catch ex As Exception
            ' A failure here, such as GnXml construction failing, goes back to the caller, so no
            ' usable form is returned.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves all three toolbars; it tells them apart by the sender's Name, so renaming
    ''' a toolbar breaks its dispatch.
    ''' </summary>
    Protected Overridable Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick, ctlToolBar.ButtonClick, ToolBar1.ButtonClick

        '===================================================================================
        ' クリックされたToolBarと場所を取得し、ToolBar別にボタンが押された場合の動作を実行
        '===================================================================================

        Dim btn As ToolBar = sender
        ' The sender is cast to ToolBar, which is why the Name of the toolbar, not of the button,
        ' chooses the branch.
        Select Case btn.Name

            Case "ctlToolBar_Exit"
                Me.Close()

            Case "ctlToolBar"
                ' Buttons are matched by their position, so reordering them in the designer
                ' changes what each one does.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0  '先頭頁表示
                        crv.ShowFirstPage()
                    Case 1  '前頁表示
                        crv.ShowPreviousPage()
                    Case 2  '次頁表示
                        crv.ShowNextPage()
                    Case 3  '終頁表示
                        crv.ShowLastPage()
                    Case 4  '拡大
                        ' Each step is 10 percent, clamped to 30–200; from the starting 100, seven
                        ' shrink clicks reach 30 and an eighth stays at 30.
                        intZoomStat += 10
                        If intZoomStat > 200 Then intZoomStat = 200
                        crv.Zoom(intZoomStat)
                    Case 5  '縮小
                        intZoomStat -= 10
                        If intZoomStat < 30 Then intZoomStat = 30
                        crv.Zoom(intZoomStat)
                    Case 6  '印刷
                        ' A failed print has already shown its message, so nothing else happens;
                        ' in CONFIG mode a successful print asks whether the test output was
                        ' right.
                        If PrintReport() = False Then Exit Sub
                        If strProcMode = "CONFIG" Then
                            If MsgBox("テスト印字は正しく印刷されましたか？", MsgBoxStyle.YesNo, "印刷確認") = MsgBoxResult.Yes Then
                                MsgBox("設定が完了しました。閉じるボタンにて画面を終了してください", MsgBoxStyle.Information, "印刷確認")
                            Else
                                MsgBox("設定ボタンにて余白等の設定を行い、再度印刷確認を行ってください", MsgBoxStyle.Information, "印刷確認")
                            End If
                        End If
                End Select

            Case "ToolBar1"
                Select Case ToolBar1.Buttons.IndexOf(e.Button)

                    Case 0, 1      'ページ設定

                        ' Button 1 sets the flag before EditPageConfig so the dialog is filled
                        ' with only the printer and margins; button 0 fills every setting.
                        blnRen = False
                        '連帳かどうか
                        If ToolBar1.Buttons.IndexOf(e.Button) = 1 Then blnRen = True

                        '印刷オプションの取得
                        crvPrtOpt = crv.ReportSource.PrintOptions
                        '操作中の設定を編集に反映するかどうか
                        Select Case EditPageConfig()
                            ' The dialog choices are already in crvPrtOpt; this pushes them into
                            ' rptTemp and refreshes the preview.
                            Case Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.Yes
                                'OK
                                ApplyPageConfig()
                            ' Cancel or a failure in EditPageConfig leaves the report and the
                            ' settings file unchanged.
                            Case Else
                                Exit Sub
                        End Select

                        ' ApplyPageConfig recomputed blnRen from the paper size, so for button 1
                        ' the flag is forced back to True before saving.
                        If MsgBox("設定内容を保存しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "ページ設定") = MsgBoxResult.Yes Then
                            '連帳かどうか
                            If ToolBar1.Buttons.IndexOf(e.Button) = 1 Then blnRen = True
                            ' In PRINT mode only the four margins are written; CONFIG mode
                            ' rewrites every key for this report.
                            If strProcMode = "PRINT" Then
                                SetPageConfigMargin()
                            Else
                                SetPageConfig()
                            End If
                        End If

                    Case 2      'プリンタ選択

                        ' Declared outside Try so the Finally block can dispose the dialog form
                        ' whatever happens.
                        Dim PrinterSelection As clsPrinterSelection = Nothing

                        Try
                            PrinterSelection = New clsPrinterSelection
                            '初期表示するプリンタ
                            PrinterSelection.PrintDocument1.PrinterSettings.PrinterName = crvPrtOpt.PrinterName

                            ' Before this point crvPrtOpt must already be set by PrepareReport; if
                            ' it is Nothing, the exception is shown by the outer Catch.
                            If PrinterSelection.ShowDialog() = Windows.Forms.DialogResult.OK Then

                                ' The new document is given to the viewer before the old one is
                                ' closed, so crv never shows a closed report.
                                Dim rptOld As ReportDocument = rptTemp
                                rptTemp = New ReportDocument
                                rptTemp.Load(strRptFile)
                                rptTemp.SetDataSource(printOutDataSet)
                                crv.ReportSource = rptTemp
                                If rptOld IsNot Nothing Then rptOld.Close() : rptOld.Dispose()
                                '印刷オプションの取得
                                crvPrtOpt = crv.ReportSource.PrintOptions

                                'プリンタを設定
                                crvPrtOpt.PrinterName = PrinterSelection.PrintDocument1.PrinterSettings.PrinterName

                                ' For a report stored as "DEN" only the printer name and margins
                                ' are copied from the dialog.
                                If GnXml.getValue(c_PRINTSETTING, strReportID, "PAPERSIZE") <> "DEN" Then
                                    '印刷様式
                                    crvPrtOpt.PrinterDuplex = PrinterSelection.PrintDocument1.PrinterSettings.Duplex
                                    '印刷の向き(縦)
                                    If PrinterSelection.PrintDocument1.DefaultPageSettings.Landscape Then
                                        crvPrtOpt.PaperOrientation = PaperOrientation.Landscape
                                    Else
                                        crvPrtOpt.PaperOrientation = PaperOrientation.Portrait
                                    End If
                                    '印刷用紙を設定
                                    If Not IsNumeric(crvPrtOpt.PaperSize.ToString()) Then
                                        ' Enum ToString gives only digits for a value with no
                                        ' named member, so the size is replaced only when the
                                        ' current size is a named member.
                                        crvPrtOpt.PaperSize = PrinterSelection.PrintDocument1.DefaultPageSettings.PaperSize.Kind
                                    End If
                                    '給紙方法(自動給紙)
                                    crvPrtOpt.PaperSource = PrinterSelection.PrintDocument1.DefaultPageSettings.PaperSource.Kind
                                End If

                                '前の余白を反映させるようにする、業務IF帳票で必要か
                                Try
                                    ' Converts hundredths of an inch into twips as value / 3.93 *
                                    ' 56.7, about 14.43 per unit.
                                    Const MILLIMETER As Double = 56.7 / 3.93 '100分の1インチ→twip
                                    Dim pm As New PageMargins
                                    ' Dialog margins (hundredths of an inch) are turned into twips as
                                    ' value / 3.93 * 56.7. For example, a left margin of 100 becomes 1443.
                                    pm.leftMargin = PrinterSelection.PrintDocument1.DefaultPageSettings.Margins.Left * MILLIMETER
                                    pm.topMargin = PrinterSelection.PrintDocument1.DefaultPageSettings.Margins.Top * MILLIMETER
                                    pm.rightMargin = PrinterSelection.PrintDocument1.DefaultPageSettings.Margins.Right * MILLIMETER
                                    pm.bottomMargin = PrinterSelection.PrintDocument1.DefaultPageSettings.Margins.Bottom * MILLIMETER
                                    ' Sends the converted margins into the viewer's options;
                                    ' ApplyPageConfig below copies them into rptTemp.
                                    crvPrtOpt.ApplyPageMargins(pm)

                                Catch ex As Exception
                                    ' A margin failure ends here, so neither the report nor the
                                    ' settings file is updated.
                                    MsgBox(ex.Message.ToString & ex.StackTrace.ToString, MsgBoxStyle.Critical, "プリンタ選択")
                                    Exit Sub
                                End Try

                                'この処理を入れないとプリンター選択後プレビューを閉じた後きちんと保持していないので、ページ設定をやりなおす場合にプリンター選択の値が採用されていない。
                                ApplyPageConfig()
                                ' SetPageConfig saves every key, including orientation, size,
                                ' source and duplex, even when the form is in PRINT mode.
                                SetPageConfig()
                            End If

                        Catch ex As Exception
                            ' Errors from loading the report or opening the dialog are shown here
                            ' and do not close the form.
                            MsgBox(ex.Message.ToString + vbCrLf + ex.StackTrace.ToString, MsgBoxStyle.Critical, "プリンタ選択")
                        Finally
                            ' Runs whether the dialog was confirmed, cancelled or failed.
                            If PrinterSelection IsNot Nothing Then PrinterSelection.Dispose()
                        End Try

                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Must run before printing or any settings action, because it sets rptTemp, crvPrtOpt and
    ''' strProcMode; returns False after showing a message if anything fails.
    ''' </summary>
    Public Function PrepareReport(Optional ByVal blnConfigMode As Boolean = False) As Boolean
        '==============================================================
        'プレビュー描画(先頭行)
        '==============================================================
        Try

            'レポートオブジェクトを生成
            Dim rptOld As ReportDocument = rptTemp
            ' A fresh document on each call, so calling PrepareReport again reloads the report
            ' file and the data.
            rptTemp = New ReportDocument

            'レポートファイルをフルパスで指定
            rptTemp.Load(strRptFile)

            'データベース(データセット)を設定
            rptTemp.SetDataSource(printOutDataSet)

            'プレビュー表示
            crv.ReportSource = rptTemp
            ' The old document is closed only after the viewer has moved to the new one.
            If rptOld IsNot Nothing Then rptOld.Close() : rptOld.Dispose()

            '印刷オプションの取得
            crvPrtOpt = crv.ReportSource.PrintOptions

            ' Both branches enable the same buttons; they differ only in the mode string that
            ' later steps check.
            If blnConfigMode = True Then
                '設定モードの場合
                strProcMode = "CONFIG"

                ctlToolBar.Buttons(0).Enabled = True
                ctlToolBar.Buttons(1).Enabled = True
                ctlToolBar.Buttons(2).Enabled = True
                ctlToolBar.Buttons(3).Enabled = True
                ctlToolBar.Buttons(6).Enabled = True

                ToolBar1.Buttons(0).Enabled = True
                ToolBar1.Buttons(1).Enabled = True
                ToolBar1.Buttons(2).Enabled = True

            Else
                '印刷モードの場合
                strProcMode = "PRINT"

                ctlToolBar.Buttons(0).Enabled = True
                ctlToolBar.Buttons(1).Enabled = True
                ctlToolBar.Buttons(2).Enabled = True
                ctlToolBar.Buttons(3).Enabled = True
                ctlToolBar.Buttons(6).Enabled = True

                ToolBar1.Buttons(0).Enabled = True
                ToolBar1.Buttons(1).Enabled = True
                ToolBar1.Buttons(2).Enabled = True

            End If

            'タイトルに種別名を表示
            Me.Text = "印刷プレビュー"

            '設定の読込み
            If getPageConfig() = True Then
                ' Stored settings are applied only when they were read without error; otherwise
                ' the report keeps the options from its report file.
                ApplyPageConfig()
            End If

        Catch ex As Exception
            ' Errors become a message and a False result instead of an exception.
            MsgBox("プレビュー作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Prints the viewer's report, then sets the process's current directory to the assembly
    ''' folder; returns True and sets PrintOutFlg only on success.
    ''' </summary>
    Public Function PrintReport() As Boolean
        '==============================================================
        '帳票の印刷実行
        '==============================================================
        Dim strDir As String

        Try
            '実行ファイルのある場所を取得し一時的に設定
            strDir = System.Reflection.Assembly.GetExecutingAssembly.Location
            Dim strExeDir As String = ""
            ' Gathers every backslash-separated segment except the last into strExeDir; for
            ' "C:\app\x.exe" it gives "C:\app".
            While InStr(strDir, "\", CompareMethod.Binary) <> 0
                Dim intNew As Integer = InStr(strDir, "\", CompareMethod.Binary)
                If strExeDir <> "" Then strExeDir += "\"
                strExeDir += Mid(strDir, 1, intNew - 1)
                strDir = Mid(strDir, intNew + 1)
            End While
            ' 区切りが \ でない環境(Mono)でも実行フォルダにする
            strDir = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)

            ' Prints what crv currently shows, which is also the document that ApplyPageConfig
            ' updated.
            rptTemp = crv.ReportSource

            ' One copy, not collated; start and end page 0 mean all pages in Crystal Reports.
            rptTemp.PrintToPrinter(1, False, 0, 0)

            ' Runs only after printing returns, so a printing error reaches the Catch, which does
            ' the same reset.
            IO.Directory.SetCurrentDirectory(strDir)

            ' Public flag the caller can read after the form closes to learn whether anything was
            ' printed.
            PrintOutFlg = True

        Catch ex As Exception
            ' Returns False so the toolbar and F5 paths skip the CONFIG confirmation.
            IO.Directory.SetCurrentDirectory(strDir)
            MsgBox("印刷処理に失敗しました" + vbCrLf + ex.Message + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

        Return True

    End Function
    '==============================================================
    'ページ設定ダイアログの内容を編集
    '==============================================================
    '戻り値:　ページ設定ダイアログの結果
    '==============================================================
    Private Function EditPageConfig() As Windows.Forms.DialogResult
        Dim dlgResult As Windows.Forms.DialogResult

        ' A new PrintDocument on every call, so the dialog starts from printer defaults and only
        ' the values copied below come from the report.
        ctlPrintConfig.Document = New PrintDocument

        Try
            ' For the blnRen case only the printer and margins are copied in, leaving orientation,
            ' paper, source and duplex at the printer defaults.
            If blnRen = True Then
                '現在有効なプリントオプションへプレビューの設定を反映させる
                ctlPrintConfig.PrinterSettings.PrinterName = crvPrtOpt.PrinterName
                With ctlPrintConfig.PageSettings.Margins
                    ' Twips are divided by 5.67 to fit the dialog's integer margins; 567 twips
                    ' becomes 100.
                    .Left = crvPrtOpt.PageMargins.leftMargin / 5.67
                    .Top = crvPrtOpt.PageMargins.topMargin / 5.67
                    .Right = crvPrtOpt.PageMargins.rightMargin / 5.67
                    .Bottom = crvPrtOpt.PageMargins.bottomMargin / 5.67
                End With

            Else
                ctlPrintConfig.PrinterSettings.PrinterName = crvPrtOpt.PrinterName
                '印刷の向き
                If crvPrtOpt.PaperOrientation = PaperOrientation.Landscape Then
                    ctlPrintConfig.PageSettings.Landscape = True
                Else
                    ctlPrintConfig.PageSettings.Landscape = False
                End If

                '印刷用紙
                Dim ps As System.Drawing.Printing.PaperSize
                ' Picks the printer's paper entry that matches the report's size; DefaultPaperSize
                ' and PaperA4Small match nothing, so the printer default stays selected.
                For Each ps In ctlPrintConfig.PrinterSettings.PaperSizes
                    Select Case crvPrtOpt.PaperSize
                        Case CrystalDecisions.Shared.PaperSize.PaperA4
                            If ps.Kind = PaperKind.A4 Then
                                ctlPrintConfig.PageSettings.PaperSize = ps
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperA3
                            If ps.Kind = PaperKind.A3 Then
                                ctlPrintConfig.PageSettings.PaperSize = ps
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperA5
                            If ps.Kind = PaperKind.A5 Then
                                ctlPrintConfig.PageSettings.PaperSize = ps
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperB4
                            If ps.Kind = PaperKind.B4 Then
                                ctlPrintConfig.PageSettings.PaperSize = ps
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperB5
                            If ps.Kind = PaperKind.B5 Then
                                ctlPrintConfig.PageSettings.PaperSize = ps
                            End If
                        Case CrystalDecisions.Shared.PaperSize.DefaultPaperSize
                            If ps.Kind = PaperKind.Custom Then
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperA4Small
                    End Select
                Next

                '用紙の余白
                With ctlPrintConfig.PageSettings.Margins
                    .Left = crvPrtOpt.PageMargins.leftMargin / 5.67
                    .Top = crvPrtOpt.PageMargins.topMargin / 5.67
                    .Right = crvPrtOpt.PageMargins.rightMargin / 5.67
                    .Bottom = crvPrtOpt.PageMargins.bottomMargin / 5.67
                End With

                '給紙方法
                Dim ppr As System.Drawing.Printing.PaperSource
                ' Selects the printer's tray that matches the report's source; if the printer has
                ' none of that kind, the default tray stays.
                For Each ppr In ctlPrintConfig.PrinterSettings.PaperSources
                    Select Case crvPrtOpt.PaperSource
                        Case CrystalDecisions.Shared.PaperSource.Auto
                            If ppr.Kind = PaperSourceKind.AutomaticFeed Then
                                ctlPrintConfig.PageSettings.PaperSource = ppr
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Cassette
                            If ppr.Kind = PaperSourceKind.Cassette Then
                                ctlPrintConfig.PageSettings.PaperSource = ppr
                            End If
                        Case CrystalDecisions.Shared.PaperSource.LargeCapacity
                            If ppr.Kind = PaperSourceKind.LargeCapacity Then
                                ctlPrintConfig.PageSettings.PaperSource = ppr
                            End If
                        Case CrystalDecisions.Shared.PaperSource.LargeFmt
                            If ppr.Kind = PaperSourceKind.LargeFormat Then
                                ctlPrintConfig.PageSettings.PaperSource = ppr
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Lower
                            If ppr.Kind = PaperSourceKind.Lower Then
                                ctlPrintConfig.PageSettings.PaperSource = ppr
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Manual
                            If ppr.Kind = PaperSourceKind.Manual Then
                                ctlPrintConfig.PageSettings.PaperSource = ppr
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Middle
                            If ppr.Kind = PaperSourceKind.Middle Then
                                ctlPrintConfig.PageSettings.PaperSource = ppr
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Tractor
                            If ppr.Kind = PaperSourceKind.TractorFeed Then
                                ctlPrintConfig.PageSettings.PaperSource = ppr
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Upper
                            If ppr.Kind = PaperSourceKind.Upper Then
                                ctlPrintConfig.PageSettings.PaperSource = ppr
                            End If
                    End Select
                Next

                '印刷様式
                Select Case crvPrtOpt.PrinterDuplex
                    ' Maps each Crystal Reports duplex value to the matching
                    ' System.Drawing.Printing value.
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

            '入力
            dlgResult = ctlPrintConfig.ShowDialog()
            ' OK and Yes go on to copy the dialog back; any other result returns at once without
            ' changing crvPrtOpt.
            Select Case dlgResult
                Case Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.Yes
                Case Else
                    Return dlgResult
            End Select

            blnRen = False
            '連帳かどうか
            Select Case ctlPrintConfig.PageSettings.PaperSize.Kind
                Case PaperKind.A4, PaperKind.A3, PaperKind.A5, PaperKind.B4, PaperKind.B5
                Case Else : blnRen = True
            End Select

            ' For a size outside the five standard ones only the printer and margins go back, and
            ' the method returns here.
            If blnRen = True Then
                Try
                    '印刷オプションの取得
                    crvPrtOpt.PrinterName = ctlPrintConfig.PrinterSettings.PrinterName
                Catch ex As Exception
                End Try
                '余白
                'CRWのミリメートルのtwips計算 13.9/10*566.7/100
                '1ミリメートル=  56.67twips
                'pm.leftMargin = A3用紙で7000(12.35cm)
                Dim pm As PageMargins = New PageMargins()
                ' Hundredths of an inch to twips as value / 3.93 * 56.7; a margin of 100 gives
                ' about 1442.7.
                pm.leftMargin = ctlPrintConfig.PageSettings.Margins.Left / 3.93 * 56.7
                pm.topMargin = ctlPrintConfig.PageSettings.Margins.Top / 3.93 * 56.7
                pm.rightMargin = ctlPrintConfig.PageSettings.Margins.Right / 3.93 * 56.7
                pm.bottomMargin = ctlPrintConfig.PageSettings.Margins.Bottom / 3.93 * 56.7
                crvPrtOpt.ApplyPageMargins(pm)
                ' Returns the dialog result so the caller goes on to ApplyPageConfig.
                Return dlgResult
            Else
                Try
                    '印刷オプションの取得
                    crvPrtOpt.PrinterName = ctlPrintConfig.PrinterSettings.PrinterName
                Catch ex As Exception
                End Try
            End If

            '印刷の向き(縦)
            If ctlPrintConfig.PageSettings.Landscape = True Then
                ' Orientation follows the dialog's Landscape flag; any non-landscape choice
                ' becomes Portrait.
                crvPrtOpt.PaperOrientation = PaperOrientation.Landscape
            Else
                crvPrtOpt.PaperOrientation = PaperOrientation.Portrait
            End If

            '印刷用紙
            With ctlPrintConfig.PageSettings.PaperSize
                ' Custom paper becomes DefaultPaperSize, A4Small and unlisted kinds leave the
                ' current size unchanged.
                Select Case .Kind
                    Case PaperKind.A4 : crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA4
                    Case PaperKind.A3 : crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA3
                    Case PaperKind.A5 : crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA5
                    Case PaperKind.B4 : crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB4
                    Case PaperKind.B5 : crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB5
                    Case PaperKind.Custom : crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.DefaultPaperSize
                    Case PaperKind.A4Small
                End Select
            End With

            '用紙の余白
            'CRWのミリメートルのtwips計算 13.9/10*566.7/100
            '1ミリメートル=  56.67twips
            'pm.leftMargin = A3用紙で7000(12.35cm)
            Dim pm2 As PageMargins = New PageMargins()
            ' Same conversion as above; the stored margins are in twips, which getPageConfig and
            ' SetPageConfig turn into millimetres at 56.7 per unit.
            pm2.leftMargin = ctlPrintConfig.PageSettings.Margins.Left / 3.93 * 56.7
            pm2.topMargin = ctlPrintConfig.PageSettings.Margins.Top / 3.93 * 56.7
            pm2.rightMargin = ctlPrintConfig.PageSettings.Margins.Right / 3.93 * 56.7
            pm2.bottomMargin = ctlPrintConfig.PageSettings.Margins.Bottom / 3.93 * 56.7
            crvPrtOpt.ApplyPageMargins(pm2)

            '給紙方法
            Select Case ctlPrintConfig.PageSettings.PaperSource.Kind
                ' Custom becomes Auto, and the last five listed kinds, like any unlisted kind,
                ' leave the current source unchanged.
                Case PaperSourceKind.AutomaticFeed : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Auto
                Case PaperSourceKind.Cassette : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Cassette
                Case PaperSourceKind.LargeCapacity : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.LargeCapacity
                Case PaperSourceKind.LargeFormat : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.LargeFmt
                Case PaperSourceKind.Lower : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Lower
                Case PaperSourceKind.Manual : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Manual
                Case PaperSourceKind.Middle : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Middle
                Case PaperSourceKind.TractorFeed : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Tractor
                Case PaperSourceKind.Upper : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Upper
                Case PaperSourceKind.Custom : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Auto
                Case PaperSourceKind.Envelope
                Case PaperSourceKind.ManualFeed
                Case PaperSourceKind.SmallFormat
                Case CType(12, PaperSourceKind)
                Case CType(13, PaperSourceKind)
            End Select

            '印刷様式
            If ctlPrintConfig.PrinterSettings.CanDuplex = True Then
                ' The dialog's duplex is copied only for a duplex-capable printer; otherwise
                ' duplex is reset to Simplex so a single-sided printer is not asked for two sides.
                Select Case ctlPrintConfig.PrinterSettings.Duplex
                    Case Duplex.Default
                        crvPrtOpt.PrinterDuplex = PrinterDuplex.Default
                    Case Duplex.Horizontal
                        crvPrtOpt.PrinterDuplex = PrinterDuplex.Horizontal
                    Case Duplex.Simplex
                        crvPrtOpt.PrinterDuplex = PrinterDuplex.Simplex
                    Case Duplex.Vertical
                        crvPrtOpt.PrinterDuplex = PrinterDuplex.Vertical
                End Select
            Else
                '両面印印刷していた用紙を単票の場合両面を解除
                crvPrtOpt.PrinterDuplex = PrinterDuplex.Simplex
            End If

        Catch ex As Exception
            MsgBox("設定の実行に失敗しました。" + vbCrLf + "使用できないプリンタが選択されている可能性があるか、" + vbCrLf + "又はプリンタ選択が行われていません。プリンタの選択を確認下さい。" + vbCrLf + vbCrLf + ex.Message + vbCrLf + ex.StackTrace + vbCrLf + ex.Source, MsgBoxStyle.Exclamation, "印刷プレビュー")
            ' Returning Cancel makes the toolbar handler skip both applying and saving.
            Return Windows.Forms.DialogResult.Cancel
        End Try

        Return dlgResult

    End Function

    ''' <summary>
    ''' Copies crvPrtOpt into the report's own print options and redraws the preview; it also
    ''' recomputes blnRen from the paper size.
    ''' </summary>
    Private Function ApplyPageConfig() As Boolean
        Try
            blnRen = False
            ' Any size other than the five named ones, including DefaultPaperSize, counts as the
            ' blnRen case.
            Select Case crvPrtOpt.PaperSize
                Case CrystalDecisions.Shared.PaperSize.PaperA4, CrystalDecisions.Shared.PaperSize.PaperA3, _
                 CrystalDecisions.Shared.PaperSize.PaperA5, CrystalDecisions.Shared.PaperSize.PaperB4, CrystalDecisions.Shared.PaperSize.PaperB5
                Case Else : blnRen = True
            End Select

            ' Printer name and margins are copied in every case.
            rptTemp.PrintOptions.PrinterName = crvPrtOpt.PrinterName

            rptTemp.PrintOptions.ApplyPageMargins(crvPrtOpt.PageMargins)

            ' Orientation, source, duplex and size are copied only for the five standard sizes.
            If blnRen = False Then
                rptTemp.PrintOptions.PaperOrientation = crvPrtOpt.PaperOrientation
                rptTemp.PrintOptions.PaperSource = crvPrtOpt.PaperSource
                rptTemp.PrintOptions.PrinterDuplex = crvPrtOpt.PrinterDuplex
                rptTemp.PrintOptions.PaperSize = crvPrtOpt.PaperSize
            End If

            ' Redraws the preview so the new margins and paper show at once.
            crv.RefreshReport()
        Catch ex As Exception
            MsgBox("ページ設定反映に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Loads this report's stored settings into crvPrtOpt; returns False with a message when the
    ''' file cannot be read or a value fails to convert.
    ''' </summary>
    Private Function getPageConfig() As Boolean
        '==============================================================
        'ページ設定の取得
        '==============================================================
        Try
            '余白
            Dim PM As PageMargins = Nothing
            ' Holds the current margins, so any margin with no stored value keeps its present
            ' setting.
            PM = crvPrtOpt.PageMargins
            blnRen = False

            'XMLファイルの読込み
            If GnXml.initWriteXml = False Then
                ' Nothing is changed in crvPrtOpt when reading fails, and PrepareReport then skips
                ' ApplyPageConfig.
                MsgBox("設定情報の読込みに失敗しました", MsgBoxStyle.Exclamation)
                Return False
            End If

            Dim strTmp As String = ""

            '用紙
            strTmp = GnXml.getValue(c_PRINTSETTING, strReportID, "PAPERSIZE")
            ' A stored "DEN" limits the rest of the load to printer and margins, which is why
            ' SetPageConfig can write "DUMMY" for the other keys.
            If strTmp = "DEN" Then
                '連帳の場合
                blnRen = True
            End If
            '印刷プリンタ名称
            strTmp = GnXml.getValue(c_PRINTSETTING, strReportID, "PRINTERNAME")
            ' An empty name is filled with the default printer near the end of this method.
            If strTmp <> String.Empty Then
                crvPrtOpt.PrinterName = strTmp
            Else
                crvPrtOpt.PrinterName = String.Empty
            End If
            '印刷位置(左)
            strTmp = GnXml.getValue(c_PRINTSETTING, strReportID, "MARGINL")
            If strTmp <> String.Empty Then
                ' Stored values are millimetres; 10 becomes 567 twips, and a non-numeric value
                ' makes CDbl throw into the Catch.
                PM.leftMargin = CDbl(strTmp) * 56.7
            End If
            '印刷位置(上)
            strTmp = GnXml.getValue(c_PRINTSETTING, strReportID, "MARGINT")
            If strTmp <> String.Empty Then
                PM.topMargin = CDbl(strTmp) * 56.7
            End If
            '印刷位置(右)
            strTmp = GnXml.getValue(c_PRINTSETTING, strReportID, "MARGINR")
            If strTmp <> String.Empty Then
                PM.rightMargin = CDbl(strTmp) * 56.7
            End If
            '印刷位置(下)
            strTmp = GnXml.getValue(c_PRINTSETTING, strReportID, "MARGINB")
            If strTmp <> String.Empty Then
                PM.bottomMargin = CDbl(strTmp) * 56.7
            End If

            ' Orientation, size, source and duplex are read only when the paper is not "DEN".
            If blnRen = False Then
                '印刷の向き(縦)
                strTmp = GnXml.getValue(c_PRINTSETTING, strReportID, "ORIENTATION")
                ' Only these three words mean portrait; any other value, including an empty one,
                ' gives Landscape.
                Select Case strTmp
                    Case "PORTRAIT", "VERTICAL", "TATE"
                        crvPrtOpt.PaperOrientation = PaperOrientation.Portrait
                    Case Else
                        crvPrtOpt.PaperOrientation = PaperOrientation.Landscape
                End Select

                '印刷用紙設定パターン
                strTmp = GnXml.getValue(c_PRINTSETTING, strReportID, "PAPERSIZE")
                ' Stored size is applied only when the report's current size is a named enum
                ' member, as in the printer path.
                If Not IsNumeric(crvPrtOpt.PaperSize.ToString()) Then
                    Select Case strTmp
                        Case "A4" : crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA4
                        Case "A3" : crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA3
                        Case "A5" : crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA5
                        Case "B4" : crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB4
                        Case "B5" : crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB5
                        Case "DEN" : crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.DefaultPaperSize
                    End Select
                End If

                '給紙方法設定パターン
                strTmp = GnXml.getValue(c_PRINTSETTING, strReportID, "PAPERSOURCE")
                ' An unknown or empty source leaves the report's own source unchanged.
                Select Case strTmp
                    Case "AUTO" : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Auto
                    Case "CASSETTE" : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Cassette
                    Case "LARGECAPACITY" : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.LargeCapacity
                    Case "LARGEFMT" : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.LargeFmt
                    Case "LOWER" : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Lower
                    Case "MANUAL" : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Manual
                    Case "MIDDLE" : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Middle
                    Case "TRACTOR" : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Tractor
                    Case "UPPER" : crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Upper
                End Select

                '印刷様式設定
                strTmp = GnXml.getValue(c_PRINTSETTING, strReportID, "DUPLEX")
                ' Both spellings of horizontal are accepted, so either form in an existing file
                ' still loads.
                Select Case strTmp
                    Case "DEFAULT" : crvPrtOpt.PrinterDuplex = PrinterDuplex.Default
                    Case "HORIZONTAL", "HOZIRONTAL" : crvPrtOpt.PrinterDuplex = PrinterDuplex.Horizontal
                    Case "SIMPLEX" : crvPrtOpt.PrinterDuplex = PrinterDuplex.Simplex
                    Case "VERTICAL" : crvPrtOpt.PrinterDuplex = PrinterDuplex.Vertical
                    ' Unlike the source, an unknown duplex value resets to Default.
                    Case Else : crvPrtOpt.PrinterDuplex = PrinterDuplex.Default
                End Select
            End If

            '余白のセット
            crvPrtOpt.ApplyPageMargins(PM)


            ' A new PageSettings reports the system default printer, so an empty stored name
            ' always ends up as that printer.
            If crvPrtOpt.PrinterName = String.Empty Then
                Dim ps As New PageSettings
                crvPrtOpt.PrinterName = ps.PrinterSettings.PrinterName
            End If

        Catch ex As Exception
            MsgBox("設定情報の読込みに失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, "設定情報読込")
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Rewrites every key for this report from crvPrtOpt and then writes the file; returns False
    ''' with a message when GnXml reports a failure.
    ''' </summary>
    Private Function SetPageConfig() As Boolean
        '==============================================================
        'ページ設定の登録
        '==============================================================
        Dim strTmp As String
        Try
            'XMLファイルデータ登録
            If GnXml.delValue(c_PRINTSETTING) = False Then
                ' A failed delValue stops before any value is set, so the file keeps its old
                ' content.
                MsgBox("設定ファイルの書き込みに失敗しました" + vbCrLf + GnXml.ERR_MSG, MsgBoxStyle.Exclamation)
                Return False
            End If

            '印刷プリンタ
            GnXml.setNewData(c_PRINTSETTING, strReportID, "PRINTERNAME", crvPrtOpt.PrinterName)

            ' "DUMMY" is only a placeholder, because getPageConfig does not read these keys while
            ' PAPERSIZE is "DEN".
            If blnRen = True Then
                strTmp = "DUMMY"
            Else
                '印刷の向き(縦)
                If crvPrtOpt.PaperOrientation = PaperOrientation.Landscape Then
                    strTmp = "LANDSCAPE"
                Else
                    strTmp = "PORTRAIT"
                End If
            End If

            GnXml.setNewData(c_PRINTSETTING, strReportID, "ORIENTATION", strTmp)

            '印刷用紙
            With crvPrtOpt.PaperSize
                ' The enum member name is matched as text; DefaultPaperSize and any unnamed size
                ' are saved as "DEN".
                If blnRen = True Then
                    strTmp = "DEN"
                Else
                    Select Case .ToString
                        Case "PaperA4" : strTmp = "A4"
                        Case "PaperA3" : strTmp = "A3"
                        Case "PaperA5" : strTmp = "A5"
                        Case "PaperB4" : strTmp = "B4"
                        Case "PaperB5" : strTmp = "B5"
                        Case Else : strTmp = "DEN"
                    End Select
                End If

                ' This is the key that sets blnRen the next time getPageConfig runs.
                GnXml.setNewData(c_PRINTSETTING, strReportID, "PAPERSIZE", strTmp)
            End With
            '給紙方法
            If blnRen = True Then
                strTmp = "DUMMY"
            Else
                Select Case crvPrtOpt.PaperSource
                    Case CrystalDecisions.Shared.PaperSource.Auto : strTmp = "AUTO"
                    Case CrystalDecisions.Shared.PaperSource.Cassette : strTmp = "CASSETTE"
                    Case CrystalDecisions.Shared.PaperSource.LargeCapacity : strTmp = "LARGECAPACITY"
                    Case CrystalDecisions.Shared.PaperSource.LargeFmt : strTmp = "LARGEFMT"
                    Case CrystalDecisions.Shared.PaperSource.Lower : strTmp = "LOWER"
                    Case CrystalDecisions.Shared.PaperSource.Manual : strTmp = "MANUAL"
                    Case CrystalDecisions.Shared.PaperSource.Middle : strTmp = "MIDDLE"
                    Case CrystalDecisions.Shared.PaperSource.Tractor : strTmp = "TRACTOR"
                    Case CrystalDecisions.Shared.PaperSource.Upper : strTmp = "UPPER"
                    Case Else : strTmp = String.Empty
                End Select
            End If
            ' A source with no matching word is saved as empty, which getPageConfig ignores.
            GnXml.setNewData(c_PRINTSETTING, strReportID, "PAPERSOURCE", strTmp)

            '印刷様式
            If blnRen = True Then
                strTmp = "DUMMY"
            Else
                Select Case crvPrtOpt.PrinterDuplex
                    Case PrinterDuplex.Default : strTmp = "DEFAULT"
                    Case PrinterDuplex.Horizontal : strTmp = "HORIZONTAL"
                    Case PrinterDuplex.Simplex : strTmp = "SIMPLEX"
                    Case PrinterDuplex.Vertical : strTmp = "VERTICAL"
                    Case Else : strTmp = "DEFAULT"
                End Select
            End If
            GnXml.setNewData(c_PRINTSETTING, strReportID, "DUPLEX", strTmp)

            '余白(左)
            strTmp = CType(Math.Round((crvPrtOpt.PageMargins.leftMargin / 56.7), 5), String)
            ' Twips are saved as millimetres to five decimals; 1443 twips is saved as 25.44974,
            ' which reloads as about 1443.
            GnXml.setNewData(c_PRINTSETTING, strReportID, "MARGINL", strTmp)

            '余白(上)
            strTmp = CType(Math.Round((crvPrtOpt.PageMargins.topMargin / 56.7), 5), String)
            GnXml.setNewData(c_PRINTSETTING, strReportID, "MARGINT", strTmp)

            '余白(右)
            strTmp = CType(Math.Round((crvPrtOpt.PageMargins.rightMargin / 56.7), 5), String)
            GnXml.setNewData(c_PRINTSETTING, strReportID, "MARGINR", strTmp)

            '余白(下)
            strTmp = CType(Math.Round((crvPrtOpt.PageMargins.bottomMargin / 56.7), 5), String)
            GnXml.setNewData(c_PRINTSETTING, strReportID, "MARGINB", strTmp)

            ' The values are written to the file only here; if this fails, the file on disk is
            ' unchanged.
            If GnXml.xmlFileMake = False Then
                MsgBox("設定ファイルの書き込みに失敗しました" + vbCrLf + GnXml.ERR_MSG, MsgBoxStyle.Exclamation)
                Return False
            End If

        Catch ex As Exception
            MsgBox("設定情報の登録に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, "ページ設定情報登録")
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Saves only the four margins for the report; the stored printer, paper, orientation, source
    ''' and duplex keep their saved values.
    ''' </summary>
    Private Function SetPageConfigMargin() As Boolean
        '==============================================================
        'ページ設定の登録　印刷時用
        '==============================================================
        Dim strTmp As String
        Try

            '余白(左)
            strTmp = CType(Math.Round((crvPrtOpt.PageMargins.leftMargin / 56.7), 5), String)
            ' Uses the same twips-to-millimetre conversion as SetPageConfig, so both reload the
            ' same way through getPageConfig.
            GnXml.setNewData(c_PRINTSETTING, strReportID, "MARGINL", strTmp)

            '余白(上)
            strTmp = CType(Math.Round((crvPrtOpt.PageMargins.topMargin / 56.7), 5), String)
            GnXml.setNewData(c_PRINTSETTING, strReportID, "MARGINT", strTmp)

            '余白(右)
            strTmp = CType(Math.Round((crvPrtOpt.PageMargins.rightMargin / 56.7), 5), String)
            GnXml.setNewData(c_PRINTSETTING, strReportID, "MARGINR", strTmp)

            '余白(下)
            strTmp = CType(Math.Round((crvPrtOpt.PageMargins.bottomMargin / 56.7), 5), String)
            GnXml.setNewData(c_PRINTSETTING, strReportID, "MARGINB", strTmp)

            ' The file write happens here; on failure the margin changes exist only in memory.
            If GnXml.xmlFileMake = False Then
                MsgBox("設定ファイルの書き込みに失敗しました。" + vbCrLf + GnXml.ERR_MSG, MsgBoxStyle.Exclamation)
                Return False
            End If

        Catch ex As Exception
            MsgBox("登録に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Runs when the form is shown, so PrepareReport must be called first for PRINT mode to hide
    ''' the settings toolbar.
    ''' </summary>
    Private Sub clsV7Print_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '==============================================================
        'ロード処理
        '==============================================================

        If strProcMode = "PRINT" Then
            '印刷モードの場合は設定メニューを隠す
            ToolBar1.Visible = False
        End If
        ' Runs in either mode; it has an effect only when SystemOemFlg converts to 1.
        setOEMDisp()

    End Sub
    ''' <summary>
    ''' Replaces the exit toolbar images, the form icon and the background when SystemOemFlg is 1;
    ''' any error, such as a missing file, is ignored and the default look stays.
    ''' </summary>
    Private Sub setOEMDisp()
        Try
            ' The string field is compared with a number, so "1" matches.
            If SystemOemFlg = 1 Then
                Dim exeFilePath As String = Assembly.GetCallingAssembly().Location
                '呼び出し元が分からなくなった時点でプレビュー設定にする、呼び出し元は分からない。
                'icoファイルへのパス
                Dim icoDir As String
                '「実行ファイルのあるフォルダ」の絶対パス
                '※末尾に「\」は付加されていません
                icoDir = System.IO.Directory.GetParent(exeFilePath).FullName
                'アイコン表の変更

                '画像選択
                ctlToolBar_Exit.ImageList = oemImageList
                ' Files are looked for in a "wk" folder next to the assembly folder, for example
                ' C:\app\bin gives C:\app\wk.
                Icon = New Icon(System.IO.Path.Combine(icoDir, "..\wk\ico2_garnemex.ico"))
                BackgroundImage = Image.FromFile(System.IO.Path.Combine(icoDir, "..\wk\XgBack.gif"))
                tbbExit.ImageIndex = 0

            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Gives the function keys the toolbar actions; handled keys return True so they go no further,
    ''' and any other key is passed to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        '==============================================================
        '各種キー処理呼び出し
        '==============================================================
        Try
            ' KeyPreview is switched off while a key is being handled and switched back on in
            ' Finally, even on error.
            KeyPreview = False

            'プレビュー画面ボタン
            Select Case keyData

                Case Keys.F2
                    '前頁表示
                    crv.ShowPreviousPage()
                    Return True

                Case Keys.F3
                    '次頁表示
                    crv.ShowNextPage()
                    Return True

                Case Keys.F4
                    ' F4 is used up with no action, so it does not reach the viewer.
                    Return True

                ' On a failed print, Exit Try leaves the Select, so the function ends with the
                ' default False and F5 counts as not handled.
                Case Keys.F5
                    '印刷処理
                    If PrintReport() = False Then Exit Try
                    If strProcMode = "CONFIG" Then
                        If MsgBox("テスト印字は正しく印刷されましたか？", MsgBoxStyle.YesNo, "印刷確認") = MsgBoxResult.Yes Then
                            MsgBox("設定が完了しました。閉じるボタンにて画面を終了してください", MsgBoxStyle.Information, "印刷確認")
                        Else
                            MsgBox("設定ボタンにて余白等の設定を行い、再度印刷確認を行ってください", MsgBoxStyle.Information, "印刷確認")
                        End If
                    End If
                    Return True

                Case Keys.F6
                    '先頭頁表示
                    crv.ShowFirstPage()
                    Return True

                Case Keys.F7
                    '終端頁表示
                    crv.ShowLastPage()
                    Return True

                Case Keys.F10   '拡大
                    intZoomStat += 10
                    If intZoomStat > 200 Then intZoomStat = 200
                    crv.Zoom(intZoomStat)
                    Return True

                Case Keys.F11   '縮小
                    intZoomStat -= 10
                    If intZoomStat < 30 Then intZoomStat = 30
                    crv.Zoom(intZoomStat)
                    Return True

                Case Keys.F12
                    '終了
                    Me.Close()
                    Return True

                ' Keys other than the listed ones keep their normal handling.
                Case Else
                    '他はそのまま返す
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select

        Catch ex As Exception
            MsgBox("画面処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            ' After an error the function also returns the default False.
            Exit Try

        Finally
            ' Runs after every Return above as well as after errors.
            KeyPreview = True
        End Try

    End Function

End Class

Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Public Class clsPrint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bound to the viewer as its ReportSource. PrepareReport and printer selection close and
    ''' dispose the previous instance before loading a new one. PrintReport reassigns it from the
    ''' viewer's ReportSource before printing.
    ''' </summary>
    Private rptTemp As New ReportDocument       'レポートオブジェクト保持
    ''' <summary>
    ''' Working copy of the report's print settings, taken from the viewer's bound report. It is
    ''' Nothing until PrepareReport runs, so getPageConfig, the page setup buttons and printer
    ''' selection all need PrepareReport to have been called first. EditPageConfig and getPageConfig
    ''' write into it, ApplyPageConfig copies it onto rptTemp, and the two Set functions read it to
    ''' save.
    ''' </summary>
    Private crvPrtOpt As PrintOptions           'レポートのプリンタ設定保持
    ''' <summary>
    ''' Empty until PrepareReport sets it to CONFIG or PRINT. The Load handler, the print button and
    ''' the save path compare against these two exact strings, so any other value matches neither
    ''' branch.
    ''' </summary>
    Private strProcMode As String = ""              'プレビュー終了時の処理設定
    ''' <summary>
    ''' Recomputed from the current paper size by EditPageConfig and ApplyPageConfig, and from the
    ''' saved PAPERSIZE by getPageConfig, so it reflects whichever of these ran last. The page setup
    ''' buttons also preset it before the dialog opens, and it decides what the dialog is seeded
    ''' with.
    ''' </summary>
    Private blnRen As Boolean = False               'レポートが連続用紙利用のレポートかどうか

    ''' <summary>
    ''' Used as the key under the PRINTSETTING section for every saved entry, so settings are stored
    ''' and read per report ID, and two reports passed the same ID share one set of settings.
    ''' </summary>
    Private strReportID As String
    ''' <summary>
    ''' Settings file accessor created in the constructor. getPageConfig opens it with initWriteXml
    ''' before reading. The Set functions write entries with setNewData and persist them with
    ''' xmlFileMake, and they report its ERR_MSG on failure.
    ''' </summary>
    Private GnXml As WeldeVio.clsGeneralXml

    Private Const c_PRINTSETTING As String = "PRINTSETTING"
    ''' <summary>
    ''' Bound to the report with SetDataSource each time the report is loaded, both in PrepareReport
    ''' and after a printer is chosen, so a reload always shows the same data.
    ''' </summary>
    Private printOutDataSet As System.Data.DataSet

    ''' <summary>
    ''' Viewer zoom percentage. It starts at 100 and moves in steps of 10, clamped between 30 and
    ''' 200, so it only ever holds multiples of 10 within that range.
    ''' </summary>
    Private intZoomStat As Integer = 100
    ''' <summary>
    ''' Set True only after PrintToPrinter returns without an exception. It is public so the caller
    ''' can check after the form closes whether anything was printed, and nothing in this form
    ''' resets it to False.
    ''' </summary>
    Public PrintOutFlg As Boolean = False

    ''' <summary>
    ''' Paths passed to the constructor: the settings file read and written through GnXml, and the
    ''' report file that PrepareReport and printer selection load.
    ''' </summary>
    Private strGnSetFile As String
    Private strRptFile As String
    ''' <summary>
    ''' Read by setOEMDisp during Load. The alternate icon and background apply only when this
    ''' converts to the number 1, so it must be assigned before the form is shown.
    ''' </summary>
    Public SystemOemFlg As String

#Region " Windows フォーム デザイナで生成されたコード "

    '**********************************************************************
    ' 処 理 名 : コンストラクタ
    ' 関 数 名 : clsPrint
    ' 引    数 : 
    ' 機能概要 :クラスを初期化します
    ' 備    考 :
    '**********************************************************************
    Public Sub New(paraDs As System.Data.DataSet, paraRptFile As String, _
                    paraSettingFile As String, paraRptID As String)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加してください。
        Try

            ' Only stores the inputs. The report is not loaded or bound until PrepareReport, and
            ' nothing here checks the paths or the data set.
            Me.printOutDataSet = paraDs
            Me.strRptFile = paraRptFile
            Me.strGnSetFile = paraSettingFile
            Me.strReportID = paraRptID


            ' The settings accessor is built from the settings path here but not opened.
            ' getPageConfig calls initWriteXml before any read.
            GnXml = New WeldeVio.clsGeneralXml(Me.strGnSetFile)


        Catch ex As Exception
            ' Any failure, such as the accessor constructor rejecting the path, propagates to the
            ' caller, so construction either completes or throws.
            Throw ex
        End Try

    End Sub

#End Region

    '**********************************************************************
    ' 処 理 名 : コマンドボタンクリックイベントハンドラ
    ' 関 数 名 : ctlToolBar_ButtonClick
    ' 引    数 : sender As Object, e As System.Windows.Forms.ToolBarButtonClickEventArgs
    ' 機能概要 :クリック処理を実行します
    ' 備    考 :
    '**********************************************************************
    Protected Overridable Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick, ctlToolBar.ButtonClick, ToolBar1.ButtonClick
        ' Holds the result of EditPageConfig for the two page setup buttons.
        Dim reply As System.Windows.Forms.DialogResult

        ' One handler serves all three toolbars and dispatches on the sender's Name, so renaming a
        ' toolbar control would leave its clicks unhandled. Inside each branch the button is
        ' identified by its index in the Buttons collection, so reordering buttons in the designer
        ' changes what each one does.
        Select Case CType(sender, System.Windows.Forms.ToolBar).Name

            Case "ctlToolBar_Exit"

                '閉じる　終了処理を実行します
                Me.Close()
                ' Returns at once so nothing else runs against the closing form.
                Exit Sub

            Case "ctlToolBar"

                ' Buttons 0 to 3 page through the preview, 4 and 5 zoom in and out, and 6 prints.
                ' Other indices fall through with no action.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0
                        crv.ShowFirstPage()

                    Case 1
                        crv.ShowPreviousPage()

                    Case 2
                        crv.ShowNextPage()

                    Case 3
                        crv.ShowLastPage()

                    Case 4
                        ' Zooms in by 10 with a cap of 200. At 200 another click computes 210,
                        ' which is clamped back to 200, and the viewer is re-zoomed to the same
                        ' value.
                        intZoomStat += 10
                        If intZoomStat > 200 Then intZoomStat = 200

                        crv.Zoom(intZoomStat)
                    Case 5
                        ' Zooms out by 10 with a floor of 30. From the starting 100, seven clicks
                        ' reach 30, and an eighth computes 20, which is clamped back to 30.
                        intZoomStat -= 10
                        If intZoomStat < 30 Then intZoomStat = 30
                        crv.Zoom(intZoomStat)

                    Case 6

                        ' In CONFIG mode a successful print is treated as a test sheet. The user
                        ' is asked whether it came out right and is told either to close or to
                        ' adjust margins and retry. PRINT mode asks nothing more. A failed print
                        ' has already shown its own message, so the handler simply stops.
                        If PrintReport() Then
                            If strProcMode = "CONFIG" Then
                                If MsgBox("テスト印字は正しく印刷されましたか？", MsgBoxStyle.YesNo, "印刷確認") = MsgBoxResult.Yes Then
                                    MsgBox("設定が完了しました。閉じるボタンにて画面を終了してください", _
                                        MsgBoxStyle.Information, "印刷確認")
                                Else
                                    MsgBox("設定ボタンにて余白等の設定を行い、再度印刷確認を行ってください", _
                                      MsgBoxStyle.Information, "印刷確認")

                                End If
                            End If
                        Else

                            Exit Sub
                        End If


                End Select


            Case "ToolBar1"

                ' Button 0 opens page setup for standard paper, button 1 opens it for continuous
                ' paper, and button 2 opens printer selection.
                Select Case ToolBar1.Buttons.IndexOf(e.Button)
                    Case 0, 1

                        'プリンタ設定ボタン・連帳設定ボタンクリック時処理

                        Me.blnRen = False                       '連帳フラグ初期化
                        ' Button 1 makes EditPageConfig seed the dialog with only the printer name
                        ' and margins. Button 0 seeds orientation, size, tray and duplex as well.
                        If ToolBar1.Buttons.IndexOf(e.Button) = 1 Then Me.blnRen = True


                        ' Refetches the options from the report currently bound to the viewer, so
                        ' the dialog starts from the report's present settings. A printer
                        ' selection may have reloaded the report since the last fetch.
                        Me.crvPrtOpt = Me.crv.ReportSource.PrintOptions             'レポートオブジェクトからプリント設定引き出し

                        'ページ設定配置
                        reply = EditPageConfig()

                        'OKの場合ページ設定を反映　キャンセルの場合処理終了
                        If reply = System.Windows.Forms.DialogResult.OK Or _
                            reply = System.Windows.Forms.DialogResult.Yes Then
                            ' Any result other than OK or Yes leaves the report untouched and
                            ' skips saving. This includes the Cancel that EditPageConfig returns
                            ' after an error.
                            ApplyPageConfig()
                        Else
                            Exit Sub
                        End If

                        ' EditPageConfig and ApplyPageConfig have recomputed blnRen from the
                        ' chosen paper size. For button 1 it is forced back on before saving, so
                        ' SetPageConfig stores the report as continuous (PAPERSIZE DEN with
                        ' placeholder values) even if a standard size was picked.
                        If MsgBox("設定内容を保存しますか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "ページ設定") = MsgBoxResult.Yes Then

                            '連帳時のみ登録
                            If ToolBar1.Buttons.IndexOf(e.Button) = 1 Then Me.blnRen = True

                            ' In PRINT mode only the four margins are saved, and the other stored
                            ' entries keep their earlier values. In CONFIG mode SetPageConfig
                            ' rewrites the full set.
                            If Me.strProcMode = "PRINT" Then
                                'ページ設定保存(値の変更が有ったもの全てではない)
                                Me.SetPageConfigMargin()
                            Else
                                Me.SetPageConfig()
                            End If

                        End If


                    Case 2

                        ' Declared outside the Try so that Finally can dispose the selection form
                        ' on every path, including the Exit Sub and the exception paths.
                        Dim objPrSelect As clsPrinterSelection = Nothing

                        Try

                            'プリンタ選択
                            Dim crvPgMargin As Object

                            'ユーザが設定している印刷オブジェクトと同じ値を設定しとく
                            objPrSelect = New clsPrinterSelection
                            ' Preselects the printer currently in the report options. If
                            ' PrepareReport has not run, crvPrtOpt is Nothing, and the resulting
                            ' exception is caught by the outer Catch.
                            objPrSelect.PrintDocument1.PrinterSettings.PrinterName = Me.crvPrtOpt.PrinterName

                            ' Only on OK is the report rebuilt. It is reloaded from file and
                            ' rebound to the data so the options start from the report file, and
                            ' then the chosen printer and page settings are copied in.
                            If objPrSelect.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                                '初期化
                                If Me.rptTemp IsNot Nothing Then
                                    ' Releases the previous document before it is replaced.
                                    Me.rptTemp.Close()
                                    Me.rptTemp.Dispose()
                                End If
                                Me.rptTemp = New ReportDocument

                                'レポートファイルロード
                                Me.rptTemp.Load(Me.strRptFile)

                                'データセットを流し込み
                                ' 印刷用データセットをオブジェクトにセット
                                Me.rptTemp.SetDataSource(Me.printOutDataSet)

                                '印刷オブジェクトにレポート設定
                                Me.crv.ReportSource = Me.rptTemp

                                'レポートオブジェクトからプリント設定引き出し
                                Me.crvPrtOpt = Me.crv.ReportSource.PrintOptions

                                'プリンタに違いがある可能性があるので連続帳票用紙の場合は以下に応じて設定
                                '余白、用紙種別、用紙サイズを引き継ぐ

                                Me.crvPrtOpt.PrinterName = objPrSelect.PrintDocument1.PrinterSettings.PrinterName

                                ' Reports saved as continuous (PAPERSIZE DEN) keep the duplex,
                                ' orientation, size and tray from the report file. For them, only
                                ' the printer name and margins are taken from the selection
                                ' dialog.
                                If Me.GnXml.getValue(c_PRINTSETTING, Me.strReportID, "PAPERSIZE") <> "DEN" Then

                                    Me.crvPrtOpt.PrinterDuplex = objPrSelect.PrintDocument1.PrinterSettings.Duplex

                                    If objPrSelect.PrintDocument1.DefaultPageSettings.Landscape Then
                                        Me.crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape
                                    Else
                                        Me.crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait
                                    End If

                                    '標準用紙の場合はそのまま設定しとく
                                    If Not IsNumeric(Me.crvPrtOpt.PaperSize.ToString()) Then
                                        ' Reached only when the report's paper size formats as an
                                        ' enum member name. A size not defined in the enum formats
                                        ' as digits and is kept instead of being replaced. The
                                        ' PaperKind value is assigned by its numeric value, which
                                        ' Option Strict Off allows.
                                        Me.crvPrtOpt.PaperSize = objPrSelect.PrintDocument1.DefaultPageSettings.PaperSize.Kind()
                                    End If

                                    ' The tray kind is likewise assigned to the report's paper
                                    ' source by numeric value.
                                    Me.crvPrtOpt.PaperSource = objPrSelect.PrintDocument1.DefaultPageSettings.PaperSource.Kind
                                End If

                                '余白の確認　1/100インチの為ミリに変換するには3.93で割る　更にLrptの場合56.7掛ける(twip)
                                '設定時もVbのMargin指定は1/100インチ単位の為 /3.93*56.7 にしている

                                Try
                                    ' The margins object is declared Object, so its fields are set
                                    ' through late binding and their names are checked only at run
                                    ' time.
                                    crvPgMargin = New PageMargins
                                    ' Margins from the printer dialog (hundredths of an inch) become
                                    ' twips as value / 3.93 * 56.7, so a margin of 100 becomes 1443.
                                    crvPgMargin.leftMargin = objPrSelect.PrintDocument1.DefaultPageSettings.Margins.Left / 3.93 * 56.7
                                    crvPgMargin.topMargin = objPrSelect.PrintDocument1.DefaultPageSettings.Margins.Top / 3.93 * 56.7
                                    crvPgMargin.rightMargin = objPrSelect.PrintDocument1.DefaultPageSettings.Margins.Right / 3.93 * 56.7
                                    crvPgMargin.bottomMargin = objPrSelect.PrintDocument1.DefaultPageSettings.Margins.Bottom / 3.93 * 56.7

                                    Me.crvPrtOpt.ApplyPageMargins(crvPgMargin)

                                Catch ex As Exception
                                    ' A margin failure shows its detail and abandons the rest of
                                    ' the step. The rebuilt report keeps the settings freshly
                                    ' loaded from its file, and nothing is applied or saved.
                                    MsgBox(ex.Message.ToString & ex.StackTrace.ToString, _
                                           MsgBoxStyle.Critical, "プリンタ選択")

                                    Exit Sub
                                End Try

                                'Lrptに用紙設定を反映する 
                                '用紙自体は　ユーザーに任せる事にする
                                Me.ApplyPageConfig()

                                'ページ設定保存(値の変更が有ったもの全てではない)
                                Me.SetPageConfig()

                            End If


                        Catch ex As Exception

                            ' Any other failure lands here, including crvPrtOpt being Nothing or
                            ' the report failing to load. Finally still disposes the selection
                            ' form.
                            MsgBox(ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, _
                                   MsgBoxStyle.Critical, "プリンタ選択")

                        Finally
                            If objPrSelect IsNot Nothing Then objPrSelect.Dispose()
                        End Try

                End Select


        End Select



    End Sub

    '**********************************************************************
    ' 処 理 名 : PrepareReport()
    ' 関 数 名 :
    ' 引    数 : 
    ' 機能概要 :レポートの準備を行う
    ' 備    考 :
    '**********************************************************************
    Public Function PrepareReport(Optional ByVal blnConfigMode As Boolean = False) As Boolean

        ' Returns True once the report is loaded, bound and set to a mode. A load or binding
        ' failure shows a message and returns False. A failure while reading saved settings only
        ' skips applying them, and the function still returns True.
        Try

            ' Closes any earlier report first, so repeated calls do not keep old documents open.
            If Me.rptTemp IsNot Nothing Then
                Me.rptTemp.Close()
                Me.rptTemp.Dispose()
            End If
            Me.rptTemp = New ReportDocument

            'レポートファイルロード
            Me.rptTemp.Load(Me.strRptFile)

            'データセットを流し込み
            Me.rptTemp.SetDataSource(Me.printOutDataSet)

            '印刷オブジェクトにレポート設定
            Me.crv.ReportSource = Me.rptTemp

            'レポートオブジェクトからプリント設定引き出し
            Me.crvPrtOpt = Me.crv.ReportSource.PrintOptions

            '設定モードであるかを設定
            If blnConfigMode = True Then

                ' CONFIG (blnConfigMode True) keeps the printer toolbar visible. PRINT makes the
                ' Load handler hide it, which only takes effect if PrepareReport runs before the
                ' form is shown. Both branches enable the same buttons.
                Me.strProcMode = "CONFIG"

                'ツールバー調整　全て有効
                Me.ctlToolBar.Buttons(0).Enabled = True
                Me.ctlToolBar.Buttons(1).Enabled = True
                Me.ctlToolBar.Buttons(2).Enabled = True
                Me.ctlToolBar.Buttons(3).Enabled = True
                Me.ctlToolBar.Buttons(6).Enabled = True

                'プリンタボタン 全て有効
                Me.ToolBar1.Buttons(0).Enabled = True
                Me.ToolBar1.Buttons(1).Enabled = True
                Me.ToolBar1.Buttons(2).Enabled = True

            Else
                Me.strProcMode = "PRINT"

                'ツールバー調整　全て有効
                Me.ctlToolBar.Buttons(0).Enabled = True
                Me.ctlToolBar.Buttons(1).Enabled = True
                Me.ctlToolBar.Buttons(2).Enabled = True
                Me.ctlToolBar.Buttons(3).Enabled = True
                Me.ctlToolBar.Buttons(6).Enabled = True

                'プリンタボタン 全て有効
                Me.ToolBar1.Buttons(0).Enabled = True
                Me.ToolBar1.Buttons(1).Enabled = True
                Me.ToolBar1.Buttons(2).Enabled = True


            End If

            'フォームタイトル表示
            Me.Text = "印刷プレビュー"

            ' Loads the saved settings for strReportID into crvPrtOpt and pushes them to the
            ' report. If reading fails, the report keeps the settings stored in its file.
            If Me.getPageConfig() Then
                Me.ApplyPageConfig()
            End If


        Catch ex As Exception
            MsgBox("プレビュー作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation)
            Return False

        End Try

        Return True

    End Function

    '**********************************************************************
    ' 処 理 名 : PrintReport()
    ' 関 数 名 :
    ' 引    数 : 
    ' 機能概要 :印刷処理を行う
    ' 備    考 :
    '**********************************************************************
    Public Function PrintReport() As Boolean
        Dim dirPath As String

        Try
            dirPath = Reflection.Assembly.GetExecutingAssembly().Location


            Dim oCharLen As Integer
            Dim wkStr As String = ""

            While InStr(dirPath, "\") <> 0
                oCharLen = InStr(dirPath, "\")

                If wkStr <> "" Then
                    wkStr = wkStr & "\"
                End If
                wkStr = wkStr & Mid(dirPath, 1, oCharLen - 1)

                dirPath = Mid(dirPath, oCharLen + 1)
            End While

            ' 区切りが \ でない環境(Mono)でも実行フォルダにする
            dirPath = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)

            ' Takes the document from the viewer, so the print uses whatever ApplyPageConfig last
            ' set on the bound report.
            Me.rptTemp = Me.crv.ReportSource
            ' Prints one copy, uncollated. A start and end page of 0 print every page.
            Me.rptTemp.PrintToPrinter(1, False, 0, 0)

            ' Sets the working directory to the folder holding this assembly, here and in the
            ' Catch, so later relative paths resolve from there.
            System.IO.Directory.SetCurrentDirectory(dirPath)

            ' Marks that a print went out, for the caller to read.
            Me.PrintOutFlg = True

        Catch ex As Exception
            System.IO.Directory.SetCurrentDirectory(dirPath)
            MsgBox("印刷処理に失敗しました" & vbCrLf & ex.Message & ex.StackTrace, _
                MsgBoxStyle.Exclamation, Me.Text)
            ' Returns False after showing the error, so the print button stops without asking for
            ' test-print confirmation.
            Return False
        End Try
        Return True

    End Function

    '**********************************************************************
    ' 処 理 名 : EditPageConfig()
    ' 関 数 名 :
    ' 引    数 :
    ' 機能概要 :ページのサイズを変更する
    ' 備    考 :
    '**********************************************************************
    Private Function EditPageConfig() As System.Windows.Forms.DialogResult

        Dim crMargin As PageMargins
        Dim crPaperSize As System.Drawing.Printing.PaperSize
        Dim crPaperSource As System.Drawing.Printing.PaperSource

        Dim dlgRet As System.Windows.Forms.DialogResult

        '初期化　Lrptは標準コントロールにない為新しく生成
        Me.ctlPrintConfig.Document = New System.Drawing.Printing.PrintDocument

        ' Seeds the page setup dialog from crvPrtOpt, shows it, and on OK or Yes writes the chosen
        ' values back into crvPrtOpt. The report itself is not changed here; callers run
        ' ApplyPageConfig afterwards. A fresh PrintDocument is assigned before this, so nothing
        ' from an earlier opening carries over. Any exception shows guidance about the printer and
        ' returns Cancel, so callers skip applying and saving.
        Try
            '用紙に連続用紙が含まれているかを判別
            If Me.blnRen = True Then

                'プリンタ名
                Me.ctlPrintConfig.PrinterSettings.PrinterName = Me.crvPrtOpt.PrinterName

                '余白
                With Me.ctlPrintConfig.PageSettings.Margins

                    ' Report margins are twips. Dividing by 5.67 gives tenths of a millimetre, so
                    ' 567 twips (10 mm) appears as 100 in the dialog.
                    .Left = Me.crvPrtOpt.PageMargins.leftMargin / 5.67
                    .Top = Me.crvPrtOpt.PageMargins.topMargin / 5.67
                    .Right = Me.crvPrtOpt.PageMargins.rightMargin / 5.67
                    .Bottom = Me.crvPrtOpt.PageMargins.bottomMargin / 5.67

                End With

            Else

                'プリンタ名
                Me.ctlPrintConfig.PrinterSettings.PrinterName = Me.crvPrtOpt.PrinterName


                '印刷方向
                If Me.crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape Then
                    ' Mirrors the report's orientation in the dialog.
                    Me.ctlPrintConfig.PageSettings.Landscape = True
                Else
                    Me.ctlPrintConfig.PageSettings.Landscape = False
                End If

                '用紙サイズ(標準)
                For Each crPaperSize In Me.ctlPrintConfig.PrinterSettings.PaperSizes
                    ' For each paper size the printer offers, the one whose kind matches the
                    ' report's standard size is selected. If several share that kind, the last one
                    ' wins. Default, A4 small and unlisted sizes select nothing, which leaves the
                    ' printer's default paper.
                    Select Case Me.crvPrtOpt.PaperSize
                        Case CrystalDecisions.Shared.PaperSize.PaperA4
                            If crPaperSize.Kind = System.Drawing.Printing.PaperKind.A4 Then
                                Me.ctlPrintConfig.PageSettings.PaperSize = crPaperSize
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperA3
                            If crPaperSize.Kind = System.Drawing.Printing.PaperKind.A3 Then
                                Me.ctlPrintConfig.PageSettings.PaperSize = crPaperSize
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperA5
                            If crPaperSize.Kind = System.Drawing.Printing.PaperKind.A5 Then
                                Me.ctlPrintConfig.PageSettings.PaperSize = crPaperSize
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperB4
                            If crPaperSize.Kind = System.Drawing.Printing.PaperKind.B4 Then
                                Me.ctlPrintConfig.PageSettings.PaperSize = crPaperSize
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperB5
                            If crPaperSize.Kind = System.Drawing.Printing.PaperKind.B5 Then
                                Me.ctlPrintConfig.PageSettings.PaperSize = crPaperSize
                            End If
                        Case CrystalDecisions.Shared.PaperSize.DefaultPaperSize
                            If crPaperSize.Kind = System.Drawing.Printing.PaperKind.Custom Then
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperA4Small
                    End Select
                Next

                '余白
                With Me.ctlPrintConfig.PageSettings.Margins

                    ' The same twip-to-dialog conversion as in the continuous branch, applied to
                    ' all four sides.
                    .Left = Me.crvPrtOpt.PageMargins.leftMargin / 5.67
                    .Top = Me.crvPrtOpt.PageMargins.topMargin / 5.67
                    .Right = Me.crvPrtOpt.PageMargins.rightMargin / 5.67
                    .Bottom = Me.crvPrtOpt.PageMargins.bottomMargin / 5.67

                End With

                '用紙カセット
                For Each crPaperSource In Me.ctlPrintConfig.PrinterSettings.PaperSources
                    ' Trays are matched the same way. A report source with no equivalent tray on
                    ' this printer leaves the dialog's default tray.
                    Select Case Me.crvPrtOpt.PaperSource
                        Case CrystalDecisions.Shared.PaperSource.Auto
                            If crPaperSource.Kind = PaperSourceKind.AutomaticFeed Then
                                Me.ctlPrintConfig.PageSettings.PaperSource = crPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Cassette
                            If crPaperSource.Kind = PaperSourceKind.Cassette Then
                                Me.ctlPrintConfig.PageSettings.PaperSource = crPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.LargeCapacity
                            If crPaperSource.Kind = PaperSourceKind.LargeCapacity Then
                                Me.ctlPrintConfig.PageSettings.PaperSource = crPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.LargeFmt
                            If crPaperSource.Kind = PaperSourceKind.LargeFormat Then
                                Me.ctlPrintConfig.PageSettings.PaperSource = crPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Lower
                            If crPaperSource.Kind = PaperSourceKind.Lower Then
                                Me.ctlPrintConfig.PageSettings.PaperSource = crPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Manual
                            If crPaperSource.Kind = PaperSourceKind.Manual Then
                                Me.ctlPrintConfig.PageSettings.PaperSource = crPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Middle
                            If crPaperSource.Kind = PaperSourceKind.Middle Then
                                Me.ctlPrintConfig.PageSettings.PaperSource = crPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Tractor
                            If crPaperSource.Kind = PaperSourceKind.TractorFeed Then
                                Me.ctlPrintConfig.PageSettings.PaperSource = crPaperSource
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Upper
                            If crPaperSource.Kind = PaperSourceKind.Upper Then
                                Me.ctlPrintConfig.PageSettings.PaperSource = crPaperSource
                            End If
                    End Select
                Next

                '印刷方向

                Select Case Me.crvPrtOpt.PrinterDuplex
                    ' Duplex modes map one-to-one. Any other report value leaves the printer's
                    ' duplex setting as it was.
                    Case CrystalDecisions.Shared.PrinterDuplex.Default
                        Me.ctlPrintConfig.PrinterSettings.Duplex = Duplex.Default
                    Case CrystalDecisions.Shared.PrinterDuplex.Horizontal
                        Me.ctlPrintConfig.PrinterSettings.Duplex = Duplex.Horizontal
                    Case CrystalDecisions.Shared.PrinterDuplex.Simplex
                        Me.ctlPrintConfig.PrinterSettings.Duplex = Duplex.Simplex
                    Case CrystalDecisions.Shared.PrinterDuplex.Vertical
                        Me.ctlPrintConfig.PrinterSettings.Duplex = Duplex.Vertical
                End Select

            End If

            ' Modal page setup; the user may also change the printer here.
            dlgRet = Me.ctlPrintConfig.ShowDialog()

            'ダイアログがOK以外の場合は処理を終了する
            If dlgRet = System.Windows.Forms.DialogResult.OK Or dlgRet = System.Windows.Forms.DialogResult.Yes Then

            Else

                ' Cancel, or any result other than OK or Yes, is returned unchanged, and crvPrtOpt
                ' is left untouched.
                Return dlgRet

            End If

            ' Recomputed from the paper the user picked. Any kind other than A4, A3, A5, B4 or B5,
            ' for example Letter or a custom size, counts as continuous, whichever button opened
            ' the dialog.
            Me.blnRen = False
            'レポート用設定値に変換し反映する
            Select Case Me.ctlPrintConfig.PageSettings.PaperSize.Kind
                Case System.Drawing.Printing.PaperKind.A4
                Case System.Drawing.Printing.PaperKind.A3
                Case System.Drawing.Printing.PaperKind.A5
                Case System.Drawing.Printing.PaperKind.B4
                Case System.Drawing.Printing.PaperKind.B5
                Case Else
                    Me.blnRen = True
            End Select

            '用紙に連続帳票が含まれていれば　余白、プリンタの印刷に関する項目のみ設定
            '連続設定の場合は、parentでフォーム閉じてしまう場合がある為
            If Me.blnRen = True Then
                Try
                    ' If the report rejects the printer name, the exception is ignored and the
                    ' previous name stays.
                    Me.crvPrtOpt.PrinterName = Me.ctlPrintConfig.PrinterSettings.PrinterName

                Catch ex As Exception
                    '何もしない　printername がない場合
                End Try

                '印刷用余白
                crMargin = New PageMargins
                ' Dialog margins are in hundredths of an inch. Dividing by 3.93 approximates
                ' millimetres, and multiplying by 56.7 gives twips, so 50 becomes about 721 twips.
                crMargin.leftMargin = Me.ctlPrintConfig.PageSettings.Margins.Left / 3.93 * 56.7
                crMargin.topMargin = Me.ctlPrintConfig.PageSettings.Margins.Top / 3.93 * 56.7
                crMargin.rightMargin = Me.ctlPrintConfig.PageSettings.Margins.Right / 3.93 * 56.7
                crMargin.bottomMargin = Me.ctlPrintConfig.PageSettings.Margins.Bottom / 3.93 * 56.7

                Me.crvPrtOpt.ApplyPageMargins(crMargin)

                '他は何も設定せず抜ける
                Return dlgRet

            End If

            'レポートオブジェクトから設定項目を取得
            '新たに設定によりえたCrystalオブジェクトにより値を構成

            '印刷用プリンタ
            Try
                ' As in the continuous branch, a printer name that cannot be assigned is ignored.
                Me.crvPrtOpt.PrinterName = Me.ctlPrintConfig.PrinterSettings.PrinterName

            Catch ex As Exception
                'ネットワークプリンタ等で削除されている場合発生？
                '何もしない
            End Try

            '印刷方向
            If Me.ctlPrintConfig.PageSettings.Landscape = True Then
                ' Copies the chosen orientation back to the report options.
                Me.crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape
            Else
                Me.crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait
            End If

            '用紙サイズ(標準)
            Select Case Me.ctlPrintConfig.PageSettings.PaperSize.Kind

                'A4サイズ
                Case System.Drawing.Printing.PaperKind.A4
                    ' Standard sizes map one-to-one onto the report's paper size values.
                    Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA4
                    'A3サイズ
                Case System.Drawing.Printing.PaperKind.A3
                    Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA3
                    'A5サイズ
                Case System.Drawing.Printing.PaperKind.A5
                    Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA5
                    'B4サイズ
                Case System.Drawing.Printing.PaperKind.B4
                    Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB4
                    'B5サイズ
                Case System.Drawing.Printing.PaperKind.B5
                    Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB5
                Case System.Drawing.Printing.PaperKind.Custom
                    Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.DefaultPaperSize
                Case System.Drawing.Printing.PaperKind.A4Small
            End Select

            '印刷用余白
            crMargin = New PageMargins
            ' The same conversion from hundredths of an inch to twips as the continuous branch.
            crMargin.leftMargin = Me.ctlPrintConfig.PageSettings.Margins.Left / 3.93 * 56.7
            crMargin.topMargin = Me.ctlPrintConfig.PageSettings.Margins.Top / 3.93 * 56.7
            crMargin.rightMargin = Me.ctlPrintConfig.PageSettings.Margins.Right / 3.93 * 56.7
            crMargin.bottomMargin = Me.ctlPrintConfig.PageSettings.Margins.Bottom / 3.93 * 56.7

            Me.crvPrtOpt.ApplyPageMargins(crMargin)

            '用紙カセット
            Select Case Me.ctlPrintConfig.PageSettings.PaperSource.Kind
                ' Each named tray maps to its report counterpart, and a custom tray falls back to
                ' automatic feed. Envelope, manual feed and small-format trays leave the previous
                ' source in place.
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

            End Select

            '印刷方向

            If Me.ctlPrintConfig.PrinterSettings.CanDuplex = True Then

                ' Duplex is copied only when the chosen printer can print double-sided. Otherwise
                ' the report is set to single-sided, whatever it had before.
                Select Case Me.ctlPrintConfig.PrinterSettings.Duplex
                    Case Duplex.Default
                        Me.crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Default
                    Case Duplex.Horizontal
                        Me.crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Horizontal
                    Case Duplex.Simplex
                        Me.crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Simplex
                    Case Duplex.Vertical
                        Me.crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Vertical
                End Select

            Else

                Me.crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Simplex

            End If

        Catch ex As Exception
            MsgBox("設定の実行に失敗しました。" & vbCrLf & _
                   "使用できないプリンタが選択されている可能性があるか、" & vbCrLf & _
                   "又はプリンタ選択が行われていません。プリンタの選択を確認下さい。" & _
                   vbCrLf & vbCrLf & _
                   ex.Message & vbCrLf & _
                   ex.StackTrace & vbCrLf & _
                   ex.Source, MsgBoxStyle.Exclamation, "印刷プレビュー")
            ' The Cancel result makes both callers stop without applying or saving.
            Return System.Windows.Forms.DialogResult.Cancel

        End Try
        ' Reached for standard sizes after all values are copied, returning the OK or Yes result.
        Return dlgRet

    End Function

    '**********************************************************************
    ' 処 理 名 : ApplyPageConfig()
    ' 関 数 名 : 
    ' 引    数 : 
    ' 機能概要 :ページ設定を反映する
    ' 備    考 :
    '**********************************************************************
    Private Function ApplyPageConfig() As Boolean


        ' Pushes crvPrtOpt onto the bound report's print options and refreshes the preview. blnRen
        ' is recomputed here from crvPrtOpt's paper size, so any non-standard size, including the
        ' default size, is handled as continuous. In that case the printer name and margins are
        ' applied, but orientation, tray, duplex and size are not.
        Try

            Me.blnRen = False

            Select Case Me.crvPrtOpt.PaperSize

                Case CrystalDecisions.Shared.PaperSize.PaperA4
                Case CrystalDecisions.Shared.PaperSize.PaperA3
                Case CrystalDecisions.Shared.PaperSize.PaperA5
                Case CrystalDecisions.Shared.PaperSize.PaperB4
                Case CrystalDecisions.Shared.PaperSize.PaperB5
                Case Else
                    Me.blnRen = True
            End Select

            'プリンタ名
            Me.rptTemp.PrintOptions.PrinterName = Me.crvPrtOpt.PrinterName

            '余白
            Me.rptTemp.PrintOptions.ApplyPageMargins(Me.crvPrtOpt.PageMargins)

            ' Only standard sizes carry orientation, tray, duplex and size across to the report.
            If Not Me.blnRen Then
                '印刷方向
                Me.rptTemp.PrintOptions.PaperOrientation = Me.crvPrtOpt.PaperOrientation

                '用紙カセット
                Me.rptTemp.PrintOptions.PaperSource = Me.crvPrtOpt.PaperSource

                Me.rptTemp.PrintOptions.PrinterDuplex = Me.crvPrtOpt.PrinterDuplex

                '用紙サイズ(標準)
                Me.rptTemp.PrintOptions.PaperSize = Me.crvPrtOpt.PaperSize

            End If
            ' Re-renders the viewer so paging and zoom reflect the new layout. This runs for both
            ' standard and continuous paper.
            Me.crv.RefreshReport()

        Catch ex As Exception
            MsgBox("ページ設定反映に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation)
            ' Shows the error and returns False without refreshing the preview.
            Return False
        End Try

        Return True

    End Function

    '**********************************************************************
    ' 処 理 名 : getPageConfig
    ' 関 数 名 : 
    ' 引    数 : 
    ' 機能概要 : ページ設定を取得する
    ' 備    考 :
    '**********************************************************************
    Private Function getPageConfig() As Boolean

        Dim ldMarginInfo As Object
        Dim wkValue As String

        Try

            ' Starts from the report's current margins, so any side with no saved value keeps the
            ' report's own margin.
            ldMarginInfo = New PageMargins
            ldMarginInfo = Me.crvPrtOpt.PageMargins
            ' Reset here and set again only if the saved PAPERSIZE says continuous.
            Me.blnRen = False

            '設定ファイルオープン
            If Me.GnXml.initWriteXml() = False Then
                ' If the settings file cannot be opened, nothing in crvPrtOpt is changed and False
                ' is returned, so PrepareReport skips ApplyPageConfig.
                MsgBox("設定情報の読込みに失敗しました", MsgBoxStyle.Exclamation)
                Return False
            End If

            '用紙サイズが連続用紙の場合は連続用紙として登録
            wkValue = Me.GnXml.getValue(c_PRINTSETTING, Me.strReportID, "PAPERSIZE")

            ' DEN in PAPERSIZE marks continuous paper. For it, only the printer name and margins
            ' are read, and orientation, size, tray and duplex are skipped.
            If wkValue = "DEN" Then
                Me.blnRen = True
            End If

            'プリンタ名
            wkValue = Me.GnXml.getValue(c_PRINTSETTING, Me.strReportID, "PRINTERNAME")
            ' An empty name is replaced at the end by the system default printer.
            If wkValue <> String.Empty Then
                Me.crvPrtOpt.PrinterName = wkValue
            Else
                Me.crvPrtOpt.PrinterName = String.Empty
            End If

            '余白取得
            wkValue = Me.GnXml.getValue(c_PRINTSETTING, Me.strReportID, "MARGINL")
            If wkValue <> String.Empty Then
                ' Saved margins are millimetres, and multiplying by 56.7 gives twips, so 10
                ' becomes 567. A non-numeric entry makes CDbl throw, and the read fails with the
                ' printer name already assigned but no margins applied.
                ldMarginInfo.leftMargin = CDbl(wkValue) * 56.7
            End If

            wkValue = Me.GnXml.getValue(c_PRINTSETTING, Me.strReportID, "MARGINT")
            If wkValue <> String.Empty Then
                ldMarginInfo.topMargin = CDbl(wkValue) * 56.7
            End If

            wkValue = Me.GnXml.getValue(c_PRINTSETTING, Me.strReportID, "MARGINR")
            If wkValue <> String.Empty Then
                ldMarginInfo.rightMargin = CDbl(wkValue) * 56.7
            End If

            wkValue = Me.GnXml.getValue(c_PRINTSETTING, Me.strReportID, "MARGINB")
            If wkValue <> String.Empty Then
                ldMarginInfo.bottomMargin = CDbl(wkValue) * 56.7
            End If

            If Me.blnRen = False Then
                '印刷方向
                wkValue = Me.GnXml.getValue(c_PRINTSETTING, Me.strReportID, "ORIENTATION")
                ' Only PORTRAIT, VERTICAL or TATE give portrait. Anything else, including an empty
                ' value or the DUMMY placeholder, gives landscape.
                If wkValue = "PORTRAIT" Or wkValue = "VERTICAL" Or wkValue = "TATE" Then
                    Me.crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait
                Else
                    Me.crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape
                End If

                '用紙サイズ(標準)
                wkValue = Me.GnXml.getValue(c_PRINTSETTING, Me.strReportID, "PAPERSIZE")

                ' The saved size is applied only when the report's own size formats as an enum
                ' member name, so a printer-specific numeric size is kept. Empty or unrecognised
                ' values leave the size unchanged.
                If Not IsNumeric(Me.crvPrtOpt.PaperSize.ToString()) Then
                    Select Case wkValue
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
                            Me.crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.DefaultPaperSize
                    End Select
                End If

                '用紙カセット
                wkValue = Me.GnXml.getValue(c_PRINTSETTING, Me.strReportID, "PAPERSOURCE")
                ' Unknown or empty values, including the empty string that SetPageConfig writes
                ' for unmapped trays, leave the current source.
                Select Case wkValue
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

                '印刷方向
                wkValue = Me.GnXml.getValue(c_PRINTSETTING, Me.strReportID, "DUPLEX")
                ' Unlike the tray, any unrecognised duplex value falls back to Default instead of
                ' leaving the current value.
                Select Case wkValue
                    Case "DEFAULT"
                        Me.crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Default
                    Case "HORIZONTAL"
                        Me.crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Horizontal
                    Case "SIMPLEX"
                        Me.crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Simplex
                    Case "VERTICAL"
                        Me.crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Vertical
                    Case Else
                        Me.crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Default
                End Select

            End If

            '印刷用余白
            Me.crvPrtOpt.ApplyPageMargins(ldMarginInfo)

            ' A new PageSettings starts on the system default printer. Its name is used when no
            ' printer was saved.
            If Me.crvPrtOpt.PrinterName = String.Empty Then
                Dim objDefaultPage As New Printing.PageSettings

                Me.crvPrtOpt.PrinterName = objDefaultPage.PrinterSettings.PrinterName
            End If


        Catch ex As Exception
            MsgBox("設定情報の読込みに失敗しました" & vbCrLf & _
                    ex.Message & vbCrLf & _
                    ex.StackTrace, _
                    MsgBoxStyle.Exclamation, "設定情報読込")
            ' Shows the error and returns False, so PrepareReport skips ApplyPageConfig.
            Return False
        End Try

        Return True

    End Function

    '**********************************************************************
    ' 処 理 名 : SetPageConfig()
    ' 関 数 名 : 
    ' 引    数 : 
    ' 機能概要 : ページ設定を登録する
    ' 備    考 :
    '**********************************************************************
    Private Function SetPageConfig() As Boolean
        Dim wkValue As String

        ' Writes every PRINTSETTING entry for this report from crvPrtOpt and then persists the
        ' file. False is returned after a message if any step fails. In continuous mode,
        ' orientation, tray and duplex are stored as DUMMY and the size as DEN; getPageConfig
        ' reads DEN back as continuous and never reads the placeholders.
        Try

            '登録
            If Me.GnXml.delValue(c_PRINTSETTING) = False Then
                ' delValue is called on the PRINTSETTING section before anything is written. If it
                ' reports failure, nothing is written and the accessor's ERR_MSG is shown.
                MsgBox("設定ファイルの書き込みに失敗しました" & vbCrLf & _
                        Me.GnXml.ERR_MSG, MsgBoxStyle.Exclamation)
                Return False
            End If

            'プリンタ名
            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "PRINTERNAME", Me.crvPrtOpt.PrinterName)

            '印刷方向
            If Me.blnRen = True Then
                ' The placeholder keeps the entry present for continuous paper.
                wkValue = "DUMMY"
            Else
                If Me.crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape Then
                    wkValue = "LANDSCAPE"
                Else
                    wkValue = "PORTRAIT"
                End If
            End If

            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "ORIENTATION", wkValue)

            '用紙サイズ(標準)
            If Me.blnRen = True Then
                wkValue = "DEN"
            Else
                Select Case Me.crvPrtOpt.PaperSize

                    'A4サイズ
                    Case CrystalDecisions.Shared.PaperSize.PaperA4
                        wkValue = "A4"
                        'A3サイズ
                    Case CrystalDecisions.Shared.PaperSize.PaperA3
                        wkValue = "A3"
                        'A5サイズ
                    Case CrystalDecisions.Shared.PaperSize.PaperA5
                        wkValue = "A5"
                        'B4サイズ
                    Case CrystalDecisions.Shared.PaperSize.PaperB4
                        wkValue = "B4"
                        'B5サイズ
                    Case CrystalDecisions.Shared.PaperSize.PaperB5
                        wkValue = "B5"
                    Case Else
                        ' Any non-standard size is saved as DEN, so the report is treated as
                        ' continuous the next time it loads, even if the continuous button was
                        ' never used.
                        wkValue = "DEN"
                End Select
            End If

            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "PAPERSIZE", wkValue)

            '用紙カセット
            If Me.blnRen = True Then
                wkValue = "DUMMY"
            Else
                Select Case Me.crvPrtOpt.PaperSource
                    Case CrystalDecisions.Shared.PaperSource.Auto
                        wkValue = "AUTO"
                    Case CrystalDecisions.Shared.PaperSource.Cassette
                        wkValue = "CASSETTE"
                    Case CrystalDecisions.Shared.PaperSource.LargeCapacity
                        wkValue = "LARGECAPACITY"
                    Case CrystalDecisions.Shared.PaperSource.LargeFmt
                        wkValue = "LARGEFMT"
                    Case CrystalDecisions.Shared.PaperSource.Lower
                        wkValue = "LOWER"
                    Case CrystalDecisions.Shared.PaperSource.Manual
                        wkValue = "MANUAL"
                    Case CrystalDecisions.Shared.PaperSource.Middle
                        wkValue = "MIDDLE"
                    Case CrystalDecisions.Shared.PaperSource.Tractor
                        wkValue = "TRACTOR"
                    Case CrystalDecisions.Shared.PaperSource.Upper
                        wkValue = "UPPER"
                    Case Else
                        ' Unmapped sources are saved as empty, which getPageConfig reads as "leave
                        ' unchanged".
                        wkValue = String.Empty
                End Select
            End If

            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "PAPERSOURCE", wkValue)

            '印刷方向
            If Me.blnRen = True Then
                wkValue = "DUMMY"
            Else
                Select Case Me.crvPrtOpt.PrinterDuplex
                    Case CrystalDecisions.Shared.PrinterDuplex.Default
                        wkValue = "DEFAULT"
                    Case CrystalDecisions.Shared.PrinterDuplex.Horizontal
                        wkValue = "HORIZONTAL"
                    Case CrystalDecisions.Shared.PrinterDuplex.Simplex
                        wkValue = "SIMPLEX"
                    Case CrystalDecisions.Shared.PrinterDuplex.Vertical
                        wkValue = "VERTICAL"
                    Case Else
                        ' Unmapped duplex values are saved as DEFAULT, matching the fallback
                        ' getPageConfig uses on reading.
                        wkValue = "DEFAULT"
                End Select
            End If

            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "DUPLEX", wkValue)

            '余白を登録
            wkValue = System.Math.Round(Me.crvPrtOpt.PageMargins.leftMargin / 56.7, 5)
            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "MARGINL", wkValue)

            wkValue = System.Math.Round(Me.crvPrtOpt.PageMargins.topMargin / 56.7, 5)
            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "MARGINT", wkValue)


            wkValue = System.Math.Round(Me.crvPrtOpt.PageMargins.rightMargin / 56.7, 5)
            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "MARGINR", wkValue)

            wkValue = System.Math.Round(Me.crvPrtOpt.PageMargins.bottomMargin / 56.7, 5)
            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "MARGINB", wkValue)

            ' The entries are persisted by xmlFileMake. If it reports failure, ERR_MSG is shown
            ' and False returned.
            If Me.GnXml.xmlFileMake = False Then
                MsgBox("設定ファイルの書き込みに失敗しました" & vbCrLf & Me.GnXml.ERR_MSG, MsgBoxStyle.Exclamation)
                Return False
            End If

        Catch ex As Exception
            MsgBox("設定情報の登録に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, "ページ設定情報登録")
            Return False
        End Try

        Return True

    End Function

    '**********************************************************************
    ' 処 理 名 : SetPageConfigMargin()
    ' 関 数 名 : SetPageConfigMargin
    ' 引    数 : 
    ' 機能概要 : ページ設定(余白)を登録する
    ' 備    考 :
    '**********************************************************************
    Private Function SetPageConfigMargin() As Boolean
        Dim wkValue As String

        ' Saves only the four margins, with the same twip-to-millimetre rounding as SetPageConfig.
        ' It does not call delValue, so the printer, size, tray, orientation and duplex entries
        ' keep their earlier values. The page setup buttons use it in PRINT mode.
        Try

            '余白を登録
            wkValue = System.Math.Round(Me.crvPrtOpt.PageMargins.leftMargin / 56.7, 5)
            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "MARGINL", wkValue)

            wkValue = System.Math.Round(Me.crvPrtOpt.PageMargins.topMargin / 56.7, 5)
            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "MARGINT", wkValue)

            wkValue = System.Math.Round(Me.crvPrtOpt.PageMargins.rightMargin / 56.7, 5)
            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "MARGINR", wkValue)

            wkValue = System.Math.Round(Me.crvPrtOpt.PageMargins.bottomMargin / 56.7, 5)
            Me.GnXml.setNewData(c_PRINTSETTING, Me.strReportID, _
                                "MARGINB", wkValue)

            ' The margin entries are persisted here. Failure shows ERR_MSG and returns False.
            If Me.GnXml.xmlFileMake = False Then
                MsgBox("設定ファイルの書き込みに失敗しました。" & vbCrLf & Me.GnXml.ERR_MSG, MsgBoxStyle.Exclamation)
                Return False
            End If

        Catch ex As Exception
            MsgBox("登録に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Hides the printer toolbar in PRINT mode, so users can page, zoom and print but not change
    ''' printer or page settings. The check needs PrepareReport to have run before the form loads;
    ''' otherwise strProcMode is still empty and the toolbar stays visible.
    ''' </summary>
    Private Sub clsPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.strProcMode = "PRINT" Then
            Me.ToolBar1.Visible = False
        End If

        'OEM対応の表示変更
        setOEMDisp()

    End Sub
    ''' <summary>
    ''' Switches the exit button images, form icon and background when SystemOemFlg is 1. Any
    ''' failure is swallowed, and the form keeps whatever look it had reached.
    ''' </summary>
    Private Sub setOEMDisp()

        Try

            ' A flag that is not numeric makes CDbl throw, and the empty Catch swallows it, so
            ' only a flag that converts to 1 changes the look.
            If CDbl(Me.SystemOemFlg) = 1 Then
                Dim wkpath As String = ""

                ' The folder of the calling assembly is the base, and the image files are looked
                ' up in a wk folder beside it, one level up.
                wkpath = System.Reflection.Assembly.GetCallingAssembly.Location

                wkpath = System.IO.Directory.GetParent(wkpath).FullName

                '閉じるボタン
                Me.ctlToolBar_Exit.ImageList = oemImageList

                ' A missing icon or image file throws here. The empty Catch then leaves changes
                ' already made, such as the exit button's new image list, while later steps like
                ' the button image index are skipped.
                Me.Icon = New System.Drawing.Icon(System.IO.Path.Combine(wkpath, "..\wk\ico2_zebisys.ico"))
                Me.BackgroundImage = System.Drawing.Image.FromFile(System.IO.Path.Combine(wkpath, "..\wk\XgBack.gif"))

                Me.tbbExit.ImageIndex = 0

            End If

        Catch ex As Exception

        End Try

    End Sub

End Class

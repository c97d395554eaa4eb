' Shows a Crystal Reports document in a preview form and manages its page setup. PrepareReport or
' ConfigReport loads a report file, binds a DataSet to it and hands it to the viewer, keeping the
' viewer's print options in crvPrtOpt. Both then call LP_GetPageConfig to read the saved settings
' for the report through ITZ99Z.p_ITZ09E, and LP_ApplyPageConfig to copy them onto the report. The
' settings methods share the flag blnRen, which selects a reduced mode for non-standard paper or
' report IDs starting with RPTITA05; in that mode only printer name and margins are handled.
' ConfigReport fills six marker rows into the data and asks the user to choose with Button1 or
' Button2, and the choice is left in MyConfFlg.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows
Imports CrystalDecisions.Windows.Forms
Imports System.Drawing
Partial Public Class ClsITZ020
	Inherits System.Windows.Forms.Form
	'=========================================================================================
	'　機能
	'　　印刷プレビュークラス…クリスタルレポートをプレビュー画面に表示する。
	'=========================================================================================
	Private ITZ99Z As ClsITZ99Z          'クラス共有変数
	''' <summary>
	''' Report document bound to the viewer. PrepareReport and ConfigReport close the current
	''' instance and replace it, and the Disposed handler closes whichever one is left.
	''' </summary>
	Private rptTemp As New CrystalDecisions.CrystalReports.Engine.ReportDocument    'クリスタルレポート
	''' <summary>
	''' Zoom state that toolbar button 4 cycles and passes straight to crv.Zoom. Starting at 1,
	''' successive presses give 2, 0, 100 and then 1 again.
	''' </summary>
	Private intZoomStat As Integer = 1  'ズーム倍率初期値
    ''' <summary>
    ''' Result of the ConfigReport check: Button1 sets 0 and Button2 sets 1. If the form closes any
    ''' other way, the value stays as it was, which is 100 for a new form.
    ''' </summary>
    Public MyConfFlg As Integer = 100

    '印刷プレビューに表示するレポートを保持する
    Private crvPrtOpt As CrystalDecisions.CrystalReports.Engine.PrintOptions  'クリスタルレポートプレビュー
    ''' <summary>
    ''' Report ID of the loaded report, used to look up both its title and its saved settings.
    ''' </summary>
    Private strRepID As String  'レポートID
    Private strRepName As String 'レポート名
    ''' <summary>
    ''' PrepareReport sets this to PRINT and ConfigReport sets it to CONFIG, each only after a
    ''' successful load.
    ''' </summary>
    Private strProcMode As String = ""     '処理モード
 
    ''' <summary>
    ''' Set only by the constructors, either from paraMsg or to False.
    ''' </summary>
    Private blnMsg As Boolean = False
    ''' <summary>
    ''' True when the page setup is handled in the reduced mode, where only printer name and margins
    ''' are read, edited, applied or saved. LP_GetPageConfig, LP_EditPageConfig and
    ''' LP_ApplyPageConfig each recompute it, and LP_SetPageConfig reads it to decide what to store,
    ''' so its value depends on which of these ran last.
    ''' </summary>
    Private blnRen As Boolean = False

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Builds its own ClsITZ99Z instead of taking one from the caller, so logging and settings
    ''' lookups go through a new instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim flag As Boolean
        ' flag is a local left at False and is not read afterwards.
        ITZ99Z = New ClsITZ99Z(flag)
        Me.StartPosition = FormStartPosition.CenterScreen
        '起動時にメッセージを表示する
        blnMsg = False
    End Sub

    ''' <summary>
    ''' Shares the caller's ClsITZ99Z instance, so settings lookups and log entries go through the
    ''' same object the caller uses.
    ''' </summary>
    Public Sub New(ByRef para_ITZ99Z As ClsITZ99Z)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = para_ITZ99Z
        Me.StartPosition = FormStartPosition.CenterScreen
        '起動時にメッセージを表示する
        blnMsg = False
    End Sub

    ''' <summary>
    ''' Same as the previous overload, except that blnMsg takes paraMsg instead of False.
    ''' </summary>
    Public Sub New(ByRef para_ITZ99Z As ClsITZ99Z, ByVal paraMsg As Boolean)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = para_ITZ99Z
        Me.StartPosition = FormStartPosition.CenterScreen
        '起動時にメッセージを表示する
        blnMsg = paraMsg
    End Sub

#End Region

    ''' <summary>
    ''' Handles both toolbars and tells them apart by the sender's Name, so renaming either control
    ''' in the designer stops its branch from matching. Because the method is Protected Overridable,
    ''' a derived form can replace the whole handler.
    ''' </summary>
    Protected Overridable Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Select Case CType(sender, System.Windows.Forms.ToolBar).Name
            ' Any button on the exit toolbar closes the form.
            Case "ctlToolBar_Exit"
                'ツールボタンでいくつボタンを押されても同じ処理を行う
                Me.Close()
            Case "ctlToolBar"
                'ToolBar上におされたボタンの種類により、処理を分ける
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0  'First
                        crv.ShowFirstPage()    '↑(1) 先頭ページ 
                    Case 1  'Pefrious
                        crv.ShowPreviousPage() '↑(2) 前ページ
                    Case 2  'Next
                        crv.ShowNextPage()     '↑(3) 次ページ 
                    Case 3  'Last
                        crv.ShowLastPage()     '↑(4) 最終ページ 
                    Case 4  'ズ－ム
                        '標準100に戻す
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

                        crv.Zoom(intZoomStat)   'ズーム率　10%(1) ～ 200%(2)
                End Select
        End Select
    End Sub

    Private Sub ClsITZ020_Closing(ByVal sender As Object, _
        ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles MyBase.Closing
    End Sub

    ''' <summary>
    ''' Closes the current report document when the form is disposed, so its resources are released
    ''' along with the form.
    ''' </summary>
    Private Sub ClsITZ020_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If rptTemp IsNot Nothing Then rptTemp.Close()
    End Sub


    ''' <summary>
    ''' Loads the report at paraRepPath, binds paraDS, shows the report in the viewer and applies
    ''' the saved settings for paraRepID. If loading or binding fails, it shows two message boxes,
    ''' writes a log entry and returns False; strRepID, the title and the toolbar are then left as
    ''' they were. Otherwise it returns True, even when no saved settings exist.
    ''' </summary>
    Public Function PrepareReport(ByVal paraRepPath As String, ByVal paraRepID As String, ByVal paraDS As DataSet) As Boolean
        'クリスタルレポートをプレビュー画面に セットする
        '====================================================
        'レポート定義体をインスタンス化する
        If rptTemp IsNot Nothing Then rptTemp.Close()
        rptTemp = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim dr() As DataRow
        '作成したデータセットを渡す
        Try
            rptTemp.Load(paraRepPath)
            rptTemp.SetDataSource(paraDS)

            ' crvPrtOpt is read after the viewer's source is set, so it reflects the report that
            ' was just loaded.
            crv.ReportSource = rptTemp

            ' ReportSource is typed as Object, so PrintOptions is resolved by late binding, which
            ' Option Strict Off permits.
            crvPrtOpt = crv.ReportSource.PrintOptions

        Catch ex As Exception
            ' The message shows the path as given and also its absolute form, which depends on the
            ' current working directory.
            MsgBox("レポートファイルの読込に失敗しました。" & vbCrLf & _
                   "相対パス:" & paraRepPath & vbCrLf & _
                   "絶対パス:" & System.IO.Path.GetFullPath(paraRepPath), MsgBoxStyle.Critical, "ITZP.ClsITZ020.PrepareReport")
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "ITZP.ClsITZ020.PrepareReport")
            ' The log entry records the same two paths and the exception message, under the form's
            ' title.
            Call ITZ99Z.WriteLog(Me.Text, "PrepareReport", _
                                 "相対パス:" & paraRepPath & "," & _
                                 "絶対パス:" & System.IO.Path.GetFullPath(paraRepPath), _
                                 ex.Message)
            Return False

        End Try

        strRepID = paraRepID
        strProcMode = "PRINT"

        'ツールバーボタン設定
        ctlToolBar.Buttons(0).Enabled = True    '初頁
        ctlToolBar.Buttons(1).Enabled = True    '前頁
        ctlToolBar.Buttons(2).Enabled = True    '次頁
        ctlToolBar.Buttons(3).Enabled = True    '終頁
        ctlToolBar.Buttons(5).Enabled = True    '印刷
        ctlToolBar.Buttons(6).Enabled = True    '設定
        ctlToolBar.Buttons(7).Enabled = True    '連帳設定

        'タイトル設定
        strRepName = "印刷プレビュー"
        ' Looks up the display name with the keys REPORT, the report ID and NAME in the first
        ' table of p_dsSysConf. When the lookup succeeds, its first row supplies the title; a null
        ' VALUE keeps the default title set just above.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strRepID, "NAME", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr) = True Then
            If IsDBNull(dr(0).Item("VALUE")) = True Then
                '帳票名の取得に失敗！
            Else
                strRepName = dr(0).Item("VALUE")
            End If
        End If
        Me.Text = strRepName

        'レポート設定は直ちに反映
        If LP_GetPageConfig(paraRepID) = True Then
            ' Settings are applied only when LP_GetPageConfig found a stored configuration.
            ' Otherwise the report keeps the print options it was loaded with.
            LP_ApplyPageConfig(strRepID)
        End If

        Return True
    End Function

    Public Function PrintReport() As Boolean
        '印刷実行（今のままでも特に問題ないので、空のままにしてある)
        '===================================================================
        Return True
    End Function

    ''' <summary>
    ''' Loads the report for the settings check. It adds six marker rows to the first table of
    ''' paraDS, binds the data, shows it at zoom 1 and disables print, settings and exit, so the
    ''' form is left through the buttons under the preview. If loading or binding fails, it shows
    ''' messages, writes a log entry and returns False before any button or label is changed.
    ''' </summary>
    Public Function ConfigReport(ByVal paraRS As String, ByVal paraRepID As String, ByVal paraDS As DataSet) As Boolean
        If rptTemp IsNot Nothing Then rptTemp.Close()
        rptTemp = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        'ロードする

        Try
            rptTemp.Load(paraRS)

            ' strRepID is set before the data is bound, so it has already changed if a later step
            ' in the Try throws.
            strRepID = paraRepID

            ' Adds rows to the caller's own DataSet. The markers [ 1 ] to [ 6 ] in column
            ' RA05B_SHO_KANA are what the label text asks the user to look for in the preview.
            LP_CreateDummyData2(paraDS)
            rptTemp.SetDataSource(paraDS)

            crv.ReportSource = rptTemp

            crvPrtOpt = crv.ReportSource.PrintOptions

            strProcMode = "CONFIG"
        Catch ex As Exception
            MsgBox("レポートファイルの読込に失敗しました。" & vbCrLf & _
                   "相対パス:" & paraRS & vbCrLf & _
                   "絶対パス:" & System.IO.Path.GetFullPath(paraRS), MsgBoxStyle.Critical, "ITZP.ClsITZ020.PrepareReport")
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "ITZP.ClsITZ020.ConfigReport")
            Call ITZ99Z.WriteLog(Me.Text, "ConfigReport", _
                                 "相対パス:" & paraRS & "," & _
                                 "絶対パス:" & System.IO.Path.GetFullPath(paraRS), _
                                 ex.Message)
            Return False
        End Try

        ' Zoom 1 is the same value the toolbar cycle starts from.
        crv.Zoom(1)

        'ツールバーボタン設定
        ctlToolBar.Buttons(0).Enabled = True    '初頁
        ctlToolBar.Buttons(1).Enabled = True    '前頁
        ctlToolBar.Buttons(2).Enabled = True    '次頁
        ctlToolBar.Buttons(3).Enabled = True    '終頁
        ctlToolBar.Buttons(5).Enabled = False    '印刷
        ctlToolBar.Buttons(6).Enabled = False    '設定
        ctlToolBar.Buttons(7).Enabled = False    '連帳設定

        ' With the exit toolbar disabled, Button1, Button2 and Button3 are the ways left to close
        ' the form from inside it.
        ctlToolBar_Exit.Buttons(0).Enabled = False   '終了

        Label1.Text = "上記プレビュー画面（伝票イメージ）の商品名（左側）の数値[1]～[6]が表示されているか確認してください。"
        Label2.Text = "[1]～[6]がすべて表示されている場合"
        Label3.Text = "[1]～[6]がすべて表示されていない場合"
        Label4.Text = "正しく設定されています。新しい伝票設定を適用する必要はありませんので、【適用しない】をクリックしてください。"
        Label5.Text = "新しい伝票設定を適用する必要があります。【適用する】をクリックしてください。"
        Label6.Text = "　（※新しい伝票設定を行いたい場合は【適用する】をクリックしてください。）"

        'レポート設定は直ちに反映
        If LP_GetPageConfig(paraRepID) = True Then
            ' The same stored settings as in PrepareReport are applied, so the check preview uses
            ' the saved page setup.
            LP_ApplyPageConfig(strRepID)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Opens the page setup dialog, pre-filled from crvPrtOpt, and on OK or Yes writes the user's
    ''' choices back into crvPrtOpt. It returns the dialog result, or Cancel after a message and a
    ''' log entry when anything throws, for instance when the chosen printer cannot be used. It does
    ''' not touch rptTemp; copying the settings onto the report is left to LP_ApplyPageConfig.
    ''' </summary>
    Private Function LP_EditPageConfig(ByVal paraRepID As String) As DialogResult
        '用紙設定画面　有印、白色用紙、連帳用紙に対応するため、Print Screenなどで作り直し
        Dim vPrtDlgResult As DialogResult
        Dim vPgMargin As PageMargins
        Dim rptA As New ReportDocument

        ' A new PrintDocument is created each time, so settings from an earlier dialog do not
        ' carry over.
        ctlPrintConfig.Document = New Printing.PrintDocument()
        Try
            ' paraRepID needs at least eight characters. A shorter ID makes Substring throw, which
            ' is caught below and returns Cancel. In the reduced mode, only printer name and
            ' margins are filled in.
            If paraRepID.Substring(0, 8) = "RPTITA05" Or blnRen = True Then
                ctlPrintConfig.PrinterSettings.PrinterName = crvPrtOpt.PrinterName
                With ctlPrintConfig.PageSettings.Margins
                    ' Dialog margins come from the report margins divided by 5.67; for example, a
                    ' left margin of 567 gives 100. The Margins properties are Integer, and Option
                    ' Strict Off allows the implicit conversion from Double.
                    .Left = crvPrtOpt.PageMargins.leftMargin / 5.67
                    .Top = crvPrtOpt.PageMargins.topMargin / 5.67
                    .Right = crvPrtOpt.PageMargins.rightMargin / 5.67
                    .Bottom = crvPrtOpt.PageMargins.bottomMargin / 5.67
                End With
            Else
                'ダイアログボックス初期値設定　プリンタ名、縦横、用紙サイズ、給紙方法、余白、両面
                ctlPrintConfig.PrinterSettings.PrinterName = crvPrtOpt.PrinterName
                ' Orientation is copied as a Boolean: Landscape sets it, and any other orientation
                ' clears it.
                If crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape Then
                    ctlPrintConfig.PageSettings.Landscape = True
                Else
                    ctlPrintConfig.PageSettings.Landscape = False
                End If
                Dim vPS As Printing.PaperSize
                ' Picks the printer's paper size whose Kind matches the report's size. If several
                ' match, the last one wins. If none matches, or the size is DefaultPaperSize or
                ' PaperA4Small, the dialog keeps its own default size.
                For Each vPS In ctlPrintConfig.PrinterSettings.PaperSizes
                    Select Case crvPrtOpt.PaperSize
                        Case CrystalDecisions.Shared.PaperSize.PaperA4
                            If vPS.Kind = Printing.PaperKind.A4 Then
                                ctlPrintConfig.PageSettings.PaperSize = vPS
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperA3
                            If vPS.Kind = Printing.PaperKind.A3 Then
                                ctlPrintConfig.PageSettings.PaperSize = vPS
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperA5
                            If vPS.Kind = Printing.PaperKind.A5 Then
                                ctlPrintConfig.PageSettings.PaperSize = vPS
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperB4
                            If vPS.Kind = Printing.PaperKind.B4 Then
                                ctlPrintConfig.PageSettings.PaperSize = vPS
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperB5
                            If vPS.Kind = Printing.PaperKind.B5 Then
                                ctlPrintConfig.PageSettings.PaperSize = vPS
                            End If
                        Case CrystalDecisions.Shared.PaperSize.DefaultPaperSize
                            If vPS.Kind = Printing.PaperKind.Custom Then
                                '連帳は今のところどうしようもない
                            End If
                        Case CrystalDecisions.Shared.PaperSize.PaperA4Small
                    End Select
                Next
                ' Margins get the same division by 5.67 as in the reduced branch above.
                With ctlPrintConfig.PageSettings.Margins
                    .Left = crvPrtOpt.PageMargins.leftMargin / 5.67
                    .Top = crvPrtOpt.PageMargins.topMargin / 5.67
                    .Right = crvPrtOpt.PageMargins.rightMargin / 5.67
                    .Bottom = crvPrtOpt.PageMargins.bottomMargin / 5.67
                End With

                Dim vPSO As Printing.PaperSource
                ' The paper source is matched the same way. A report source that the printer does
                ' not list leaves the dialog's default in place.
                For Each vPSO In ctlPrintConfig.PrinterSettings.PaperSources
                    Select Case crvPrtOpt.PaperSource
                        Case CrystalDecisions.Shared.PaperSource.Auto
                            If vPSO.Kind = Printing.PaperSourceKind.AutomaticFeed Then
                                ctlPrintConfig.PageSettings.PaperSource = vPSO
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Cassette
                            If vPSO.Kind = Printing.PaperSourceKind.Cassette Then
                                ctlPrintConfig.PageSettings.PaperSource = vPSO
                            End If
                        Case CrystalDecisions.Shared.PaperSource.LargeCapacity
                            If vPSO.Kind = Printing.PaperSourceKind.LargeCapacity Then
                                ctlPrintConfig.PageSettings.PaperSource = vPSO
                            End If
                        Case CrystalDecisions.Shared.PaperSource.LargeFmt
                            If vPSO.Kind = Printing.PaperSourceKind.LargeFormat Then
                                ctlPrintConfig.PageSettings.PaperSource = vPSO
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Lower
                            If vPSO.Kind = Printing.PaperSourceKind.Lower Then
                                ctlPrintConfig.PageSettings.PaperSource = vPSO
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Manual
                            If vPSO.Kind = Printing.PaperSourceKind.Manual Then
                                ctlPrintConfig.PageSettings.PaperSource = vPSO
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Middle
                            If vPSO.Kind = Printing.PaperSourceKind.Middle Then
                                ctlPrintConfig.PageSettings.PaperSource = vPSO
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Tractor
                            If vPSO.Kind = Printing.PaperSourceKind.TractorFeed Then
                                ctlPrintConfig.PageSettings.PaperSource = vPSO
                            End If
                        Case CrystalDecisions.Shared.PaperSource.Upper
                            If vPSO.Kind = Printing.PaperSourceKind.Upper Then
                                ctlPrintConfig.PageSettings.PaperSource = vPSO
                            End If
                    End Select
                Next

                ' Duplex values map one to one; any other value leaves the dialog's setting as it
                ' is.
                Select Case crvPrtOpt.PrinterDuplex
                    Case CrystalDecisions.Shared.PrinterDuplex.Default
                        ctlPrintConfig.PrinterSettings.Duplex = Printing.Duplex.Default
                    Case CrystalDecisions.Shared.PrinterDuplex.Horizontal
                        ctlPrintConfig.PrinterSettings.Duplex = Printing.Duplex.Horizontal
                    Case CrystalDecisions.Shared.PrinterDuplex.Simplex
                        ctlPrintConfig.PrinterSettings.Duplex = Printing.Duplex.Simplex
                    Case CrystalDecisions.Shared.PrinterDuplex.Vertical
                        ctlPrintConfig.PrinterSettings.Duplex = Printing.Duplex.Vertical
                End Select
            End If

            vPrtDlgResult = ctlPrintConfig.ShowDialog
            ' Any result other than OK or Yes returns at once, leaving crvPrtOpt and blnRen
            ' unchanged.
            If vPrtDlgResult <> Windows.Forms.DialogResult.OK And vPrtDlgResult <> Windows.Forms.DialogResult.Yes Then
                Return vPrtDlgResult
            End If

            '用紙設定をCRVに反映
            blnRen = False
            ' blnRen is recomputed from the chosen paper. A4, A3, A5, B4 and B5 keep the full
            ' mode; any other kind, Custom included, switches to the reduced mode. RPTITA05 IDs
            ' always use the reduced mode.
            Select Case ctlPrintConfig.PageSettings.PaperSize.Kind
                Case Printing.PaperKind.A4
                Case Printing.PaperKind.A3
                Case Printing.PaperKind.A5
                Case Printing.PaperKind.B4
                Case Printing.PaperKind.B5
                Case Else
                    blnRen = True
            End Select
            If paraRepID.Substring(0, 8) = "RPTITA05" Then blnRen = True
            If blnRen = True Then
                'ROLL Print
                '設定時に使わない設定は取得できない（両面、縦横、給紙方法）。アンマッチがあるよりはましか？
                Try
                    ' Errors while setting the printer name are swallowed, so the margins below
                    ' are still applied.
                    crvPrtOpt.PrinterName = ctlPrintConfig.PrinterSettings.PrinterName
                Catch ex As Exception
                End Try

                '（無地）連帳印刷　現在はプリンタ名と余白に対応
                vPgMargin = New PageMargins()

                ' Converts each dialog margin back by dividing by 3.93 and multiplying by 56.7.
                ' For example, 39.3 gives 10, which becomes 567.
                vPgMargin.leftMargin = ctlPrintConfig.PageSettings.Margins.Left / 3.93 * 56.7
                vPgMargin.topMargin = ctlPrintConfig.PageSettings.Margins.Top / 3.93 * 56.7
                vPgMargin.rightMargin = ctlPrintConfig.PageSettings.Margins.Right / 3.93 * 56.7
                vPgMargin.bottomMargin = ctlPrintConfig.PageSettings.Margins.Bottom / 3.93 * 56.7

                crvPrtOpt.ApplyPageMargins(vPgMargin)

                ' In the reduced mode, orientation, size, source and duplex on crvPrtOpt are left
                ' as they were.
                Return vPrtDlgResult
            End If

            'ITAプリンタ設定（CUT CREATE)
            Try
                crvPrtOpt.PrinterName = ctlPrintConfig.PrinterSettings.PrinterName
            Catch ex As Exception
            End Try
            ' Orientation follows the dialog's Landscape flag.
            If ctlPrintConfig.PageSettings.Landscape = True Then
                crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape
            Else
                crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait
            End If
            ' Each of the five standard paper kinds maps to the matching report size.
            Select Case ctlPrintConfig.PageSettings.PaperSize.Kind
                Case Printing.PaperKind.A4
                    crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA4
                Case Printing.PaperKind.A3
                    crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA3
                Case Printing.PaperKind.A5
                    crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA5
                Case Printing.PaperKind.B4
                    crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB4
                Case Printing.PaperKind.B5
                    crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB5
                Case Printing.PaperKind.Custom
                    crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.DefaultPaperSize
                Case Printing.PaperKind.A4Small
            End Select
            ' Same margin conversion as in the reduced path.
            vPgMargin = New PageMargins()

            vPgMargin.leftMargin = ctlPrintConfig.PageSettings.Margins.Left / 3.93 * 56.7
            vPgMargin.topMargin = ctlPrintConfig.PageSettings.Margins.Top / 3.93 * 56.7
            vPgMargin.rightMargin = ctlPrintConfig.PageSettings.Margins.Right / 3.93 * 56.7
            vPgMargin.bottomMargin = ctlPrintConfig.PageSettings.Margins.Bottom / 3.93 * 56.7

            crvPrtOpt.ApplyPageMargins(vPgMargin)
            ' Custom feed maps to Auto. ManualFeed, Envelope, SmallFormat and the kinds 12 and 13
            ' leave the report's paper source unchanged.
            Select Case ctlPrintConfig.PageSettings.PaperSource.Kind
                Case Printing.PaperSourceKind.AutomaticFeed
                    crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Auto
                Case Printing.PaperSourceKind.Cassette
                    crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Cassette
                Case Printing.PaperSourceKind.LargeCapacity
                    crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.LargeCapacity
                Case Printing.PaperSourceKind.LargeFormat
                    crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.LargeFmt
                Case Printing.PaperSourceKind.Lower
                    crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Lower
                Case Printing.PaperSourceKind.Manual
                    crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Manual
                Case Printing.PaperSourceKind.Middle
                    crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Middle
                Case Printing.PaperSourceKind.Custom
                    crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Auto
                Case Printing.PaperSourceKind.TractorFeed
                    crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Tractor
                Case Printing.PaperSourceKind.Upper
                    crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Upper
                Case Printing.PaperSourceKind.ManualFeed
                Case Printing.PaperSourceKind.Envelope
                Case Printing.PaperSourceKind.SmallFormat
                Case 12
                Case 13
            End Select
            ' A printer that cannot print on both sides forces Simplex, whatever the dialog shows.
            If ctlPrintConfig.PrinterSettings.CanDuplex = True Then
                Select Case ctlPrintConfig.PrinterSettings.Duplex
                    Case Printing.Duplex.Default
                        crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Default
                    Case Printing.Duplex.Horizontal
                        crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Horizontal
                    Case Printing.Duplex.Simplex
                        crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Simplex
                    Case Printing.Duplex.Vertical
                        crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Vertical
                End Select
            Else
                crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Simplex
            End If
        Catch ex As Exception
            'エラー時の設定
            MsgBox("設定の実行に失敗しました。" & vbCrLf & "使用できないプリンタが選択されている可能性があります。", MsgBoxStyle.Exclamation, "印刷プレビュー")
            Call ITZ99Z.WriteLog("ClsITZ020", ex.Message)
            Return Windows.Forms.DialogResult.Cancel
        End Try
        Return vPrtDlgResult
    End Function

    ''' <summary>
    ''' Copies crvPrtOpt onto rptTemp.PrintOptions and refreshes the viewer so the preview uses the
    ''' new settings. blnRen is reset from crvPrtOpt.PaperSize: the five standard sizes get the full
    ''' copy, while any other size, or an RPTITA05 ID, gets only printer name and margins. It always
    ''' returns True. There is no Try here, so an ID shorter than eight characters throws out of the
    ''' method.
    ''' </summary>
    Private Function LP_ApplyPageConfig(ByVal paraRepID As String) As Boolean
        '設定の反映
        blnRen = False
        Select Case crvPrtOpt.PaperSize
            Case CrystalDecisions.Shared.PaperSize.PaperA4
            Case CrystalDecisions.Shared.PaperSize.PaperA3
            Case CrystalDecisions.Shared.PaperSize.PaperA5
            Case CrystalDecisions.Shared.PaperSize.PaperB4
            Case CrystalDecisions.Shared.PaperSize.PaperB5
            Case Else
                blnRen = True
        End Select
        ' RPTITA05 IDs use the reduced mode whatever the paper size.
        If paraRepID.Substring(0, 8) = "RPTITA05" Then blnRen = True
        If blnRen = True Then
            rptTemp.PrintOptions.PrinterName = crvPrtOpt.PrinterName
            rptTemp.PrintOptions.ApplyPageMargins(crvPrtOpt.PageMargins)
            ' The viewer is refreshed on both paths, so the new page setup takes effect in the
            ' preview.
            crv.RefreshReport()
            Return True
        End If

        ' The full mode copies printer, orientation, source, duplex, size and margins.
        rptTemp.PrintOptions.PrinterName = crvPrtOpt.PrinterName
        rptTemp.PrintOptions.PaperOrientation = crvPrtOpt.PaperOrientation
        rptTemp.PrintOptions.PaperSource = crvPrtOpt.PaperSource
        rptTemp.PrintOptions.PrinterDuplex = crvPrtOpt.PrinterDuplex
        rptTemp.PrintOptions.PaperSize = crvPrtOpt.PaperSize
        rptTemp.PrintOptions.ApplyPageMargins(crvPrtOpt.PageMargins)
        crv.RefreshReport()

        Return True
    End Function

    ''' <summary>
    ''' Reads the saved settings for paraRepID into crvPrtOpt. When GetConfFile finds no stored
    ''' configuration, it returns False without changing anything. Otherwise it reads the
    ''' PRINTSETTING rows, applies them, releases the loaded data through DropConfData and returns
    ''' True. It does not touch rptTemp, so callers follow it with LP_ApplyPageConfig.
    ''' </summary>
    Private Function LP_GetPageConfig(ByVal paraRepID As String) As Boolean
        'ユーザーごとの帳票設定をRDBより取得する
        Dim vPageMgn As Object = New PageMargins()

        ' Starts from the current margins, so any margin key that is missing or fails to parse
        ' keeps its present value.
        vPageMgn = crvPrtOpt.PageMargins

        If ITZ99Z.p_ITZ09E.GetConfFile("", "", paraRepID) = False Then
            '帳票設定が存在しない場合、デフォルトを設定する
            Return False
        Else
            Dim tblPrtOption As DataTable
            Dim drPrtOption As DataRow()
            Dim vi As Integer
            ' The stored settings are expected in a table named after the report ID, with KEY2 and
            ' VALUE columns.
            tblPrtOption = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(paraRepID)

            Dim sqlGet As String
            '帳票設定が存在する場合、設定を反映する
            sqlGet = "KUBUN = 'PRINTSETTING'"
            drPrtOption = tblPrtOption.Select(sqlGet)

            Dim sqlCheck As String
            Dim drCheck As DataRow()
            sqlCheck = "KUBUN = 'PRINTSETTING' AND KEY2 = 'PAPERSIZE'"
            drCheck = tblPrtOption.Select(sqlCheck)


            ' blnRen is decided before any setting is read, because it chooses which keys the
            ' second pass honours.
            blnRen = False
            Dim strPrint As String
            If paraRepID.Substring(0, 8) = "RPTITA05" Then blnRen = True
            'ROLL PRint
            For vi = drPrtOption.GetLowerBound(0) To drPrtOption.GetUpperBound(0)
                If IsDBNull(drPrtOption(vi).Item("VALUE")) = False Then
                    If (UCase(Format(drPrtOption(vi).Item("Key2"), "")) = "PAPERSIZE" And _
                        UCase(Format(drPrtOption(vi).Item("Value"), "")) = "DEN") Then
                        blnRen = True
                        Exit For
                    ElseIf (UCase(Format(drPrtOption(vi).Item("Key2"), "")) = "DUMMY" And _
                        UCase(Format(drPrtOption(vi).Item("Value"), "")) = "DUMMY") Then
                        blnRen = True
                        Exit For
                    End If
                End If
            Next vi
            ' Reduced mode: only the printer name and the four margins are read; orientation,
            ' size, source and duplex rows are ignored.
            If blnRen = True Then
                For vi = drPrtOption.GetLowerBound(0) To drPrtOption.GetUpperBound(0)
                    If IsDBNull(drPrtOption(vi).Item("VALUE")) = False Then
                        strPrint = UCase(Format(drPrtOption(vi).Item("Key2"), ""))
                        Select Case strPrint
                            Case "PRINTERNAME"
                                Try
                                    ' A printer name that cannot be set falls back to an empty
                                    ' string.
                                    crvPrtOpt.PrinterName = drPrtOption(vi).Item("VALUE")
                                Catch ex As Exception
                                    crvPrtOpt.PrinterName = String.Empty
                                End Try
                            Case "MARGINL"
                                Try
                                    ' Stored margins are multiplied by 56.7, so a stored 10
                                    ' becomes 567. A value that CDbl cannot convert is skipped.
                                    vPageMgn.leftMargin = CDbl(drPrtOption(vi).Item("VALUE")) * 56.7
                                Catch ex As Exception
                                End Try
                            Case "MARGINT"
                                Try
                                    vPageMgn.topMargin = CDbl(drPrtOption(vi).Item("VALUE")) * 56.7
                                Catch ex As Exception
                                End Try
                            Case "MARGINR"
                                Try
                                    vPageMgn.rightMargin = CDbl(drPrtOption(vi).Item("VALUE")) * 56.7
                                Catch ex As Exception
                                End Try
                            Case "MARGINB"
                                Try
                                    vPageMgn.bottomMargin = CDbl(drPrtOption(vi).Item("VALUE")) * 56.7
                                Catch ex As Exception
                                End Try
                        End Select
                    End If
                Next vi
            Else
                ' Full mode: every known key is read. Rows are processed in order, so a later row
                ' with the same key overrides an earlier one.
                For vi = drPrtOption.GetLowerBound(0) To drPrtOption.GetUpperBound(0)
                    If IsDBNull(drPrtOption(vi).Item("VALUE")) = False Then
                        strPrint = UCase(Format(drPrtOption(vi).Item("Key2"), ""))
                        Select Case strPrint
                            Case "PRINTERNAME"
                                Try
                                    crvPrtOpt.PrinterName = drPrtOption(vi).Item("VALUE")
                                Catch ex As Exception
                                    crvPrtOpt.PrinterName = String.Empty
                                End Try
                            Case "ORIENTATION"
                                ' Unlike the detection pass, the VALUE comparisons in this branch
                                ' are made without UCase. A value that matches no case leaves the
                                ' setting unchanged.
                                Select Case drPrtOption(vi).Item("VALUE")
                                    Case "LANDSCAPE", "HORIZONTAL", "YOKO"
                                        crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape
                                    Case "PORTRAIT", "VERTICAL", "TATE"
                                        crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait
                                End Select
                            Case "PAPERSIZE"
                                Select Case drPrtOption(vi).Item("VALUE")
                                    Case "A4"
                                        crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA4
                                    Case "A3"
                                        crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA3
                                    Case "A5"
                                        crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA5
                                    Case "B4"
                                        crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB4
                                    Case "B5"
                                        crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.PaperB5
                                    ' DEN maps to DefaultPaperSize, which LP_ApplyPageConfig then
                                    ' treats as the reduced mode.
                                    Case "DEN"
                                        crvPrtOpt.PaperSize = CrystalDecisions.Shared.PaperSize.DefaultPaperSize
                                End Select
                            Case "PAPERSOURCE"
                                Select Case drPrtOption(vi).Item("VALUE")
                                    Case "AUTO"
                                        crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Auto
                                    Case "CASSETTE"
                                        crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Cassette
                                    Case "LARGECAPACITY"
                                        crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.LargeCapacity
                                    Case "LARGEFMT"
                                        crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.LargeFmt
                                    Case "LOWER"
                                        crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Lower
                                    Case "MANUAL"
                                        crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Manual
                                    Case "MIDDLE"
                                        crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Middle
                                    Case "TRACTOR"
                                        crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Tractor
                                    Case "UPPER"
                                        crvPrtOpt.PaperSource = CrystalDecisions.Shared.PaperSource.Upper
                                End Select
                            Case "DUPLEX"
                                Select Case drPrtOption(vi).Item("VALUE")
                                    Case "DEFAULT"
                                        crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Default
                                    ' Both spellings are accepted for horizontal duplex;
                                    ' LP_SetPageConfig writes HORIZONTAL.
                                    Case "HOZIRONTAL", "HORIZONTAL"
                                        crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Horizontal
                                    Case "SIMPLEX"
                                        crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Simplex
                                    Case "VERTICAL"
                                        crvPrtOpt.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Vertical
                                End Select
                            Case "MARGINL"
                                Try
                                    vPageMgn.leftMargin = CDbl(drPrtOption(vi).Item("VALUE")) * 56.7
                                Catch ex As Exception
                                End Try
                            Case "MARGINT"
                                Try
                                    vPageMgn.topMargin = CDbl(drPrtOption(vi).Item("VALUE")) * 56.7
                                Catch ex As Exception
                                End Try
                            Case "MARGINR"
                                Try
                                    vPageMgn.rightMargin = CDbl(drPrtOption(vi).Item("VALUE")) * 56.7
                                Catch ex As Exception
                                End Try
                            Case "MARGINB"
                                Try
                                    vPageMgn.bottomMargin = CDbl(drPrtOption(vi).Item("VALUE")) * 56.7
                                Catch ex As Exception
                                End Try
                        End Select
                    End If
                Next vi
            End If

            ' The margins are applied once, after all rows have been read.
            crvPrtOpt.ApplyPageMargins(vPageMgn)

            ' The loaded configuration is dropped once its values have been copied into crvPrtOpt.
            ITZ99Z.p_ITZ09E.DropConfData("", "", paraRepID)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Saves crvPrtOpt for paraRepID as eight PRINTSETTING rows and writes them out through
    ''' PutConfFile. An existing table is cleared first, so every row in it is replaced, not only
    ''' the print settings. A missing table is created with the KUBUN, KEY1, KEY2, KEY3 and VALUE
    ''' columns that LP_GetPageConfig reads. It always returns True.
    ''' </summary>
    Private Function LP_SetPageConfig(ByVal paraRepID As String) As Boolean
        'ユーザーごとの帳票設定をRDBに書き込む
        Dim tblPrtOption As DataTable
        Dim drPrtOption As DataRow
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", paraRepID) = False Then
            tblPrtOption = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(paraRepID)
            tblPrtOption.Columns.Add("KUBUN")
            tblPrtOption.Columns.Add("KEY1")
            tblPrtOption.Columns.Add("KEY2")
            tblPrtOption.Columns.Add("KEY3")
            tblPrtOption.Columns.Add("VALUE")
        Else
            tblPrtOption = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(paraRepID)
            tblPrtOption.Clear()
        End If

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "PRINTERNAME"
        drPrtOption("VALUE") = crvPrtOpt.PrinterName
        tblPrtOption.Rows.Add(drPrtOption)

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "ORIENTATION"
        ' In the reduced mode, blnRen replaces orientation, source and duplex with DUMMY and the
        ' paper size with DEN, so only printer name and margins carry real values.
        If crvPrtOpt.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape Then
            drPrtOption("VALUE") = "LANDSCAPE"
        Else
            drPrtOption("VALUE") = "PORTRAIT"
        End If
        If blnRen = True Then
            drPrtOption("VALUE") = "DUMMY"
        End If
        tblPrtOption.Rows.Add(drPrtOption)

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "PAPERSIZE"
        Select Case crvPrtOpt.PaperSize
            Case CrystalDecisions.Shared.PaperSize.PaperA4
                drPrtOption("VALUE") = "A4"
            Case CrystalDecisions.Shared.PaperSize.PaperA3
                drPrtOption("VALUE") = "A3"
            Case CrystalDecisions.Shared.PaperSize.PaperA5
                drPrtOption("VALUE") = "A5"
            Case CrystalDecisions.Shared.PaperSize.PaperB4
                drPrtOption("VALUE") = "B4"
            Case CrystalDecisions.Shared.PaperSize.PaperB5
                drPrtOption("VALUE") = "B5"
            ' Any non-standard size is stored as DEN, which makes LP_GetPageConfig read the
            ' configuration back in the reduced mode.
            Case Else
                drPrtOption("VALUE") = "DEN"
        End Select
        If blnRen = True Then
            drPrtOption("VALUE") = "DEN"
        End If
        tblPrtOption.Rows.Add(drPrtOption)

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "PAPERSOURCE"
        ' A paper source outside these nine leaves VALUE null, and LP_GetPageConfig skips null
        ' values.
        Select Case crvPrtOpt.PaperSource
            Case CrystalDecisions.Shared.PaperSource.Auto
                drPrtOption("VALUE") = "AUTO"
            Case CrystalDecisions.Shared.PaperSource.Cassette
                drPrtOption("VALUE") = "CASSETTE"
            Case CrystalDecisions.Shared.PaperSource.LargeCapacity
                drPrtOption("VALUE") = "LARGECAPACITY"
            Case CrystalDecisions.Shared.PaperSource.LargeFmt
                drPrtOption("VALUE") = "LARGEFMT"
            Case CrystalDecisions.Shared.PaperSource.Lower
                drPrtOption("VALUE") = "LOWER"
            Case CrystalDecisions.Shared.PaperSource.Manual
                drPrtOption("VALUE") = "MANUAL"
            Case CrystalDecisions.Shared.PaperSource.Middle
                drPrtOption("VALUE") = "MIDDLE"
            Case CrystalDecisions.Shared.PaperSource.Tractor
                drPrtOption("VALUE") = "TRACTOR"
            Case CrystalDecisions.Shared.PaperSource.Upper
                drPrtOption("VALUE") = "UPPER"
        End Select
        If blnRen = True Then
            drPrtOption("VALUE") = "DUMMY"
        End If
        tblPrtOption.Rows.Add(drPrtOption)

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "DUPLEX"
        Select Case crvPrtOpt.PrinterDuplex
            Case CrystalDecisions.Shared.PrinterDuplex.Default
                drPrtOption("VALUE") = "DEFAULT"
            Case CrystalDecisions.Shared.PrinterDuplex.Horizontal
                drPrtOption("VALUE") = "HORIZONTAL"
            Case CrystalDecisions.Shared.PrinterDuplex.Simplex
                drPrtOption("VALUE") = "SIMPLEX"
            Case CrystalDecisions.Shared.PrinterDuplex.Vertical
                drPrtOption("VALUE") = "VERTICAL"
        End Select
        If blnRen = True Then
            drPrtOption("VALUE") = "DUMMY"
        End If
        tblPrtOption.Rows.Add(drPrtOption)

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "MARGINL"
        ' Margins are stored divided by 56.7 and rounded to five decimals, the inverse of the
        ' multiplication in LP_GetPageConfig; for example, 567 is stored as 10.
        drPrtOption("VALUE") = Math.Round(crvPrtOpt.PageMargins.leftMargin / 56.7, 5)
        tblPrtOption.Rows.Add(drPrtOption)

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "MARGINT"
        drPrtOption("VALUE") = Math.Round(crvPrtOpt.PageMargins.topMargin / 56.7, 5)
        tblPrtOption.Rows.Add(drPrtOption)

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "MARGINR"
        drPrtOption("VALUE") = Math.Round(crvPrtOpt.PageMargins.rightMargin / 56.7, 5)
        tblPrtOption.Rows.Add(drPrtOption)

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "MARGINB"
        drPrtOption("VALUE") = Math.Round(crvPrtOpt.PageMargins.bottomMargin / 56.7, 5)
        tblPrtOption.Rows.Add(drPrtOption)

        '登録して更新
        tblPrtOption.AcceptChanges()
        ' AcceptChanges runs first, so the table holds no pending changes when PutConfFile is
        ' called.
        ITZ99Z.p_ITZ09E.PutConfFile("", "", paraRepID)
        Return True
    End Function

    ''' <summary>
    ''' Saves only the four margins of crvPrtOpt for paraRepID and keeps the other stored rows.
    ''' Existing margin rows for this report are deleted and new ones added; the changes are then
    ''' accepted and written with PutConfFile. It always returns True.
    ''' </summary>
    Private Function LP_SetPageConfigMargin(ByVal paraRepID As String) As Boolean
        '連帳の余白のみRDBに書き込む
        Dim tblPrtOption As DataTable
        Dim drPrtOption As DataRow
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", paraRepID) = False Then
            tblPrtOption = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(paraRepID)
            tblPrtOption.Columns.Add("KUBUN")
            tblPrtOption.Columns.Add("KEY1")
            tblPrtOption.Columns.Add("KEY2")
            tblPrtOption.Columns.Add("KEY3")
            tblPrtOption.Columns.Add("VALUE")
        Else
            tblPrtOption = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(paraRepID)
        End If

        '又Clearからデリートに変更
        'ちょっといい加減だけど
        Dim sqlGetOnlyMargin As String
        Dim drGetOnlyMargin As DataRow()
        ' The filter matches KEY1 against paraRepID, so margin rows stored under another KEY1 are
        ' kept.
        sqlGetOnlyMargin = " KUBUN = 'PRINTSETTING' AND KEY1  = '" & paraRepID & "' AND KEY2 IN ('MARGINL', 'MARGINT', 'MARGINR', 'MARGINB') "
        drGetOnlyMargin = tblPrtOption.Select(sqlGetOnlyMargin)
        For Each drPrtOption In drGetOnlyMargin
            ' The AcceptChanges call below removes the deleted rows for good, so each margin ends
            ' up with exactly one row.
            drPrtOption.Delete()
        Next

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "MARGINL"
        ' Same conversion and rounding as in LP_SetPageConfig.
        drPrtOption("VALUE") = Math.Round(crvPrtOpt.PageMargins.leftMargin / 56.7, 5)
        tblPrtOption.Rows.Add(drPrtOption)

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "MARGINT"
        drPrtOption("VALUE") = Math.Round(crvPrtOpt.PageMargins.topMargin / 56.7, 5)
        tblPrtOption.Rows.Add(drPrtOption)

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "MARGINR"
        drPrtOption("VALUE") = Math.Round(crvPrtOpt.PageMargins.rightMargin / 56.7, 5)
        tblPrtOption.Rows.Add(drPrtOption)

        drPrtOption = tblPrtOption.NewRow
        drPrtOption("KUBUN") = "PRINTSETTING"
        drPrtOption("KEY1") = paraRepID
        drPrtOption("KEY2") = "MARGINB"
        drPrtOption("VALUE") = Math.Round(crvPrtOpt.PageMargins.bottomMargin / 56.7, 5)
        tblPrtOption.Rows.Add(drPrtOption)

        '登録して更新
        tblPrtOption.AcceptChanges()
        ITZ99Z.p_ITZ09E.PutConfFile("", "", paraRepID)
        Return True
    End Function

    ''' <summary>
    ''' Appends ten placeholder rows to the first table of paraDS, filling each column by type: 30 X
    ''' characters for strings, a fixed date string for DateTime, True for Boolean and
    ''' 9999999999.999 for everything else. The changes are accepted, so the rows count as
    ''' unchanged. No Return is reached, so the function returns False.
    ''' </summary>
    Private Function LP_CreateDummyData(ByRef paraDS As DataSet) As Boolean

        Dim rR As DataRow
        Dim rC As Integer
        Dim dt01 As DataTable = paraDS.Tables(0)

        Dim vCountC As Integer = dt01.Columns.Count
        Dim vCountR As Integer

        For vCountR = 1 To 10
            rR = dt01.NewRow
            For rC = 0 To vCountC - 1
                If dt01.Columns(rC).DataType Is System.Type.GetType("System.String") Then
                    rR(rC) = "XXXXXXXXXXXXXXXXXXXXXXXXXXXXXX"
                ElseIf dt01.Columns(rC).DataType Is System.Type.GetType("System.DateTime") Then
                    rR(rC) = "2001/01/01 01:01:01"
                ElseIf dt01.Columns(rC).DataType Is System.Type.GetType("System.Boolean") Then
                    rR(rC) = True
                Else
                    rR(rC) = 9999999999.999
                End If
            Next
            dt01.Rows.Add(rR)
        Next

        dt01.AcceptChanges()

    End Function

    ''' <summary>
    ''' Works like LP_CreateDummyData but adds six rows and numbers them. The RA05B_SHO_KANA column
    ''' gets [ 1 ] to [ 6 ] in front of the X filler, which ConfigReport's labels ask the user to
    ''' check in the preview. No Return is reached, so it returns False, which ConfigReport ignores.
    ''' </summary>
    Private Function LP_CreateDummyData2(ByRef paraDS As DataSet) As Boolean

        Dim rR As DataRow
        Dim rC As Integer
        Dim dt01 As DataTable = paraDS.Tables(0)

        Dim vCountC As Integer = dt01.Columns.Count
        Dim vCountR As Integer

        For vCountR = 1 To 6
            rR = dt01.NewRow

            For rC = 0 To vCountC - 1
                If dt01.Columns(rC).DataType Is System.Type.GetType("System.String") Then
                    If dt01.Columns(rC).ColumnName = "RA05B_SHO_KANA" Then
                        rR(rC) = "[ " & vCountR & " ] XXXXXXXXXXXXXXXXXXXXXXXXXXX"
                    Else
                        rR(rC) = "XXXXXXXXXXXXXXXXXXXXXXXXXXXXXX"
                    End If
                ElseIf dt01.Columns(rC).DataType Is System.Type.GetType("System.DateTime") Then
                    rR(rC) = "2001/01/01 01:01:01"
                ElseIf dt01.Columns(rC).DataType Is System.Type.GetType("System.Boolean") Then
                    rR(rC) = True
                Else
                    ' Numeric columns that cannot hold 9999999999.999, such as Int32, get their
                    ' type's MaxValue field read by reflection instead; for Int32 that is
                    ' 2147483647.
                    Try
                        rR(rC) = 9999999999.999
                    Catch ex As Exception
                        rR(rC) = dt01.Columns(rC).DataType.GetField("MaxValue").GetValue(Nothing)
                    End Try
                End If
            Next
            dt01.Rows.Add(rR)
        Next

        dt01.AcceptChanges()

    End Function

    ''' <summary>
    ''' Variant that adds two rows and starts every string value with the row number, 1 or 2,
    ''' followed by 29 X characters.
    ''' </summary>
    Private Function LP_CreateDummyData_NSK(ByRef paraDS As DataSet) As Boolean

        Dim rR As DataRow
        Dim rC As Integer
        Dim dt01 As DataTable = paraDS.Tables(0)

        Dim vCountC As Integer = dt01.Columns.Count
        Dim vCountR As Integer

        For vCountR = 1 To 2
            rR = dt01.NewRow
            For rC = 0 To vCountC - 1
                If dt01.Columns(rC).DataType Is System.Type.GetType("System.String") Then
                    rR(rC) = CStr(vCountR) & "XXXXXXXXXXXXXXXXXXXXXXXXXXXXX"
                ElseIf dt01.Columns(rC).DataType Is System.Type.GetType("System.DateTime") Then
                    rR(rC) = "2001/01/01 01:01:01"
                ElseIf dt01.Columns(rC).DataType Is System.Type.GetType("System.Boolean") Then
                    rR(rC) = True
                Else
                    rR(rC) = 9999999999.999
                End If
            Next
            dt01.Rows.Add(rR)
        Next

        dt01.AcceptChanges()

    End Function

    ''' <summary>
    ''' Asks for confirmation. On Yes it sets MyConfFlg to 0 and closes the form; on No the form
    ''' stays open and the flag is unchanged.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim intRes As Integer

        intRes = MsgBox("新しい伝票設定を適用しますが、よろしいですか？", MsgBoxStyle.YesNo, "確認画面")

        If intRes = MsgBoxResult.No Then
            Exit Sub
        Else
            MyConfFlg = 0
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same confirmation, but Yes sets MyConfFlg to 1.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim intRes As Integer

        intRes = MsgBox("今までの伝票設定を使用いたします。よろしいですか？", MsgBoxStyle.YesNo, "確認画面")

        If intRes = MsgBoxResult.No Then
            Exit Sub
        Else
            MyConfFlg = 1
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Closes the form without asking for confirmation and without changing MyConfFlg.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class

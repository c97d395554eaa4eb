' Runs the purchase-posting receive on a form: after an optional confirmation it downloads the
' transmitted file, imports it into the posting tables, and then prints up to three lists chosen
' by check boxes. btnStart_Click drives the sequence; each list first builds a query into the
' strSQL field, then fills the shared dsTemp from a schema file and that query, then hands dsTemp
' to a report object. The import time captured from the importer filters every list query, so it
' must be set before any list is built. sche_dateGet runs the same sequence without a user by
' setting sche_flg, wiring its own ITO99Z connection and calling the click handler directly.
Imports System.ComponentModel
Imports System.Text


Public Class ClsITOPCP011
    Inherits ITZP.ClsITZ013

#Region "【フィールド】"
    ''' <summary>
    ''' Shared context object; the parameterless constructor creates its own, and the other two
    ''' constructors take the caller's instance. Configuration, messages, history and the lookup
    ''' query in LPblnCreateIsanDS all go through it.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Only the three-argument constructor and sche_dateGet assign this field. With the other
    ''' constructors it stays Nothing, yet btnStart_Click passes it to the importer and both
    ''' data-set builders read through its p_ITZ09D, so it must be set before a receive starts.
    ''' </summary>
    Public ITO99Z As ITOP.ClsITO99Z
    ''' <summary>
    ''' Created anew by every constructor and passed to the downloader in btnStart_Click.
    ''' </summary>
    Public ITOPCP098 As ClsITOPCP098
    ''' <summary>
    ''' Import timestamp copied from the importer in btnStart_Click; both query builders convert it
    ''' with CDate, so it must hold text that parses as a date.
    ''' </summary>
    Public p_STRUpdateYMD As String
    ''' <summary>
    ''' Written by LPstrMakeSQL and LPstrMakeIsanSQL and then passed to the data-set builders, so a
    ''' builder must always run right before the matching LPblnCreate call.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' The same file ID goes to both the downloader and the importer, so the two steps work on the
    ''' same kind of received file.
    ''' </summary>
    Private Const c_ReceiveFileNM As String = "TIYFMT"                      '*  受信ファイルの拡張子
    Private Const c_Format_fix As String = "FIXED"                         '*  フォーマット（FIXED）
    Private Const c_ITOPCP As String = "ITOPCP01"
    ''' <summary>
    ''' Key under which the function configuration is loaded in OnLoad, saved in LP_ConfSaveProc and
    ''' dropped in OnClosed.
    ''' </summary>
    Private Const c_ITOPCP01 As String = "ITOPCP01"                         '*  機能コード－ITOPCP01
    Private Const c_Start As String = "開始"
    Private Const c_Finish As String = "終了"
    Private Const c_Kakunin As String = "確認"
    ''' <summary>
    ''' Text passed to the confirmation box, which btnStart_Click shows only when the run is not
    ''' scheduled.
    ''' </summary>
    Private Const c_Msg As String = "仕入計上受信処理を開始します"
    Public strReportPath As String
    ''' <summary>
    ''' Report IDs serve as keys into the system configuration ("REPORT" section) to find both the
    ''' schema file and the report layout file for each list.
    ''' </summary>
    Private strReportID As String = "RPTITOPC032"                        '*  プルーフリストレポートＩＤ
    Private strReportID2 As String = "RPTITOPC042"                        '*  仕入合計リストレポートＩＤ
    Private strReportID3 As String = "RPTITOPC043"                        '*  仕入明細リストレポートＩＤ
    Public strSchemaPath As String
    Public dsTempProof As DataSet
    Public dsTempGokei As DataSet
    Public dsTempMeisai As DataSet

    ''' <summary>
    ''' Rebuilt by every LPblnCreate call, so PrepareReport always receives the rows of the list
    ''' just queried.
    ''' </summary>
    Public dsTemp As New DataSet
    ''' <summary>
    ''' Row buffer reused for each record added to dsTemp.Tables(0).
    ''' </summary>
    Public tempDR As DataRow


    Private strMsgFLG As String
    Private Const c_STRKUBUN51 As String = "黒伝"                              '* 伝票区分黒伝定数
    Private Const c_STRJOUKY55 As String = "赤伝"                              '* 上記欄赤伝定数

    ''' <summary>
    ''' Set only by sche_dateGet and never cleared, so once a scheduled run has happened on an
    ''' instance, every later click also skips the confirmation box.
    ''' </summary>
    Private sche_flg As Boolean = False         'スケジュール処理の時True

#End Region

#Region "【コンストラクタ】"
    Public Sub New()

        'このクラスへの参照（プロパティ）を渡すため内部的に持っておく
        MyBase.New()

        '親のプロパティを渡しておく
        InitializeComponent()
        ' Standalone start: this instance creates its own context instead of sharing the caller's.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITOPCP098 = New ClsITOPCP098

    End Sub
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()
        InitializeComponent()
        ' The caller's context is shared by reference, so history and configuration changes made
        ' here land in the caller's object.
        ITZ99Z = paraITZ99Z
        ITOPCP098 = New ClsITOPCP098
    End Sub
    '仕入計上転送(taircv)画面からの起動を考慮
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ' Both contexts come from the caller, which lets btnStart_Click run without sche_dateGet
        ' having to build ITO99Z.
        ITO99Z = paraITO99Z
        ITOPCP098 = New ClsITOPCP098
    End Sub

#End Region

#Region "【フォームロード処理】"

    ''' <summary>
    '''  フォームOnLoad処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyBase.OnLoad(e)

        'コントロールプロパティをセット
        With ITZ99Z.p_ITZ09E

            ' When the function configuration cannot be loaded, OnLoad returns at once, so the
            ' control properties, the hidden toolbar and the start history entry are all skipped.
            If .GetConfFile(c_ITOPCP01, c_ITOPCP01) = False Then
                Exit Sub
            End If
            ' The form and each listed control take their properties from the loaded configuration
            ' table; the three check boxes get the states saved by LP_ConfSaveProc on an earlier
            ' exit.
            .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, Me.grpMode, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, Me.grpReport, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, Me.rdoNormal, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, Me.rdoRereceive, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, Me.chkProof, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, Me.chkGokei, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, Me.chkMeisai, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, Me.btnStart, .p_dsFuncConf.Tables(0))
        End With

        '終了ボタンを非表示にします
        ctlToolBar.Visible = False

        '画面をRefresh
        Me.Refresh()

        ' Records the form start in the operation history, using the chain and vendor from the
        ' shared context and the form name with the start suffix.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD _
        , ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Start)

    End Sub

#End Region

#Region "【フォームクロース処理】"

    ''' <summary>
    '''  フォームOnClosing処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    '''  フォームOnClose処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'コンフィグファイル削除
        ITZ99Z.p_ITZ09E.DropConfData(c_ITOPCP01, c_ITOPCP01)
        ' The configuration is dropped first and the end of the form is written to the history
        ' afterwards; on the back-button path LP_ConfSaveProc has already saved the check box
        ' states before Close leads here.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD _
        , ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Finish)

    End Sub

#End Region

#Region "【ツールバー押下処理】"

    ''' <summary>
    '''  ツールバー押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' The index is always looked up in ctlToolBar_Exit.Buttons, even though this handler also
        ' serves ctlToolBar. A button from ctlToolBar is not in that collection, so IndexOf
        ' returns -1 and no case runs.
        Select Case ctlToolBar_Exit.Buttons.IndexOf(e.Button)

            ' The save has to come before Close. OnClosed drops the configuration data, so check
            ' box states written after that point would be lost.
            Case 0 '戻る

                '機能コンフィグ情報を更新する
                LP_ConfSaveProc()

                '画面を閉じる
                Me.Close()

        End Select

    End Sub

#End Region

#Region "【受信開始】"

    ''' <summary>
    ''' Runs the whole receive. It downloads, then imports, and only when the import reports data
    ''' does it print the checked lists in the order proof list, total list, detail list. Each list
    ''' stops at a missing schema or layout path, but how far that stop reaches differs per list, as
    ''' the comments below show.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim rowsConfInfo As DataRow()
        Dim Cls As ClsITOPCP012
        Dim Cls2 As ClsITOPCP013
        '   ●●●　テスト用　●●●
        Dim strValue As String = ""
        '   ●●●　テスト用　●●●
        '受信処理の確認メッセージ表示
        If sche_flg = True OrElse ITZ99Z.p_ITZ09C.ShowMsgBox(94, c_Msg, c_Kakunin) <> MsgBoxResult.No Then

            'カーソルを砂時計にする
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            'フォームを使用不能にする
            Me.Enabled = False

            ' The Finally block restores the cursor and re-enables the form on every exit from
            ' this block: normal end, Exit Try, the early Return and exceptions.
            Try
                '   伝送ファイル受信処理
                Cls = New ClsITOPCP012(ITZ99Z, ITOPCP098)
                ' The re-receive radio button becomes the downloader's re-receive flag; the
                ' downloader's output file name and number are then handed to the importer.
                Cls.strFileID = c_ReceiveFileNM
                Cls.p_blnSaiJyushin = rdoRereceive.Checked
                ' When the download returns False, nothing is imported or printed, and control
                ' falls through to the Finally block.
                If Cls.BiginDownload = True Then

                    '   トラン更新（仕入計上トラン）処理
                    Cls2 = New ClsITOPCP013(ITZ99Z, ITO99Z)
                    '   -----------------引数-----------------
                    '   受信データファイル名
                    Cls2.p_strFileID = c_ReceiveFileNM
                    '   受信データのフォーマット
                    Cls2.p_strFormat = c_Format_fix
                    '   受信データのファイルパス
                    Cls2.p_strFilePath = Cls.strOutfileName
                    '   CMHNO
                    Cls2.p_intCMHNO = Cls.lngCMHNO
                    '   -------------------------------------

                    p_STRUpdateYMD = Cls2.p_STRUpdateTime   '2005/11/26(土)

                    '----------------------------------------
                    '   呼び出し処理（ファイル取り込み）
                    '   戻り値
                    '   If 失敗 then
                    '       ITOPCP012のメソッドでメッセージを返す
                    '       終了
                    '   End If
                    '----------------------------------------
                    If Cls2.ImportData = True Then
                        ' Reports are considered only when ImportData succeeded and the importer
                        ' says it holds data. Each list also needs its check box and the
                        ' importer's blnPrinted flag.
                        If Cls2.p_blnContainsData Then
                            'プルーフリストがチェックされていて、いろいろな条件がTrueの時イメージファイルを作成
                            If chkProof.Checked And Cls2.blnPrinted Then
                                'イメージファイル名の決定
                                LPstrMakeSQL()
                                'プルーフリストのパス名コントロールファイル文字列格納
                                Me.strSchemaPath = String.Empty
                                ' strSchemaPath is reset before each lookup so that a path left
                                ' over from the previous list is never reused. The lookup takes
                                ' the VALUE of the first returned row and joins it to the base
                                ' schema path.
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowsConfInfo) Then
                                    '   ●●●　テスト用　●●●
                                    If IsDBNull(rowsConfInfo(0).Item("VALUE")) = False Then
                                        ' Relies on GetConfInfo yielding at least one row whenever
                                        ' it returns True, because row 0 is read without a length
                                        ' check.
                                        strValue = rowsConfInfo(0).Item("VALUE")
                                        strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)
                                    End If
                                    '   ●●●　テスト用　●●●
                                End If
                                'パス名コントロールなしの場合エラーメッセージを表示する
                                If strSchemaPath = String.Empty Then
                                    ''   ●●●　テスト用　●●●
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                                    ''   ●●●　テスト用　●●●
                                Else
                                    ' LPstrMakeSQL has just filled the strSQL field, and that
                                    ' field is passed here. On False (no rows or a failed reader),
                                    ' the proof list is skipped and the total list still runs.
                                    If LPblnCreateDS(strSQL) = True Then
                                        Me.Enabled = False
                                        'プルーフリストのパス名ＲＤＬファイル文字列格納
                                        strReportPath = String.Empty
                                        ' Same lookup as for the schema, but with key "REPORT",
                                        ' giving the layout file that PrepareReport needs.
                                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowsConfInfo) Then
                                            '   ●●●　テスト用　●●●
                                            If IsDBNull(rowsConfInfo(0).Item("VALUE")) = False Then
                                                strValue = rowsConfInfo(0).Item("VALUE")
                                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)
                                            End If
                                            '   ●●●　テスト用　●●●
                                        End If
                                        'RDLファイル文字列がない場合エラーメッセージを表示する
                                        If strReportPath = String.Empty Then
                                            ''   ●●●　テスト用　●●●
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                                            ' This Return leaves the whole handler, so a missing
                                            ' proof-list layout also skips the total and detail
                                            ' lists; the Finally block still resets the cursor and
                                            ' the form.
                                            Return
                                            ''   ●●●　テスト用　●●●
                                        Else
                                            '帳票の作成
                                            Dim Cls014 As New ITZP.ClsITZ014(ITZ99Z)
                                            ' dsTemp is the data set LPblnCreateDS has just
                                            ' rebuilt from the proof-list query.
                                            Cls014.PrepareReport(strReportPath, strReportID, dsTemp)
                                            'レポートの印刷
                                            If Cls014.PrintReport = False Then
                                                ' A failed proof-list print jumps to the Finally
                                                ' block, so the total and detail lists are not
                                                ' printed.
                                                Exit Try
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            '仕入合計リスト
                            '  【機能】   チェックの付いている帳票を作成し、印刷をする
                            'プルーフリストがチェックされていていろいろな条件がTrueの時イメージファイルを作成
                            If chkGokei.Checked And Cls2.blnPrinted Then
                                'イメージファイル名の決定
                                LPstrMakeIsanSQL()
                                'プルーフリストのパス名コントロールファイル文字列格納
                                Me.strSchemaPath = String.Empty
                                ' The total list uses the ordering of LPstrMakeIsanSQL, which
                                ' groups rows by billing code and store, with its own schema and
                                ' layout keys.
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID2, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowsConfInfo) Then
                                    '   ●●●　テスト用　●●●
                                    If IsDBNull(rowsConfInfo(0).Item("VALUE")) = False Then
                                        strValue = rowsConfInfo(0).Item("VALUE")
                                        strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)
                                    End If
                                    '   ●●●　テスト用　●●●
                                End If
                                'パス名コントロールなしの場合エラーメッセージを表示する
                                If strSchemaPath = String.Empty Then
                                    ''   ●●●　テスト用　●●●
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                                    ''   ●●●　テスト用　●●●
                                    Exit Try
                                End If
                                ' In the total list, a missing schema or an empty result ends the
                                ' whole handler. The proof and detail lists, by contrast, only show
                                ' a message and carry on.
                                If LPblnCreateIsanDS(strSQL) = False Then    'ＤＳ取得,ＤＳ作成
                                    ' An empty or failed data set ends the handler here, and the
                                    ' detail list is not attempted.
                                    Exit Try
                                End If
                                Me.Enabled = False
                                'プルーフリストのパス名ＲＤＬファイル文字列格納
                                strReportPath = String.Empty
                                ' Unlike the proof list, a missing layout here leaves through Exit
                                ' Try, and the result of PrintReport below is not checked, so a
                                ' failed print still lets control reach the detail list.
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID2, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowsConfInfo) Then
                                    '   ●●●　テスト用　●●●
                                    If IsDBNull(rowsConfInfo(0).Item("VALUE")) = False Then
                                        strValue = rowsConfInfo(0).Item("VALUE")
                                        strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)
                                    End If
                                    '   ●●●　テスト用　●●●
                                End If
                                'RDLファイル文字列がない場合エラーメッセージを表示する
                                If strReportPath = String.Empty Then
                                    ''   ●●●　テスト用　●●●
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                                    ''   ●●●　テスト用　●●●
                                    Exit Try
                                Else
                                    '帳票の作成
                                    Dim Cls014 As New ITZP.ClsITZ014(ITZ99Z)
                                    ' dsTemp here holds the rows from LPblnCreateIsanDS, including
                                    ' the billing and store names looked up from ITMCOP.
                                    Cls014.PrepareReport(strReportPath, strReportID2, dsTemp)
                                    'レポートの印刷
                                    Cls014.PrintReport()
                                End If
                            End If
                            '仕入明細リスト
                            '  【機能】   チェックの付いている帳票を作成し、印刷をする
                            'プルーフリストがチェックされていていろいろな条件がTrueの時イメージファイルを作成
                            If chkMeisai.Checked And Cls2.blnPrinted Then
                                'イメージファイル名の決定
                                LPstrMakeIsanSQL()
                                'プルーフリストのパス名コントロールファイル文字列格納
                                Me.strSchemaPath = String.Empty
                                ' The detail list reuses the query and data-set builder of the
                                ' total list; only the report ID, and so the schema and layout,
                                ' differ.
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID3, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowsConfInfo) Then
                                    '   ●●●　テスト用　●●●
                                    If IsDBNull(rowsConfInfo(0).Item("VALUE")) = False Then
                                        strValue = rowsConfInfo(0).Item("VALUE")
                                        strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)
                                    End If
                                    '   ●●●　テスト用　●●●
                                End If
                                'パス名コントロールなしの場合エラーメッセージを表示する
                                If strSchemaPath = String.Empty Then
                                    ''   ●●●　テスト用　●●●
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                                    ''   ●●●　テスト用　●●●
                                Else
                                    ' When the data set is empty or fails, the message has already
                                    ' come from LPblnCreateIsanDS, and the handler simply runs to
                                    ' its end.
                                    If LPblnCreateIsanDS(strSQL) = True Then    'ＤＳ取得,ＤＳ作成
                                        Me.Enabled = False
                                        'プルーフリストのパス名ＲＤＬファイル文字列格納
                                        strReportPath = String.Empty
                                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID3, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowsConfInfo) Then
                                            '   ●●●　テスト用　●●●
                                            If IsDBNull(rowsConfInfo(0).Item("VALUE")) = False Then
                                                strValue = rowsConfInfo(0).Item("VALUE")
                                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)
                                            End If
                                            '   ●●●　テスト用　●●●
                                        End If
                                        'RDLファイル文字列がない場合エラーメッセージを表示する
                                        If strReportPath = String.Empty Then
                                            ''   ●●●　テスト用　●●●
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                                            ''   ●●●　テスト用　●●●
                                        Else
                                            '帳票の作成
                                            Dim Cls014 As New ITZP.ClsITZ014(ITZ99Z)
                                            ' As for the total list, the result of PrintReport is
                                            ' ignored; nothing follows this list anyway.
                                            Cls014.PrepareReport(strReportPath, strReportID3, dsTemp)        'RA011
                                            'レポートの印刷
                                            Cls014.PrintReport()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            Finally
                'カーソルをもとに戻す
                Me.Cursor = System.Windows.Forms.Cursors.Default
                ' The form is re-enabled even though the nested branches set Enabled to False
                ' again before each report.
                Me.Enabled = True
            End Try

        End If

    End Sub

#End Region

#Region "【機能コンフィグ情報更新処理】"
    ''' <summary>
    ''' Copies the three check box states into the loaded function configuration table and writes
    ''' that table back, so OnLoad restores them next time.
    ''' </summary>
    Private Sub LP_ConfSaveProc()

        Dim intCnt As Integer
        Dim dtwk As DataTable
        dtwk = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0)

        For intCnt = 0 To dtwk.Rows.Count - 1
            ' Only rows with KUBUN "CONTROL" and Key3 "CHECKED" are touched; Key2 holds the
            ' control name, and rows for other controls are left as they are.
            If dtwk.Rows(intCnt)("KUBUN") = "CONTROL" And dtwk.Rows(intCnt)("Key3") = "CHECKED" Then

                Select Case dtwk.Rows(intCnt)("Key2")
                    Case "chkProof"
                        ' CStr of a Boolean gives "True" or "False", and ToUpper makes it "TRUE"
                        ' or "FALSE".
                        dtwk.Rows(intCnt)("VALUE") = CStr(chkProof.Checked).ToUpper
                    Case "chkGokei"
                        dtwk.Rows(intCnt)("VALUE") = CStr(chkGokei.Checked).ToUpper
                    Case "chkMeisai"
                        dtwk.Rows(intCnt)("VALUE") = CStr(chkMeisai.Checked).ToUpper
                End Select
            End If
        Next
        ' Changes are accepted before PutConfFile, so the table is written out with no rows left
        ' in a pending state.
        dtwk.AcceptChanges()
        ' Saves under the same key used to load the configuration in OnLoad and to drop it in
        ' OnClosed.
        ITZ99Z.p_ITZ09E.PutConfFile(c_ITOPCP01, c_ITOPCP01)

        dtwk = Nothing
    End Sub
#End Region


#Region " 【プロシージャＭＩＤ－15】　ＳＱＬ作成 "
    ''' <summary>
    ''' Builds the proof-list query into the strSQL field and returns no value; callers read strSQL
    ''' afterwards.
    ''' </summary>
    Function LPstrMakeSQL()

        ''「件数カウント用selectSQL」作成

        strSQL = _
            "select "
        ' The same column set appears in LPstrMakeIsanSQL; LPblnCreateDS reads these columns by
        ' name, so renaming one here means changing the readers too.
        strSQL = strSQL & " ITTSKG.SKG_TRI_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_S_SIDE, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_TRI_NM, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_KEIJO, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_DAT_KBN2, " & vbCrLf              'SKG_DAT_KBN→SKG_DAT_KBN2へ
        strSQL = strSQL & " ITTSKG.SKG_DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_SEI_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_DEN_KIN, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_BUMON_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_DEN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_JYU_DT, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_DEN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_TA_KBN, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_JYU_DT, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_DEN_GYO, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_DAT_KBN2, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_SU, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_GEN_TAN, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_GEN_KIN, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_SHO_NM, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_IRISU, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_SHO_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_TSHO_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_SIHARAI " & vbCrLf
        ' A left join keeps every header row of ITTSKG; a header with no matching ITTSKM row still
        ' comes back once, with empty detail columns.
        strSQL = strSQL & " from ITTSKG left join ITTSKM " & vbCrLf
        strSQL = strSQL & " on (ITTSKG.SKG_TRI_CD = ITTSKM.SKM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_KEIJO = ITTSKM.SKM_KEIJO) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_SEI_CD = ITTSKM.SKM_SEI_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_MSE_CD = ITTSKM.SKM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_DEN_NO = ITTSKM.SKM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_NOU_DT = ITTSKM.SKM_NOU_DT) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_DAT_KBN2 = ITTSKM.SKM_DAT_KBN2) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_JYU_DT = ITTSKM.SKM_JYU_DT) " & vbCrLf
        ' Only rows whose receive time equals the captured import time are selected. Both sides
        ' are formatted to the same text pattern before the comparison.
        strSQL = strSQL & " where Format(ITTSKG.SKG_JYU_DT,'yyyy/MM/dd hh:mm:ss') = "
        strSQL = strSQL & "Format(CDATE('" & CDate(p_STRUpdateYMD) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
        ' Sorting by partner, side, posting date, delivery date, slip number and line puts the
        ' detail lines of a slip together in line order.
        strSQL = strSQL & " order by ITTSKG.SKG_TRI_CD,ITTSKG.SKG_S_SIDE,ITTSKG.SKG_KEIJO," & _
                                    "ITTSKG.SKG_NOU_DT,ITTSKG.SKG_DEN_NO,ITTSKM.SKM_DEN_GYO " & vbCrLf

    End Function

    ''' <summary>
    ''' ＤＳ作成処理
    ''' </summary>
    ''' <returns>True：成功　False：失敗</returns>
    ''' <remarks></remarks>
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean

        ' Fills dsTemp for the proof list from the strSQL passed in. It returns True only when the
        ' query opened and gave at least one row; an empty result shows a message, and a failed
        ' open returns False silently.
        Dim rowCNT As Integer = 0

        Me.dsTemp = Nothing
        Me.dsTemp = New System.Data.DataSet
        ' strSchemaPath must already point to the schema file; btnStart_Click calls this method
        ' only after that path has been found.
        Me.dsTemp.ReadXmlSchema(strSchemaPath)
        With ITO99Z.p_ITZ09D

            ' The reader is opened on ITO99Z's connection, not on ITZ99Z's.
            If .OpenReader(.p_oleRdr, strSQL) = True Then

                Do While .p_oleRdr.Read
                    '新しい行を追加(add a new row)
                    tempDR = dsTemp.Tables(0).NewRow

                    'TABLEのカラムに値を設定する
                    tempDR("RA032_RCV_DT") = .GetDate(.p_oleRdr, "SKG_JYU_DT")            '受信日時
                    tempDR("RA032_DAT_KBN") = .GetString(.p_oleRdr, "SKG_DAT_KBN2")        'データ区分'SKG_DAT_KBN→SKG_DAT_KBN2へ
                    tempDR("RA032_TRI_CD") = .GetString(.p_oleRdr, "SKG_TRI_CD")          '取引先コード
                    tempDR("RA032_TRI_NM") = .GetString(.p_oleRdr, "SKG_TRI_NM")          '取引先名
                    tempDR("RA032_S_SIDE") = .GetString(.p_oleRdr, "SKG_S_SIDE")          '送信サイド
                    tempDR("RA032_KEIJO") = .GetString(.p_oleRdr, "SKG_KEIJO")           '計上日付
                    tempDR("RA032_BUMON") = .GetString(.p_oleRdr, "SKG_BUMON_CD")         '部門
                    ' The 8-character delivery value is split 4/2/2 with slashes: "12345678"
                    ' becomes "1234/56/78". A shorter value such as "123456" gives "1234/56/",
                    ' because Mid$ returns an empty string past the end; an empty value stays
                    ' empty.
                    If .GetString(.p_oleRdr, "SKG_NOU_DT") <> String.Empty Then          '納品日
                        tempDR("RA032_NOU_DT") = Mid$(.GetString(.p_oleRdr, "SKG_NOU_DT"), 1, 4) & "/" & _
                                                 Mid$(.GetString(.p_oleRdr, "SKG_NOU_DT"), 5, 2) & "/" & _
                                                 Mid$(.GetString(.p_oleRdr, "SKG_NOU_DT"), 7, 2)
                    Else
                        tempDR("RA032_NOU_DT") = ""
                    End If
                    tempDR("RA032_SEI_CD") = .GetString(.p_oleRdr, "SKG_SEI_CD")          '請求コード
                    tempDR("RA032_MSE_CD") = .GetString(.p_oleRdr, "SKG_MSE_CD")          '店コード
                    tempDR("RA032_DEN_KBN") = .GetString(.p_oleRdr, "SKG_DEN_KBN")        '伝票区分
                    tempDR("RA032_TA_KBN") = .GetString(.p_oleRdr, "SKG_TA_KBN")          '他区分
                    tempDR("RA032_DEN_NO") = .GetString(.p_oleRdr, "SKG_DEN_NO")          '伝票番号
                    tempDR("RA032_DEN_KIN") = .GetString(.p_oleRdr, "SKG_DEN_KIN")        '伝票金額
                    tempDR("RA032_GYO_NO") = .GetString(.p_oleRdr, "SKM_DEN_GYO")        '行番号
                    tempDR("RA032_JAN_CD") = .GetString(.p_oleRdr, "SKM_JAN_CD")         'ＪＡＮコード
                    tempDR("RA032_SHO_CD") = .GetString(.p_oleRdr, "SKM_SHO_CD")         '商品コード
                    tempDR("RA032_TSHO_CD") = .GetString(.p_oleRdr, "SKM_TSHO_CD")        '他商品コード
                    tempDR("RA032_SHO_NM") = .GetString(.p_oleRdr, "SKM_SHO_NM")         '商品名
                    tempDR("RA032_IRISU") = .GetDouble(.p_oleRdr, "SKM_IRISU")          '入数
                    tempDR("RA032_SU") = .GetDouble(.p_oleRdr, "SKM_SU")             '数
                    tempDR("RA032_GEN_TAN") = .GetDouble(.p_oleRdr, "SKM_GEN_TAN")        '原単価
                    tempDR("RA032_GEN_GAK") = .GetDouble(.p_oleRdr, "SKM_GEN_KIN")        '原価額

                    ' Counts the rows added, so an empty result can be told apart from a
                    ' successful one after the loop.
                    rowCNT = rowCNT + 1

                    dsTemp.Tables(0).Rows.Add(tempDR)

                Loop

                ' The reader is closed and cleared before the result is decided, so the next query
                ' can open a fresh one.
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                'データが取得できない場合処理を終了
                If rowCNT = 0 Then
                    ' No matching rows: a message is shown and the caller skips this list.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                    Return False
                Else
                    Return True
                End If

            Else
                ' When OpenReader fails, closing the reader may itself throw, so that close is
                ' guarded and any error is ignored.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch
                End Try
                Return False

            End If

        End With

        Return True

    End Function

    '仕入明細リスト作成用ＳＱＬ作成
    Public Function LPstrMakeIsanSQL() As String

        ''「件数カウント用selectSQL」作成

        strSQL = _
            "select "
        ' Builds the query for the total and detail lists into the strSQL field and also returns
        ' it. The columns, join and filter are the same as in LPstrMakeSQL.
        strSQL = strSQL & " ITTSKG.SKG_TRI_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_S_SIDE, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_TRI_NM, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_KEIJO, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_DAT_KBN2, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_SEI_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_DEN_KIN, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_BUMON_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_DEN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_JYU_DT, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_DEN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_TA_KBN, " & vbCrLf
        strSQL = strSQL & " ITTSKG.SKG_JYU_DT, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_DEN_GYO, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_DAT_KBN2, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_SU, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_GEN_TAN, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_GEN_KIN, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_SHO_NM, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_IRISU, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_SHO_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_TSHO_CD, " & vbCrLf
        strSQL = strSQL & " ITTSKM.SKM_SIHARAI " & vbCrLf
        strSQL = strSQL & " from ITTSKG left join ITTSKM " & vbCrLf
        strSQL = strSQL & " on (ITTSKG.SKG_TRI_CD = ITTSKM.SKM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_KEIJO = ITTSKM.SKM_KEIJO) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_SEI_CD = ITTSKM.SKM_SEI_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_MSE_CD = ITTSKM.SKM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_DEN_NO = ITTSKM.SKM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_NOU_DT = ITTSKM.SKM_NOU_DT) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_DAT_KBN2 = ITTSKM.SKM_DAT_KBN2) " & vbCrLf
        strSQL = strSQL & " and (ITTSKG.SKG_JYU_DT = ITTSKM.SKM_JYU_DT) " & vbCrLf
        strSQL = strSQL & " where Format(ITTSKG.SKG_JYU_DT,'yyyy/MM/dd hh:mm:ss') = "
        strSQL = strSQL & "Format(CDATE('" & CDate(p_STRUpdateYMD) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
        ' Billing code, store and data kind come before delivery date and slip, so the rows arrive
        ' grouped per billing code and store for the total and detail lists.
        strSQL = strSQL & " order by ITTSKG.SKG_TRI_CD,ITTSKG.SKG_S_SIDE,ITTSKG.SKG_KEIJO," & _
                                    "ITTSKG.SKG_SEI_CD,ITTSKG.SKG_MSE_CD,ITTSKG.SKG_DAT_KBN2," & _
                                    "ITTSKG.SKG_NOU_DT,ITTSKG.SKG_DEN_NO,ITTSKM.SKM_DEN_GYO " & vbCrLf

        ' The caller ignores this return value and passes the strSQL field instead; both hold the
        ' same text.
        Return strSQL

    End Function

    ''' <summary>
    ''' ＤＳ作成処理
    ''' </summary>
    ''' <returns>True：成功　False：失敗</returns>
    ''' <remarks></remarks>
    Public Function LPblnCreateIsanDS(ByVal strSQL As String) As Boolean

        ' Same row mapping as LPblnCreateDS, plus billing and store names found in ITMCOP for the
        ' current chain and vendor. Errors from the name lookup are swallowed, so the list is
        ' still built with blank names; errors from the main query show the exception text, write
        ' a log entry and return False.
        Dim rowCNT As Integer = 0
        Dim wkComCD As String
        Dim wkSeiCD As String
        Dim wkMseCD As String
        Dim wkSeiNM As String
        Dim wkMseNM As String
        Dim i As Integer

        ' dsTemp is replaced from the schema at strSchemaPath, which btnStart_Click sets before
        ' this call.
        Me.dsTemp = Nothing
        Me.dsTemp = New System.Data.DataSet
        Me.dsTemp.ReadXmlSchema(strSchemaPath)

        ' The lookup arrays start with one slot, and each read row grows them by one.
        Dim arwkSeiName(0) As String
        Dim arwkSeiCD(0) As String
        Dim arwkMseName(0) As String
        Dim arwkMseCD(0) As String
        Dim strSQL2 As String

        ' Chain and vendor codes pass through ReSNGL before being placed between quotes. The name
        ' column is selected twice, and both name arrays are filled from COP_MSE_NM.
        strSQL2 = " SELECT COP_MSE_CD,COP_MSE_NM,COP_HSI_CD,COP_MSE_NM FROM ITMCOP " & _
                   " WHERE COP_SYA_CD='" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' AND COP_TRI_CD ='" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        Dim iCnt As Integer
        With ITZ99Z.p_ITZ09D
            ' Any exception from the lookup is caught and ignored, leaving the arrays with
            ' whatever rows were read before it.
            Try
                'Access用SQL発行
                If .OpenReader(.p_oleRdr, strSQL2) = True Then
                    Do While .p_oleRdr.Read
                        iCnt = iCnt + 1
                        ' After n rows each array has n+1 slots: rows are stored at 0 to n-1 and
                        ' the last slot stays Nothing. With two rows, for example, the arrays have
                        ' length 3 and slot 2 is Nothing.
                        ReDim Preserve arwkSeiName(iCnt)
                        ReDim Preserve arwkSeiCD(iCnt)
                        ReDim Preserve arwkMseName(iCnt)
                        ReDim Preserve arwkMseCD(iCnt)
                        ' The store key joins the billing code and the store code, matching how
                        ' wkComCD is built from SKG_SEI_CD and SKG_MSE_CD below: billing "01" and
                        ' store "005" give "01005".
                        arwkMseCD(iCnt - 1) = .GetString(.p_oleRdr, "COP_HSI_CD") & .GetString(.p_oleRdr, "COP_MSE_CD")
                        arwkMseName(iCnt - 1) = .GetString(.p_oleRdr, "COP_MSE_NM")
                        arwkSeiCD(iCnt - 1) = .GetString(.p_oleRdr, "COP_HSI_CD")
                        ' The billing name is looked up by COP_HSI_CD alone, while the store name
                        ' needs the joined key.
                        arwkSeiName(iCnt - 1) = .GetString(.p_oleRdr, "COP_MSE_NM")
                    Loop
                    .p_oleRdr.Close()
                End If
                .p_oleRdr = Nothing
            Catch excwk As Exception
            End Try
        End With


        ' The main query runs on ITO99Z's connection, while the name lookup above used ITZ99Z's.
        With ITO99Z.p_ITZ09D

            Try

                If .OpenReader(.p_oleRdr, strSQL) = True Then

                    Do While .p_oleRdr.Read
                        '新しい行を追加(add a new row)
                        tempDR = dsTemp.Tables(0).NewRow

                        'TABLEのカラムに値を設定する
                        wkComCD = .GetString(.p_oleRdr, "SKG_SEI_CD") & .GetString(.p_oleRdr, "SKG_MSE_CD")    'CD連結
                        ' Both names are cleared for each row, so a row with no match never
                        ' inherits the names of the row before.
                        wkSeiCD = .GetString(.p_oleRdr, "SKG_SEI_CD")
                        wkMseNM = String.Empty
                        wkSeiNM = String.Empty
                        ' A linear scan over the whole lookup array for each report row. Until
                        ' both names are found, a later match overwrites an earlier one.
                        For i = 0 To arwkSeiCD.Length - 1
                            If wkComCD = arwkMseCD(i) Then
                                wkMseNM = arwkMseName(i)
                            End If
                            If wkSeiCD = arwkSeiCD(i) Then
                                wkSeiNM = arwkSeiName(i)
                            End If
                            ' Stops scanning as soon as both names are non-empty.
                            If wkMseNM <> String.Empty And wkSeiNM <> String.Empty Then
                                Exit For
                            End If
                        Next
                        tempDR("RA032_RCV_DT") = .GetDate(.p_oleRdr, "SKG_JYU_DT")            '受信日時
                        tempDR("RA032_DAT_KBN") = .GetString(.p_oleRdr, "SKG_DAT_KBN2")        'データ区分'SKG_DAT_KBN→SKG_DAT_KBN2へ
                        tempDR("RA032_TRI_CD") = .GetString(.p_oleRdr, "SKG_TRI_CD")          '取引先コード
                        tempDR("RA032_TRI_NM") = .GetString(.p_oleRdr, "SKG_TRI_NM")          '取引先名
                        tempDR("RA032_S_SIDE") = .GetString(.p_oleRdr, "SKG_S_SIDE")          '送信サイド
                        tempDR("RA032_KEIJO") = .GetString(.p_oleRdr, "SKG_KEIJO")           '計上日付
                        tempDR("RA032_BUMON") = .GetString(.p_oleRdr, "SKG_BUMON_CD")         '部門
                        If .GetString(.p_oleRdr, "SKG_NOU_DT") <> String.Empty Then          '納品日
                            tempDR("RA032_NOU_DT") = Mid$(.GetString(.p_oleRdr, "SKG_NOU_DT"), 1, 4) & "/" & _
                                                     Mid$(.GetString(.p_oleRdr, "SKG_NOU_DT"), 5, 2) & "/" & _
                                                     Mid$(.GetString(.p_oleRdr, "SKG_NOU_DT"), 7, 2)
                        Else
                            tempDR("RA032_NOU_DT") = ""
                        End If
                        tempDR("RA032_SEI_CD") = wkSeiCD          '請求コード
                        tempDR("RA032_MSE_CD") = .GetString(.p_oleRdr, "SKG_MSE_CD")          '店コード
                        ' Blank names come through when ITMCOP has no match or the lookup failed.
                        tempDR("RA032_SEI_NM") = wkSeiNM          '請求先名
                        tempDR("RA032_MSE_NM") = wkMseNM          '店名
                        tempDR("RA032_DEN_KBN") = .GetString(.p_oleRdr, "SKG_DEN_KBN")        '伝票区分
                        tempDR("RA032_TA_KBN") = .GetString(.p_oleRdr, "SKG_TA_KBN")          '他区分
                        tempDR("RA032_DEN_NO") = .GetString(.p_oleRdr, "SKG_DEN_NO")          '伝票番号
                        tempDR("RA032_DEN_KIN") = .GetString(.p_oleRdr, "SKG_DEN_KIN")        '伝票金額
                        tempDR("RA032_GYO_NO") = .GetString(.p_oleRdr, "SKM_DEN_GYO")        '行番号
                        tempDR("RA032_JAN_CD") = .GetString(.p_oleRdr, "SKM_JAN_CD")         'ＪＡＮコード
                        tempDR("RA032_SHO_CD") = .GetString(.p_oleRdr, "SKM_SHO_CD")         '商品コード
                        tempDR("RA032_TSHO_CD") = .GetString(.p_oleRdr, "SKM_TSHO_CD")        '他商品コード
                        tempDR("RA032_SHO_NM") = .GetString(.p_oleRdr, "SKM_SHO_NM")         '商品名
                        tempDR("RA032_IRISU") = .GetDouble(.p_oleRdr, "SKM_IRISU")          '入数
                        tempDR("RA032_SU") = .GetDouble(.p_oleRdr, "SKM_SU")             '数
                        tempDR("RA032_GEN_TAN") = .GetDouble(.p_oleRdr, "SKM_GEN_TAN")        '原単価
                        tempDR("RA032_GEN_GAK") = .GetDouble(.p_oleRdr, "SKM_GEN_KIN")        '原価額

                        rowCNT = rowCNT + 1

                        dsTemp.Tables(0).Rows.Add(tempDR)

                    Loop

                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                    'データが取得できない場合処理を終了
                    If rowCNT = 0 Then
                        ' Same empty-result rule as LPblnCreateDS: message, then False.
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        Return False
                    End If

                Else

                    ' This close is not guarded separately; if it throws, the Catch below logs the
                    ' error and returns False.
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                End If

            Catch excwk As Exception
                ' The exception text is shown to the user and logged under the name
                ' "LPblnCreateDS".
                MsgBox(excwk.ToString)
                ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", excwk.Message)
                Return False
            End Try

        End With

        Return True

    End Function

    ''' <summary>
    ''' Turns a value into SQL literal text. A DBNull value becomes "NULL", or, when blnReplace is
    ''' set, the quoted default for strings and the default (or "0" if it is empty) for other
    ''' values. A non-null string goes between quotes after ReSNGL; a number is used as its CStr
    ''' text, so 12 becomes "12".
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean _
        , Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String

        '--未使用コントロールの場合
        If IsDBNull(objCol) = True Then
            ' With replacement, a null string column with an empty default becomes two quote
            ' marks, not NULL.
            If blnReplace = True Then
                '--置換えを行う場合
                If blnString = True Then
                    LPstrEditSQL = "'" & txtDefault & "'"
                Else
                    If txtDefault = String.Empty Then
                        LPstrEditSQL = "0"
                    Else
                        LPstrEditSQL = txtDefault
                    End If
                End If
            Else
                '--置換えを行わない場合
                LPstrEditSQL = "NULL"
            End If

        Else
            '--未使用コントロールでない場合
            Dim strTemp As Object
            ' The value is turned into text once; the string branch passes that text through
            ' ReSNGL before quoting it.
            strTemp = CStr(objCol)

            If blnString = True Then
                LPstrEditSQL = "'" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(strTemp)) & "'"
            Else
                LPstrEditSQL = CStr(strTemp)
            End If
        End If

    End Function

    ''' <summary>
    ''' Builds one ", column = value" fragment for an UPDATE. It returns an empty string when the
    ''' row value is DBNull, a blank string, or a number whose Val is 0; otherwise it sets
    ''' blnUpdated.
    ''' </summary>
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean _
            , ByVal strColName As String, ByVal strColName2 As String, ByRef dr As DataRow _
            , ByVal blnString As Boolean, Optional ByVal blnComma As Boolean = True) As String

        '行項目がＤＢのカラム値と異なる場合
        If IsDBNull(dr(strColName)) = True Then
            ' Skipped columns return without touching blnUpdated, so the caller's flag reflects
            ' only the columns actually written.
            Return String.Empty
        Else
            If blnString = True Then
                If Trim(dr(strColName)) = String.Empty Then
                    Return String.Empty
                End If
            Else
                ' Val treats non-numeric text as 0, so such a value is skipped just like a real
                ' zero.
                If Val(dr(strColName)) = 0 Then
                    Return String.Empty
                End If
            End If
        End If

        Dim strSQL As String
        ' Each fragment starts on a new line. blnComma adds the separator, so the first column of
        ' a SET list should pass False: quantity 5 for column "SU" with the comma gives a line
        ' break followed by ",SU = 5".
        strSQL = vbCrLf
        If blnComma = True Then strSQL = strSQL & ","
        strSQL = strSQL & strColName2 & " = "
        strSQL = strSQL & LPstrEditSQL(dr(strColName), blnString)
        ' The flag is set only to True here and never reset, so one call that writes a column is
        ' enough to mark the whole statement as changed.
        blnUpdated = True

        Return strSQL

    End Function
#End Region

    ''' <summary>
    ''' Scheduled entry point. It loads the configuration, applies the saved check box states,
    ''' builds a separate ITO99Z on the database path named in the system configuration, then runs
    ''' btnStart_Click with no user input.
    ''' </summary>
    Public Function sche_dateGet() As String
        ' Setting this first makes btnStart_Click skip the confirmation box.
        sche_flg = True

        ' Unlike OnLoad, the result of this load is not checked. Only the three check boxes take
        ' their saved states, which decide which lists print.
        ITZ99Z.p_ITZ09E.GetConfFile("ITOPCP01", "ITOPCP01")
        ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.chkProof, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0))
        ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.chkGokei, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0))
        ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.chkMeisai, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0))

        Dim str As String

        ' A fresh context is built and its fields are copied one by one from ITZ99Z, so the
        ' scheduled run shares ITZ99Z's helpers and chain and vendor identity but uses its own
        ' data connection.
        ITO99Z = New ITOP.ClsITO99Z(False)
        ITO99Z.p_ITZ09A = ITZ99Z.p_ITZ09A
        ITO99Z.p_ITZ09B = ITZ99Z.p_ITZ09B
        ITO99Z.p_ITZ09C = ITZ99Z.p_ITZ09C
        ITO99Z.p_ITZ09E = ITZ99Z.p_ITZ09E
        ITO99Z.blnDebug = ITZ99Z.blnDebug
        ITO99Z.blnITTMR = ITZ99Z.blnITTMR
        ITO99Z.BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
        ITO99Z.MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED
        ITO99Z.p_intChainMod = ITZ99Z.p_intChainMod
        ITO99Z.p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted
        ITO99Z.p_strChainCD = ITZ99Z.p_strChainCD
        ITO99Z.p_strChainNM = ITZ99Z.p_strChainNM
        ITO99Z.p_strReportPath = ITZ99Z.p_strReportPath
        ITO99Z.p_strSchemaPath = ITZ99Z.p_strSchemaPath
        ITO99Z.p_strSysEnv = ITZ99Z.p_strSysEnv
        ITO99Z.p_strVenderCD = ITZ99Z.p_strVenderCD
        ITO99Z.p_strVenderNM = ITZ99Z.p_strVenderNM
        ITO99Z.p_strVerNo = ITZ99Z.p_strVerNo
        ITO99Z.p_strVersion = ITZ99Z.p_strVersion
        ITO99Z.REPORTFLD = ITZ99Z.REPORTFLD
        ITO99Z.SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY
        ' The connection that the new context created for itself is closed before its data holder
        ' is replaced below.
        ITO99Z.p_ITZ09D.p_oleCon.Close()

        Dim rowsConfInfo() As DataRow = Nothing 'システムコンフィグのデータ行
        Dim strKey As String = "KUBUN='OUT_DBPATH'"
        Dim strwk As String
        ' Looks up the system configuration row with KUBUN 'OUT_DBPATH'; the first match gives the
        ' database path.
        rowsConfInfo = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strKey)
        If rowsConfInfo.Length > 0 Then
            strwk = rowsConfInfo(0).Item("VALUE")
            ' Only a non-blank value is taken. With no row or a blank value, str is never assigned
            ' before it is passed on.
            If Trim(strwk) <> String.Empty Then
                str = strwk
            End If
        End If

        ITO99Z.p_ITZ09D = Nothing
        ' The new data holder for the scheduled run is built on that path, and the helper created
        ' next uses it together with the copied chain and vendor codes.
        ITO99Z.p_ITZ09D = New ITOP.ClsITO09D(str, False)
        ITO99Z.p_strDBPath = str
        ' The helper receives the new data holder cast to its concrete type, along with the copied
        ' chain and vendor codes.
        ITO99Z.p_ITZ09G = New ITOP.ClsITO09G(CType(ITO99Z.p_ITZ09D, ITOP.ClsITO09D), ITO99Z.p_strChainCD, ITO99Z.p_strVenderCD)

        Try
            ' The click handler is called directly with placeholder arguments; it uses neither of
            ' them.
            Me.btnStart_Click(New Object, New System.EventArgs)
        Finally
            ' The connection opened for the scheduled run is closed after the whole receive and
            ' print sequence ends, whether it returns or fails.
            ITO99Z.p_ITZ09D.p_oleCon.Close()
        End Try

    End Function

End Class

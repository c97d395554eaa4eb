#Region "コメント"
'************************************************************************************************
' システム名    :新ＰＯＳシステム
' サブシステム名:ＰＯＳ管理システム
' コンポーネント名：受信処理（ＩＴB／ＩＴＩ）
' 　クラス名    ：ClsITI011 (MDI040_ITI01)
' 　関連処理    ：仕入計上情報受信処理
'************************************************************************************************
#End Region
Option Explicit On

Imports ITIP.ClsITI099
Imports ITZP.ClsITZ013
Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ014
Imports ITZP.ClsITZ99Z
Imports System.ComponentModel

''' <summary>
''' Runs the purchase-posting receive screen and can print two reports from the received data: a
''' proof list and a discrepancy statement. On Start, after a confirmation, ClsITI012 downloads the
''' file and ClsITI013 imports it. The import's update timestamp is copied into p_STRUpdateYMD. Each
''' checked report then follows the same chain: a Make method writes the query into the strSQL
''' field, strSchemaPath is looked up from system config, and a CreateDS method reads the schema
''' into dsTemp and fills it row by row. A ClsITZ014 instance then prints dsTemp. Form settings are
''' loaded in OnLoad, and checkbox states are saved when the exit toolbar button closes the form.
''' </summary>
Public Class ClsITI011
    Inherits ITZP.ClsITZ013

    ''' <summary>
    ''' Either created by the parameterless constructor or handed in by the other one. Every config
    ''' lookup, message box, database reader, date edit and log write in this form goes through it.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z

    ''' <summary>
    ''' Passed on to each new ClsITI012 and ClsITI013 created in btnStart_Click.
    ''' </summary>
    Public ITI099 As ClsITI099

    '>>>#2014/04/14
    Public p_STRUpdateYMD As String     '受信時(更新年月日)をセット
    ''' <summary>
    ''' Shared hand-off between the Make methods and btnStart_Click. It is overwritten by each
    ''' report's Make call, so the build must run right before the matching CreateDS call.
    ''' </summary>
    Public strSQL As String     'SQL記述
    '<<<#2014/04/14

#Region "Constant"
    ''' <summary>
    ''' The same file ID is given to both the downloader and the importer, so both work on one file
    ''' kind.
    ''' </summary>
    Const c_ReceiveFileNM As String = "TIYFMT"
    ''' <summary>
    ''' Format name passed to the importer; fixed-length layout is the only format this screen uses.
    ''' </summary>
    Const c_Format_fix As String = "FIXED"
    ''' <summary>
    ''' This key and the next one select the form's own settings file. They are used together by
    ''' GetConfFile on load, DropConfData on close and PutConfFile on save.
    ''' </summary>
    Const c_ITIP As String = "ITIP"
    Const c_ITI01 As String = "ITI01"
    ''' <summary>
    ''' Appended to the form name to build the start and end entries of the operation history.
    ''' </summary>
    Const c_Start As String = "開始"
    Const c_Finish As String = "終了"
    Const c_Kakunin As String = "確認"
    ''' <summary>
    ''' Text shown in the confirmation box that gates each run.
    ''' </summary>
    Const c_Msg As String = "仕入計上受信処理を開始します"


#End Region

#Region "Variables"

    ''' <summary>
    ''' Cleared and rebuilt from system config before each report, and left holding the last
    ''' report's path.
    ''' </summary>
    Public strReportPath As String   '帳票格納パス
    ''' <summary>
    ''' Key used to look up both the SCHEMA and REPORT config rows for the proof list, and also
    ''' passed to PrepareReport.
    ''' </summary>
    Dim strReportID As String = "RPTITI012"   '帳票クラスへ渡すパラメータ

    ''' <summary>
    ''' Same role as strReportID, but for the discrepancy statement.
    ''' </summary>
    Dim strReportID2 As String = "RPTITI013"

    ''' <summary>
    ''' Must be filled before LPblnCreateDS or LPblnCreateIsanDS runs, because both read their table
    ''' layout from this path.
    ''' </summary>
    Public strSchemaPath As String   'スキーマファイルパス

    Public dsTempProof As DataSet   'スキーマファイルコピー用

    Public dsTempIsan As DataSet

    ''' <summary>
    ''' Replaced with a fresh DataSet on every CreateDS call, so it always holds only the last
    ''' report's rows.
    ''' </summary>
    Public dsTemp As New DataSet   '加工スキーマ用
    ''' <summary>
    ''' Row being filled inside a CreateDS loop; it is added to dsTemp at the end of each iteration.
    ''' </summary>
    Public tempDR As DataRow

    ''' <summary>
    ''' LPblnCreateDS sets this to "ON" when the proof list finds no rows, and LPblnCreateIsanDS
    ''' then skips its own empty-data message. btnStart_Click clears it at the start of each run.
    ''' </summary>
    Dim strMsgFLG As String

#End Region

    '<<<#2014/04/14
    Const c_STRJOUKYO1 As String = "違算有"
    ''' <summary>
    ''' Status labels written to RI013_JOK_KBN, each paired with the code of the same number below,
    ''' which goes to RI013_JOK_HNT.
    ''' </summary>
    Const c_STRJOUKYO2 As String = "差異有"
    Const c_STRJOUKYO3 As String = "諸伝票分"
    Const c_STRJOUKYO4 As String = "仕入計上無"
    Const c_STRJOUKYO5 As String = "一致"
    ''' <summary>
    ''' LPblnCreateIsanDS writes codes 2 to 5. Code 3 overrides whatever status was set earlier for
    ''' a row.
    ''' </summary>
    Const c_STRJOUKYO1_HANTEI As String = "1"
    Const c_STRJOUKYO2_HANTEI As String = "2"
    Const c_STRJOUKYO3_HANTEI As String = "3"
    Const c_STRJOUKYO4_HANTEI As String = "4"
    Const c_STRJOUKYO5_HANTEI As String = "5"
    '<<<#2014/04/14

    Public Sub New()
        ' The base form must be built before the designer controls are created on it.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The parameterless constructor gives this form its own fresh helper objects instead of
        ' shared ones.
        ITZ99Z = New ITZP.ClsITZ99Z()
        ITI099 = New ClsITI099()

    End Sub

    ''' <summary>
    ''' Keeps the caller's helper objects, so settings and state held in them are shared with the
    ''' caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITI099 As ClsITI099)
        MyBase.New()
        Me.InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITI099 = paraITI099

    End Sub

#Region "Evens"
    ''' <summary>
    ''' Loads this screen's settings and applies them to the form and its controls. If GetConfFile
    ''' fails, no control settings are applied and no start entry is logged.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyBase.OnLoad(e)

        With ITZ99Z.p_ITZ09E

            '共通設定の取得
            If .GetConfFile(c_ITIP, c_ITI01) Then
                ' The first table of the loaded function config drives the form properties and
                ' each listed control's properties.
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))

                'コントロール
                .SetCtlProp(Me.Name, grpMode, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, grpReport, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, rdoNormal, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, rdoRereceive, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, chkProof, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, chkIsan, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, btnStart, .p_dsFuncConf.Tables(0))

                ' Only for this one chain code is the server label filled and shown.
                If ITZ99Z.p_strChainCD = "4902220000005" Then
                    setTaltanoServerText()
                End If

                ' The main toolbar is hidden, so closing is done through ctlToolBar_Exit.
                ctlToolBar.Visible = False
                Me.Refresh()

                'ログ記録-開始
                ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + c_Start)

            End If

        End With

    End Sub

    ''' <summary>
    ''' The body is empty and MyBase.OnClosing is not called, so handlers on the Closing event are
    ''' not raised for this form.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)

    End Sub
    ''' <summary>
    ''' Drops the loaded settings, then logs the end entry; the logged form name still comes from
    ''' this form.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'ログ記録-終了
        ITZ99Z.p_ITZ09E.DropConfData(c_ITIP, c_ITI01)
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + c_Finish)

        MyBase.OnClosed(e)
    End Sub

    ''' <summary>
    ''' Both toolbars share this handler, but the index is always taken from ctlToolBar_Exit's
    ''' buttons. A button from the other toolbar gives IndexOf -1 and matches no case.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        Dim idx As Integer          '格納変数_ボタンインデックス
        '閉じるボタン押下処理
        idx = Me.ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        Select Case idx
            '閉じるボタンが押された場合
            Case 0
                ' Saves the checkbox states before closing, so the next OnLoad restores them.
                LP_ConfSaveProc()
                Me.Close()
        End Select

    End Sub

    ''' <summary>
    ''' Runs one full receive. It downloads, imports, then prints the proof list and the discrepancy
    ''' statement when their boxes are checked and the importer reports blnPrinted. The form stays
    ''' disabled with a wait cursor until LBL_END, except on the missing-report-path exit, which
    ''' restores them itself.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim ITZ013 As ClsITI012
        Dim ITI013 As ClsITI013

        Dim Rows() As DataRow
        '>>>#2014/04/14
        Dim strSchemaFileName As String = ""
        '<<<#2014/04/14

        '"仕入計上受信処理を開始します　＜実行＞　＜終了＞"
        'メッセージ表示
        If Not ITZ99Z.p_ITZ09C.ShowMsgBox(94, c_Msg, c_Kakunin) = MsgBoxResult.No Then

            Me.Cursor = Cursors.WaitCursor
            ' Blocks further clicks while the long-running steps execute.
            Me.Enabled = False

            ' Cleared per run, so the discrepancy statement's silent-on-empty rule applies only
            ' when this run's proof list was empty.
            strMsgFLG = ""
            ITZ013 = New ClsITI012(ITZ99Z, ITI099)
            ITZ013.strFileID = c_ReceiveFileNM
            ' The re-receive radio button switches the downloader into its re-receive mode.
            ITZ013.p_blnSaiJyushin = rdoRereceive.Checked
            ' Import runs only after a successful download. The downloaded file name and the
            ' lngCMHNO value are handed to the importer.
            If ITZ013.BiginDownload() Then
                ITI013 = New ClsITI013(ITZ99Z, ITI099)
                ITI013.p_strFileID = c_ReceiveFileNM
                ITI013.p_strFormat = c_Format_fix
                ITI013.p_strFilePath = ITZ013.strOutfileName
                ' The timestamp copied on the next line is read before ImportData runs. Both
                ' report queries then match only rows whose add or update time equals it.
                ITI013.p_intCMHNO = ITZ013.lngCMHNO
                '>>>#2014/04/14
                p_STRUpdateYMD = ITI013.p_STRUpdateTime
                '<<<#2014/04/14
                If ITI013.ImportData Then
                    ' Nothing is printed when the import brought in no data rows.
                    If ITI013.p_blnContainsData Then
                        'プルーフリスト作成・印刷
                        If chkProof.Checked And ITI013.blnPrinted Then

                            'データセット作成
                            LPstrMakeSQL()

                            ' Reset so that a missing or DBNull SCHEMA config row leaves it empty
                            ' and leads to message 4.
                            strSchemaPath = String.Empty
                            ' GetConfInfo fills Rows, and only the first returned row's VALUE is
                            ' used as the file name under p_strSchemaPath.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), Rows) Then
                                If Not IsDBNull(Rows(0).Item("VALUE")) Then
                                    strSchemaFileName = CType(Rows(0).Item("VALUE"), String)
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchemaFileName)
                                End If
                            End If

                            ' Without a schema this report is skipped, but the run still goes on
                            ' to the discrepancy statement.
                            If strSchemaPath = String.Empty Then
                                '*****スキーマファイルが見つかりません
                                ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                            Else

                                ' Passes the strSQL field just built by LPstrMakeSQL.
                                If LPblnCreateDS(strSQL) Then
                                    '帳票作成モジュール呼出（マテハン以外）

                                    Me.Enabled = False

                                    ' Reset so that a missing REPORT config row is detected below.
                                    strReportPath = String.Empty

                                    If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), Rows) Then
                                        If Not IsDBNull(Rows(0).Item("VALUE")) Then
                                            strSchemaFileName = CType(Rows(0).Item("VALUE"), String)
                                            strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strSchemaFileName)
                                        End If
                                    End If

                                    ' Unlike the missing-schema case, this exits the whole
                                    ' handler. The discrepancy statement is therefore not
                                    ' attempted.
                                    If strReportPath = String.Empty Then
                                        'レポートファイルが見つかりません
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)

                                        Me.Cursor = Cursors.Default
                                        Me.Enabled = True
                                        Exit Sub

                                    Else
                                        Dim rpt As ITZP.ClsITZ014

                                        rpt = New ITZP.ClsITZ014(ITZ99Z)

                                        ' The report receives the dsTemp that LPblnCreateDS has
                                        ' just filled.
                                        rpt.PrepareReport(strReportPath, strReportID, dsTemp)

                                        ' A failed print jumps to LBL_END and skips the
                                        ' discrepancy statement.
                                        If Not rpt.PrintReport() Then
                                            GoTo LBL_END
                                        End If
                                    End If
                                End If
                            End If

                        End If
                        '<<<#2014/04/14
                        '違算明細書作成・印刷
                        If chkIsan.Checked And ITI013.blnPrinted Then

                            'データセット作成
                            LPstrMakeIsanSQL()

                            ' Same lookup as for the proof list, but keyed by strReportID2.
                            ' LPstrMakeIsanSQL has already overwritten strSQL.
                            strSchemaPath = String.Empty
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID2, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), Rows) Then
                                If Not IsDBNull(Rows(0).Item("VALUE")) Then
                                    strSchemaFileName = CType(Rows(0).Item("VALUE"), String)
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchemaFileName)
                                End If
                            End If

                            If strSchemaPath = String.Empty Then
                                '*****スキーマファイルが見つかりません
                                ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                            Else

                                ' If it returns False, no message is shown here; LPblnCreateIsanDS
                                ' shows its own.
                                If LPblnCreateIsanDS(strSQL) Then
                                    '帳票作成モジュール呼出（マテハン以外）

                                    Me.Enabled = False

                                    strReportPath = String.Empty

                                    If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID2, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), Rows) Then
                                        If Not IsDBNull(Rows(0).Item("VALUE")) Then
                                            strSchemaFileName = CType(Rows(0).Item("VALUE"), String)
                                            strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strSchemaFileName)
                                        End If
                                    End If

                                    ' Here a missing report path only shows the message and falls
                                    ' through to LBL_END.
                                    If strReportPath = String.Empty Then
                                        '帳票格納パスが見つかりません
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)

                                    Else
                                        Dim rpt2 As ITZP.ClsITZ014

                                        rpt2 = New ITZP.ClsITZ014(ITZ99Z)

                                        rpt2.PrepareReport(strReportPath, strReportID2, dsTemp)

                                        ' The print result is not checked, because nothing follows
                                        ' it in the run.
                                        rpt2.PrintReport()

                                    End If
                                End If
                            End If


                        End If
                    End If
                End If
            End If

' Shared end point for normal completion and the failed-print jump; it restores the cursor and
' re-enables the form.
LBL_END:
            Me.Cursor = Cursors.Default
            Me.Enabled = True

        End If
    End Sub
#End Region

#Region "共通関数"


    '-------------------------------------------------------------------------------
    '   機能:   共通設定保存処理（保存キー：チェックボックス状態）
    ' 　param:  None
    '   return: None
    '   備考:   
    '-------------------------------------------------------------------------------
    Private Sub LP_ConfSaveProc()

        ' Reads the loaded function config table, updates the rows that hold checkbox states, and
        ' writes the file back through PutConfFile.
        Dim ConfFuncDT As DataTable
        Dim i As Integer

        '共通設定テーブルを取得
        ConfFuncDT = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0)

        'Control
        For i = 0 To ConfFuncDT.Rows.Count - 1
            With ConfFuncDT

                ' Only rows with KUBUN CONTROL and Key3 CHECKED hold checkbox states, and Key2
                ' names the checkbox. Comparisons run late-bound on the row objects.
                If .Rows(i)("KUBUN") = "CONTROL" And .Rows(i)("Key3") = "CHECKED" Then
                    Select Case .Rows(i)("Key2")
                        Case "chkProof"
                            ' CStr(True).ToUpper gives "TRUE" and CStr(False).ToUpper gives
                            ' "FALSE", which is the form saved to the file.
                            .Rows(i)("VALUE") = CStr(chkProof.Checked).ToUpper
                        Case "chkIsan"
                            .Rows(i)("VALUE") = CStr(chkIsan.Checked).ToUpper
                    End Select
                End If
            End With
        Next

        'データセット更新
        ConfFuncDT.AcceptChanges()

        '設定保存関数コール（ローカル保存）
        ITZ99Z.p_ITZ09E.PutConfFile(c_ITIP, c_ITI01)

        'メモリ解放
        ConfFuncDT = Nothing

    End Sub
#End Region

#Region "追加関数"
    ''' <summary>
    ''' Builds the proof-list query into the strSQL field and has no Return, so the caller uses the
    ''' field, not the function result. It joins slip headers to their detail lines and to the
    ''' matching discrepancy header and detail rows.
    ''' </summary>
    Public Function LPstrMakeSQL()

        strSQL = ""

        ' The column list must contain every field name LPblnCreateDS reads, because the reader
        ' looks columns up by name.
        strSQL = "SELECT "                                       '2014/04/14
        strSQL += " ITTKSH.KSH_SYA_CD   " & vbNewLine            '車輌見出しデータ(KSH_SYA_CD)	車輌CD
        strSQL += ",ITTKSH.KSH_BST_CD   " & vbNewLine            '車輌見出しデータ(KSH_BST_CD)	分類部門CD
        strSQL += ",ITTKSH.KSH_MSE_CD   " & vbNewLine            '車輌見出しデータ(KSH_MSE_CD)	売場CD
        strSQL += ",ITTKSH.KSH_SEI_CD   " & vbNewLine            '車輌見出しデータ(KSH_SEI_CD)	店コード
        strSQL += ",ITTKSH.KSH_TRI_CD   " & vbNewLine            '車輌見出しデータ(KSH_TRI_CD)	取引先CD
        strSQL += ",ITTKSH.KSH_NOU_DT   " & vbNewLine            '車輌見出しデータ(KSH_NOU_DT)	納品日
        strSQL += ",ITTKSH.KSH_JUR_DT   " & vbNewLine            '車輌見出しデータ(KSH_JUR_DT)	受領日
        strSQL += ",ITTKSH.KSH_DEN_NO   " & vbNewLine            '車輌見出しデータ(KSH_DEN_NO)	伝票番号
        strSQL += ",ITTKSH.KSH_REN_NO   " & vbNewLine            '車輌見出しデータ(KSH_REN_NO)	連番
        strSQL += ",ITTKSH.KSH_DAT_KBN  " & vbNewLine            '車輌見出しデータ(KSH_DAT_KBN)	データ区分
        strSQL += ",ITTKSH.KSH_SYA_NM   " & vbNewLine             '車輌見出しデータ(KSH_SYA_NM)	車輌名
        strSQL += ",ITTKSH.KSH_SIM_DT   " & vbNewLine             '車輌見出しデータ(KSH_SIM_DT)	仕入日
        strSQL += ",ITTKSH.KSH_SEI_NM   " & vbNewLine             '車輌見出しデータ(KSH_SEI_NM)	店名
        strSQL += ",ITTKSH.KSH_JKN_NM   " & vbNewLine             '車輌見出しデータ(KSH_JKN_NM)	取引先名
        strSQL += ",ITTKSH.KSH_MSE_NM   " & vbNewLine         '車輌見出しデータ(KSH_MSE_NM)	売場名
        strSQL += ",ITTKSH.KSH_NNS_CD   " & vbNewLine         '車輌見出しデータ(KSH_NNS_CD)	納品先CD
        strSQL += ",ITTKSH.KSH_NOS_NM   " & vbNewLine         '車輌見出しデータ(KSH_NOS_NM)	納品先名
        strSQL += ",ITTKSH.KSH_TEI_KBN  " & vbNewLine   '車輌見出しデータ(KSH_TEI_KBN)定率区分
        strSQL += ",ITTKSH.KSH_ROT_KBN  " & vbNewLine   '車輌見出しデータ(KSH_ROT_KBN)特売区分
        strSQL += ",ITTKSM.KSM_JAN_CD   " & vbNewLine   '車輌明細データ(KSM_JAN_CD)	JANCD
        strSQL += ",ITTKSM.KSM_SHO_CD   " & vbNewLine   '車輌明細データ(KSM_SHO_CD)	商品外部CD
        strSQL += ",ITTKSM.KSM_SHO_KANA " & vbNewLine   '車輌明細データ(KSM_SHO_KANA)	商品名
        strSQL += ",ITTKSM.KSM_IRISU    " & vbNewLine   '車輌明細データ(KSM_IRISU)	入数
        strSQL += ",ITTKSM.KSM_HTN_KBN  " & vbNewLine   '車輌明細データ(KSM_HTN_KBN)	発注単位区分
        strSQL += ",ITTKSM.KSM_JTN_SU   " & vbNewLine   '車輌明細データ(KSM_JTN_SU)	実納品数
        strSQL += ",ITTKSM.KSM_SU       " & vbNewLine   '車輌明細データ(KSM_SU)		数量
        strSQL += ",ITTKSM.KSM_SIH_DT   " & vbNewLine   '車輌明細データ(KSM_SIH_DT)	賞味期限
        strSQL += ",ITTKSM.KSM_NOK_NM   " & vbNewLine   '車輌明細データ(KSM_NOK_NM)	納品確定者名
        strSQL += ",ITTKSM.KSM_NSK_GEN  " & vbNewLine   '車輌明細データ(KSM_NSK_GEN)	納品原単価
        strSQL += ",ITTKSM.KSM_NSK_GAK  " & vbNewLine   '車輌明細データ(KSM_NSK_GAK)	納品仮金額
        '>>>#2014/04/14
        strSQL += ",ITTSSM.SSM_HTK_KBN  " & vbNewLine   '差異明細データ(SSM_HTK_KBN) 発注区分
        '<<<#2014/04/14
        strSQL += ",ITTKSM.KSM_GYO_NO   " & vbNewLine   '車輌明細データ(KSM_GYO_NO)	行番号
        '>>>#2014/04/14
        strSQL += ",ITTSSH.SSH_TCY_DT   " & vbNewLine   '差異見出しデータ(SSH_TCY_DT)	検収日
        strSQL += ",ITTSSH.SSH_NGK_GOU  " & vbNewLine           '差異見出しデータ(SSH_NGK_GOU)	検収金額合計
        strSQL += ",ITTKSH.KSH_NGK_GOU  " & vbNewLine           '車輌見出しデータ(KSH_NGK_GOU)	納品額合計
        strSQL += ",ITTKSH.KSH_HSI_CD   " & vbNewLine           '車輌見出しデータ(KSH_HSI_CD)	発信者CD
        strSQL += ",ITTSSM.SSM_SU       " & vbNewLine   '差異明細データ(SSM_SU)	数量
        strSQL += ",ITTSSM.SSM_HTN_SU   " & vbNewLine         '差異明細データ(SSM_HTN_SU)	発注単位数
        strSQL += ",ITTSSM.SSM_GEN_GAK  " & vbNewLine   '差異明細データ(SSM_GEN_GAK) 原価金額
        strSQL += ",ITTKSH.KSH_KIK_CD   " & vbNewLine         '車輌見出しデータ(KSH_KIK_CD) 企業グループCD
        '<<<#2014/04/14
        strSQL += " FROM ((ITTKSH " & vbNewLine
        ' Detail lines are joined on all eight header key columns, including the serial number.
        strSQL += " LEFT JOIN ITTKSM " & vbNewLine
        strSQL += "     ON  (ITTKSH.KSH_SYA_CD  = ITTKSM.KSM_SYA_CD)  " & vbNewLine
        strSQL += "     AND (ITTKSH.KSH_BST_CD  = ITTKSM.KSM_BST_CD)  " & vbNewLine
        strSQL += "     AND (ITTKSH.KSH_MSE_CD  = ITTKSM.KSM_MSE_CD)  " & vbNewLine
        strSQL += "     AND (ITTKSH.KSH_SEI_CD  = ITTKSM.KSM_SEI_CD)  " & vbNewLine
        strSQL += "     AND (ITTKSH.KSH_TRI_CD  = ITTKSM.KSM_TRI_CD)  " & vbNewLine
        strSQL += "     AND (ITTKSH.KSH_NOU_DT  = ITTKSM.KSM_NOU_DT)  " & vbNewLine
        strSQL += "     AND (ITTKSH.KSH_DEN_NO  = ITTKSM.KSM_DEN_NO)  " & vbNewLine
        strSQL += "     AND (ITTKSH.KSH_REN_NO  = ITTKSM.KSM_REN_NO)) " & vbNewLine
        ' The discrepancy header is joined without the serial number. More than one discrepancy
        ' header with the same other keys would therefore repeat the detail rows.
        strSQL += " LEFT JOIN ITTSSH " & vbNewLine
        strSQL += "     ON  (ITTSSH.SSH_SYA_CD  = ITTKSH.KSH_SYA_CD)" & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_BST_CD  = ITTKSH.KSH_BST_CD)" & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_MSE_CD  = ITTKSH.KSH_MSE_CD)" & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_SEI_CD  = ITTKSH.KSH_SEI_CD)" & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_TRI_CD  = ITTKSH.KSH_TRI_CD)" & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_NOU_DT  = ITTKSH.KSH_NOU_DT)" & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_DEN_NO  = ITTKSH.KSH_DEN_NO))" & vbNewLine
        ' Discrepancy detail rows are matched line by line on the line number as well as the slip
        ' keys.
        strSQL += " LEFT JOIN ITTSSM " & vbNewLine
        strSQL += "     ON  (ITTSSM.SSM_SYA_CD  = ITTKSM.KSM_SYA_CD)" & vbNewLine
        strSQL += "     AND (ITTSSM.SSM_BST_CD  = ITTKSM.KSM_BST_CD)" & vbNewLine
        strSQL += "     AND (ITTSSM.SSM_MSE_CD  = ITTKSM.KSM_MSE_CD)" & vbNewLine
        strSQL += "     AND (ITTSSM.SSM_SEI_CD  = ITTKSM.KSM_SEI_CD)" & vbNewLine
        strSQL += "     AND (ITTSSM.SSM_TRI_CD  = ITTKSM.KSM_TRI_CD)" & vbNewLine
        strSQL += "     AND (ITTSSM.SSM_NOU_DT  = ITTKSM.KSM_NOU_DT)" & vbNewLine
        strSQL += "     AND (ITTSSM.SSM_DEN_NO  = ITTKSM.KSM_DEN_NO)" & vbNewLine
        strSQL += "     AND (ITTSSM.SSM_GYO_NO  = ITTKSM.KSM_GYO_NO)" & vbNewLine
        ' Keeps only rows touched by this import: the header and the detail must each have an add
        ' or update time equal to p_STRUpdateYMD to the second. CDate raises an error if
        ' p_STRUpdateYMD cannot be read as a date.
        strSQL += " WHERE (FORMAT(ITTKSH.KSH_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateYMD), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
        strSQL += " OR     FORMAT(ITTKSH.KSH_UPD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateYMD), "yyyy/MM/dd HH:mm:ss") & "')" & vbNewLine
        ' Because this detail condition sits in WHERE rather than in the join, headers with no
        ' matching detail row drop out of the result.
        strSQL += " AND   (FORMAT(ITTKSM.KSM_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateYMD), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
        strSQL += " OR     FORMAT(ITTKSM.KSM_UPD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateYMD), "yyyy/MM/dd HH:mm:ss") & "')" & vbNewLine
        ' Excludes headers flagged as deleted.
        strSQL += " AND   ITTKSH.KSH_DEL_F = 0 " & vbNewLine
        ' This ordering follows the break keys tested in LPblnCreateDS. Rows of one group and one
        ' slip must arrive next to each other for the group and slip counters to be right.
        strSQL += " ORDER BY ITTKSH.KSH_SIM_DT ASC " & vbNewLine   '2011/07/08
        strSQL += "         ,ITTKSH.KSH_JUR_DT ASC " & vbNewLine   '2011/07/08
        strSQL += "         ,ITTKSH.KSH_HSI_CD ASC " & vbNewLine   '2011/07/08
        strSQL += "         ,ITTKSH.KSH_MSE_CD ASC " & vbNewLine   '2011/07/08
        strSQL += "         ,ITTKSH.KSH_NNS_CD ASC " & vbNewLine   '2011/07/08
        strSQL += "         ,ITTKSH.KSH_DEN_NO ASC " & vbNewLine   '2011/07/08
        strSQL += "         ,ITTKSH.KSH_REN_NO ASC " & vbNewLine   '2011/07/08
        strSQL += "         ,ITTKSM.KSM_GYO_NO ASC " & vbNewLine   '2011/07/08
        '<<<#2014/04/14

    End Function

    ''' <summary>
    ''' Fills dsTemp with one report row per query row. Header columns appear only on the first row
    ''' of each group and slip, so the printed list shows them once. It returns False on no rows or
    ''' on an exception, and True otherwise, including when OpenReader returns False and the table
    ''' stays empty.
    ''' </summary>
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean

        Dim lngCount As Integer = 0
        '>>>#2014/4/14
        Dim KeyB As String = ""

        ' Held as Integer and compared with GetString results under late conversion, so the date
        ' columns must read as numbers.
        Dim i1FirstFn As Integer = 0   '受領日
        Dim i1SecondFn As Integer = 0       '仕入日
        Dim i1HsiCdFn As String = ""       '発信者コード
        Dim i1MseCdFn As String = ""       '売場コード

        '車輌売上伝票
        Dim i1SenFn As String = ""       '仕入先コード
        Dim i1SenNmFn As String = ""       '仕入先名
        Dim i1MseNmFn As String = ""       '売場名
        Dim i1SirNmFn As String = ""       '納品先名

        Dim strDenNo As String = ""       '伝票番号
        Dim strRenNo As String = ""       '連番
        Dim cntGrp1Fn As Integer = 0        '出力対象となる車輌・納品伝票件数
        Dim cntGrp2Fn As Integer = 0        '出力対象となる納品伝票件数
        Dim i1sirCdFn As String = ""       '納品先コード
        '<<<#2014/4/14

        'データセット初期化
        dsTemp = Nothing
        ' A new DataSet each call, so rows from an earlier run never carry over.
        dsTemp = New DataSet

        '加工スキーマを読み込む
        dsTemp.ReadXmlSchema(strSchemaPath)
        'DB取得データセットをvb.netデータセットへデータコピー

        With ITZ99Z.p_ITZ09D
            Try
                If .OpenReader(.p_oleRdr, strSQL) Then
                    'データが取得できる限り繰り返し
                    Do While .p_oleRdr.Read


                        ' A fresh row per reader row; it is added to table 0 at the end of each
                        ' pass.
                        tempDR = dsTemp.Tables(0).NewRow

                        'ＤＢ検索結果を各項目へコピー
                        tempDR("RI012_RCV_DT") = p_STRUpdateYMD                                             '受信時(更新年月日)
                        tempDR("RI012_DAT_KBN") = .GetString(.p_oleRdr, "KSH_DAT_KBN")          'データ区分
                        tempDR("RI012_TRI_CD") = .GetString(.p_oleRdr, "KSH_TRI_CD")          '取引先コード
                        tempDR("RI012_TRI_NM") = .GetString(.p_oleRdr, "KSH_JKN_NM")          '取引先名称
                        tempDR("RI012_SYA_CD") = .GetString(.p_oleRdr, "KSH_SYA_CD")                 '車輌コード
                        tempDR("RI012_SYA_NM") = .GetString(.p_oleRdr, "KSH_SYA_NM")                 '車輌名称


                        '>>>#2014/04/14
                        '車輌売上伝票グループ一致ブレイク&売場、伝票番号で複合ブレイク_帳票表示件数囲い
                        If KeyB <> p_STRUpdateYMD Then  '#2014/4/14 車輌売上伝票グループ一致ブレイク
                            KeyB = p_STRUpdateYMD
                            i1SecondFn = 0
                            i1FirstFn = 0
                            i1HsiCdFn = ""
                            i1MseCdFn = ""
                            i1SenFn = ""
                            i1sirCdFn = ""
                            i1SenNmFn = ""
                            i1MseNmFn = ""
                            i1SirNmFn = ""
                            strDenNo = ""
                            strRenNo = ""
                            cntGrp1Fn = 0
                            cntGrp2Fn = 0
                        End If

                        '車輌売上伝票納品先区分判定
                        If .GetString(.p_oleRdr, "KSH_NNS_CD") = "" Then
                            i1sirCdFn = .GetString(.p_oleRdr, "KSH_SEI_CD")
                        Else
                            i1sirCdFn = .GetString(.p_oleRdr, "KSH_NNS_CD")
                        End If

                        '車輌売上伝票ブレイク
                        If i1FirstFn <> .GetString(.p_oleRdr, "KSH_JUR_DT") _
                        Or i1SecondFn <> .GetString(.p_oleRdr, "KSH_SIM_DT") _
                        Or i1HsiCdFn <> .GetString(.p_oleRdr, "KSH_HSI_CD") _
                        Or i1MseCdFn <> .GetString(.p_oleRdr, "KSH_MSE_CD") _
                        Or i1SenFn <> i1sirCdFn _
                        Or i1SenNmFn <> .GetString(.p_oleRdr, "KSH_SEI_NM") _
                        Or i1MseNmFn <> .GetString(.p_oleRdr, "KSH_MSE_NM") _
                        Or i1SirNmFn <> .GetString(.p_oleRdr, "KSH_NOS_NM") Then

                            i1FirstFn = .GetString(.p_oleRdr, "KSH_JUR_DT")
                            i1SecondFn = .GetString(.p_oleRdr, "KSH_SIM_DT")
                            i1HsiCdFn = .GetString(.p_oleRdr, "KSH_HSI_CD")
                            i1MseCdFn = .GetString(.p_oleRdr, "KSH_MSE_CD")
                            i1SenFn = i1sirCdFn
                            i1SenNmFn = .GetString(.p_oleRdr, "KSH_SEI_NM")
                            i1MseNmFn = .GetString(.p_oleRdr, "KSH_MSE_NM")
                            i1SirNmFn = .GetString(.p_oleRdr, "KSH_NOS_NM")

                            strDenNo = .GetString(.p_oleRdr, "KSH_DEN_NO")
                            strRenNo = .GetString(.p_oleRdr, "KSH_REN_NO")

                            cntGrp1Fn = cntGrp1Fn + 1
                            ' The slip counter restarts in each group, so the first slip of a
                            ' group is always 0.
                            cntGrp2Fn = 0
                            '各項目へコピー
                            tempDR("RI012_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("KSH_JUR_DT"), "00000000"))
                            tempDR("RI012_SIM_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09A.RightB("00000000" & .p_oleRdr("KSH_SIM_DT"), 8))
                            tempDR("RI012_HSI_CD") = .GetString(.p_oleRdr, "KSH_HSI_CD")          '発信者コード
                            tempDR("RI012_MSE_CD") = .GetString(.p_oleRdr, "KSH_MSE_CD")          '売場コード

                            tempDR("RI012_SEI_NM") = .GetString(.p_oleRdr, "KSH_SEI_NM")          '仕入先名称
                            tempDR("RI012_MSE_NM") = .GetString(.p_oleRdr, "KSH_MSE_NM")          '売場名称
                            '>>>#2014/04/14
                            tempDR("RI012_NOU_CD") = i1sirCdFn         '納品先コード
                            '<<<#2014/04/14
                            tempDR("RI012_NOU_NM") = .GetString(.p_oleRdr, "KSH_NOS_NM")         '納品先名称
                            tempDR("RI012_DEN_NO") = .GetString(.p_oleRdr, "KSH_DEN_NO")         '伝票番号
                            tempDR("RI012_REN_NO") = .GetString(.p_oleRdr, "KSH_REN_NO")         '連番

                            tempDR("RI012_TEI_KBN") = .GetString(.p_oleRdr, "KSH_TEI_KBN")       '定率区分
                            tempDR("RI012_KIK_CD") = .GetString(.p_oleRdr, "KSH_KIK_CD")         '企業グループCD
                        Else
                            ' On continuation rows of a group the group header columns are
                            ' blanked, so they print once per group.
                            tempDR("RI012_NOU_DT") = ""
                            tempDR("RI012_SIM_DT") = ""
                            tempDR("RI012_HSI_CD") = ""
                            tempDR("RI012_MSE_CD") = ""

                            tempDR("RI012_SEI_NM") = ""
                            tempDR("RI012_MSE_NM") = ""
                            '>>>#2014/04/14
                            tempDR("RI012_NOU_CD") = ""
                            '<<<#2014/04/14
                            tempDR("RI012_NOU_NM") = ""

                            ' Within a group, a change of slip number or serial number prints the
                            ' slip columns again and counts the slip.
                            If strDenNo <> .GetString(.p_oleRdr, "KSH_DEN_NO") _
                            Or strRenNo <> .GetString(.p_oleRdr, "KSH_REN_NO") Then

                                strDenNo = .GetString(.p_oleRdr, "KSH_DEN_NO")
                                strRenNo = .GetString(.p_oleRdr, "KSH_REN_NO")
                                cntGrp2Fn = cntGrp2Fn + 1

                                tempDR("RI012_DEN_NO") = .GetString(.p_oleRdr, "KSH_DEN_NO")         '伝票番号
                                tempDR("RI012_REN_NO") = .GetString(.p_oleRdr, "KSH_REN_NO")         '連番
                                tempDR("RI012_TEI_KBN") = .GetString(.p_oleRdr, "KSH_TEI_KBN")       '定率区分
                                tempDR("RI012_KIK_CD") = .GetString(.p_oleRdr, "KSH_KIK_CD")         '企業グループCD
                            Else
                                tempDR("RI012_DEN_NO") = ""         '伝票番号
                                tempDR("RI012_REN_NO") = ""         '連番
                                tempDR("RI012_TEI_KBN") = ""       '定率区分
                                tempDR("RI012_KIK_CD") = ""         '企業グループCD
                            End If
                        End If

                        ' Detail columns are filled on every row, whether or not a break occurred.
                        tempDR("RI012_GYO_NO") = .GetInt(.p_oleRdr, "KSM_GYO_NO")   '独自：行番号
                        tempDR("RI012_JAN_CD") = .GetString(.p_oleRdr, "KSM_JAN_CD")              'JANCD
                        tempDR("RI012_SHO_CD") = .GetString(.p_oleRdr, "KSM_SHO_CD")                '商品外部CD
                        tempDR("RI012_SHO_NM") = .GetString(.p_oleRdr, "KSM_SHO_KANA")                  '商品名称
                        tempDR("RI012_ROT_KBN") = .GetString(.p_oleRdr, "KSH_ROT_KBN")       '特売区分
                        tempDR("RI012_IRISU") = .GetDouble(.p_oleRdr, "KSM_IRISU")                 '入数
                        tempDR("RI012_HTN_KBN") = .GetString(.p_oleRdr, "KSM_HTN_KBN")             '発注単位区分

                        tempDR("RI012_JTN_SU") = .GetDouble(.p_oleRdr, "KSM_JTN_SU")             '実納品数
                        tempDR("RI012_SU") = .GetDouble(.p_oleRdr, "KSM_SU")                        '数量
                        '>>#残対:20140319
                        tempDR("RI012_HUT_KBN") = .GetString(.p_oleRdr, "SSM_HTK_KBN")               '発注区分
                        '<<20140319
                        tempDR("RI012_SIH_DT") = Format(.p_oleRdr("KSM_SIH_DT"), "00000000")            '賞味期限
                        tempDR("RI012_NOK_NM") = .GetString(.p_oleRdr, "KSM_NOK_NM")   '納品確定者名
                        tempDR("RI012_NSK_GEN") = .GetDouble(.p_oleRdr, "KSM_NSK_GEN")           '納品原単価

                        tempDR("RI012_NSK_GAK") = .GetDouble(.p_oleRdr, "KSM_NSK_GAK")           '納品仮金額

                        tempDR("RI012_YOBI1") = "0"
                        tempDR("RI012_YOBI2") = String.Empty : tempDR("RI012_YOBI3") = String.Empty
                        ' The two counters let the report layout tell group starts and slip starts
                        ' apart.
                        tempDR("RI012_GRP1_FLG") = cntGrp1Fn
                        tempDR("RI012_GRP2_FLG") = cntGrp2Fn
                        '>>>#2014/04/14
                        Dim dtTCY_DT As String
                        ' A zero inspection date, as happens when no discrepancy header row was
                        ' joined, becomes an empty string for the comparison below.
                        If .GetInt(.p_oleRdr, "SSH_TCY_DT") = 0 Then
                            dtTCY_DT = ""
                        Else
                            dtTCY_DT = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_TCY_DT"), "00000000"))
                        End If
                        Dim dSSH_NGK_GOU As Double
                        If .GetDouble(.p_oleRdr, "SSH_NGK_GOU") = 0 Then
                            dSSH_NGK_GOU = 0
                        Else
                            dSSH_NGK_GOU = .GetDouble(.p_oleRdr, "SSH_NGK_GOU")
                        End If

                        ' The row is flagged for display unless receive date, header total,
                        ' quantity and amount all agree with the discrepancy data. Here the
                        ' receive date is converted without zero padding before the compare. When
                        ' no flag applies, RI012_INS_DSP is left unassigned.
                        If Not (ITZ99Z.p_ITZ09B.EditDateSrash(CStr(.p_oleRdr("KSH_JUR_DT"))) = dtTCY_DT And _
                           .GetDouble(.p_oleRdr, "KSH_NGK_GOU") = dSSH_NGK_GOU And _
                           .GetDouble(.p_oleRdr, "SSM_SU") = .GetDouble(.p_oleRdr, "KSM_SU") And _
                           .GetDouble(.p_oleRdr, "SSM_GEN_GAK") = .GetDouble(.p_oleRdr, "KSM_NSK_GAK")) Then

                            tempDR("RI012_INS_DSP") = "1"
                        End If

                        ' A non-zero fixed-rate code flags the row regardless of the comparison
                        ' above.
                        If .GetString(.p_oleRdr, "KSH_TEI_KBN") <> "0" Then
                            tempDR("RI012_INS_DSP") = "1"
                        End If
                        '<<<#2014/04/14

                        'カウントアップ
                        lngCount = lngCount + 1

                        dsTemp.Tables(0).Rows.Add(tempDR)

                    Loop

                    '明細が１件でも存在した場合、True

                    .p_oleRdr.Close() : .p_oleRdr = Nothing

                    ' With zero rows, the flag tells LPblnCreateIsanDS to skip its own empty-data
                    ' message in this run.
                    If lngCount = 0 Then
                        strMsgFLG = "ON"   '#残対：20140319
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        Return False
                    End If

                Else
                    ' When OpenReader returns False, the method falls through to Return True with
                    ' an empty table.
                    .p_oleRdr.Close() : .p_oleRdr = Nothing
                End If

            Catch ex As Exception
                ' The reader is closed only if it was opened, so an error raised before OpenReader
                ' succeeds does not add a second error here.
                If .p_oleRdr IsNot Nothing Then
                    .p_oleRdr.Close() : .p_oleRdr = Nothing
                End If
                MsgBox(ex.ToString)
                ' The log carries the form title, the method name and the error message; the full
                ' exception text goes to the message box.
                ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", ex.Message)
                Return False
            End Try

        End With

        Return True
    End Function

#Region "違算明細書関連"
    ''' <summary>
    ''' Builds the discrepancy-statement query. The query goes into the strSQL field and is also
    ''' returned; btnStart_Click uses the field.
    ''' </summary>
    Public Function LPstrMakeIsanSQL() As String

        strSQL = ""

        strSQL = "SELECT "
        strSQL += " ITTSSH.SSH_SSI_DT  " & vbNewLine   '差異見出しデータ(SSH_SSI_DT)	仕入日
        strSQL += ",ITTSSH.SSH_STO_KBN " & vbNewLine   '差異見出しデータ(SSH_STO_KBN)	倉庫区分
        strSQL += ",ITTSSH.SSH_SKI_CD  " & vbNewLine   '差異見出しデータ(SSH_SKI_CD)	企業CD
        strSQL += ",ITTSSH.SSH_REN_NO  " & vbNewLine   '差異見出しデータ(SSH_REN_NO)	連番
        strSQL += ",ITTSSH.SSH_FIL_CHR1" & vbNewLine   '差異見出しデータ(SSH_FIL_CHR1)	車輌連番
        strSQL += ",ITTSSH.SSH_DEN_NO  " & vbNewLine   '差異見出しデータ(SSH_DEN_NO)	伝票番号
        strSQL += ",ITTSSH.SSH_STE_KBN " & vbNewLine   '差異見出しデータ(SSH_STE_KBN)	単価区分
        strSQL += ",ITTSSH.SSH_HSI_CD  " & vbNewLine   '差異見出しデータ(SSH_HSI_CD)	発信者CD
        strSQL += ",ITTSSH.SSH_SNS_CD  " & vbNewLine   '差異見出しデータ(SSH_SNS_CD)	送品元CD
        strSQL += ",ITTSSH.SSH_MSE_CD  " & vbNewLine   '差異見出しデータ(SSH_MSE_CD)	売場CD
        strSQL += ",ITTSSH.SSH_NOS_CD  " & vbNewLine   '差異見出しデータ(SSH_NOS_CD)	納品先CD
        strSQL += ",ITTSSH.SSH_SSI_NM  " & vbNewLine   '差異見出しデータ(SSH_SSI_NM)	仕入先名
        strSQL += ",ITTSSH.SSH_SNS_NM  " & vbNewLine   '差異見出しデータ(SSH_SNS_NM)	送品元名
        strSQL += ",ITTSSH.SSH_SSE_NM  " & vbNewLine   '差異見出しデータ(SSH_SSE_NM)	売場名
        strSQL += ",ITTSSH.SSH_NOS_NM  " & vbNewLine   '差異見出しデータ(SSH_NOS_NM)	納品先名
        strSQL += ",ITTSSH.SSH_TCY_DT  " & vbNewLine   '差異見出しデータ(SSH_TCY_DT)	検収日
        strSQL += ",ITTSSH.SSH_SJU_DT  " & vbNewLine   '差異見出しデータ(SSH_SJU_DT)	受領日
        strSQL += ",ITTSSH.SSH_SRO_KBN " & vbNewLine   '差異見出しデータ(SSH_SRO_KBN)	送客区分
        strSQL += ",ITTSSH.SSH_NGK_GOU " & vbNewLine   '差異見出しデータ(SSH_NGK_GOU)	検収額合計
        strSQL += ",ITTSSH.SSH_SNG_GOU " & vbNewLine   '差異見出しデータ(SSH_SNG_GOU)	送品額合計
        strSQL += ",ITTSSH.SSH_SKD_NO  " & vbNewLine   '差異見出しデータ(SSH_SKD_NO)	作成番号
        strSQL += ",ITTSSH.SSH_SMSG    " & vbNewLine   '差異見出しデータ(SSH_SMSG)	送品原単価率（検収用）
        strSQL += ",ITTSSH.SSH_SNS_MSG " & vbNewLine   '差異見出しデータ(SSH_SNS_MSG)	送品原単価率（送品用）
        strSQL += ",ITTSSH.SSH_SHT_DT  " & vbNewLine   '差異見出しデータ(SSH_SHT_DT)	発注日(ヘッダー)
        strSQL += ",ITTSSH.SSH_HAT_DT  " & vbNewLine   '差異見出しデータ(SSH_HAT_DT)	発注日(明細)
        strSQL += ",ITTSSH.SSH_FIL_NUM1" & vbNewLine   '差異見出しデータ(SSH_FIL_NUM1)	納品日
        strSQL += ",ITTSSH.SSH_SEI_CD  " & vbNewLine   '差異見出しデータ(SSH_SEI_CD)	発信者CD
        strSQL += ",ITTSSH.SSH_SHO_KBN " & vbNewLine   '差異見出しデータ(SSH_SHO_KBN)	商品券登録区分
        strSQL += ",ITTSSH.SSH_STE_KBN " & vbNewLine   '差異見出しデータ(SSH_STE_KBN)	単価区分
        strSQL += ",ITTSSH.SSH_SJN_DT  " & vbNewLine   '差異見出しデータ(SSH_SJN_DT)	更新年月日
        strSQL += ",ITTSSM.SSM_GYO_NO  " & vbNewLine   '差異明細データ(SSM_GYO_NO)	行番号
        strSQL += ",ITTSSM.SSM_JAN_CD  " & vbNewLine   '差異明細データ(SSM_JAN_CD)	検収JANCD
        strSQL += ",ITTSSM.SSM_SJA_CD  " & vbNewLine   '差異明細データ(SSM_SJA_CD)	送品JANCD
        strSQL += ",ITTSSM.SSM_SSH_CD  " & vbNewLine   '差異明細データ(SSM_SSH_CD)	検収商品外部CD
        strSQL += ",ITTSSM.SSM_SHO_CD  " & vbNewLine   '差異明細データ(SSM_SHO_CD)	送品商品外部CD
        strSQL += ",ITTSSM.SSM_SSH_KANA" & vbNewLine   '差異明細データ(SSM_SSH_KANA) 検収商品名
        strSQL += ",ITTSSM.SSM_SHO_KANA" & vbNewLine   '差異明細データ(SSM_SHO_KANA) 送品商品名
        strSQL += ",ITTSSM.SSM_SHT_IRI " & vbNewLine   '差異明細データ(SSM_SHT_IRI)	入数_発注用
        strSQL += ",ITTSSM.SSM_IRISU   " & vbNewLine   '差異明細データ(SSM_IRISU)	入数
        strSQL += ",ITTSSM.SSM_STN_KBN " & vbNewLine   '差異明細データ(SSM_STN_KBN)	送品単位区分
        strSQL += ",ITTSSM.SSM_HTN_KBN " & vbNewLine   '差異明細データ(SSM_HTN_KBN)	発注単位区分
        strSQL += ",ITTSSM.SSM_HTN_SU  " & vbNewLine   '差異明細データ(SSM_HTN_SU)	発注単位数
        strSQL += ",ITTSSM.SSM_STN_SU  " & vbNewLine   '差異明細データ(SSM_STN_SU)	送品単位数
        strSQL += ",ITTSSM.SSM_SU      " & vbNewLine   '差異明細データ(SSM_SU)	数量
        strSQL += ",ITTSSM.SSM_SIR_SU  " & vbNewLine   '差異明細データ(SSM_SIR_SU)	仕入計上数(商品券用)
        strSQL += ",ITTSSM.SSM_GEN_GAK " & vbNewLine   '差異明細データ(SSM_GEN_GAK)	原価金額
        strSQL += ",ITTSSM.SSM_SNS_GAK " & vbNewLine   '差異明細データ(SSM_SNS_GAK)	送品原価金額
        strSQL += ",ITTSSM.SSM_SZI_KBN " & vbNewLine   '差異明細データ(SSM_SZI_KBN)	課税区分
        strSQL += ",ITTSSM.SSM_SZI_RIT " & vbNewLine   '差異明細データ(SSM_SZI_RIT)	消費税率
        strSQL += ",ITTSSM.SSM_SNS_GEN " & vbNewLine   '差異明細データ(SSM_SNS_GEN)	送品原単価（送品用）
        strSQL += ",ITTSSM.SSM_GEN_TAN " & vbNewLine   '差異明細データ(SSM_GEN_TAN)	原単価（検収用）
        strSQL += ",ITTSSM.SSM_SSI_SIT " & vbNewLine   '差異明細データ(SSM_SSI_SIT)	送品仕入単位
        strSQL += ",ITTSSM.SSM_SSI_DT  " & vbNewLine   '差異明細データ(SSM_SSI_DT)	最終入庫日
        strSQL += ",ITTSSM.SSM_SNO_CD  " & vbNewLine   '差異明細データ(SSM_SNO_CD)	先方伝票番号
        strSQL += ",ITTSSM.SSM_SNO_NM  " & vbNewLine   '差異明細データ(SSM_SNO_NM)	先方伝票名
        strSQL += ",ITTSSM.SSM_HTK_KBN " & vbNewLine   '差異明細データ(SSM_HTK_KBN)	発注区分
        strSQL += ",ITTSSH.SSH_SHU_DT  " & vbNewLine   '差異見出しデータ(SSH_SHU_DT)	集計対象年月日
        strSQL += ",ITTDSM.DSM_SHI_KBN " & vbNewLine   '電建明細データ(DSM_SHI_KBN)	支払区分
        ' Discrepancy details are joined on the eight slip keys and must carry the same deletion
        ' flag as their header.
        strSQL += " FROM (ITTSSH " & vbNewLine
        strSQL += " LEFT JOIN ITTSSM " & vbNewLine
        strSQL += "     ON  (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD) " & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD) " & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD) " & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD) " & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD) " & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT) " & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO) " & vbNewLine
        strSQL += "     AND (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO) " & vbNewLine
        strSQL += "     AND (ITTSSM.SSM_DEL_F  = ITTSSH.SSH_DEL_F)) " & vbNewLine
        ' The payment-type table is joined line by line, and missing matches leave DSM_SHI_KBN
        ' null.
        strSQL += " LEFT JOIN ITTDSM " & vbNewLine
        strSQL += "     ON  (ITTDSM.DSM_SYA_CD = ITTSSM.SSM_SYA_CD) " & vbNewLine
        strSQL += "     AND (ITTDSM.DSM_BST_CD = ITTSSM.SSM_BST_CD) " & vbNewLine
        strSQL += "     AND (ITTDSM.DSM_MSE_CD = ITTSSM.SSM_MSE_CD) " & vbNewLine
        strSQL += "     AND (ITTDSM.DSM_SEI_CD = ITTSSM.SSM_SEI_CD) " & vbNewLine
        strSQL += "     AND (ITTDSM.DSM_TRI_CD = ITTSSM.SSM_TRI_CD) " & vbNewLine
        strSQL += "     AND (ITTDSM.DSM_NOU_DT = ITTSSM.SSM_NOU_DT) " & vbNewLine
        strSQL += "     AND (ITTDSM.DSM_DEN_NO = ITTSSM.SSM_DEN_NO) " & vbNewLine
        strSQL += "     AND (ITTDSM.DSM_REN_NO = ITTSSM.SSM_REN_NO) " & vbNewLine
        strSQL += "     AND (ITTDSM.DSM_GYO_NO = ITTSSM.SSM_GYO_NO) " & vbNewLine
        ' The same exact-to-the-second filter on the import timestamp as in the proof list,
        ' applied here to both the header and the detail.
        strSQL += " WHERE (FORMAT(ITTSSH.SSH_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateYMD), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
        strSQL += " OR     FORMAT(ITTSSH.SSH_UPD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateYMD), "yyyy/MM/dd HH:mm:ss") & "')" & vbNewLine
        strSQL += " AND   (FORMAT(ITTSSM.SSM_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateYMD), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
        strSQL += " OR     FORMAT(ITTSSM.SSM_UPD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateYMD), "yyyy/MM/dd HH:mm:ss") & "')" & vbNewLine
        strSQL += " AND   ITTSSH.SSH_DEL_F = 0 " & vbNewLine

        ' Only slips with a non-zero price type, or with SSH_JYO_KBN equal to '1', are listed.
        strSQL += " AND   ((ITTSSH.SSH_STE_KBN <> '0') OR (ITTSSH.SSH_JYO_KBN = '1')) " & vbNewLine

        ' Rows are sorted by line number alone, with no slip key ahead of it.
        strSQL += " ORDER BY ITTSSM.SSM_GYO_NO ASC" & vbNewLine

        Return strSQL

    End Function

    ''' <summary>
    ''' Fills dsTemp for the discrepancy statement. For each row it picks a status from the
    ''' purchase-posting date, a five-way comparison and the price type. It then takes detail values
    ''' from either the inspection side or the sending side. It returns False on no rows or on an
    ''' exception, and True otherwise.
    ''' </summary>
    Public Function LPblnCreateIsanDS(ByVal strSQL As String) As Boolean

        Dim lngCount As Integer = 0

        'データセット初期化
        dsTemp = Nothing
        dsTemp = New DataSet

        '加工スキーマを読み込む
        dsTemp.ReadXmlSchema(strSchemaPath)
        'DB取得データセットをvb.netデータセットへデータコピー

        With ITZ99Z.p_ITZ09D
            Try
                If .OpenReader(.p_oleRdr, strSQL) Then
                    'データが取得できる限り繰り返し
                    Do While .p_oleRdr.Read


                        ' A new row per reader row; each row is written to table 0 independently,
                        ' with no break logic as in the proof list.
                        tempDR = dsTemp.Tables(0).NewRow

                        Dim strRenNo As String
                        strRenNo = CStr(.GetString(.p_oleRdr, "SSH_REN_NO"))
                        Dim strDenNo As String
                        strDenNo = CStr(.GetString(.p_oleRdr, "SSH_DEN_NO"))

                        ' An empty update date marks a slip with no purchase posting, status 4.
                        ' Most sending-side header columns are blank, and the dates come from
                        ' SSH_HAT_DT and SSH_NOU_DT.
                        If .GetString(.p_oleRdr, "SSH_SJN_DT") = "" Then
                            tempDR("RI013_SSI_DT") = ""
                            tempDR("RI013_STO_KBN") = ""
                            tempDR("RI013_SKI_CD") = ""
                            tempDR("RI013_REN_NO") = .GetString(.p_oleRdr, "SSH_REN_NO")
                            tempDR("RI013_DEN_NO") = .GetString(.p_oleRdr, "SSH_DEN_NO")
                            tempDR("RI013_STE_KBN") = ""
                            tempDR("RI013_HSI_CD") = ""
                            ' Destination code falls back to SSH_SEI_CD when SSH_NOS_CD is empty.
                            If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                tempDR("RI013_NOU_CD") = .GetString(.p_oleRdr, "SSH_SEI_CD")
                            Else
                                tempDR("RI013_NOU_CD") = .GetString(.p_oleRdr, "SSH_NOS_CD")
                            End If
                            tempDR("RI013_SEI_NM") = ""
                            tempDR("RI013_NOU_NM") = .GetString(.p_oleRdr, "SSH_NOS_NM")
                            tempDR("RI013_SJU_DT") = ""
                            tempDR("RI013_SRO_KBN") = ""
                            tempDR("RI013_SNG_GOU") = 0
                            tempDR("RI013_SKD_NO") = ""
                            tempDR("RI013_SMSG") = ""
                            tempDR("RI013_SNS_MSG") = ""
                            tempDR("RI013_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_HAT_DT"), "00000000"))
                            tempDR("RI013_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_NOU_DT"), "00000000"))
                            tempDR("RI013_JOK_KBN") = c_STRJOUKYO4
                            tempDR("RI013_JOK_HNT") = c_STRJOUKYO4_HANTEI
                            tempDR("RI013_SHO_KBN") = .GetString(.p_oleRdr, "SSH_SHO_KBN")

                        Else
                            ' A posted slip takes the sending-side header columns. The serial
                            ' number comes from SSH_FIL_CHR1, and the delivery date from
                            ' SSH_FIL_NUM1.
                            tempDR("RI013_SSI_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_SSI_DT"), "00000000"))
                            tempDR("RI013_STO_KBN") = .GetString(.p_oleRdr, "SSH_STO_KBN")
                            tempDR("RI013_SKI_CD") = .GetString(.p_oleRdr, "SSH_SKI_CD")
                            tempDR("RI013_REN_NO") = .GetString(.p_oleRdr, "SSH_FIL_CHR1")
                            tempDR("RI013_DEN_NO") = .GetString(.p_oleRdr, "SSH_DEN_NO")
                            tempDR("RI013_STE_KBN") = .GetString(.p_oleRdr, "SSH_STE_KBN")
                            tempDR("RI013_HSI_CD") = .GetString(.p_oleRdr, "SSH_HSI_CD")
                            ' The destination code and name fall back to SSH_SEI_CD and SSH_SSE_NM
                            ' when the sender fields are empty.
                            If .GetString(.p_oleRdr, "SSH_SNS_CD") = "" Then
                                tempDR("RI013_NOU_CD") = .GetString(.p_oleRdr, "SSH_SEI_CD")
                            Else
                                tempDR("RI013_NOU_CD") = .GetString(.p_oleRdr, "SSH_SNS_CD")
                            End If
                            tempDR("RI013_SEI_NM") = .GetString(.p_oleRdr, "SSH_SSI_NM")
                            If .GetString(.p_oleRdr, "SSH_SNS_NM") = "" Then
                                tempDR("RI013_NOU_NM") = .GetString(.p_oleRdr, "SSH_SSE_NM")
                            Else
                                tempDR("RI013_NOU_NM") = .GetString(.p_oleRdr, "SSH_SNS_NM")
                            End If
                            tempDR("RI013_SJU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_SJU_DT"), "00000000"))
                            tempDR("RI013_SRO_KBN") = .GetString(.p_oleRdr, "SSH_SRO_KBN")
                            tempDR("RI013_SNG_GOU") = .GetDouble(.p_oleRdr, "SSH_SNG_GOU")
                            tempDR("RI013_SKD_NO") = .GetString(.p_oleRdr, "SSH_SKD_NO")
                            tempDR("RI013_SMSG") = .GetString(.p_oleRdr, "SSH_SMSG")
                            tempDR("RI013_SNS_MSG") = .GetString(.p_oleRdr, "SSH_SNS_MSG")
                            tempDR("RI013_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_SHT_DT"), "00000000"))
                            tempDR("RI013_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_FIL_NUM1"), "00000000"))
                            ' All five inspection-versus-sending pairs must be equal for status 5.
                            ' Example: everything equal except SSM_SU 10 against SSM_SIR_SU 9
                            ' gives status 2.
                            If .GetInt(.p_oleRdr, "SSH_TCY_DT") = .GetInt(.p_oleRdr, "SSH_SJU_DT") And
                                .GetDouble(.p_oleRdr, "SSH_NGK_GOU") = .GetDouble(.p_oleRdr, "SSH_SNG_GOU") And
                                .GetDouble(.p_oleRdr, "SSM_SU") = .GetDouble(.p_oleRdr, "SSM_SIR_SU") And
                                .GetDouble(.p_oleRdr, "SSM_HTN_SU") = .GetDouble(.p_oleRdr, "SSM_STN_SU") And
                                .GetDouble(.p_oleRdr, "SSM_GEN_GAK") = .GetDouble(.p_oleRdr, "SSM_SNS_GAK") Then
                                tempDR("RI013_JOK_KBN") = c_STRJOUKYO5
                                tempDR("RI013_JOK_HNT") = c_STRJOUKYO5_HANTEI
                            Else
                                tempDR("RI013_JOK_KBN") = c_STRJOUKYO2
                                tempDR("RI013_JOK_HNT") = c_STRJOUKYO2_HANTEI
                            End If
                            tempDR("RI013_SHO_KBN") = .GetString(.p_oleRdr, "SSH_SHO_KBN")
                        End If

                        ' A non-zero price type overrides any status set above with status 3, and
                        ' also blanks the inspection date and total.
                        If .GetString(.p_oleRdr, "SSH_STE_KBN") <> "0" Then
                            tempDR("RI013_TCY_DT") = ""
                            tempDR("RI013_NGK_GOU") = 0
                            tempDR("RI013_JOK_KBN") = c_STRJOUKYO3
                            tempDR("RI013_JOK_HNT") = c_STRJOUKYO3_HANTEI
                        Else
                            tempDR("RI013_TCY_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_TCY_DT"), "00000000"))
                            tempDR("RI013_NGK_GOU") = .GetDouble(.p_oleRdr, "SSH_NGK_GOU")
                        End If

                        ' Unposted slips show the inspection-side product codes and the order
                        ' unit. Posted slips show the sending-side codes, units and amounts.
                        If .GetString(.p_oleRdr, "SSH_SJN_DT") = "" Then
                            tempDR("RI013_JAN_CD") = .GetString(.p_oleRdr, "SSM_JAN_CD")
                            tempDR("RI013_SHO_CD") = .GetString(.p_oleRdr, "SSM_SHO_CD")
                            tempDR("RI013_SHO_NM") = .GetString(.p_oleRdr, "SSM_SHO_KANA")
                            tempDR("RI013_IRISU") = .GetInt(.p_oleRdr, "SSM_IRISU")
                            tempDR("RI013_SHI_KBN") = .GetString(.p_oleRdr, "DSM_SHI_KBN")
                            tempDR("RI013_TANI") = .GetString(.p_oleRdr, "SSM_HTN_KBN")
                            tempDR("RI013_STN_SU") = 0
                            tempDR("RI013_SIR_SU") = 0
                            tempDR("RI013_SNS_GAK") = 0
                            tempDR("RI013_SZI_KBN") = ""
                            tempDR("RI013_SZI_RIT") = 0
                            ' For unposted slips, the inspection unit cost goes into the column
                            ' that holds the sending unit cost for posted slips.
                            tempDR("RI013_SNS_GEN") = .GetDouble(.p_oleRdr, "SSM_GEN_TAN")    '原単価（検収用）
                            tempDR("RI013_SSI_SIT") = 0
                            tempDR("RI013_SIT_DT") = ""
                            tempDR("RI013_SNO_CD") = ""
                            tempDR("RI013_SNO_NM") = ""
                            ' The aggregation date is zero-padded only, and the raw update date is
                            ' kept alongside it in the spare columns.
                            tempDR("RI013_YOBI1") = Format(.p_oleRdr("SSH_SHU_DT"), "00000000") '集計対象年月日
                            tempDR("RI013_YOBI2") = .GetString(.p_oleRdr, "SSH_SJN_DT") '更新年月日
                            tempDR("RI013_YOBI3") = ""
                        Else
                            tempDR("RI013_JAN_CD") = .GetString(.p_oleRdr, "SSM_SJA_CD")
                            tempDR("RI013_SHO_CD") = .GetString(.p_oleRdr, "SSM_SSH_CD")
                            tempDR("RI013_SHO_NM") = .GetString(.p_oleRdr, "SSM_SSH_KANA")
                            tempDR("RI013_IRISU") = .GetInt(.p_oleRdr, "SSM_SHT_IRI")
                            tempDR("RI013_SHI_KBN") = .GetString(.p_oleRdr, "DSM_SHI_KBN")
                            tempDR("RI013_TANI") = .GetString(.p_oleRdr, "SSM_STN_KBN")
                            tempDR("RI013_STN_SU") = .GetInt(.p_oleRdr, "SSM_STN_SU")
                            tempDR("RI013_SIR_SU") = .GetDouble(.p_oleRdr, "SSM_SIR_SU")
                            tempDR("RI013_SNS_GAK") = .GetDouble(.p_oleRdr, "SSM_SNS_GAK")
                            tempDR("RI013_SZI_KBN") = .GetString(.p_oleRdr, "SSM_SZI_KBN")
                            tempDR("RI013_SZI_RIT") = .GetString(.p_oleRdr, "SSM_SZI_RIT")
                            tempDR("RI013_SNS_GEN") = .GetDouble(.p_oleRdr, "SSM_SNS_GEN")
                            tempDR("RI013_SSI_SIT") = .GetInt(.p_oleRdr, "SSM_SSI_SIT")
                            ' The last receipt date is padded to eight digits and slash-edited
                            ' like the other dates.
                            tempDR("RI013_SIT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSM_SSI_DT"), "00000000"))
                            tempDR("RI013_SNO_CD") = .GetString(.p_oleRdr, "SSM_SNO_CD")
                            tempDR("RI013_SNO_NM") = .GetString(.p_oleRdr, "SSM_SNO_NM")
                            tempDR("RI013_YOBI1") = Format(.p_oleRdr("SSH_SHU_DT"), "00000000") '集計対象年月日
                            tempDR("RI013_YOBI2") = .GetString(.p_oleRdr, "SSH_SJN_DT") '更新年月日
                            tempDR("RI013_YOBI3") = ""
                        End If

                        '>>>#2014/04/14
                        If .GetString(.p_oleRdr, "SSH_STE_KBN") <> "0" Then

                            ' Slips with a non-zero price type print zero order units, quantity
                            ' and cost amount.
                            tempDR("RI013_HTN_SU") = 0
                            tempDR("RI013_SU") = 0
                            tempDR("RI013_GEN_GAK") = 0
                        Else
                            tempDR("RI013_HTN_SU") = .GetInt(.p_oleRdr, "SSM_HTN_SU")
                            tempDR("RI013_SU") = .GetDouble(.p_oleRdr, "SSM_SU")
                            tempDR("RI013_GEN_GAK") = .GetDouble(.p_oleRdr, "SSM_GEN_GAK")
                        End If
                        tempDR("RI013_HTK_KBN") = .GetString(.p_oleRdr, "SSM_HTK_KBN")
                        ' The line number is read as a string for this column.
                        tempDR("RI013_GYO_NO") = .GetString(.p_oleRdr, "SSM_GYO_NO")
                        '<<<#2014/04/14

                        'カウントアップ
                        lngCount = lngCount + 1

                        dsTemp.Tables(0).Rows.Add(tempDR)

                    Loop

                    '明細が１件でも存在した場合、True

                    .p_oleRdr.Close() : .p_oleRdr = Nothing

                    ' Stays silent when the proof list already showed the no-data message in this
                    ' run, but still returns False.
                    If lngCount = 0 Then
                        If strMsgFLG <> "ON" Then   '#2014/04/14
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        End If
                        Return False
                    End If

                Else
                    .p_oleRdr.Close() : .p_oleRdr = Nothing
                End If

            Catch ex As Exception
                If .p_oleRdr IsNot Nothing Then
                    .p_oleRdr.Close() : .p_oleRdr = Nothing
                End If
                MsgBox(ex.ToString)
                ' The log entry names LPblnCreateDS as its source here too.
                ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", ex.Message)
                Return False
            End Try

        End With

        Return True
    End Function

#End Region
#Region "テーブル情報作成用_数値変換&文字列囲み"

    '-------------------------------------------------------------------------------
    '   概要
    '     文字列中のシングルクォーテーションを２つにし、
    '     両端にシングルクォーテーションをつける
    '   機能
    '     文字列にシングルクォーテーションを２つにし、両端にシングルクォーテーションをつける
    '   返り値
    '     strStr  string   : 編集後データ文字列
    '   引き数
    '     strStr  ref Object  : 編集元文字列
    '   備考
    '-------------------------------------------------------------------------------
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String

        ' Turns a column value into SQL literal text. DBNull becomes NULL unless blnReplace is
        ' set. With blnReplace, a string gets the quoted default, and a non-string gets the
        ' default or "0" when the default is empty. Non-null strings pass through ReSNGL and are
        ' wrapped in quotes; other values are written as their CStr text. Example: 12 with
        ' blnString False gives 12, and abc with blnString True gives 'abc'.
        Dim strStr As String
        Dim strTemp As Object

        If IsDBNull(objCol) Then
            If blnReplace Then
                If blnString = True Then
                    strStr = "'" & txtDefault & "'"
                Else
                    If txtDefault = String.Empty Then '日付型や数字は半角スペースでも対応する
                        strStr = "0"
                    Else
                        strStr = txtDefault
                    End If
                End If
            Else
                strStr = "NULL"
            End If
        Else
            strTemp = CStr(objCol)
            If blnString = True Then
                strStr = "'" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(strTemp)) & "'"
            Else
                strStr = CStr(strTemp)
            End If
        End If
        Return strStr

    End Function

    '-------------------------------------------------------------------------------
    '   概要
    '     更新SQL文編集処理
    '   機能
    '     SQL_Update 文を生成する
    '   返り値
    '     LPstrEditUpdSQL    　　 　：生成したデータ文字列
    '   引き数
    '     blnUpdated         　: 判別用（True=データセットあり、カラムにFALSE=データなし:カラムに変化なし)
    '     strColName         　: 検索対象のSQL表項目
    '     strColName2         　: 検索対象のDataSet項目
    '     dr                 　: 参照DataRow
    '     blnString          　: 引数にて文字判定（True='○' or False=○）
    '     blnComma          　　: データカンマの有無判定（True=XXX,'○' or False=XXX '○'）
    '   備考
    '-------------------------------------------------------------------------------
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
                                          ByVal strColName As String, _
                                          ByVal strColName2 As String, _
                                          ByRef dr As DataRow, _
                                          ByVal blnString As Boolean, _
                                          Optional ByVal blnComma As Boolean = True) As String

        ' Builds one "column = value" piece of an UPDATE SET list from a DataRow. It returns
        ' empty, leaving blnUpdated untouched, for DBNull, for blank strings and for non-string
        ' values whose Val is 0. This means a zero can never be written through it.
        Dim strSQL As String

        If IsDBNull(dr(strColName)) Then
            LPstrEditUpdSQL = String.Empty
        Else
            '文字列の場合
            If blnString = True Then
                If Trim(dr(strColName)) = String.Empty Then
                    LPstrEditUpdSQL = String.Empty
                    Exit Function

                End If
                '非文字の場合
            Else
                If Val(dr(strColName)) = 0 Then
                    LPstrEditUpdSQL = String.Empty
                    Exit Function
                End If
            End If

            ' Each piece starts on a new line and, by default, with a leading comma. Example:
            ' strColName2 A, value 5, blnString False gives a newline followed by ",A = 5".
            strSQL = vbNewLine
            If blnComma = True Then
                strSQL &= ","
            End If
            strSQL &= strColName2 & " = "
            strSQL &= LPstrEditSQL(dr(strColName), blnString)
            ' Set only when a piece is produced, so the caller can tell whether any column
            ' changed.
            blnUpdated = True

            LPstrEditUpdSQL = strSQL
        End If

    End Function

#End Region

    ''' <summary>
    ''' Fills the server label by comparing the CONIP value from system config against a fixed
    ''' address. An exact match shows one fixed text, and anything else shows the other. Both labels
    ''' are made visible even when the lookup fails, in which case the label keeps its designer
    ''' text.
    ''' </summary>
    Private Sub setTaltanoServerText()
        Dim parmRows() As DataRow = Nothing
        ' Fixed address that the configured CONIP value is compared against.
        Dim westConIPStr As String = "https://west-server.example/fl340_http//HttpMainControlServlet"
        If ITZ99Z.p_ITZ09E.GetConfInfo("CONIP", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), parmRows) Then
            ' Only the first returned config row is checked, and the comparison is exact and
            ' case-sensitive.
            If westConIPStr = parmRows(0).Item("Value") Then
                Me.lblServer.Text = "西サーバ"
            Else
                Me.lblServer.Text = "東サーバ"
            End If
        End If
        Me.lblServerTitle.Visible = True
        Me.lblServer.Visible = True

    End Sub

#End Region

End Class

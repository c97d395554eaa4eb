' Runs the purchase-result receive job and can then print two reports from what it received.
' btnStart_Click downloads the TSJFMT file through ClsITOPEP012 and passes the file path and
' lngCMHNO to ClsITOPEP013 for a fixed-format import. When the import brought data, LPstrMakeSQL
' builds strSQL to select the rows stamped with the importer's update time. The proof list is
' filled into dsTemp by LPblnCreateDS against an XML schema and printed through ClsITZ014; the
' difference list is filled and printed by ClsITOPEP051 from the same SQL. sche_dateGet drives the
' same handler without a user, after building its own output-database connection, and the check
' box choices are saved when the exit toolbar button closes the form.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITOP
Imports ITBP
Imports ITYP

Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb
Imports System.ComponentModel

Imports ITOPEP.ClsITOPEP005

''' <summary>
''' A form deriving from ClsITZ013. Configuration, messages, history and both databases are reached
''' through the ITZ99Z and ITO99Z objects it holds, so these must be set before the start button
''' runs.
''' </summary>
Public Class ClsITOPEP011
    Inherits ITZP.ClsITZ013

    '----------------------------------------------------------------
    '定数定義
    '----------------------------------------------------------------
    Const c_ReceiveFileNM As String = "TSJFMT" '仕入送信(固定長)
    ''' <summary>
    ''' Format name passed to the importer together with c_ReceiveFileNM.
    ''' </summary>
    Const c_Format_fix As String = "FIXED"

    ''' <summary>
    ''' Section keys for GetConfFile, DropConfData and PutConfFile. Load, save and drop must use the
    ''' same pair so that they all act on the same function config.
    ''' </summary>
    Const c_ITOPEP As String = "ITOPEP"
    Const c_ITOPEP01 As String = "ITOPEP01"

    ''' <summary>
    ''' Suffixes appended to the form name in the operation history entries written on load and on
    ''' close.
    ''' </summary>
    Const c_Start As String = "開始"
    Const c_Finish As String = "終了"

    ''' <summary>
    ''' Caption and text of the confirmation shown before an interactive run; a scheduled run skips
    ''' it.
    ''' </summary>
    Const c_Kakunin As String = "確認"
    Const c_Msg As String = "仕入実績受信処理を開始します"

    '追加 2002.07.24
    Public strReportPath As String
    '2002.7.20 MODIFIED
    Private strReportID As String = "RPTOPE001"
    ''' <summary>
    ''' Report IDs looked up under REPORT in the system config: strReportID for the proof list and
    ''' strReportID2 for the difference list. Each ID has its own SCHEMA entry and REPORT entry.
    ''' </summary>
    Private strReportID2 As String = "RPTOPE002"

    '追加 2002.07.26
    Public strSchemaPath As String

    Public dsTempProof As DataSet
    Public dsTempIsan As DataSet

    ''' <summary>
    ''' Holds the proof list rows. LPblnCreateDS replaces it with a new DataSet on every call, so
    ''' the instance created here is only used until the first build.
    ''' </summary>
    Public dsTemp As DataSet = New DataSet
    ''' <summary>
    ''' The row LPblnCreateDS is filling; it is added to dsTemp at the end of each loop pass.
    ''' </summary>
    Public tempDR As DataRow
    Private strMsgFLG As String

    ''' <summary>
    ''' Set by sche_dateGet so that btnStart_Click runs without asking for confirmation. Nothing in
    ''' this class resets it, so once it is set, every later click also skips the prompt.
    ''' </summary>
    Private sche_flg As Boolean = False

    Public ITZ99Z As ITZP.ClsITZ99Z
    Public ITO99Z As ITOP.ClsITO99Z
    ''' <summary>
    ''' Passed to ClsITOPEP012 on each run; each constructor creates a new one.
    ''' </summary>
    Public ITOPEP098 As ITOPEP.ClsITOPEP098
    ''' <summary>
    ''' Update time stamp taken from the importer. LPstrMakeSQL converts it to Date, so it must hold
    ''' text that parses as a date, or that conversion throws.
    ''' </summary>
    Public p_STRUpdateYMD As String
    ''' <summary>
    ''' Built by LPstrMakeSQL and read by both report paths; each path rebuilds it just before use.
    ''' </summary>
    Public strSQL As String
    Private Const c_STRSSH As String = "ITTSJHM"
    Dim Array_Sai() As String
    Dim Array_Itti() As String
    '****************************************************************
    '*  処理概要/処理条件   : コンストラクタ
    '*  戻り値  　          : 
    '*  備考	　        　  : 
    '****************************************************************
    '
    Public Sub New()
        ' Creates its own ClsITZ99Z instead of receiving one. ITO99Z is left unset here, and
        ' LPblnCreateDS reads through it, so ITO99Z must be assigned (sche_dateGet does this)
        ' before a proof list is built.
        MyBase.new()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        'インスタンス生成
        '2002/11/7 1対多改造対応
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITOPEP098 = New ClsITOPEP098()
        '2002/11/7 1対多改造対応
    End Sub

    '****************************************************************
    '*  処理概要/処理条件   : コンストラクタ
    '*  戻り値  　          : 
    '*  備考	　        　 :
    '****************************************************************
    '
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        'メッセージクラスの取得
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' Shares the caller's ClsITZ99Z; ITO99Z is again left unset.
        ITZ99Z = paraITZ99Z
        'インスタンス生成
        '2002/11/7 1対多改造対応
        ITOPEP098 = New ClsITOPEP098()
        '2002/11/7 1対多改造対応
    End Sub
    '2002/6/6
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)

        MyBase.New()

        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ' Both shared objects come from the caller: configuration is read through ITZ99Z, and the
        ' proof-list query runs through ITO99Z's reader.
        ITO99Z = paraITO99Z
        'インスタンス生成
        '2002/11/7 1対多改造対応
        ITOPEP098 = New ClsITOPEP098
        '2002/11/7 1対多改造対応
    End Sub

    '****************************************************************
    '*  処理概要/処理条件   : Load時の処理
    '*  戻り値  　          : 
    '*  備考	　        　 : 
    '****************************************************************
    '
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' The base OnLoad runs first, so the Load event is raised before any properties are
        ' applied.
        MyBase.OnLoad(e)

        With ITZ99Z.p_ITZ09E

            ' システム環境ファイル・機能設定ファイルの取得
            If .GetConfFile(c_ITOPEP, c_ITOPEP01) = False Then
                ' If the config files cannot be read, nothing below runs: the controls keep their
                ' designer defaults and no start history entry is written.
                Exit Sub
            End If

            ' コントロールプロパティの設定
            .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))
            ' Each listed control is passed to SetCtlProp together with function config table 0,
            ' the same table in which LP_ConfSaveProc stores the check box values.
            .SetCtlProp(Me.Name, grpMode, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, grpReport, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, rdoNormal, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, rdoRereceive, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, chkProof, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, chkIsan, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, btnStart, .p_dsFuncConf.Tables(0))


        End With
        ' Hides ctlToolBar; the button handler below only acts on buttons of ctlToolBar_Exit.
        Me.ctlToolBar.Visible = False
        Me.Refresh()

        ' Records the form name plus the start suffix; OnClosed writes the matching finish entry
        ' with the same first argument.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Start)

    End Sub

    '****************************************************************
    '*  処理概要/処理条件   : Closing時の処理
    '*  戻り値  　          : 
    '*  備考	　        　 : 
    '****************************************************************
    '
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)

    End Sub

    '****************************************************************
    '*  処理概要/処理条件   : Unload時の処理
    '*  戻り値  　          : 
    '*  備考	　        　 : 
    '****************************************************************
    '
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

        ' Drops the config data loaded in OnLoad, using the same section keys, before recording
        ' the finish entry.
        ITZ99Z.p_ITZ09E.DropConfData(c_ITOPEP, c_ITOPEP01)

        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Finish)

    End Sub

    '****************************************************************
    '*  処理概要/処理条件   : ツールバーボタンクリック時の処理
    '*  戻り値  　          : 
    '*  備考	　        　 : 
    '****************************************************************
    '
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        '処理分岐
        Select Case ctlToolBar_Exit.Buttons.IndexOf(e.Button)

            ' IndexOf is taken on ctlToolBar_Exit although both toolbars are handled. A ctlToolBar
            ' button therefore yields -1 and matches no case, so only the exit toolbar's first
            ' button acts.
            Case 0 ' 終了
                ' The check box states are saved before Close so that the next load can restore
                ' them.
                LP_ConfSaveProc()
                Me.Close()

        End Select

    End Sub

    ''' <summary>
    ''' Runs download, import and optional printing in that order, each stage only if the one before
    ''' it succeeded. The form stays disabled with a wait cursor for the whole run, and every early
    ''' exit restores both. A missing proof-list report path or a failed proof print ends the run
    ''' before the difference list. A missing proof-list schema or an empty proof query only skips
    ''' the proof list.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        '2002.7.20 modified
        ' 変数定義
        Dim rta_dr() As DataRow
        '2002.07.25 追加
        Dim strMsg As String = ""

        With ITZ99Z
            ' 実行確認メッセージの表示
            If Not sche_flg AndAlso .p_ITZ09C.ShowMsgBox(94, c_Msg, c_Kakunin) = MsgBoxResult.No Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False

            'ヘッダーレコードの送信
            Dim ita As ClsITOPEP012 = New ClsITOPEP012(ITZ99Z, ITOPEP098)

            ' Tells the downloader which file to fetch and whether this is a re-receive
            ' (rdoRereceive) or a normal receive.
            ita.strFileID = c_ReceiveFileNM
            ita.p_blnSaiJyushin = rdoRereceive.Checked
            'パラメータ受け渡し

            If ita.BiginDownload = False Then
                Me.Cursor = Cursors.Default
                Me.Enabled = True
                Exit Sub
            End If


            ' The importer receives the downloaded file's path and the lngCMHNO number the
            ' downloader produced.
            Dim itb As ClsITOPEP013 = New ClsITOPEP013(ITZ99Z, ITO99Z)


            itb.p_strFileID = c_ReceiveFileNM
            itb.p_strFormat = c_Format_fix
            itb.p_strFilePath = ita.strOutfileName
            itb.p_intCMHNO = ita.lngCMHNO
            ' The time stamp is read from the importer before ImportData runs; LPstrMakeSQL later
            ' filters on it.
            p_STRUpdateYMD = itb.p_STRUpdateTime
            '1 TSJFMT XML->TEIHON 
            If Not itb.ImportData Then
                Me.Cursor = Cursors.Default
                Me.Enabled = True
                Exit Sub
            End If


            ' Nothing is printed when the import found no data; each report also requires
            ' blnPrinted from the importer.
            If itb.p_blnContainsData Then
                If chkProof.Checked And itb.blnPrinted Then
                    LPstrMakeSQL()
                    '2002.07.26 追加
                    strSchemaPath = String.Empty
                    ' GetConfInfo fills rta_dr with the matching system config rows, and only the
                    ' first row's VALUE is used. A missing or null value leaves the path empty,
                    ' which the check below reports.
                    If .p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", .p_ITZ09E.p_dsSysConf.Tables(0), rta_dr) Then
                        If Not IsDBNull(rta_dr(0)("VALUE")) Then
                            strMsg = rta_dr(0)("VALUE")
                            strSchemaPath = .Combine(.p_strSchemaPath, strMsg)
                        End If
                    End If
                    ' A missing schema is reported and the proof list is skipped, but the run
                    ' still goes on to the difference list.
                    If strSchemaPath = String.Empty Then
                        .p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                    Else

                        'データセットを作る
                        If LPblnCreateDS(strSQL) Then
                            Me.Enabled = False

                            strReportPath = String.Empty
                            If .p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", .p_ITZ09E.p_dsSysConf.Tables(0), rta_dr) Then
                                If Not IsDBNull(rta_dr(0)("VALUE")) Then
                                    strMsg = rta_dr(0)("VALUE")
                                    strReportPath = .Combine(.p_strReportPath, strMsg)
                                End If
                            End If
                            ' A missing report path ends the whole run, so the difference list is
                            ' not printed either.
                            If strReportPath = String.Empty Then '未定義の場合を追加
                                .p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                                Me.Cursor = Cursors.Default
                                Me.Enabled = True
                                Exit Sub
                            End If

                            Dim itz As ITZP.ClsITZ014 = New ITZP.ClsITZ014(ITZ99Z)
                            ' dsTemp, filled by LPblnCreateDS just above, is the data source for
                            ' this report.
                            itz.PrepareReport(strReportPath, strReportID, dsTemp)
                            ' A failed print ends the run here. The difference list below runs
                            ' only after a successful proof print, or when the proof list is not
                            ' selected.
                            If itz.PrintReport = False Then
                                itz = Nothing
                                Me.Cursor = Cursors.Default
                                Me.Enabled = True
                                Exit Sub
                            Else
                                itz = Nothing
                            End If
                        End If
                    End If
                End If
                '差異リスト印刷
                If chkIsan.Checked And itb.blnPrinted Then
                    ' Rebuilds strSQL for the difference list; the query is the same as before,
                    ' since p_STRUpdateYMD has not changed.
                    LPstrMakeSQL()

                    Dim ita51 As New ClsITOPEP051(ITZ99Z, ITO99Z)
                    ita51.GET_DEN_FLG(strSQL) '伝票更新フラグ更新

                    '2002.07.26 追加
                    strSchemaPath = String.Empty
                    If .p_ITZ09E.GetConfInfo("REPORT", strReportID2, "SCHEMA", .p_ITZ09E.p_dsSysConf.Tables(0), rta_dr) Then
                        If Not IsDBNull(rta_dr(0)("VALUE")) Then
                            strMsg = rta_dr(0)("VALUE")
                            strSchemaPath = .Combine(.p_strSchemaPath, strMsg)
                        End If
                    End If
                    If strSchemaPath = String.Empty Then
                        .p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                    Else

                        ' ClsITOPEP051 builds its own data set from this schema, whereas the proof
                        ' list uses this form's LPblnCreateDS.
                        ita51.strSchemaPath = strSchemaPath
                        'データセットを作る
                        If ita51.LPblnCreateDS = False Then
                            ' If the data set cannot be built, the run ends without printing the
                            ' difference list.
                            Me.Cursor = Cursors.Default
                            Me.Enabled = True
                            Exit Sub
                        End If
                        Me.Enabled = False

                        strReportPath = String.Empty
                        If .p_ITZ09E.GetConfInfo("REPORT", strReportID2, "REPORT", .p_ITZ09E.p_dsSysConf.Tables(0), rta_dr) Then
                            If Not IsDBNull(rta_dr(0)("VALUE")) Then
                                strMsg = rta_dr(0)("VALUE")
                                strReportPath = .Combine(.p_strReportPath, strMsg)
                            End If
                        End If
                        ' Unlike the proof list, a missing report path here only shows the
                        ' message; the cursor and form are restored at the end.
                        If strReportPath = String.Empty Then '未定義の場合を追加
                            .p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                        Else

                            Dim itz As New ITZP.ClsITZ014(ITZ99Z)
                            itz.PrepareReport(strReportPath, strReportID2, ita51.dsTemp)
                            ' The print result is not checked; the run finishes the same way
                            ' whether or not printing succeeds.
                            itz.PrintReport()

                            itz = Nothing
                        End If

                    End If
                End If
            End If
        End With

        ' A run that reaches this point restores the cursor and re-enables the form.
        Me.Cursor = Cursors.Default
        Me.Enabled = True


    End Sub
    '*****************************************************************************
    '*  処理概要 : 画面情報を機能ファイルとシステム環境ファイルに書き戻す
    '*  戻り値   : 無し 
    '*  備考     : 
    '****************************************************************************
    Private Sub LP_ConfSaveProc()

        ' 変数定義
        Dim inti_RCnt As Integer      ' ループカウンタ
        ' Writes the two check box states back into function config table 0 and saves the file.
        ' Rows are matched by KUBUN CONTROL, Key3 CHECKED and the control name in Key2.
        Dim objDTable As DataTable

        With ITZ99Z.p_ITZ09E
            objDTable = .p_dsFuncConf.Tables(0)

            ' 機能ファイルのレコードループ
            For inti_RCnt = 0 To objDTable.Rows.Count - 1

                ' チェックボックスの取得
                If objDTable.Rows(inti_RCnt).Item("KUBUN") = "CONTROL" And objDTable.Rows(inti_RCnt).Item("Key3") = "CHECKED" Then

                    Select Case objDTable.Rows(inti_RCnt).Item("Key2")

                        Case "chkProof"
                            ' The Boolean is converted to text and upper-cased, so the stored
                            ' value is TRUE or FALSE.
                            objDTable.Rows(inti_RCnt).Item("VALUE") = CType(chkProof.Checked, String).ToUpper

                        Case "chkIsan"
                            objDTable.Rows(inti_RCnt).Item("VALUE") = CType(chkIsan.Checked, String).ToUpper

                        Case Else
                    End Select
                End If

            Next
            ' AcceptChanges marks the edited rows as unchanged before PutConfFile writes the table
            ' under the same section keys used at load.
            objDTable.AcceptChanges()

            ' 機能ファイルの更新
            .PutConfFile(c_ITOPEP, c_ITOPEP01)

        End With

    End Sub

    ''' <summary>
    ''' Builds the shared strSQL and leaves it there rather than returning it. The query takes
    ''' purchase headers (ITTSJH) left-joined to purchase lines (ITTSJM), delivery headers (ITTNYH)
    ''' and delivery lines (ITTNYM). It is filtered to the current chain and to rows stamped with
    ''' p_STRUpdateYMD.
    ''' </summary>
    Function LPstrMakeSQL()
        ' 変数定義
        strSQL = ""
        strSQL = "   SELECT             " & Chr(13) & Chr(10)
        strSQL = strSQL & "  ITTSJH.SJH_SYA_CD  " & Chr(13) & Chr(10) '0 SSH_SYA_CD		 //車種コード
        strSQL = strSQL & " ,ITTSJH.SJH_MSE_CD  " & Chr(13) & Chr(10) '1 SSH_MSE_CD		 //仕入先コード
        strSQL = strSQL & " ,ITTSJH.SJH_TRI_CD  " & Chr(13) & Chr(10) '2 SSH_TRI_CD		 //取引先コード
        strSQL = strSQL & " ,ITTSJH.SJH_KEN_DT  " & Chr(13) & Chr(10) '3 RA032_KEN_DT（納品データ検収日）	
        strSQL = strSQL & " ,ITTSJH.SJH_DEN_NO  " & Chr(13) & Chr(10) '4 SSH_DEN_NO		 //発注伝票番号
        strSQL = strSQL & " ,ITTSJH.SJH_GEN_KEI " & Chr(13) & Chr(10) '5 SSH_GEN_KEI	 //原価計
        strSQL = strSQL & " ,ITTSJH.SJH_MSE_NM  " & Chr(13) & Chr(10) '6 SSH_MSE_NM		 //仕入先名称
        strSQL = strSQL & " ,ITTSJH.SJH_TEI_FLG  " & Chr(13) & Chr(10) '7 SSH_TEI_FLG		 //定番フラグ
        strSQL = strSQL & " ,ITTSJH.SJH_FIL_CHR1  " & Chr(13) & Chr(10) '8 SSH_FIL_CHR1		 //予備領域
        strSQL = strSQL & " ,ITTSJH.SJH_BUMON_CD  " & Chr(13) & Chr(10) '9 SSH_BUMON_CD		 //部門コード
        strSQL = strSQL & " ,ITTSJH.SJH_KOU_CD  " & Chr(13) & Chr(10) '10 SSH_KOU_CD		 //行事コード
        strSQL = strSQL & " ,ITTSJH.SJH_URI_KBN  " & Chr(13) & Chr(10) '11 SSH_URI_KBN		 //売上区分
        strSQL = strSQL & " ,ITTSJH.SJH_ADD_DT  " & Chr(13) & Chr(10) '12 SSH_ADD_DT           //追加日時
        ' SJH_SHIKI_KBN is selected because LPblnCreateDS fills RA032_SYA_CD from it.
        strSQL = strSQL & " ,ITTSJH.SJH_SHIKI_KBN  " & Chr(13) & Chr(10)             'SSH_SHIKI_KBN情報区分 2020/02/28
        strSQL = strSQL & " ,ITTSJM.SJM_SU      " & Chr(13) & Chr(10) '0 SSM_SU			 //仕入数量
        strSQL = strSQL & " ,ITTSJM.SJM_GEN_TAN " & Chr(13) & Chr(10) '1 SSM_GEN_TAN		 //原単価
        strSQL = strSQL & " ,ITTSJM.SJM_GEN_GAK " & Chr(13) & Chr(10) '2 SSM_GEN_GAK		 //原価額
        strSQL = strSQL & " ,ITTSJM.SJM_GYO_NO  " & Chr(13) & Chr(10) '3 行番号
        strSQL = strSQL & " ,ITTSJM.SJM_JAN_CD " & Chr(13) & Chr(10)          '4 JAN
        strSQL = strSQL & " ,ITTSJM.SJM_SHO_KBN " & Chr(13) & Chr(10)            '5 商品区分
        strSQL = strSQL & " ,ITTNYH.NYH_SYA_CD  " & Chr(13) & Chr(10) '6 RA032_NYH_SYA_CD             //車種コード
        strSQL = strSQL & " ,ITTNYH.NYH_MSE_CD  " & Chr(13) & Chr(10) '7 RA032_NYH_MSE_CD			 //仕入先コード
        strSQL = strSQL & " ,ITTNYH.NYH_TRI_CD  " & Chr(13) & Chr(10) '8 RA032_NYH_TRI_CD		     //取引先コード
        strSQL = strSQL & " ,ITTNYH.NYH_DEN_NO  " & Chr(13) & Chr(10) '9 RA032_NYH_DEN_NO			 //税込金額納品伝票番号
        strSQL = strSQL & " ,ITTNYH.NYH_GEN_KEI " & Chr(13) & Chr(10) '10 RA032_GEN_KEI		     //税込金額原価計
        strSQL = strSQL & " ,ITTNYH.NYH_MSE_NM  " & Chr(13) & Chr(10) '11 RA032_MSE_NM	         //仕入先名称			
        strSQL = strSQL & " ,ITTNYH.NYH_FIL_CHR1  " & Chr(13) & Chr(10) '12 RA032_NYH_FIL_CHR1     //予備領域
        strSQL = strSQL & " ,ITTNYM.NYM_SU      " & Chr(13) & Chr(10) '13 RA032_NYM_SU			     //納品数量
        strSQL = strSQL & " ,ITTNYM.NYM_GEN_TAN " & Chr(13) & Chr(10) '14 RA032_NYM_GEN_TAN		     //原単価
        strSQL = strSQL & " ,ITTNYM.NYM_GEN_GAK " & Chr(13) & Chr(10) '15 RA032_NYM_GEN_GAK		     //原価額
        strSQL = strSQL & " ,ITTNYM.NYM_SHO_KKK " & Chr(13) & Chr(10) '16
        strSQL = strSQL & " ,ITTNYM.NYM_SHO_NM  " & Chr(13) & Chr(10) '17 RA032_NYM_SHO_NM       //商品名称
        strSQL = strSQL & " ,ITTNYM.NYM_GYO_NO  " & Chr(13) & Chr(10) '18 納品明細 行番号
        strSQL = strSQL & " ,ITTSJH.SJH_FIL_NUM4  " & Chr(13) & Chr(10)  '2020/02/28
        ' The parentheses group the joins pairwise. The header-level joins match on chain, vendor,
        ' partner, slip number and FIL_CHR1.
        strSQL = strSQL & " FROM ((ITTSJH LEFT JOIN ITTSJM" & Chr(13) & Chr(10)
        strSQL = strSQL & " ON  ITTSJM.SJM_SYA_CD = ITTSJH.SJH_SYA_CD" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTSJM.SJM_MSE_CD = ITTSJH.SJH_MSE_CD" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTSJM.SJM_TRI_CD = ITTSJH.SJH_TRI_CD" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTSJM.SJM_DEN_NO = ITTSJH.SJH_DEN_NO" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTSJM.SJM_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & Chr(13) & Chr(10)
        strSQL = strSQL & " LEFT JOIN ITTNYH" & Chr(13) & Chr(10)
        strSQL = strSQL & " ON  ITTNYH.NYH_SYA_CD = ITTSJH.SJH_SYA_CD" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTNYH.NYH_MSE_CD = ITTSJH.SJH_MSE_CD" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTNYH.NYH_TRI_CD = ITTSJH.SJH_TRI_CD" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTNYH.NYH_DEN_NO = ITTSJH.SJH_DEN_NO" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTNYH.NYH_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & Chr(13) & Chr(10)
        strSQL = strSQL & " LEFT JOIN ITTNYM" & Chr(13) & Chr(10)
        ' Delivery lines join to purchase lines rather than to headers and also match on line
        ' number, so each purchase line pairs with the delivery line that has the same number.
        strSQL = strSQL & " ON  ITTNYM.NYM_SYA_CD = ITTSJM.SJM_SYA_CD" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTNYM.NYM_MSE_CD = ITTSJM.SJM_MSE_CD" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTNYM.NYM_TRI_CD = ITTSJM.SJM_TRI_CD" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTNYM.NYM_DEN_NO = ITTSJM.SJM_DEN_NO" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTNYM.NYM_GYO_NO = ITTSJM.SJM_GYO_NO" & Chr(13) & Chr(10)
        strSQL = strSQL & " AND ITTNYM.NYM_FIL_CHR1 = ITTSJM.SJM_FIL_CHR1" & Chr(13) & Chr(10)

        ' Single quotes in the chain code are doubled so that the value stays inside the string
        ' literal.
        strSQL = strSQL & " WHERE  ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & Chr(13) & Chr(10)
        strSQL = strSQL & " AND    ITTSJH.SJH_DEL_F = 0 " & Chr(13) & Chr(10)
        ' The IS NULL branch keeps purchase headers that have no delivery header, because the left
        ' join leaves NYH_DEL_F null for those rows.
        strSQL = strSQL & " AND    (ITTNYH.NYH_DEL_F = 0 OR ITTNYH.NYH_DEL_F IS NULL ) " & Chr(13) & Chr(10)

        ' A row matches when its add stamp or its update stamp formats to the same text as
        ' p_STRUpdateYMD, which means equality to the second. The .NET pattern uses MM and HH
        ' because there lower-case mm means minutes and hh means a 12-hour clock.
        strSQL = strSQL & " AND    (FORMAT(ITTSJH.SJH_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CType(p_STRUpdateYMD, Date), "yyyy/MM/dd HH:mm:ss") & "'" & Chr(13) & Chr(10)
        strSQL = strSQL & " OR     FORMAT(ITTSJH.SJH_UPD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CType(p_STRUpdateYMD, Date), "yyyy/MM/dd HH:mm:ss") & "')" & Chr(13) & Chr(10)

        ' Rows are ordered by partner, chain, vendor, slip and purchase line number, and the
        ' report receives them in that sequence.
        strSQL = strSQL & " ORDER BY ITTSJH.SJH_TRI_CD ASC " & Chr(13) & Chr(10)
        strSQL = strSQL & "         ,ITTSJH.SJH_SYA_CD ASC " & Chr(13) & Chr(10)
        strSQL = strSQL & "         ,ITTSJH.SJH_MSE_CD ASC " & Chr(13) & Chr(10)
        strSQL = strSQL & "         ,ITTSJH.SJH_DEN_NO ASC " & Chr(13) & Chr(10)
        strSQL = strSQL & "         ,ITTSJM.SJM_GYO_NO ASC " & Chr(13) & Chr(10)

    End Function
    '****************************************************************
    '*  処理概要/処理条件   : データセット作成
    '*  戻り値  　          : 真偽値
    '*  備考	　        　 : 
    '****************************************************************
    '
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        ' 変数定義
        Dim l_intResultCnt As Integer
        ' Copies each query row into table 0 of dsTemp, whose columns come from the XML schema at
        ' strSchemaPath, so strSchemaPath must be set first. Returns False if the reader cannot
        ' open, or if no row comes back (after showing a message). Returns True only when at least
        ' one row was added. The strSQL parameter hides the field of the same name.
        Dim tmpStr As String
        l_intResultCnt = 0

        ' A new DataSet on each call discards rows from any earlier run.
        dsTemp = Nothing
        dsTemp = New DataSet
        dsTemp.ReadXmlSchema(strSchemaPath)

        With ITO99Z.p_ITZ09D
            ' The query runs on ITO99Z's database object, while GET_TRI_NM, called inside the
            ' loop, uses ITZ99Z's.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do Until .p_oleRdr.Read() = False
                    ' Columns map one to one with three exceptions: RA032_SYA_CD takes
                    ' SJH_SHIKI_KBN, RA032_SHO_NM comes from the delivery line, and RA032_KEN_DT
                    ' is reformatted. Amounts and quantities go through GetDouble, and all other
                    ' fields through GetString.
                    tempDR = dsTemp.Tables(0).NewRow()

                    'RA032_RCV_DT	        受信日
                    tempDR("RA032_RCV_DT") = .GetString(.p_oleRdr, "SJH_ADD_DT")


                    'RA032_TRI_CD	        取引先コード
                    tempDR("RA032_TRI_CD") = .GetString(.p_oleRdr, "SJH_TRI_CD")

                    'RA032_SYA_CD	        車種コード
                    tempDR("RA032_SYA_CD") = .GetString(.p_oleRdr, "SJH_SHIKI_KBN")

                    'RA032_MSE_CD	        仕入先コード
                    tempDR("RA032_MSE_CD") = .GetString(.p_oleRdr, "SJH_MSE_CD")

                    'RA032_DEN_NO	        発注伝票番号
                    tempDR("RA032_DEN_NO") = .GetString(.p_oleRdr, "SJH_DEN_NO")

                    'RA032_KEN_DT	        検収日
                    If .GetString(.p_oleRdr, "SJH_KEN_DT") <> String.Empty Then
                        '↓納品データ検収日
                        tempDR("RA032_KEN_DT") = Mid(.GetString(.p_oleRdr, "SJH_KEN_DT"), 1, 4) & "/" & _
                                                  Mid(.GetString(.p_oleRdr, "SJH_KEN_DT"), 5, 2) & "/" & Mid(.GetString(.p_oleRdr, "SJH_KEN_DT"), 7, 2)
                    Else
                        ' An empty SJH_KEN_DT stays empty. Otherwise the value is split 4-2-2 with
                        ' slashes, so 12345678 becomes 1234/56/78.
                        tempDR("RA032_KEN_DT") = ""
                    End If

                    'RA032_BUMON_CD	        部門コード
                    tempDR("RA032_BUMON_CD") = .GetString(.p_oleRdr, "SJH_BUMON_CD")

                    'RA032_URI_KBN	        売上区分
                    tempDR("RA032_URI_KBN") = .GetString(.p_oleRdr, "SJH_URI_KBN")

                    'RA032_MSE_NM	        仕入先名称
                    tempDR("RA032_MSE_NM") = .GetString(.p_oleRdr, "SJH_MSE_NM")

                    'RA032_KOU_CD	        行事コード
                    tempDR("RA032_KOU_CD") = .GetString(.p_oleRdr, "SJH_KOU_CD")

                    'RA032_FIL_CHR1	        予備領域
                    tempDR("RA032_FIL_CHR1") = .GetString(.p_oleRdr, "SJH_FIL_CHR1")

                    'RA032_SSH_GEN_KEI    仕入計
                    tempDR("RA032_SJH_GEN_KEI") = .GetDouble(.p_oleRdr, "SJH_GEN_KEI")


                    'RA032_TEI_FLG        定番フラグ
                    tempDR("RA032_TEI_FLG") = .GetString(.p_oleRdr, "SJH_TEI_FLG")

                    'FD_GYOU_NO	        //行番号 (取得元:仕入商品抽出データ)
                    tempDR("RA032_GYO_NO") = .GetString(.p_oleRdr, "SJM_GYO_NO")

                    'FD_JAN_CD	        //JANコード (取得元:仕入商品抽出データ) 
                    tempDR("RA032_JAN_CD") = .GetString(.p_oleRdr, "SJM_JAN_CD")

                    'RA032_SHO_KBN	    商品区分
                    tempDR("RA032_SHO_KBN") = .GetString(.p_oleRdr, "SJM_SHO_KBN")

                    'RA032_SHO_NM	        商品名称  
                    tempDR("RA032_SHO_NM") = .GetString(.p_oleRdr, "NYM_SHO_NM")

                    'RA032_SJM_SU	        仕入数量
                    tempDR("RA032_SJM_SU") = .GetDouble(.p_oleRdr, "SJM_SU")

                    'RA032_SJM_GEN_TAN    仕入単価
                    tempDR("RA032_SJM_GEN_TAN") = .GetDouble(.p_oleRdr, "SJM_GEN_TAN")

                    'RA032_SJM_GEN_GAK	仕入金額
                    tempDR("RA032_SJM_GEN_GAK") = .GetDouble(.p_oleRdr, "SJM_GEN_GAK")

                    'RA032_NYH_GEN_KEI	納品計
                    tempDR("RA032_NYH_GEN_KEI") = .GetDouble(.p_oleRdr, "NYH_GEN_KEI")

                    'RA032_NYM_SU	        納品数量
                    tempDR("RA032_NYM_SU") = .GetDouble(.p_oleRdr, "NYM_SU")

                    'RA032_NYM_GEN_TAN	    納品単価
                    tempDR("RA032_NYM_GEN_TAN") = .GetDouble(.p_oleRdr, "NYM_GEN_TAN")

                    'RA032_NYM_GEN_GAK	納品金額
                    tempDR("RA032_NYM_GEN_GAK") = .GetDouble(.p_oleRdr, "NYM_GEN_GAK")

                    'RA032_SHO_KKK 	    添加物記号
                    tempDR("RA032_SHO_KKK") = .GetString(.p_oleRdr, "NYM_SHO_KKK")

                    'RA032_NYH_DEN_NO	    伝票番号
                    tempDR("RA032_NYH_DEN_NO") = .GetString(.p_oleRdr, "NYH_DEN_NO")

                    'RA032_NYM_GYO_NO	    行番号（納品）
                    tempDR("RA032_NYM_GYO_NO") = .GetString(.p_oleRdr, "NYM_GYO_NO")

                    ' Every row gets the fixed value 3 in RA032_FIL_NUM3.
                    tempDR("RA032_FIL_NUM3") = 3

                    '取引先名前セット

                    tmpStr = .GetString(.p_oleRdr, "SJH_TRI_CD")
                    ' The partner name is looked up for each row; when GET_TRI_NM returns Nothing,
                    ' the If operator substitutes an empty string.
                    tempDR("RA032_TRI_NM") = If(GET_TRI_NM(tmpStr), String.Empty).ToString()
                    l_intResultCnt = l_intResultCnt + 1

                    dsTemp.Tables(0).Rows.Add(tempDR)
                Loop

                ' Closes and releases the shared reader before the row count is checked.
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                ' 該当するレコードがない場合
                If l_intResultCnt = 0 Then
                    ' An empty result shows a message and returns False, so the caller skips the
                    ' proof list.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                    Return False
                End If
            Else
                ' After a failed open the reader may not exist, so the close is only attempted and
                ' any error from it is discarded.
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

    ''' <summary>
    ''' Looks up the partner name for TRI_CD within the current chain in ITMTRI. If several rows
    ''' match, the last one read wins. If none match, or the reader fails to open, the result is
    ''' Nothing.
    ''' </summary>
    Function GET_TRI_NM(ByVal TRI_CD As String) As String

        ' 変数定義
        Dim l_strSQL As String
        Dim l_TRI_NM As String

        Dim strKaigyo As String

        ' CR LF separates the SQL clauses; the extra CR LF appended to the WHERE lines only adds
        ' blank lines.
        strKaigyo = Chr(13) & Chr(10)

        l_strSQL = ""
        l_strSQL = "SELECT"
        l_strSQL = l_strSQL & strKaigyo & "TRI_TRI_NM "
        l_strSQL = l_strSQL & strKaigyo & "FROM ITMTRI"
        l_strSQL = l_strSQL & strKaigyo & " WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & Chr(13) & Chr(10)
        ' Quotes in both values are doubled before they are placed inside string literals.
        l_strSQL = l_strSQL & strKaigyo & " AND   TRI_TRI_CD = '" & Replace(TRI_CD, "'", "''") & "' " & Chr(13) & Chr(10)

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, l_strSQL) = True Then
                Do Until .p_oleRdr.Read() = False
                    l_TRI_NM = .GetString(.p_oleRdr, "TRI_TRI_NM")
                Loop

                .p_oleRdr.Close()
                .p_oleRdr = Nothing

            Else
                ' If closing fails after a failed open, the error is shown to the user in a
                ' message box instead of being thrown.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            End If
        End With

        Return l_TRI_NM

    End Function

    ''' <summary>
    ''' Renders a value as an SQL literal. Null becomes NULL, or with blnReplace it becomes the
    ''' default: a quoted txtDefault for strings, or txtDefault for numbers (an empty default gives
    ''' 0). Non-null strings are quoted after passing through ReSNGL. Non-null numbers are inserted
    ''' as their text, so 12.5 gives 12.5.
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object, _
                                  ByVal blnString As Boolean, _
                                  Optional ByVal blnReplace As Boolean = False, _
                                  Optional ByVal txtDefault As String = "") As String
        ' 変数定義
        Dim strSQL As String

        ' NULLの場合
        If IsDBNull(objCol) Then
            ' NULL置換えの場合
            If blnReplace Then
                ' 文字列項目の場合
                If blnString Then
                    strSQL = "'" & txtDefault & "'"

                    ' 数値項目の場合
                Else
                    If txtDefault = String.Empty Then
                        strSQL = "0"
                    Else
                        strSQL = txtDefault
                    End If
                End If

                ' NULL置換えでない場合
            Else
                strSQL = "NULL"
            End If

            ' NULLでない場合
        Else

            ' 変数文字列への取得・変換
            Dim strCol As Object = CType(objCol, String)

            ' 文字列項目の場合
            If blnString Then
                strSQL = "'" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(strCol)) & "'"

                ' 数値項目の場合
            Else
                strSQL = CStr(strCol)
            End If
        End If

        Return strSQL
    End Function

    ''' <summary>
    ''' Produces one SET fragment for an UPDATE, or an empty string when there is nothing to write.
    ''' Null, a blank string, or a number whose Val is 0 all yield empty and leave blnUpdated
    ''' unchanged. Otherwise the value is read from strColName but written under strColName2. For
    ''' example, the numeric value 5 with blnComma gives a new line followed by ,COL2 = 5, and
    ''' blnUpdated becomes True.
    ''' </summary>
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
                                     ByVal strColName As String, _
                                     ByVal strColName2 As String, _
                                     ByRef dr As DataRow, _
                                     ByVal blnString As Boolean, _
                                     Optional ByVal blnComma As Boolean = True) As String

        ' 更新が入っていない場合
        If IsDBNull(dr.Item(strColName)) Then
            Return String.Empty
        End If
        ' データのチェック
        If blnString Then
            ' 文字列項目の場合
            If Trim(dr.Item(strColName)) = String.Empty Then
                Return String.Empty
            End If
        Else
            ' 数値項目の場合
            If Val(dr.Item(strColName)) = 0 Then
                Return String.Empty
            End If
        End If

        ' 変数定義
        Dim strSQL As String

        strSQL = vbNewLine ' 改行

        ' カンマ
        If blnComma Then
            strSQL = strSQL & ","
        End If

        strSQL = strSQL & strColName2 & " = " & LPstrEditSQL(dr.Item(strColName), blnString)

        ' 更新フラグがたっていない場合オン
        blnUpdated = True

        Return strSQL
    End Function

    'INSERT START 2015/5/21
    Public Function sche_dateGet() As String
        ' Drives the start handler as a scheduled run. sche_flg suppresses the confirmation
        ' prompt, and the check boxes are set from the function config here, since the run depends
        ' on their values.
        sche_flg = True

        ' システム環境ファイル・機能設定ファイルの取得
        If ITZ99Z.p_ITZ09E.GetConfFile(c_ITOPEP, c_ITOPEP01) = False Then
        End If

        ' コントロールプロパティの設定
        ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, chkProof, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0))
        ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, chkIsan, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0))

        'インスタンス生成
        ITO99Z = New ITOP.ClsITO99Z(False)

        'ITO99Z上書き
        ITO99Z.p_ITZ09A = ITZ99Z.p_ITZ09A
        ' The new ClsITO99Z receives ITZ99Z's helper objects and session settings, so both objects
        ' share the same config, messages, and chain and vendor codes.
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

        ' The new object's existing connection is closed before its database object is replaced
        ' below.
        ITO99Z.p_ITZ09D.p_oleCon.Close()

        Dim l_strDBPath As String
        Dim l_strDBKey As String

        '2002.11/7追加
        Dim l_a_dr() As System.Data.DataRow


        l_a_dr = Nothing

        ' The output database path is the VALUE of the first system config row whose KUBUN is
        ' OUT_DBPATH; a blank value is ignored.
        l_strDBKey = "KUBUN='OUT_DBPATH'"

        l_a_dr = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(l_strDBKey)

        Dim strDBPath As String

        If l_a_dr.Length > 0 Then
            l_strDBPath = l_a_dr(0)("VALUE")
            If Trim(l_strDBPath) = String.Empty Then
            Else
                strDBPath = l_strDBPath
            End If
        End If

        'データベースオブジェクトキャッシュ
        ITO99Z.p_ITZ09D = Nothing '2002.11.7
        ' The database object is rebuilt on that path, and ClsITO09G is built on it with the chain
        ' and vendor codes copied above. As a result, LPblnCreateDS reads from the output
        ' database.
        ITO99Z.p_ITZ09D = New ITOP.ClsITO09D(strDBPath, False)

        'データパス格納 '2002.11.5 追加
        ITO99Z.p_strDBPath = strDBPath

        ITO99Z.p_ITZ09G = New ITOP.ClsITO09G(ITO99Z.p_ITZ09D, ITO99Z.p_strChainCD, ITO99Z.p_strVenderCD)
        Try
            ' The start handler is called with placeholder sender and event arguments, which it
            ' never reads.
            btnStart_Click(New System.Object, New System.EventArgs)
        Finally
            ' The output database connection is closed once the scheduled run ends, whether it
            ' returns or fails.
            ITO99Z.p_ITZ09D.p_oleCon.Close()
        End Try

    End Function
    'INSERT END 2015/5/21
End Class

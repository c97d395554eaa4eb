' Sends shipment-confirmed sales data for every active vendor of the current chain, then shows one
' result line per vendor. For each vendor, the Start button does the following in order: switches
' the shared context's vendor fields, stamps a run timestamp into p_STRUpdateTime, and checks for
' pending data. It then copies pending slips from the DSH/DSM/DSS tables into the SSH/SSM/SSS work
' tables, builds dsTemp from the rows that carry that timestamp, and hands it to ClsPRISATRO024
' for sending. After a successful send it grades each slip's JYO_KBN, records the sent count in
' ITCCMH and can print a proof list; after a failure it deletes or un-stamps the rows carrying the
' timestamp. Every SQL builder reads the chain and vendor codes held in ITZ99Z, so these must be
' set first, and the timestamp text must stay the same from insert to cleanup.
Option Explicit On

Imports ITCP.ClsPRISATRO024
Imports ITCP.ClsPRISATRO081
Imports ITCP.ClsPRISATRO099
Imports ITJP.ClsITJ099
Imports ITZP.ClsITZ09A
Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09F
Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ013
Imports System.Windows.Forms.Control

''' <summary>
''' A form deriving from ITZP.ClsITZ013 that does all its database work through ITZ99Z.p_ITZ09D. The
''' reader p_oleRdr on that object is shared by several methods here, so each method closes it
''' before another method opens it again.
''' </summary>
Public Class ClsITJ016
    Inherits ITZP.ClsITZ013


#Region "メンバー宣言"
    ''' <summary>
    ''' Module name passed to GetConfFile and DropConfData and used to pick this module's table from
    ''' p_dsModConf for SetFrmProp; it is also the caption source for the insert-failure message.
    ''' The configuration table is looked up by this exact string.
    ''' </summary>
    Const c_STRMODCONF As String = "ClsITJ016"
    ''' <summary>
    ''' Shared context. Its chain and vendor code fields scope every SQL statement built here.
    ''' p_ITZ09D runs statements and transactions, p_ITZ09E reads configuration, p_ITZ09C shows
    ''' messages and gets the form name, and p_ITZ09F writes the operation history. btnStart_Click
    ''' rewrites the vendor fields while it loops and puts them back afterwards.
    ''' </summary>
    Dim ITZ99Z As ClsITZ99Z
    Dim ITJ099 As ClsITJ099
    Dim dsTempDenpyo As DataSet
    ''' <summary>
    ''' Proof-list data built by LP_CreateDataSetProof on the column layout read from the report
    ''' schema, then handed to the proof printer in btnStart_Click.
    ''' </summary>
    Dim dsTempProof As DataSet
    ''' <summary>
    ''' Send dataset rebuilt for each vendor by LP_CreateDataSet as table ITTSSHMS and assigned to
    ''' the sender's dsTemp. It is public and keeps the last vendor's rows after the loop ends.
    ''' </summary>
    Public dsTemp As DataSet
    Dim datEnd As String
    ''' <summary>
    ''' Run timestamp, renewed for each vendor just before its data check, in the layout
    ''' year/month/day hour:minute:second. It is written into ADD_DT, SHS_DT, UPD_DT and PRF_DT
    ''' columns and later used to find exactly those rows again. Queries compare
    ''' FORMAT(column,'yyyy/mm/dd hh:mm:ss') with the same text re-formatted through CDate, so rows
    ''' match to the second. Any change to this layout must be mirrored in every such comparison.
    ''' </summary>
    Public p_STRUpdateTime As String
    ''' <summary>
    ''' Row currently being built in LP_CreateDataSetProof; it is replaced by a new row of
    ''' dsTempProof's first table on each read.
    ''' </summary>
    Public tempDR As DataRow
    Public Const c_STRMSG1 As String = "データの更新に失敗しました"
    Dim PRISATRO099 As ClsPRISATRO099
    ''' <summary>
    ''' These three codes equal the JYO_KBN literals that LP_UpdJYO_KBN writes: "0" when none of the
    ''' compared pairs differ, "1" when a pair differs, and "2" when SSH_STE_KBN is set to something
    ''' other than "0".
    ''' </summary>
    Const c_strICCHI As String = "0"
    Const c_strSAI As String = "1"
    Const c_strSHODEN As String = "2"


    ''' <summary>
    ''' Per-vendor outcome used for the closing summary. tri_cd and tri_nm come from ITMTRI, and
    ''' ken_su is the count the sender reports. syo_fg is 0 when the vendor was never reached, 1
    ''' when it finished (with or without data) and 2 when it failed. A failure normally ends the
    ''' loop, so later vendors keep 0 and are reported as unprocessed.
    ''' </summary>
    Private Structure Result
        Dim tri_cd As String
        Dim tri_nm As String
        Dim ken_su As Integer
        Dim syo_fg As Integer
    End Structure
    ''' <summary>
    ''' Kept index-aligned with ArrSyoInfo. Both arrays grow together while the vendors are read,
    ''' and the summary loop reads this array up to ArrSyoInfo's upper bound.
    ''' </summary>
    Private rstInfo As Result()
#End Region

#Region "コンストラクター"
    ''' <summary>
    ''' Parameterless form, used when no caller context is supplied: it builds a private context and
    ''' helper instead of sharing a caller's.
    ''' </summary>
    Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化の場合、True にする
        ITZ99Z = New ClsITZ99Z(False)
        ITJ099 = New ClsITJ099()
    End Sub
#End Region

#Region "コンストラクター"
    ''' <summary>
    ''' Constructor used when a caller passes its own context and helper. Because they are shared,
    ''' the vendor changes made inside btnStart_Click are visible to the caller until the handler
    ''' restores them.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITJ099 As ClsITJ099)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITJ099 = paraITJ099

    End Sub
#End Region

#Region "フォームイベントメソッド"

    ''' <summary>
    ''' Loads this module's configuration. Only when that succeeds does it apply the form
    ''' properties, hide the tool bar, show the server labels for one chain code and log the start.
    ''' If loading fails, the form opens with none of this applied and no start entry is written.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        '-----------------------------------------------------------------------
        ' １．初期処理
        '-----------------------------------------------------------------------
        With ITZ99Z.p_ITZ09E

            '② コンフィグ情報読込
            If .GetConfFile("ITJP", "ITJ01", c_STRMODCONF) = True Then
                '③ 画面表示・各種設定処理
                .SetFrmProp(Name, Me, .p_dsModConf.Tables(c_STRMODCONF))

                ' Hidden after SetFrmProp has applied the configured properties, so a configured
                ' setting for this tool bar does not survive.
                ctlToolBar.Visible = False

                ' 通信接続先表示
                If ITZ99Z.p_strChainCD = "4902220000005" Then
                    ' Only this chain code gets the connection-destination labels; for any other
                    ' chain the label method is not called and the labels are left as they are.
                    Call setTaltanoServerText()
                End If

                Me.Refresh()

                ' 開始ログ出力
                ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                                ITZ99Z.p_strChainCD, _
                                                ITZ99Z.p_strChainNM, _
                                                ITZ99Z.p_strVenderCD, _
                                                ITZ99Z.p_strVenderNM, _
                                                ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                                ITZ99Z.p_ITZ09C.GetFormName(Me) + "開始")
            End If

        End With

    End Sub

    '  2008/04/17 ITZP補正
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

    End Sub

    '  2008/04/17 ITZP補正
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' The base close runs first, then the module configuration loaded in OnLoad is released
        ' and the end entry is logged. Unlike the start entry, the end entry is written even when
        ' OnLoad's configuration read returned False.
        MyBase.OnClosed(e)

        ' Uses the same three keys as the GetConfFile call in OnLoad, so both calls refer to the
        ' same configuration section.
        ITZ99Z.p_ITZ09E.DropConfData("ITJP", "ITJ01", c_STRMODCONF)

        ' 終了ログ出力
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                        ITZ99Z.p_strChainCD, _
                                        ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, _
                                        ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")
    End Sub

#End Region

#Region "コントロールイベントメソッド"

    ''' <summary>
    ''' Processes every vendor of the current chain in turn, then shows one summary box. A vendor
    ''' whose steps all succeed moves on with Continue For. Any failure branch that does not leave
    ''' the loop itself falls through to the cleanup block after the If chain, which undoes this
    ''' run's rows and ends the loop with Exit For. The form stays disabled until the original
    ''' vendor and its configuration have been restored.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        '【PARAM OUT】ステータス(正常:TRUE、異常:FALSE)

        Dim blnSTS As Boolean 'INオブジェクト関数STS（TRUE：エラー・FALSE：正常）
        ' Output of the GetConfInfo lookups; reused for VERSION and DTDPATH both inside the loop
        ' and in the restore section after it.
        Dim tmpDR() As DataRow
        Dim Retstr As String
        ' Disabling the whole form blocks a second click while vendors are being sent; it is
        ' re-enabled only after the original vendor has been restored below.
        Me.Enabled = False
        Cursor = Cursors.WaitCursor
        '--------------
        Dim tmpTriCD As String
        Dim tmpTriNM As String
        ' The loop overwrites the shared vendor code and name for every vendor. These copies let
        ' the handler put them back before the summary, so the calling screen sees its own vendor
        ' again.
        tmpTriCD = ITZ99Z.p_strVenderCD
        tmpTriNM = ITZ99Z.p_strVenderNM

        '**********************************************************************
        '* 取引先情報
        '**********************************************************************
        Dim strSQL As String


        ' DISTINCT keeps one entry per vendor code and name pair even when ITMTRI holds several
        ' rows for it. TRI_DEL_F = 0 skips deleted vendors, and the chain code is passed through
        ' ReSNGL before being placed between quotes.
        strSQL = "SELECT DISTINCT TRI_TRI_CD, TRI_TRI_NM " & vbCrLf
        strSQL = strSQL & "FROM  ITMTRI" & vbCrLf
        strSQL = strSQL & "WHERE TRI_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & "AND   TRI_DEL_F  = 0" & vbCrLf

        ' Both arrays start with one slot, so they exist before the first Read; the first vendor
        ' read overwrites slot 0.
        Dim ArrSyoInfo(0) As Object
        ReDim rstInfo(0)
        ArrSyoInfo(0) = New Object

        With ITZ99Z.p_ITZ09D
            Dim intCount As Integer
            ' OpenReader fills the shared reader; the vendor list is read in the order the
            ' database returns it, and that order decides the processing order and the summary
            ' order.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read = True
                    ' Growing both arrays at the same index keeps rstInfo(i) describing
                    ' ArrSyoInfo(i). For example, after vendors A, B and C are read, intCount is 3
                    ' and both arrays run from 0 to 2, with A at index 0.
                    ReDim Preserve ArrSyoInfo(intCount)
                    ReDim Preserve rstInfo(intCount)
                    '一次元配列である証明。
                    ArrSyoInfo(intCount) = New Object
                    ' ArrSyoInfo only mirrors the vendor codes; its upper bound is what both later
                    ' loops use as their end.
                    ArrSyoInfo(intCount) = .GetString(.p_oleRdr, 0)
                    rstInfo(intCount).tri_cd = .GetString(.p_oleRdr, 0)
                    rstInfo(intCount).tri_nm = .GetString(.p_oleRdr, 1)
                    intCount = intCount + 1
                Loop
            End If
            ' Closes the shared reader so that LP_DataCheckProc can open it again for this vendor.
            .p_oleRdr.Close()
        End With
        ' Within each pass, ITZ99Z's vendor fields hold this vendor. Every SQL builder called
        ' below reads them, so they must not change until the pass ends.
        For i As Integer = 0 To UBound(ArrSyoInfo)
            ' Set before any work, so a vendor that is reached but never marked as failed reports
            ' 1. Vendors after an Exit For never get here and keep the default 0.
            rstInfo(i).syo_fg = 1    '初期状態
            ITZ99Z.p_strVenderCD = rstInfo(i).tri_cd
            ITZ99Z.p_strVenderNM = rstInfo(i).tri_nm
            ' Re-read after the vendor fields change and before VERSION and DTDPATH are looked up,
            ' so those lookups use the freshly loaded system configuration table.
            ITZ99Z.p_ITZ09E.GetConfFile()                               ' コンフィグファイル読み込み
            ' A missing VERSION key and a NULL value both fall back to "STD".
            If ITZ99Z.p_ITZ09E.GetConfInfo("VERSION", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR) = True Then
                If IsDBNull(tmpDR(0)("VALUE")) = False Then
                    Retstr = tmpDR(0)("VALUE")
                    ITZ99Z.p_strVersion = Retstr
                Else
                    ITZ99Z.p_strVersion = "STD"
                End If
            Else
                ITZ99Z.p_strVersion = "STD"
            End If

            '   帳票ファイルパス(補正)
            ITZ99Z.p_strReportPath = ITZ99Z.Combine("..\" & ITZ99Z.REPORTFLD, ITZ99Z.p_strChainCD)


            '   スキーマファイルパス(補正)
            ITZ99Z.p_strSchemaPath = String.Empty
            ' The schema path was cleared just before, so a DTDPATH found for an earlier vendor
            ' cannot carry over. When the key is missing or NULL, the path stays empty, and that
            ' empty folder is what LP_CreateDataSetProof later hands to Combine.
            If ITZ99Z.p_ITZ09E.GetConfInfo("DTDPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR) = True Then
                If IsDBNull(tmpDR(0)("VALUE")) = False Then
                    Retstr = tmpDR(0)("VALUE")
                    ITZ99Z.p_strSchemaPath = "..\" & Retstr
                End If
            End If

            ' A new timestamp for each vendor. InvariantInfo keeps the text in the same layout
            ' whatever the user's culture. Everything inserted or stamped during this vendor's run
            ' carries this text, and the send, grading, printing and cleanup queries all select
            ' rows by it.
            p_STRUpdateTime = Date.Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            '----------------------------------------------------------------------------
            '   4.データチェック処理
            '----------------------------------------------------------------------------
            blnSTS = False 'エラーあり
            ' blnSTS is reset just before this call because LP_DataCheckProc only ever sets it to
            ' True. False with the flag set means both counts were zero: the vendor keeps status 1
            ' with count 0, and Continue For skips the cleanup. False without the flag means a
            ' query failed: the status becomes 2 and control falls through to the cleanup block,
            ' which ends the loop.
            If LP_DataCheckProc(blnSTS) = False Then
                If blnSTS = True Then '０件の場合
                    rstInfo(i).syo_fg = 1  ' 出力対象データなし
                    Continue For
                Else
                    rstInfo(i).syo_fg = 2   ' 通信エラー
                End If
            Else
                '----------------------------------------------------------------------------
                '   5-1.クロスリファレンスヘッダー登録処理
                '----------------------------------------------------------------------------
                If Not LPblnInsertDB() Then
                    ' LPblnInsertDB has already rolled back its own transaction. Status 2 then
                    ' leads to the cleanup block and the end of the loop.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG1, c_STRMODCONF)
                    rstInfo(i).syo_fg = 2
                Else
                    '----------------------------------------------------------------------------
                    '   5-2.売上データ作成処理
                    '----------------------------------------------------------------------------
                    LP_CreateDataSet()
                    '----------------------------------------------------------------------------
                    '   5-3.情報系通信処理
                    '----------------------------------------------------------------------------
                    Dim objPRISATRO024 As New ClsPRISATRO024(ITZ99Z, PRISATRO099, p_STRUpdateTime)
                    '    
                    objPRISATRO024.dsTemp = dsTemp
                    ' LP_CreateDataSet has just filled dsTemp from the work tables by this run's
                    ' timestamp. The sender receives the context, PRISATRO099 and the timestamp,
                    ' and the file ID, fixed format and empty rerun mode are set before
                    ' ControlProc runs.
                    objPRISATRO024.strFileID = "TSYFMT"
                    objPRISATRO024.strFormat = "FIXED"
                    objPRISATRO024.strReRunMode = String.Empty
                    ' On a failed send, the work rows added by LPblnInsertDB are already
                    ' committed; the cleanup block below is what deletes them and clears the
                    ' SHS_DT stamps set during this run.
                    If objPRISATRO024.ControlProc() = False Then
                        objPRISATRO024 = Nothing
                        rstInfo(i).syo_fg = 2
                    Else
                        '----------------------------------------------------------------------------
                        '   5-4.状態区分更新処理
                        '----------------------------------------------------------------------------
                        If LP_UpdJYO_KBN() = False Then
                            ' Leaves the loop directly and skips the cleanup block, so the rows
                            ' already sent stay in the work tables; LP_UpdJYO_KBN has rolled back
                            ' only its own status updates.
                            rstInfo(i).syo_fg = 2     ' エラーあり
                            Exit For
                        End If
                        '-----------------------------------------------------------------------------------
                        ' 処理件数を更新する
                        '-----------------------------------------------------------------------------------
                        If LPblnUpdCMH(objPRISATRO024) = False Then
                            ' Handled the same way as the status update: a failure ends the loop
                            ' without the cleanup block.
                            rstInfo(i).syo_fg = 2     ' エラーあり
                            Exit For
                        End If
                        ' The count the sender reports decides the summary wording for this
                        ' vendor: 0 gives "no data", any other value gives "sent".
                        rstInfo(i).ken_su = objPRISATRO024.intCNH_CNT
                        datEnd = objPRISATRO024.datEnd
                        ' Printing happens only after a successful send and both database updates,
                        ' and only when the check box is ticked.
                        If chkProofList.Checked = True Then
                            '----------------------------------------------------------------------------
                            '   5-6. プルーフ印刷設定
                            '----------------------------------------------------------------------------

                            '---------------------------------------------------------------------
                            ' ＳＱＬ作成
                            '---------------------------------------------------------------------
                            Dim PrintFlg As New ClsPRISATRO081(ITZ99Z, PRISATRO099)
                            '
                            LP_CreateDataSetProof(LP_CreateSQLProof())

                            ' LP_CreateSQLProof is evaluated first to build the query, then
                            ' LP_CreateDataSetProof loads the schema and fills dsTempProof, which
                            ' is handed to the printer here.
                            PrintFlg.dsTemp = dsTempProof
                            ' PRF_DT is stamped only when PrintReport reports success. A failed
                            ' print leaves the status as it was, while a failed stamp marks the
                            ' vendor as failed but does not leave the loop.
                            If PrintFlg.PrintReport = True Then
                                If LPblnUpdSSH() = False Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "帳票発行日時の更新に失敗しました。", Me.Text)
                                    rstInfo(i).syo_fg = 2     ' エラーあり
                                End If
                            End If
                            ' Disposed whether or not the print and the stamp succeeded.
                            PrintFlg.Dispose()
                        End If
                        objPRISATRO024 = Nothing
                        ' Status 2 from a failed PRF_DT stamp is kept; any other value becomes 1.
                        ' Continue For then skips the cleanup block, so a vendor that reaches this
                        ' point is never undone.
                        If rstInfo(i).syo_fg <> 2 Then rstInfo(i).syo_fg = 1 '正常終了
                        Continue For
                    End If
                End If
            End If

            ' Reached only by the branches that did not leave the loop themselves: a failed check,
            ' a failed insert or a failed send. The deletions and un-stampings run in one
            ' transaction, so they are applied together or not at all. The loop ends here whatever
            ' their outcome, leaving later vendors at status 0.
            ITZ99Z.p_ITZ09D.BeginTrans()          '--- トランザクション開始 ---
            If LPblnDeleteDB() = True Then
                ITZ99Z.p_ITZ09D.CommitTrans()       '--- コミット ---
            Else
                ITZ99Z.p_ITZ09D.RollbackTrans()     '--- ロールバック ---
            End If
            Exit For
        Next i

        ' Puts back the calling screen's vendor and repeats the configuration, version, report
        ' path and schema path setup for it, because the loop left all of these set for the last
        ' vendor processed.
        ITZ99Z.p_strVenderCD = tmpTriCD
        ITZ99Z.p_strVenderNM = tmpTriNM

        ' コンフィグファイル読み込み
        ITZ99Z.p_ITZ09E.GetConfFile()
        ' Same fallback as inside the loop: a missing key or NULL value gives "STD".
        If ITZ99Z.p_ITZ09E.GetConfInfo("VERSION", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR) = True Then
            If IsDBNull(tmpDR(0)("VALUE")) = False Then
                Retstr = tmpDR(0)("VALUE")
                ITZ99Z.p_strVersion = Retstr
            Else
                ITZ99Z.p_strVersion = "STD"
            End If
        Else
            ITZ99Z.p_strVersion = "STD"
        End If

        '   帳票ファイルパス(補正)
        ITZ99Z.p_strReportPath = ITZ99Z.Combine("..\" & ITZ99Z.REPORTFLD, ITZ99Z.p_strChainCD)
        ' Cleared for the same reason as inside the loop: a value from the last vendor must not
        ' survive when the original vendor has no DTDPATH.
        ITZ99Z.p_strSchemaPath = String.Empty
        If ITZ99Z.p_ITZ09E.GetConfInfo("DTDPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR) = True Then
            If IsDBNull(tmpDR(0)("VALUE")) = False Then
                Retstr = tmpDR(0)("VALUE")
                ITZ99Z.p_strSchemaPath = "..\" & Retstr
            End If
        End If

        ' The cursor and form are restored before the configuration reload and the summary box.
        Cursor = Cursors.Default
        Me.Enabled = True

        '------------------
        ' Ｐ３コンフィグ最読込
        '------------------
        ITZ99Z.p_ITZ09E.GetConfFile("ITJP")
        ' Reloads the ITJP configuration and then this module's own section, after the
        ' argument-less GetConfFile calls made for each vendor.
        ITZ99Z.p_ITZ09E.GetConfFile("ITJP", "ITJ01", c_STRMODCONF)
        ' strMSG starts as Nothing; concatenating text onto Nothing gives text, so the first
        ' vendor's line needs no special case.
        Dim strMSG As String
        ' One line per vendor with its name and result: "error (unprocessed)" for 0; "no data" or
        ' "sent" for 1, depending on ken_su; and "communication error" for 2. For example,
        ' statuses 1 with count 0, 1 with count 5, and 2 give the lines no data, sent and
        ' communication error.
        For i As Integer = 0 To UBound(ArrSyoInfo)
            strMSG = strMSG & rstInfo(i).tri_nm
            strMSG = strMSG & " : "
            Select Case rstInfo(i).syo_fg
                Case 0
                    strMSG = strMSG & "エラー (未処理)"
                    strMSG = strMSG & vbCrLf
                Case 1
                    If rstInfo(i).ken_su = 0 Then
                        strMSG = strMSG & "該当データなし"
                        strMSG = strMSG & vbCrLf
                    Else
                        strMSG = strMSG & "送信完了"
                        strMSG = strMSG & vbCrLf
                    End If
                Case 2
                    strMSG = strMSG & "通信エラー"
                    strMSG = strMSG & vbCrLf
            End Select
            ' The closing sentence looks only at the last vendor's status: 1 appends the
            ' completion line, while 0 or 2 appends the error line and the history hint. For
            ' example, statuses 1, 2, 0 end with the error text because the last entry is 0.
            If i = UBound(ArrSyoInfo) Then
                If rstInfo(i).syo_fg = 1 Then
                    strMSG = strMSG & vbCrLf
                    strMSG = strMSG & "送信が完了しました。"
                    strMSG = strMSG & vbCrLf
                Else
                    strMSG = strMSG & vbCrLf
                    strMSG = strMSG & "エラーが発生しました。"
                    strMSG = strMSG & vbCrLf
                    strMSG = strMSG & "通信履歴をご確認ください。"
                    strMSG = strMSG & vbCrLf
                End If
            End If
        Next
        ' Shows the accumulated text as message type 93 with the form caption.
        ITZ99Z.p_ITZ09C.ShowMsgBox(93, strMSG, Me.Text)

    End Sub

    ''' <summary>
    ''' Only the button at index 0 does anything: it closes the form, which in turn runs OnClosed's
    ''' configuration release and end log.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        Dim intIndex As Integer
        intIndex = ctlToolBar_Exit.Buttons.IndexOf(e.Button)
        Select Case intIndex
            Case 0  ' 閉じる
                Me.Close()
        End Select
    End Sub

#End Region

#Region "データ作成チェック処理"

    ''' <summary>
    ''' Counts two things for the current chain and vendor. The first is DSH/DSM line pairs that are
    ''' shipment-confirmed (SHK_DT set), unsent (SHS_DT NULL), live, and have SKH_KBN and HYM_KBN
    ''' both '0'. The second is unsent, live SSH/SSM pairs with SHU_DT not 0. Returns True when
    ''' either count is non-zero, and False with blnZero set when both are zero. A query that cannot
    ''' be opened or gives no row shows message 5 and returns False with blnZero untouched. For
    ''' example, counts 0 and 3 give True, because unsent work rows alone are enough.
    ''' </summary>
    Public Function LP_DataCheckProc(ByRef blnZero As Boolean) As Boolean
        ' <機能>
        '   データのチェックを行う
        '
        ' <戻り値>
        '   正常終了(TRUE)/エラー終了(FALSE)/0件の場合はFALSEでblnZeroをTrueにする
        '
        ' <機能説明>
        '   データの整合性をチェックする
        '
        Dim strSQL As String
        Dim strTempDEN_Flg As String
        Dim strTempKOS_Flg As String

        strSQL = "SELECT "
        strSQL = strSQL & " COUNT(*) " & vbCrLf
        strSQL = strSQL & " FROM  ITTDSH " & vbCrLf
        strSQL = strSQL & " INNER JOIN ITTDSM " & vbCrLf
        strSQL = strSQL & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD) " & vbCrLf
        strSQL = strSQL & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD) " & vbCrLf
        strSQL = strSQL & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD) " & vbCrLf
        strSQL = strSQL & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD) " & vbCrLf
        strSQL = strSQL & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD) " & vbCrLf
        strSQL = strSQL & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT) " & vbCrLf
        strSQL = strSQL & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO) " & vbCrLf
        strSQL = strSQL & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO) " & vbCrLf
        strSQL = strSQL & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strSQL = strSQL & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL" & vbCrLf
        strSQL = strSQL & " AND   ITTDSH.DSH_SHS_DT IS NULL    " & vbCrLf
        strSQL = strSQL & " AND   ITTDSH.DSH_DEL_F = 0         " & vbCrLf
        strSQL = strSQL & " AND   ITTDSM.DSM_SKH_KBN = '0'     " & vbCrLf '検品不要(0)
        strSQL = strSQL & " AND   ITTDSM.DSM_HYM_KBN = '0'     " & vbCrLf '標準品(0)

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read = True Then
                    ' COUNT(*) without GROUP BY always yields exactly one row, so a failed Read
                    ' means the reader itself failed. A count of zero marks this source as empty.
                    If CDbl(.GetString(.p_oleRdr, 0)) = 0 Then
                        strTempDEN_Flg = "ON"
                    End If
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    .p_oleRdr.Close()
                    Return False        ' エラーあり
                End If
            Else
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False        ' エラーあり
            End If
        End With

        With ITZ99Z.p_ITZ09D
            ' Closes the reader before it is reused for the second count, since only one shared
            ' reader exists.
            .p_oleRdr.Close()
        End With
        '----------------------------------------------------------------------------
        '   03・確認用売上データの取得
        '----------------------------------------------------------------------------
        strSQL = "SELECT "
        strSQL = strSQL & " COUNT(*) " & vbCrLf
        strSQL = strSQL & " FROM  ITTSSH " & vbCrLf
        strSQL = strSQL & " INNER JOIN ITTSSM " & vbCrLf
        strSQL = strSQL & "     ON  (ITTSSM.SSM_SYA_CD  = ITTSSH.SSH_SYA_CD) " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_BST_CD  = ITTSSH.SSH_BST_CD) " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_MSE_CD  = ITTSSH.SSH_MSE_CD) " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_SEI_CD  = ITTSSH.SSH_SEI_CD) " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_TRI_CD  = ITTSSH.SSH_TRI_CD) " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_NOU_DT  = ITTSSH.SSH_NOU_DT) " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_DEN_NO  = ITTSSH.SSH_DEN_NO) " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO  = ITTSSH.SSH_REN_NO) " & vbCrLf
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_SHS_DT IS NULL    " & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_DEL_F = 0         " & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_SHU_DT <> 0       " & vbCrLf
        strSQL = strSQL & " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL = strSQL & " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read = True Then
                    If CDbl(.GetString(.p_oleRdr, 0)) = 0 Then
                        strTempKOS_Flg = "ON"
                    End If
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    .p_oleRdr.Close()
                    Return False        ' エラーあり
                End If
            Else
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False        ' エラーあり
            End If
        End With

        ' Both sources empty is the only zero case. The reader from the second count is closed on
        ' both branches before returning.
        If strTempDEN_Flg = "ON" And strTempKOS_Flg = "ON" Then
            ITZ99Z.p_ITZ09D.p_oleRdr.Close()
            blnZero = True
            LP_DataCheckProc = False
        Else
            ITZ99Z.p_ITZ09D.p_oleRdr.Close()
            LP_DataCheckProc = True
        End If


    End Function

#End Region

#Region "ＤＢ登録処理"

    ''' <summary>
    ''' Copies pending shipment data into the work tables in a fixed order. The list of slips whose
    ''' old SSM lines must go is read before the transaction. Then, in one transaction, SSS is
    ''' refreshed and extended, old SSM lines are deleted, re-inserted and enriched, and SSH headers
    ''' are deleted, rebuilt and filled by four updates. A failed statement jumps to LP_ERR, which
    ''' rolls back and returns False; success commits. Committed rows are undone later only if
    ''' btnStart_Click runs LPblnDeleteDB.
    ''' </summary>
    Public Function LPblnInsertDB() As Boolean
        ' <機能>
        '   データベースに登録する
        '
        ' <戻り値>
        '   正常終了(TRUE)/エラー終了(FALSE)
        '
        ' <機能説明>
        '   データベース登録を行う
        '

        Dim strSQL As String
        Dim DsSSH As DataSet '出荷切替用 更新日付取得用
        Dim DrCur As DataRow '出荷切替用 更新日付取得用

        '------------------------------------------------
        ' ﾜｰｸテーブル明細削除
        '------------------------------------------------
        If LPstrSQLSSMDel0(1, DsSSH, DrCur) = False Then
            ' Mode 1 only loads into DsSSH the pending DSH slips that already have SSM lines; it
            ' runs before BeginTrans, so its failure returns with no transaction to roll back. The
            ' same DsSSH is reused in mode 2 below, so that list reflects SSM as it stood before
            ' this run changed anything.
            Return False
        End If
        '--- トランザクション開始 ---
        ITZ99Z.p_ITZ09D.BeginTrans()

        '------------------------------------------------
        ' ワークヘッダー更新
        '------------------------------------------------
        strSQL = LPstrSQLSSSUpd()
        ' The SSS update and insert both look at the current SSH table, so they must run before
        ' SSH is deleted and rebuilt further down. The update reaches only slips that already have
        ' an SSH header, and the insert skips exactly those slips.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then GoTo LP_ERR

        '------------------------------------------------
        ' ワークヘッダー登録（ワークヘッダーに伝票が存在しない場合）
        '------------------------------------------------
        strSQL = LPstrSQLSSSIns()
        ' The insert covers slips with no live SSH header yet. Together with the update, each
        ' pending slip's SSS rows are either refreshed or added, never both.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then GoTo LP_ERR

        '------------------------------------------------
        ' ワーク明細削除（出荷確定データが有）
        ' 出荷確定済確定日時一致のデータを削除する
        '------------------------------------------------
        If LPstrSQLSSMDel0(2, DsSSH, DrCur) = False Then
            '--- ロールバック ---
            ITZ99Z.p_ITZ09D.RollbackTrans()
            ' Mode 2 reports failure without rolling back itself, which is why this step rolls
            ' back here instead of jumping to LP_ERR.
            Return False
        End If

        '------------------------------------------------
        ' ワーク明細登録
        '------------------------------------------------
        strSQL = LPstrSQLSSMIns()
        ' Inserts every pending DSM line with SKH_KBN and HYM_KBN '0' into SSM, with ADD_DT set to
        ' the run timestamp. The mode 2 deletion just before means slips that already had lines
        ' get them replaced rather than kept alongside the new ones.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then GoTo LP_ERR

        '------------------------------------------------
        ' ワーク明細更新①
        '------------------------------------------------
        strSQL = LPstrSQLSSMUpd()
        ' Update ① copies DSM line fields onto matching SSM lines without the SKH_KBN filter, and
        ' it also stamps their ADD_DT with the run timestamp, which makes those lines subject to
        ' LPblnDeleteDB as well.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then GoTo LP_ERR

        '------------------------------------------------
        ' ワーク明細更新②
        '------------------------------------------------
        strSQL = LPstrSQLSSMUpd2()
        ' Update ② adds the KSM figures, including SIR_SU and SNS_GAK, which LP_UpdJYO_KBN later
        ' compares. Lines without a matching KSM row keep those columns unchanged.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then GoTo LP_ERR

        '------------------------------------------------
        ' 確認用売上明細削除(SSH明細)
        '------------------------------------------------
        strSQL = LPstrSQLSSHDel0()
        ' Deleting the pending slips' SSH headers lets the rebuilt header carry the current line
        ' total. From this point on, the SSS insert's NOT IN test would no longer see these
        ' headers, which is why the SSS steps come first.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then GoTo LP_ERR

        '------------------------------------------------
        ' 確認用売上ヘッダー登録(SSH)
        '------------------------------------------------
        strSQL = LPstrSQLSSHIns()
        ' Rebuilds one header per slip from its lines, with both SHS_DT and ADD_DT set to the run
        ' timestamp.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then GoTo LP_ERR

        '------------------------------------------------
        ' 確認用売上ヘッダー更新①(SSH)
        '------------------------------------------------
        strSQL = LPstrSQLSSHUpd()
        ' Fills the rebuilt headers from DSH; it must precede update ②, which overrides DAT_KBN
        ' for some slips.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then GoTo LP_ERR

        '------------------------------------------------
        ' 確認用売上ヘッダー更新②(SSH)
        '------------------------------------------------
        strSQL = LPstrSQLSSHUpd2()
        ' Must follow update ①, otherwise the '51' written there would replace the '61' set here.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then GoTo LP_ERR


        '------------------------------------------------
        ' 確認用売上ヘッダー更新③(SSH)
        '------------------------------------------------
        strSQL = LPstrSQLSSHUpd3()
        ' Also reaches older unsent headers of this vendor, not only the rebuilt ones, and stamps
        ' their UPD_DT so that LPstrSQLSSHDel2 can find them if the run fails.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then GoTo LP_ERR

        '------------------------------------------------
        ' 確認用売上ヘッダー更新④(SSH)
        '------------------------------------------------
        strSQL = LPstrSQLSSHUpd4()
        ' Runs last so the KSH values replace the DSH-based SSI_* and SNS_* columns written by
        ' update ①.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then GoTo LP_ERR


        ' All eleven statements after BeginTrans become visible together only here.
        ITZ99Z.p_ITZ09D.CommitTrans()       ' --- コミット ---
        Return True

        '------------------------------------------------
        ' エラーの場合
        '------------------------------------------------
LP_ERR:
        ' Every GoTo LP_ERR above arrives after BeginTrans, so there is always a transaction to
        ' roll back here.
        ITZ99Z.p_ITZ09D.RollbackTrans()     ' --- ロールバック ---
        Return False

    End Function

#End Region

#Region "ワーク明細削除0"
    ''' <summary>
    ''' Two-phase helper that LPblnInsertDB calls twice with the same dsWk. Mode 1 loads table SSH
    ''' of dsWk with the keys of pending DSH slips that have at least one SSM line, then returns.
    ''' Mode 2 skips the query and, for each row loaded earlier, deletes that slip's SSM lines, so
    ''' it needs a prior mode 1 call on the same dsWk. Any other value loads and deletes in one
    ''' call. drWk ends up referring to the last row processed. Returns False when the load or any
    ''' delete fails.
    ''' </summary>
    Private Function LPstrSQLSSMDel0(ByVal intNO As Integer, ByRef dsWk As DataSet, ByRef drWk As DataRow) As Boolean

        Dim strSQL As String
        Dim ENTER As String = vbCrLf
        If intNO <> 2 Then
            strSQL = ""
            ' The INNER JOIN to SSM gives one row per matching SSM line, so a slip with several
            ' lines appears several times; its later DELETEs then find nothing left to remove.
            strSQL = strSQL & ENTER & "SELECT ITTDSH.DSH_BST_CD,ITTDSH.DSH_MSE_CD,ITTDSH.DSH_NOU_DT,ITTDSH.DSH_SEI_CD,ITTDSH.DSH_DEN_NO"
            strSQL = strSQL & ENTER & "FROM ITTDSH"
            strSQL = strSQL & ENTER & "INNER JOIN ITTSSM"
            strSQL = strSQL & ENTER & "    ON  ITTDSH.DSH_SYA_CD = ITTSSM.SSM_SYA_CD"
            strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_BST_CD = ITTSSM.SSM_BST_CD"
            strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_MSE_CD = ITTSSM.SSM_MSE_CD"
            strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_TRI_CD = ITTSSM.SSM_TRI_CD"
            strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_NOU_DT = ITTSSM.SSM_NOU_DT"
            strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_SEI_CD = ITTSSM.SSM_SEI_CD"
            strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_DEN_NO = ITTSSM.SSM_DEN_NO"
            strSQL = strSQL & ENTER & "WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'"
            strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
            strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_SHK_DT IS NOT NULL"
            strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_SHS_DT IS NULL"
            strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_DEL_F = 0"
            ' The table name "SSH" is what mode 2 reads back from dsWk.
            If ITZ99Z.p_ITZ09D.OpenDataSet(dsWk, "SSH", strSQL) = False Then
                Return False
            End If
        End If
        ' Mode 1 stops here, leaving the deletions for the call made inside the transaction.
        If intNO = 1 Then Return True

        With ITZ99Z.p_ITZ09D
            Dim intRecord As Integer
            ' Count - 1 as the upper bound means an empty table runs no deletes and still returns
            ' True.
            For intRecord = 0 To dsWk.Tables("SSH").Rows.Count - 1
                drWk = dsWk.Tables("SSH").Rows(intRecord)

                strSQL = ""
                strSQL = strSQL & ENTER & " DELETE  ITTSSM.* "
                strSQL = strSQL & ENTER & " FROM ITTSSM "
                strSQL = strSQL & ENTER & "      WHERE ITTSSM.SSM_SYA_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
                strSQL = strSQL & ENTER & "      AND   ITTSSM.SSM_TRI_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
                strSQL = strSQL & ENTER & "      AND   ITTSSM.SSM_BST_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drWk.Item("DSH_BST_CD") & "") & "'"
                strSQL = strSQL & ENTER & "      AND   ITTSSM.SSM_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drWk.Item("DSH_MSE_CD") & "") & "'"
                strSQL = strSQL & ENTER & "      AND   ITTSSM.SSM_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drWk.Item("DSH_SEI_CD") & "") & "'"
                ' NOU_DT goes into the SQL without quotes, so it is compared as a number. The
                ' other key values go between quotes after ReSNGL, and & "" turns a NULL into
                ' empty text first.
                strSQL = strSQL & ENTER & "      AND   ITTSSM.SSM_NOU_DT = " & drWk.Item("DSH_NOU_DT")
                strSQL = strSQL & ENTER & "      AND   ITTSSM.SSM_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(drWk.Item("DSH_DEN_NO") & "") & "'"
                If .Execute(strSQL) = False Then
                    Return False
                End If
            Next intRecord
        End With
        Return True
    End Function
#End Region

#Region "ワークヘッダー更新"
    ''' <summary>
    ''' Builds an UPDATE that refreshes SSS split rows from DSS for pending slips with HYM_KBN '0'
    ''' that already have an SSH header. The joins run SSS to DSS at split level, DSS to DSM to DSH,
    ''' and DSH to SSH at slip level. Only the two dates and two quantities are copied; ADD_DT keeps
    ''' its earlier value, so LPblnDeleteDB's timestamp match does not remove these rows.
    ''' </summary>
    Private Function LPstrSQLSSSUpd() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""
        strSQL = "      UPDATE ITTSSS INNER JOIN ("
        strSQL = strSQL & ENTER & " ITTSSH INNER JOIN ((ITTDSH "
        strSQL = strSQL & ENTER & " INNER JOIN ITTDSM "
        strSQL = strSQL & ENTER & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO)) "
        strSQL = strSQL & ENTER & " INNER JOIN ITTDSS "
        strSQL = strSQL & ENTER & "     ON  (ITTDSS.DSS_SYA_CD  = ITTDSM.DSM_SYA_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_BST_CD  = ITTDSM.DSM_BST_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_MSE_CD  = ITTDSM.DSM_MSE_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_SEI_CD  = ITTDSM.DSM_SEI_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_TRI_CD  = ITTDSM.DSM_TRI_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_NOU_DT  = ITTDSM.DSM_NOU_DT) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_DEN_NO  = ITTDSM.DSM_DEN_NO) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_REN_NO  = ITTDSM.DSM_REN_NO) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_GYO_NO  = ITTDSM.DSM_GYO_NO)) "
        strSQL = strSQL & ENTER & "     ON  (ITTDSH.DSH_SYA_CD  = ITTSSH.SSH_SYA_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_BST_CD  = ITTSSH.SSH_BST_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_MSE_CD  = ITTSSH.SSH_MSE_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_TRI_CD  = ITTSSH.SSH_TRI_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_NOU_DT  = ITTSSH.SSH_NOU_DT)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_SEI_CD  = ITTSSH.SSH_SEI_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_DEN_NO  = ITTSSH.SSH_DEN_NO)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_REN_NO  = ITTSSH.SSH_REN_NO))"
        strSQL = strSQL & ENTER & "     ON  (ITTSSS.SSS_SYA_CD  = ITTDSS.DSS_SYA_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTSSS.SSS_BST_CD  = ITTDSS.DSS_BST_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTSSS.SSS_MSE_CD  = ITTDSS.DSS_MSE_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTSSS.SSS_SEI_CD  = ITTDSS.DSS_SEI_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTSSS.SSS_TRI_CD  = ITTDSS.DSS_TRI_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTSSS.SSS_NOU_DT  = ITTDSS.DSS_NOU_DT)"
        strSQL = strSQL & ENTER & "     AND (ITTSSS.SSS_DEN_NO  = ITTDSS.DSS_DEN_NO)"
        strSQL = strSQL & ENTER & "     AND (ITTSSS.SSS_REN_NO  = ITTDSS.DSS_REN_NO)"
        strSQL = strSQL & ENTER & "     AND (ITTSSS.SSS_GYO_NO  = ITTDSS.DSS_GYO_NO)"
        ' SEI_GYO is part of the match, so each DSS split row updates only the SSS row with the
        ' same split number.
        strSQL = strSQL & ENTER & "     AND (ITTSSS.SSS_SEI_GYO = ITTDSS.DSS_SEI_GYO)"
        strSQL = strSQL & ENTER & " SET "
        strSQL = strSQL & ENTER & " ITTSSS.SSS_SEI_DT    = ITTDSS.DSS_SEI_DT"
        strSQL = strSQL & ENTER & ",ITTSSS.SSS_SHO_DT    = ITTDSS.DSS_SHO_DT"
        strSQL = strSQL & ENTER & ",ITTSSS.SSS_STN_SU    = ITTDSS.DSS_STN_SU"
        strSQL = strSQL & ENTER & ",ITTSSS.SSS_SU        = ITTDSS.DSS_SU"
        ' These WHERE terms select the pending slips: confirmed (SHK_DT set), unsent (SHS_DT NULL)
        ' and live, for this chain and vendor.
        strSQL = strSQL & ENTER & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_DEL_F = 0         "
        strSQL = strSQL & ENTER & " AND   ITTDSM.DSM_HYM_KBN = '0'     " '標準品(0)

        Return strSQL
    End Function
#End Region


#Region "ワークヘッダー登録"
    ''' <summary>
    ''' Builds an INSERT ... SELECT adding SSS rows from DSS for pending slips that have no live SSH
    ''' header, with ADD_DT set to the run timestamp so LPblnDeleteDB can find and remove them.
    ''' </summary>
    Private Function LPstrSQLSSSIns() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""
        strSQL = "INSERT INTO ITTSSS("
        strSQL = strSQL & ENTER & " SSS_SYA_CD"
        strSQL = strSQL & ENTER & ",SSS_BST_CD"
        strSQL = strSQL & ENTER & ",SSS_MSE_CD"
        strSQL = strSQL & ENTER & ",SSS_TRI_CD"
        strSQL = strSQL & ENTER & ",SSS_SEI_CD"
        strSQL = strSQL & ENTER & ",SSS_NOU_DT"
        strSQL = strSQL & ENTER & ",SSS_DEN_NO"
        strSQL = strSQL & ENTER & ",SSS_REN_NO"
        strSQL = strSQL & ENTER & ",SSS_GYO_NO"
        strSQL = strSQL & ENTER & ",SSS_SEI_GYO"
        strSQL = strSQL & ENTER & ",SSS_SEI_DT"
        strSQL = strSQL & ENTER & ",SSS_SHO_DT"
        strSQL = strSQL & ENTER & ",SSS_STN_SU"
        strSQL = strSQL & ENTER & ",SSS_SU"
        strSQL = strSQL & ENTER & ",SSS_ADD_KBN"
        strSQL = strSQL & ENTER & ",SSS_ADD_DT"
        strSQL = strSQL & ENTER & ",SSS_DEL_F"
        strSQL = strSQL & ENTER & ") SELECT "
        strSQL = strSQL & ENTER & " DSS_SYA_CD"
        strSQL = strSQL & ENTER & ",DSS_BST_CD"
        strSQL = strSQL & ENTER & ",DSS_MSE_CD"
        strSQL = strSQL & ENTER & ",DSS_TRI_CD"
        strSQL = strSQL & ENTER & ",DSS_SEI_CD"
        strSQL = strSQL & ENTER & ",DSS_NOU_DT"
        strSQL = strSQL & ENTER & ",DSS_DEN_NO"
        strSQL = strSQL & ENTER & ",DSS_REN_NO"
        strSQL = strSQL & ENTER & ",DSS_GYO_NO"
        strSQL = strSQL & ENTER & ",DSS_SEI_GYO"
        strSQL = strSQL & ENTER & ",DSS_SEI_DT"
        strSQL = strSQL & ENTER & ",DSS_SHO_DT"
        strSQL = strSQL & ENTER & ",DSS_STN_SU"
        strSQL = strSQL & ENTER & ",DSS_SU"
        strSQL = strSQL & ENTER & ",DSS_ADD_KBN"
        ' The run timestamp is written as text into SSS_ADD_DT; the cleanup reads it back through
        ' FORMAT to the second.
        strSQL = strSQL & ENTER & ",'" & p_STRUpdateTime & "'"
        strSQL = strSQL & ENTER & ",DSS_DEL_F"
        strSQL = strSQL & ENTER & " FROM ( ITTDSH "
        strSQL = strSQL & ENTER & " INNER JOIN ITTDSM "
        strSQL = strSQL & ENTER & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO)) "
        strSQL = strSQL & ENTER & " INNER JOIN ITTDSS "
        strSQL = strSQL & ENTER & "     ON  (ITTDSS.DSS_SYA_CD  = ITTDSM.DSM_SYA_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_BST_CD  = ITTDSM.DSM_BST_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_MSE_CD  = ITTDSM.DSM_MSE_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_SEI_CD  = ITTDSM.DSM_SEI_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_TRI_CD  = ITTDSM.DSM_TRI_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_NOU_DT  = ITTDSM.DSM_NOU_DT) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_DEN_NO  = ITTDSM.DSM_DEN_NO) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_REN_NO  = ITTDSM.DSM_REN_NO) "
        strSQL = strSQL & ENTER & "     AND (ITTDSS.DSS_GYO_NO  = ITTDSM.DSM_GYO_NO) "
        strSQL = strSQL & ENTER & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_DEL_F = 0         "
        strSQL = strSQL & ENTER & " AND   ITTDSM.DSM_SKH_KBN = '0'     " '検品不要(0)
        strSQL = strSQL & ENTER & " AND   ITTDSM.DSM_HYM_KBN = '0'     " '標準品(0)
        ' Slip identity in the NOT IN test is the concatenation of eight key columns, with NOU_DT
        ' turned into text by CStr. For example, the pieces 'C1', 'B2' and NOU_DT 5 join into
        ' 'C1B25'.
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SYA_CD + ITTDSH.DSH_BST_CD + ITTDSH.DSH_MSE_CD +"
        strSQL = strSQL & ENTER & "       ITTDSH.DSH_SEI_CD + ITTDSH.DSH_TRI_CD + CStr(ITTDSH.DSH_NOU_DT) +"
        strSQL = strSQL & ENTER & "       ITTDSH.DSH_DEN_NO + ITTDSH.DSH_REN_NO "
        ' The subquery builds the same eight-part string from live SSH headers, so any slip that
        ' already has one is left out of the insert.
        strSQL = strSQL & ENTER & " NOT IN ( SELECT ITTSSH.SSH_SYA_CD + ITTSSH.SSH_BST_CD + ITTSSH.SSH_MSE_CD +"
        strSQL = strSQL & ENTER & "                 ITTSSH.SSH_SEI_CD + ITTSSH.SSH_TRI_CD + CStr(ITTSSH.SSH_NOU_DT) +"
        strSQL = strSQL & ENTER & "                 ITTSSH.SSH_DEN_NO + ITTSSH.SSH_REN_NO "
        strSQL = strSQL & ENTER & "          FROM   ITTSSH "
        ' Only DEL_F = 0 headers count, so a deleted header does not prevent re-inserting the
        ' slip's SSS rows.
        strSQL = strSQL & ENTER & "          WHERE  ITTSSH.SSH_DEL_F = 0 ) "

        Return strSQL
    End Function
#End Region

#Region "ワーク明細登録"
    ''' <summary>
    ''' Builds an INSERT ... SELECT copying every DSM line of the pending slips into SSM, with
    ''' ADD_DT replaced by the run timestamp. The source list must stay aligned with the target list
    ''' position by position.
    ''' </summary>
    Private Function LPstrSQLSSMIns() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""
        strSQL = "INSERT INTO ITTSSM("
        strSQL = strSQL & ENTER & " SSM_SYA_CD"
        strSQL = strSQL & ENTER & ",SSM_BST_CD"
        strSQL = strSQL & ENTER & ",SSM_MSE_CD"
        strSQL = strSQL & ENTER & ",SSM_TRI_CD"
        strSQL = strSQL & ENTER & ",SSM_SEI_CD"
        strSQL = strSQL & ENTER & ",SSM_NOU_DT"
        strSQL = strSQL & ENTER & ",SSM_DEN_NO"
        strSQL = strSQL & ENTER & ",SSM_REN_NO"
        strSQL = strSQL & ENTER & ",SSM_GYO_NO"
        strSQL = strSQL & ENTER & ",SSM_CMH_NO"
        strSQL = strSQL & ENTER & ",SSM_JAN_CD"
        strSQL = strSQL & ENTER & ",SSM_KJN_CD"
        strSQL = strSQL & ENTER & ",SSM_HSH_CD"
        strSQL = strSQL & ENTER & ",SSM_SHO_CD"
        strSQL = strSQL & ENTER & ",SSM_SHO_KANA"
        strSQL = strSQL & ENTER & ",SSM_SHO_NM"
        strSQL = strSQL & ENTER & ",SSM_SIZ_CD"
        strSQL = strSQL & ENTER & ",SSM_IRO_CD"
        strSQL = strSQL & ENTER & ",SSM_SIZ_KANA"
        strSQL = strSQL & ENTER & ",SSM_IRO_KANA"
        strSQL = strSQL & ENTER & ",SSM_SU"
        strSQL = strSQL & ENTER & ",SSM_HTN_SU"
        strSQL = strSQL & ENTER & ",SSM_HTN_KBN"
        strSQL = strSQL & ENTER & ",SSM_IRISU"
        strSQL = strSQL & ENTER & ",SSM_SU_FU"
        strSQL = strSQL & ENTER & ",SSM_TEI_SU"
        strSQL = strSQL & ENTER & ",SSM_TEI_TAN"
        strSQL = strSQL & ENTER & ",SSM_TEI_GNK"
        strSQL = strSQL & ENTER & ",SSM_TEI_BIK"
        strSQL = strSQL & ENTER & ",SSM_BAN_SU"
        strSQL = strSQL & ENTER & ",SSM_SEI_GEN"
        strSQL = strSQL & ENTER & ",SSM_GEN_TAN"
        strSQL = strSQL & ENTER & ",SSM_BAI_TAN"
        strSQL = strSQL & ENTER & ",SSM_KIN_FU"
        strSQL = strSQL & ENTER & ",SSM_SEI_GAK"
        strSQL = strSQL & ENTER & ",SSM_GEN_GAK"
        strSQL = strSQL & ENTER & ",SSM_BAI_GAK"
        strSQL = strSQL & ENTER & ",SSM_LOT_NO"
        strSQL = strSQL & ENTER & ",SSM_PAR_MSU"
        strSQL = strSQL & ENTER & ",SSM_PAR_DSU"
        strSQL = strSQL & ENTER & ",SSM_KPN_RYU"
        strSQL = strSQL & ENTER & ",SSM_SEI_DT"
        strSQL = strSQL & ENTER & ",SSM_SHO_DT"
        strSQL = strSQL & ENTER & ",SSM_HTK_KBN"
        strSQL = strSQL & ENTER & ",SSM_HDK_KBN"
        strSQL = strSQL & ENTER & ",SSM_USE_DT"
        strSQL = strSQL & ENTER & ",SSM_SEI_GYO"
        strSQL = strSQL & ENTER & ",SSM_ADD_KBN"
        strSQL = strSQL & ENTER & ",SSM_ADD_DT"
        strSQL = strSQL & ENTER & ",SSM_DEL_F"
        strSQL = strSQL & ENTER & ") SELECT "
        strSQL = strSQL & ENTER & " DSM_SYA_CD"
        strSQL = strSQL & ENTER & ",DSM_BST_CD"
        strSQL = strSQL & ENTER & ",DSM_MSE_CD"
        strSQL = strSQL & ENTER & ",DSM_TRI_CD"
        strSQL = strSQL & ENTER & ",DSM_SEI_CD"
        strSQL = strSQL & ENTER & ",DSM_NOU_DT"
        strSQL = strSQL & ENTER & ",DSM_DEN_NO"
        strSQL = strSQL & ENTER & ",DSM_REN_NO"
        strSQL = strSQL & ENTER & ",DSM_GYO_NO"
        strSQL = strSQL & ENTER & ",DSM_CMH_NO"
        strSQL = strSQL & ENTER & ",DSM_JAN_CD"
        strSQL = strSQL & ENTER & ",DSM_KJN_CD"
        strSQL = strSQL & ENTER & ",DSM_HSH_CD"
        strSQL = strSQL & ENTER & ",DSM_SHO_CD"
        strSQL = strSQL & ENTER & ",DSM_SHO_KANA"
        strSQL = strSQL & ENTER & ",DSM_SHO_NM"
        strSQL = strSQL & ENTER & ",DSM_SIZ_CD"
        strSQL = strSQL & ENTER & ",DSM_IRO_CD"
        strSQL = strSQL & ENTER & ",DSM_SIZ_KANA"
        strSQL = strSQL & ENTER & ",DSM_IRO_KANA"
        strSQL = strSQL & ENTER & ",DSM_SU"
        strSQL = strSQL & ENTER & ",DSM_HTN_SU"
        strSQL = strSQL & ENTER & ",DSM_HTN_KBN"
        strSQL = strSQL & ENTER & ",DSM_IRISU"
        strSQL = strSQL & ENTER & ",DSM_SU_FU"
        strSQL = strSQL & ENTER & ",DSM_TEI_SU"
        strSQL = strSQL & ENTER & ",DSM_TEI_TAN"
        strSQL = strSQL & ENTER & ",DSM_TEI_GNK"
        strSQL = strSQL & ENTER & ",DSM_TEI_BIK"
        strSQL = strSQL & ENTER & ",DSM_BAN_SU"
        strSQL = strSQL & ENTER & ",DSM_SEI_GEN"
        strSQL = strSQL & ENTER & ",DSM_GEN_TAN"
        strSQL = strSQL & ENTER & ",DSM_BAI_TAN"
        strSQL = strSQL & ENTER & ",DSM_KIN_FU"
        strSQL = strSQL & ENTER & ",DSM_SEI_GNK"
        strSQL = strSQL & ENTER & ",DSM_GEN_GAK"
        strSQL = strSQL & ENTER & ",DSM_BAI_GAK"
        strSQL = strSQL & ENTER & ",DSM_SLO_NO"
        strSQL = strSQL & ENTER & ",DSM_PAR_MSU"
        strSQL = strSQL & ENTER & ",DSM_PAR_DSU"
        strSQL = strSQL & ENTER & ",DSM_KPN_RYU"
        strSQL = strSQL & ENTER & ",DSM_SEI_DT"
        strSQL = strSQL & ENTER & ",DSM_SHO_DT"
        strSQL = strSQL & ENTER & ",DSM_HTK_KBN"
        strSQL = strSQL & ENTER & ",DSM_HDK_KBN"
        strSQL = strSQL & ENTER & ",DSM_USE_DT"
        strSQL = strSQL & ENTER & ",DSM_SEI_GYO"
        strSQL = strSQL & ENTER & ",DSM_ADD_KBN"
        ' The run timestamp takes the place of DSM's own add date in SSM_ADD_DT; this is the value
        ' LPstrSQLSSMDel later matches on.
        strSQL = strSQL & ENTER & ",'" & p_STRUpdateTime & "'"
        strSQL = strSQL & ENTER & ",DSM_DEL_F"
        strSQL = strSQL & ENTER & " FROM  ITTDSH "
        strSQL = strSQL & ENTER & " INNER JOIN ITTDSM "
        strSQL = strSQL & ENTER & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO)  "
        strSQL = strSQL & ENTER & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_DEL_F = 0         "
        strSQL = strSQL & ENTER & " AND   ITTDSM.DSM_SKH_KBN = '0'     " '検品不要(0)
        strSQL = strSQL & ENTER & " AND   ITTDSM.DSM_HYM_KBN = '0'     " '標準品(0)

        Return strSQL
    End Function
#End Region

#Region "ワーク明細更新①"
    ''' <summary>
    ''' Builds an UPDATE that re-copies DSM line fields onto SSM lines matched down to GYO_NO, for
    ''' pending slips with HYM_KBN '0'. ADD_DT is set to the run timestamp, so a failed run's
    ''' cleanup removes the updated lines too.
    ''' </summary>
    Private Function LPstrSQLSSMUpd() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""
        strSQL = "      UPDATE ITTSSM "
        strSQL = strSQL & ENTER & " INNER JOIN (ITTDSH "
        strSQL = strSQL & ENTER & " INNER JOIN ITTDSM "
        strSQL = strSQL & ENTER & "     ON  (ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT) "
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO) "
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO)) "
        strSQL = strSQL & ENTER & "     ON  (ITTDSM.DSM_SYA_CD  = ITTSSM.SSM_SYA_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_BST_CD  = ITTSSM.SSM_BST_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_MSE_CD  = ITTSSM.SSM_MSE_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_TRI_CD  = ITTSSM.SSM_TRI_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_NOU_DT  = ITTSSM.SSM_NOU_DT) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_SEI_CD  = ITTSSM.SSM_SEI_CD) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_DEN_NO  = ITTSSM.SSM_DEN_NO) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_REN_NO  = ITTSSM.SSM_REN_NO) "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_GYO_NO  = ITTSSM.SSM_GYO_NO) "
        strSQL = strSQL & ENTER & " SET "
        strSQL = strSQL & ENTER & " ITTSSM.SSM_CMH_NO    = ITTDSM.DSM_CMH_NO"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_JAN_CD    = ITTDSM.DSM_JAN_CD"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_KJN_CD    = ITTDSM.DSM_KJN_CD"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_HSH_CD    = ITTDSM.DSM_HSH_CD"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_SHO_CD    = ITTDSM.DSM_SHO_CD"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_SHO_KANA  = ITTDSM.DSM_SHO_KANA"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_SHO_NM    = ITTDSM.DSM_SHO_NM"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_SIZ_CD    = ITTDSM.DSM_SIZ_CD"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_IRO_CD    = ITTDSM.DSM_IRO_CD"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_SIZ_KANA  = ITTDSM.DSM_SIZ_KANA"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_IRO_KANA  = ITTDSM.DSM_IRO_KANA"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_SU        = ITTDSM.DSM_SU"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_HTN_SU    = ITTDSM.DSM_HTN_SU"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_HTN_KBN   = ITTDSM.DSM_HTN_KBN"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_IRISU     = ITTDSM.DSM_IRISU"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_SU_FU     = ITTDSM.DSM_SU_FU"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_TEI_SU    = ITTDSM.DSM_TEI_SU"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_TEI_TAN   = ITTDSM.DSM_TEI_TAN"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_TEI_GNK   = ITTDSM.DSM_TEI_GNK"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_TEI_BIK   = ITTDSM.DSM_TEI_BIK"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_BAN_SU    = ITTDSM.DSM_BAN_SU"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_SEI_GEN   = ITTDSM.DSM_SEI_GEN"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_GEN_TAN   = ITTDSM.DSM_GEN_TAN"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_BAI_TAN   = ITTDSM.DSM_BAI_TAN"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_KIN_FU    = ITTDSM.DSM_KIN_FU"
        ' DSM_SEI_GNK feeds SSM_SEI_GAK here, as in the insert; the differing names are paired
        ' deliberately in both statements.
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_SEI_GAK   = ITTDSM.DSM_SEI_GNK"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_GEN_GAK   = ITTDSM.DSM_GEN_GAK"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_BAI_GAK   = ITTDSM.DSM_BAI_GAK"
        ' DSM_SLO_NO feeds SSM_LOT_NO, matching the insert's column pairing.
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_LOT_NO    = ITTDSM.DSM_SLO_NO"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_PAR_MSU   = ITTDSM.DSM_PAR_MSU"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_PAR_DSU   = ITTDSM.DSM_PAR_DSU"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_KPN_RYU   = ITTDSM.DSM_KPN_RYU"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_SEI_DT    = ITTDSM.DSM_SEI_DT"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_SHO_DT    = ITTDSM.DSM_SHO_DT"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_HTK_KBN   = ITTDSM.DSM_HTK_KBN"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_HDK_KBN   = ITTDSM.DSM_HDK_KBN"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_USE_DT    = ITTDSM.DSM_USE_DT"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_SEI_GYO   = ITTDSM.DSM_SEI_GYO"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_ADD_KBN   = ITTDSM.DSM_ADD_KBN"
        ' Restamping ADD_DT ties these lines to the current run for LPstrSQLSSMDel.
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_ADD_DT    = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & ENTER & " ,ITTSSM.SSM_DEL_F     = ITTDSM.DSM_DEL_F"
        strSQL = strSQL & ENTER & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_DEL_F = 0         "
        strSQL = strSQL & ENTER & " AND   ITTDSM.DSM_HYM_KBN = '0'     " '標準品(0)

        Return strSQL
    End Function
#End Region

#Region "ワーク明細更新②"
    ''' <summary>
    ''' Builds an UPDATE joining SSM to DSH at slip level and to KSM at line level, which copies
    ''' KSM's codes, quantities, amounts, tax and supplier fields into the S-prefixed SSM columns.
    ''' </summary>
    Private Function LPstrSQLSSMUpd2() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""
        strSQL = "      UPDATE (ITTSSM "
        strSQL = strSQL & ENTER & " INNER JOIN ITTDSH "
        strSQL = strSQL & ENTER & "     ON  (ITTDSH.DSH_SYA_CD  = ITTSSM.SSM_SYA_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_BST_CD  = ITTSSM.SSM_BST_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_MSE_CD  = ITTSSM.SSM_MSE_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_TRI_CD  = ITTSSM.SSM_TRI_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_SEI_CD  = ITTSSM.SSM_SEI_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_NOU_DT  = ITTSSM.SSM_NOU_DT)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_DEN_NO  = ITTSSM.SSM_DEN_NO)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_REN_NO  = ITTSSM.SSM_REN_NO))"
        strSQL = strSQL & ENTER & " INNER JOIN ITTKSM "
        strSQL = strSQL & ENTER & "     ON  (ITTKSM.KSM_SYA_CD  = ITTSSM.SSM_SYA_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTKSM.KSM_BST_CD  = ITTSSM.SSM_BST_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTKSM.KSM_MSE_CD  = ITTSSM.SSM_MSE_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTKSM.KSM_TRI_CD  = ITTSSM.SSM_TRI_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTKSM.KSM_NOU_DT  = ITTSSM.SSM_NOU_DT)"
        strSQL = strSQL & ENTER & "     AND (ITTKSM.KSM_SEI_CD  = ITTSSM.SSM_SEI_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTKSM.KSM_DEN_NO  = ITTSSM.SSM_DEN_NO)"
        strSQL = strSQL & ENTER & "     AND (ITTKSM.KSM_GYO_NO  = ITTSSM.SSM_GYO_NO)"
        strSQL = strSQL & ENTER & " SET "
        strSQL = strSQL & ENTER & " ITTSSM.SSM_SJA_CD    = ITTKSM.KSM_JAN_CD"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SJN_CD    = ITTKSM.KSM_KJN_CD"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SSH_CD   = ITTKSM.KSM_SHO_CD"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SHT_IRI    = ITTKSM.KSM_IRISU"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SSH_KANA  = ITTKSM.KSM_SHO_KANA"
        ' KSM_SU lands in SSM_SIR_SU, and KSM_NSK_GAK lands in SSM_SNS_GAK below; LP_UpdJYO_KBN
        ' compares these with SSM_SU and SSM_GEN_GAK.
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SIR_SU    = ITTKSM.KSM_SU"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_STN_SU   = ITTKSM.KSM_JTN_SU"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_STN_KBN   = ITTKSM.KSM_HTN_KBN"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SNS_GEN   = ITTKSM.KSM_NSK_GEN"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SNS_GAK   = ITTKSM.KSM_NSK_GAK"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SZI_KBN    = ITTKSM.KSM_ZEI_KBN"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SZI_RIT   = ITTKSM.KSM_ZEI_RIT"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SNO_CD  = ITTKSM.KSM_NOK_CD"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SNO_NM    = ITTKSM.KSM_NOK_NM"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SSI_SIT    = ITTKSM.KSM_SIH_SIT"
        strSQL = strSQL & ENTER & ",ITTSSM.SSM_SSI_DT    = ITTKSM.KSM_SIH_DT"
        strSQL = strSQL & ENTER & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHK_DT  IS NOT NULL "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHS_DT  IS NULL     "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_DEL_F   = 0         "

        Return strSQL
    End Function
#End Region

#Region "確認用売上明細削除(SSH明細)"
    ''' <summary>
    ''' Builds a DELETE of SSH headers whose slip matches a pending DSH slip for this chain and
    ''' vendor, so that LPstrSQLSSHIns can insert a fresh header. Headers of slips whose DSH SHS_DT
    ''' is already set are left alone.
    ''' </summary>
    Private Function LPstrSQLSSHDel0() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""
        strSQL = strSQL & ENTER & "DELETE ITTSSH.*"
        strSQL = strSQL & ENTER & "FROM ITTSSH"
        strSQL = strSQL & ENTER & "INNER JOIN ITTDSH"
        strSQL = strSQL & ENTER & "    ON  ITTDSH.DSH_SYA_CD = ITTSSH.SSH_SYA_CD"
        strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_BST_CD = ITTSSH.SSH_BST_CD"
        strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_MSE_CD = ITTSSH.SSH_MSE_CD"
        strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_TRI_CD = ITTSSH.SSH_TRI_CD"
        strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_NOU_DT = ITTSSH.SSH_NOU_DT"
        strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_SEI_CD = ITTSSH.SSH_SEI_CD"
        strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_DEN_NO = ITTSSH.SSH_DEN_NO"
        strSQL = strSQL & ENTER & "WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'"
        strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_SHS_DT IS NULL"
        strSQL = strSQL & ENTER & "    AND ITTDSH.DSH_DEL_F = 0"

        Return strSQL
    End Function
#End Region

#Region "確認用売上ヘッダー登録(SSH)"
    ''' <summary>
    ''' Builds an INSERT ... SELECT creating one SSH header for each group of pending DSM lines with
    ''' SKH_KBN and HYM_KBN '0'. ADD_KBN and DEL_F are part of the grouping, so those two header
    ''' values come from the lines.
    ''' </summary>
    Private Function LPstrSQLSSHIns() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""
        strSQL = "INSERT INTO ITTSSH("
        strSQL = strSQL & ENTER & " SSH_SYA_CD"
        strSQL = strSQL & ENTER & ",SSH_BST_CD"
        strSQL = strSQL & ENTER & ",SSH_MSE_CD"
        strSQL = strSQL & ENTER & ",SSH_TRI_CD"
        strSQL = strSQL & ENTER & ",SSH_SEI_CD"
        strSQL = strSQL & ENTER & ",SSH_NOU_DT"
        strSQL = strSQL & ENTER & ",SSH_DEN_NO"
        strSQL = strSQL & ENTER & ",SSH_REN_NO"
        strSQL = strSQL & ENTER & ",SSH_NGK_GOU"
        strSQL = strSQL & ENTER & ",SSH_SHO_KBN"
        strSQL = strSQL & ENTER & ",SSH_SHS_DT"
        strSQL = strSQL & ENTER & ",SSH_ADD_KBN"
        strSQL = strSQL & ENTER & ",SSH_ADD_DT"
        strSQL = strSQL & ENTER & ",SSH_DEL_F"
        strSQL = strSQL & ENTER & ") SELECT "
        strSQL = strSQL & ENTER & " DSM_SYA_CD"
        strSQL = strSQL & ENTER & ",DSM_BST_CD"
        strSQL = strSQL & ENTER & ",DSM_MSE_CD"
        strSQL = strSQL & ENTER & ",DSM_TRI_CD"
        strSQL = strSQL & ENTER & ",DSM_SEI_CD"
        strSQL = strSQL & ENTER & ",DSM_NOU_DT"
        strSQL = strSQL & ENTER & ",DSM_DEN_NO"
        strSQL = strSQL & ENTER & ",DSM_REN_NO"
        ' NGK_GOU is the sum of the lines' GEN_GAK; for example, lines of 100, 250 and 50 give
        ' 400.
        strSQL = strSQL & ENTER & ",SUM(DSM_GEN_GAK)"
        strSQL = strSQL & ENTER & ",'0'"
        ' SHS_DT gets the run timestamp; LP_CreateDataSet, LP_UpdJYO_KBN and the proof query
        ' select on this column, and ADD_DT two lines below is what the cleanup matches.
        strSQL = strSQL & ENTER & ",'" & p_STRUpdateTime & "'"
        strSQL = strSQL & ENTER & ",DSM_ADD_KBN"
        strSQL = strSQL & ENTER & ",'" & p_STRUpdateTime & "'"
        strSQL = strSQL & ENTER & ",DSM_DEL_F"
        strSQL = strSQL & ENTER & " FROM ITTDSH "
        strSQL = strSQL & ENTER & " INNER JOIN ITTDSM "
        strSQL = strSQL & ENTER & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO)  "
        strSQL = strSQL & ENTER & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO)  "
        strSQL = strSQL & ENTER & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_DEL_F = 0         "
        strSQL = strSQL & ENTER & " AND   ITTDSM.DSM_SKH_KBN = '0'     " '検品不要(0)
        strSQL = strSQL & ENTER & " AND   ITTDSM.DSM_HYM_KBN = '0'     " '標準品(0)
        ' The grouping keys match the eight slip-key columns plus ADD_KBN and DEL_F, the only
        ' non-aggregated values in the select list.
        strSQL = strSQL & ENTER & " GROUP BY DSM_SYA_CD"
        strSQL = strSQL & ENTER & "         ,DSM_BST_CD"
        strSQL = strSQL & ENTER & "         ,DSM_MSE_CD"
        strSQL = strSQL & ENTER & "         ,DSM_SEI_CD"
        strSQL = strSQL & ENTER & "         ,DSM_TRI_CD"
        strSQL = strSQL & ENTER & "         ,DSM_NOU_DT"
        strSQL = strSQL & ENTER & "         ,DSM_DEN_NO"
        strSQL = strSQL & ENTER & "         ,DSM_REN_NO"
        strSQL = strSQL & ENTER & "         ,DSM_ADD_KBN"
        strSQL = strSQL & ENTER & "         ,DSM_DEL_F"

        Return strSQL
    End Function
#End Region

#Region "確認用売上ヘッダー更新①(SSH)"
    ''' <summary>
    ''' Builds an UPDATE filling the rebuilt headers from their DSH slip: DAT_KBN becomes '51', and
    ''' the NOS code, kana and name fall back to SEI_CD, MSE_KANA and MSE_NM when DSH's value is
    ''' NULL or empty. SSI_* and SNS_* get DSH-based values here; LPstrSQLSSHUpd4 later replaces
    ''' them wherever a KSH header exists.
    ''' </summary>
    Private Function LPstrSQLSSHUpd() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""
        strSQL = "      UPDATE ITTSSH "
        strSQL = strSQL & ENTER & " INNER JOIN ITTDSH "
        strSQL = strSQL & ENTER & "     ON  ITTDSH.DSH_SYA_CD  = ITTSSH.SSH_SYA_CD"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_BST_CD  = ITTSSH.SSH_BST_CD"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_MSE_CD  = ITTSSH.SSH_MSE_CD"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_TRI_CD  = ITTSSH.SSH_TRI_CD"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_NOU_DT  = ITTSSH.SSH_NOU_DT"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_SEI_CD  = ITTSSH.SSH_SEI_CD"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_DEN_NO  = ITTSSH.SSH_DEN_NO"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_REN_NO  = ITTSSH.SSH_REN_NO"
        strSQL = strSQL & ENTER & " SET "
        strSQL = strSQL & ENTER & " ITTSSH.SSH_CMH_NO    = ITTDSH.DSH_CMH_NO"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_DAT_KBN   = '51'"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SOU_CD    = ITTDSH.DSH_SOU_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_GYO_MSG   = ITTDSH.DSH_GYO_MSG"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_DAT_DT    = ITTDSH.DSH_DAT_DT"
        ' TCY_DT is taken from DSH_TNH_DT; LP_UpdJYO_KBN compares it with SJU_DT, which comes from
        ' KSH.
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_TCY_DT    = ITTDSH.DSH_TNH_DT"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SHU_DT    = ITTDSH.DSH_SHU_DT"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_BUN_CD    = ITTDSH.DSH_BUN_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_DEN_KBN   = ITTDSH.DSH_DEN_KBN"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_KTO_CD    = ITTDSH.DSH_KTO_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_URI_CD    = ITTDSH.DSH_URI_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_NBA_CD    = ITTDSH.DSH_NBA_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_MSG       = ITTDSH.DSH_MSG"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_TOK_KBN   = ITTDSH.DSH_TOK_KBN"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_KIK_CD    = ITTDSH.DSH_KIK_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_HAT_DT    = ITTDSH.DSH_HAT_DT"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_DNH_KBN   = ITTDSH.DSH_DNH_KBN"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SYA_KANA  = ITTDSH.DSH_SYA_KANA"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SYA_NM    = ITTDSH.DSH_SYA_NM"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_MSE_KANA  = ITTDSH.DSH_MSE_KANA"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_MSE_NM    = ITTDSH.DSH_MSE_NM"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_HSI_CD    = ITTDSH.DSH_HSI_CD"
        ' IIf and IsNull are evaluated by the database. For example, a DSH_NOS_CD that is NULL or
        ' '' with SEI_CD 'S1' yields 'S1', while a non-empty NOS_CD is copied unchanged.
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_NOS_CD    = IIf(IsNull(ITTDSH.DSH_NOS_CD) or ITTDSH.DSH_NOS_CD = '' ,ITTDSH.DSH_SEI_CD,ITTDSH.DSH_NOS_CD)"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SEI_KANA  = ITTDSH.DSH_SEI_KANA"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SEI_NM    = ITTDSH.DSH_SEI_NM"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_NOS_KANA  = IIf(IsNull(ITTDSH.DSH_NOS_KANA) or ITTDSH.DSH_NOS_KANA = '',ITTDSH.DSH_MSE_KANA,ITTDSH.DSH_NOS_KANA)"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_NOS_NM    = IIf(IsNull(ITTDSH.DSH_NOS_NM) or ITTDSH.DSH_NOS_NM = '' ,ITTDSH.DSH_MSE_NM,ITTDSH.DSH_NOS_NM)"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_JCK_CD    = ITTDSH.DSH_JCK_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SSB_CD    = ITTDSH.DSH_SSB_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_NTS_CD    = ITTDSH.DSH_NTS_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_KAG_NO    = ITTDSH.DSH_KAG_NO"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_OKR_NO    = ITTDSH.DSH_OKR_NO"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_USO_CD    = ITTDSH.DSH_USO_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_USO_NM    = ITTDSH.DSH_USO_NM"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_USO_REN   = ITTDSH.DSH_USO_REN"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_BUT_MSG   = ITTDSH.DSH_BUT_MSG"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_NDN_KBN   = ITTDSH.DSH_NDN_KBN"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_ROT_KBN   = ITTDSH.DSH_ROT_KBN"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_TNH_DT    = ITTDSH.DSH_TNH_DT"
        ' These three SSI_* columns are provisional; update ④ replaces them with KSH values
        ' whenever a KSH header exists.
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SSI_CD    = ITTDSH.DSH_HSI_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SSI_KANA  = ITTDSH.DSH_SEI_KANA"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SSI_NM    = ITTDSH.DSH_SEI_NM"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SNS_CD    = IIf(IsNull(ITTDSH.DSH_NOS_CD) or ITTDSH.DSH_NOS_CD = '' ,ITTDSH.DSH_SEI_CD,ITTDSH.DSH_NOS_CD)"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SNS_KANA  = IIf(IsNull(ITTDSH.DSH_NOS_KANA) or ITTDSH.DSH_NOS_KANA = '',ITTDSH.DSH_MSE_KANA,ITTDSH.DSH_NOS_KANA)"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SNS_NM    = IIf(IsNull(ITTDSH.DSH_NOS_NM) or ITTDSH.DSH_NOS_NM = '' ,ITTDSH.DSH_MSE_NM,ITTDSH.DSH_NOS_NM)"
        strSQL = strSQL & ENTER & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_DEL_F = 0         "

        Return strSQL
    End Function
#End Region


#Region "確認用売上ヘッダー更新②(SSH)"
    ''' <summary>
    ''' Sets DAT_KBN to '61' for pending slips whose DSH ROT_KBN is '3'. It must run after
    ''' LPstrSQLSSHUpd, which sets '51' for all of them.
    ''' </summary>
    Private Function LPstrSQLSSHUpd2() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""
        strSQL = "      UPDATE ITTSSH "
        strSQL = strSQL & ENTER & " INNER JOIN ITTDSH "
        strSQL = strSQL & ENTER & "     ON  ITTDSH.DSH_SYA_CD  = ITTSSH.SSH_SYA_CD"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_BST_CD  = ITTSSH.SSH_BST_CD"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_MSE_CD  = ITTSSH.SSH_MSE_CD"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_TRI_CD  = ITTSSH.SSH_TRI_CD"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_NOU_DT  = ITTSSH.SSH_NOU_DT"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_SEI_CD  = ITTSSH.SSH_SEI_CD"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_DEN_NO  = ITTSSH.SSH_DEN_NO"
        strSQL = strSQL & ENTER & "     AND ITTDSH.DSH_REN_NO  = ITTSSH.SSH_REN_NO"
        strSQL = strSQL & ENTER & " SET "
        strSQL = strSQL & ENTER & " ITTSSH.SSH_DAT_KBN   = '61'"
        strSQL = strSQL & ENTER & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHK_DT  IS NOT NULL "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHS_DT  IS NULL     "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_DEL_F   = 0         "
        ' Only slips with ROT_KBN '3' are touched; every other pending slip keeps '51'.
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_ROT_KBN = '3'       "

        Return strSQL
    End Function
#End Region

#Region "確認用売上ヘッダー更新③(SSH)"
    ''' <summary>
    ''' Stamps SHS_DT and UPD_DT with the run timestamp on every unsent, live SSH header of this
    ''' vendor whose SHU_DT is not 0, not only the rows just rebuilt. Headers left unsent earlier
    ''' are thereby included in this run's send. If the run fails, LPstrSQLSSHDel2 clears SHS_DT
    ''' again on rows whose UPD_DT carries this timestamp.
    ''' </summary>
    Private Function LPstrSQLSSHUpd3() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""
        strSQL = "      UPDATE ITTSSH "
        strSQL = strSQL & ENTER & " SET "
        strSQL = strSQL & ENTER & " ITTSSH.SSH_SHS_DT = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_UPD_DT = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & ENTER & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        ' Rebuilt headers already carry SHS_DT, so in practice this step reaches the older headers
        ' whose SHS_DT is still NULL.
        strSQL = strSQL & ENTER & " AND   ITTSSH.SSH_SHS_DT IS NULL      "
        strSQL = strSQL & ENTER & " AND   ITTSSH.SSH_DEL_F   = 0         "
        ' The same SHU_DT <> 0 condition appears in LP_DataCheckProc's second count, so the
        ' headers counted there are the ones stamped here.
        strSQL = strSQL & ENTER & " AND   ITTSSH.SSH_SHU_DT <> 0       "

        Return strSQL
    End Function
#End Region

#Region "確認用売上ヘッダー更新④(SSH)"
    ''' <summary>
    ''' Copies KSH header values into the S-prefixed SSH columns for pending slips that have a KSH
    ''' header (inner join). It also sets SHO_KBN from KSH_FIL_CHR1, FIL_CHR1 and FIL_NUM1 from
    ''' KSH's REN_NO and NOU_DT, SHS_DT to the run timestamp, and JYO_FLG to '0'. SNG_GOU receives
    ''' KSH's NGK_GOU, which LP_UpdJYO_KBN compares with NGK_GOU. Headers without a KSH row keep the
    ''' values from the earlier updates.
    ''' </summary>
    Private Function LPstrSQLSSHUpd4() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""
        strSQL = "      UPDATE (ITTSSH "
        strSQL = strSQL & ENTER & " INNER JOIN ITTDSH "
        strSQL = strSQL & ENTER & "     ON  (ITTDSH.DSH_SYA_CD  = ITTSSH.SSH_SYA_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_BST_CD  = ITTSSH.SSH_BST_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_MSE_CD  = ITTSSH.SSH_MSE_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_TRI_CD  = ITTSSH.SSH_TRI_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_SEI_CD  = ITTSSH.SSH_SEI_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_NOU_DT  = ITTSSH.SSH_NOU_DT)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_DEN_NO  = ITTSSH.SSH_DEN_NO)"
        strSQL = strSQL & ENTER & "     AND (ITTDSH.DSH_REN_NO  = ITTSSH.SSH_REN_NO))"
        strSQL = strSQL & ENTER & " INNER JOIN ITTKSH "
        strSQL = strSQL & ENTER & "     ON  (ITTKSH.KSH_SYA_CD  = ITTSSH.SSH_SYA_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTKSH.KSH_BST_CD  = ITTSSH.SSH_BST_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTKSH.KSH_MSE_CD  = ITTSSH.SSH_MSE_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTKSH.KSH_TRI_CD  = ITTSSH.SSH_TRI_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTKSH.KSH_NOU_DT  = ITTSSH.SSH_NOU_DT)"
        strSQL = strSQL & ENTER & "     AND (ITTKSH.KSH_SEI_CD  = ITTSSH.SSH_SEI_CD)"
        strSQL = strSQL & ENTER & "     AND (ITTKSH.KSH_DEN_NO  = ITTSSH.SSH_DEN_NO)"
        strSQL = strSQL & ENTER & " SET "
        strSQL = strSQL & ENTER & " ITTSSH.SSH_SHT_DT    = ITTKSH.KSH_HAT_DT"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SJU_DT    = ITTKSH.KSH_JUR_DT"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_STO_KBN   = ITTKSH.KSH_TOK_KBN"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SKI_CD    = ITTKSH.KSH_KIK_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SMSG      = ITTKSH.KSH_MSG"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SKD_NO    = ITTKSH.KSH_KDN_NO"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_STE_KBN   = ITTKSH.KSH_TEI_KBN"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SND_KBN   = ITTKSH.KSH_NDN_KBN"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SRO_KBN   = ITTKSH.KSH_ROT_KBN"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SNS_MSG   = ITTKSH.KSH_NSK_MSG"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SSI_DT    = ITTKSH.KSH_SIM_DT"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SNG_GOU   = ITTKSH.KSH_NGK_GOU"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SSI_KANA  = ITTKSH.KSH_SEI_KANA"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SSI_NM    = ITTKSH.KSH_SEI_NM"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SSE_KANA  = ITTKSH.KSH_MSE_KANA"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SSE_NM    = ITTKSH.KSH_MSE_NM"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SSI_CD    = ITTKSH.KSH_HSI_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SNS_CD    = ITTKSH.KSH_NNS_CD"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SNS_KANA  = ITTKSH.KSH_NOS_KANA"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SNS_NM    = ITTKSH.KSH_NOS_NM"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SJN_DT    = ITTKSH.KSH_ADD_DT"
        ' Replaces the '0' that LPstrSQLSSHIns wrote into SHO_KBN.
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SHO_KBN   = KSH_FIL_CHR1 "
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_FIL_CHR1   = ITTKSH.KSH_REN_NO"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_FIL_NUM1   = ITTKSH.KSH_NOU_DT"
        ' Restamps SHS_DT with the same run timestamp, keeping these headers inside this run's
        ' selection.
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_SHS_DT    = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_JYO_FLG   = '0'"
        strSQL = strSQL & ENTER & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHK_DT  IS NOT NULL "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_SHS_DT  IS NULL     "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_DEL_F   = 0         "

        Return strSQL
    End Function
#End Region


#Region "ＤＳ作成処理"

    ''' <summary>
    ''' Rebuilds dsTemp as table ITTSSHMS from the headers whose SHS_DT equals the run timestamp,
    ''' left-joined to their lines and split rows, sorted by slip, line and split. SHS_DT is
    ''' compared through FORMAT on the column against the same layout built on the VB side, so rows
    ''' match to the second.
    ''' </summary>
    Public Function LP_CreateDataSet() As String
        ' <機能>
        '   送信用データセットの作成を行う
        '

        Dim strSQL As String

        dsTemp = Nothing
        dsTemp = New DataSet

        strSQL = "SELECT "
        strSQL = strSQL & " ITTSSH.SSH_SYA_CD   AS SSH_SYA_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_BST_CD   AS SSH_BST_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSE_CD   AS SSH_MSE_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SEI_CD   AS SSH_SEI_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TRI_CD   AS SSH_TRI_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOU_DT   AS SSH_NOU_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DEN_NO   AS SSH_DEN_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_REN_NO   AS SSH_REN_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_CMH_NO   AS SSH_CMH_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DAT_KBN  AS SSH_DAT_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SOU_CD   AS SSH_SOU_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NYT_NO   AS SSH_NYT_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_GYO_MSG  AS SSH_GYO_MSG  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DAT_DT   AS SSH_DAT_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TCY_DT   AS SSH_TCY_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SHU_DT   AS SSH_SHU_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_BUN_CD   AS SSH_BUN_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DEN_KBN  AS SSH_DEN_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_KTO_CD   AS SSH_KTO_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_URI_CD   AS SSH_URI_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NBA_CD   AS SSH_NBA_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSG      AS SSH_MSG      " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TOK_KBN  AS SSH_TOK_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_KIK_CD   AS SSH_KIK_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_HAT_DT   AS SSH_HAT_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SYA_KANA AS SSH_SYA_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SYA_NM   AS SSH_SYA_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSE_KANA AS SSH_MSE_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSE_NM   AS SSH_MSE_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_HSI_CD   AS SSH_HSI_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOS_CD   AS SSH_NOS_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SEI_KANA AS SSH_SEI_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SEI_NM   AS SSH_SEI_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOS_KANA AS SSH_NOS_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOS_NM   AS SSH_NOS_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_JCK_CD   AS SSH_JCK_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SSB_CD   AS SSH_SSB_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NTS_CD   AS SSH_NTS_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_KAG_NO   AS SSH_KAG_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_OKR_NO   AS SSH_OKR_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_USO_NM   AS SSH_USO_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_USO_REN  AS SSH_USO_REN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_BUT_MSG  AS SSH_BUT_MSG  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NDN_KBN  AS SSH_NDN_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_ROT_KBN  AS SSH_ROT_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NGK_GOU  AS SSH_NGK_GOU  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TNH_DT   AS SSH_TNH_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR1 AS SSH_FIL_CHR1 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR2 AS SSH_FIL_CHR2 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR3 AS SSH_FIL_CHR3 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR4 AS SSH_FIL_CHR4 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR5 AS SSH_FIL_CHR5 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM1 AS SSH_FIL_NUM1 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM2 AS SSH_FIL_NUM2 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM3 AS SSH_FIL_NUM3 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM4 AS SSH_FIL_NUM4 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM5 AS SSH_FIL_NUM5 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_STS_DT   AS SSH_STS_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_PRF_DT   AS SSH_PRF_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SHH_DT   AS SSH_SHH_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SJN_DT   AS SSH_SJN_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SHO_KBN  AS SSH_SHO_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SHS_DT   AS SSH_SHS_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_GYO_NO   AS SSM_GYO_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_CMH_NO   AS SSM_CMH_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_MHD_NO   AS SSM_MHD_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_ITF_CD   AS SSM_ITF_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_JAN_CD   AS SSM_JAN_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_KJN_CD   AS SSM_KJN_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HSH_CD   AS SSM_HSH_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SHO_CD   AS SSM_SHO_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SHO_KANA AS SSM_SHO_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SHO_NM   AS SSM_SHO_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SIZ_CD   AS SSM_SIZ_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_IRO_CD   AS SSM_IRO_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SIZ_KANA AS SSM_SIZ_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_IRO_KANA AS SSM_IRO_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SU       AS SSM_SU       " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HTN_SU   AS SSM_HTN_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HTN_KBN  AS SSM_HTN_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_IRISU    AS SSM_IRISU    " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_TEI_SU   AS SSM_TEI_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_TEI_TAN  AS SSM_TEI_TAN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_TEI_GNK  AS SSM_TEI_GNK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_TEI_BIK  AS SSM_TEI_BIK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_BAN_SU   AS SSM_BAN_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GEN  AS SSM_SEI_GEN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_GEN_TAN  AS SSM_GEN_TAN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_BAI_TAN  AS SSM_BAI_TAN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GAK  AS SSM_SEI_GAK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_GEN_GAK  AS SSM_GEN_GAK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_BAI_GAK  AS SSM_BAI_GAK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_LOT_NO   AS SSM_LOT_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SBR_CD   AS SSM_SBR_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_PAR_MSU  AS SSM_PAR_MSU  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_PAR_DSU  AS SSM_PAR_DSU  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_KPN_SU   AS SSM_KPN_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_KPN_RYU  AS SSM_KPN_RYU  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR1 AS SSM_FIL_CHR1 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR2 AS SSM_FIL_CHR2 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR3 AS SSM_FIL_CHR3 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR4 AS SSM_FIL_CHR4 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR5 AS SSM_FIL_CHR5 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM1 AS SSM_FIL_NUM1 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM2 AS SSM_FIL_NUM2 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM3 AS SSM_FIL_NUM3 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM4 AS SSM_FIL_NUM4 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM5 AS SSM_FIL_NUM5 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_STS_DT   AS SSM_STS_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SEI_DT   AS SSM_SEI_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SHO_DT   AS SSM_SHO_DT   " & vbCrLf
        ' Two columns are renamed in the result, HTK_KBN to SSM_HUT_KBN and HDK_KBN to
        ' SSM_HID_KBN; whatever reads dsTemp must use the aliased names.
        strSQL = strSQL & ",ITTSSM.SSM_HTK_KBN  AS SSM_HUT_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HDK_KBN  AS SSM_HID_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_USE_DT   AS SSM_USE_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GYO  AS SSM_SEI_GYO  " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_SEI_GYO  AS SSS_SEI_GYO  " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_SEI_DT   AS SSS_SEI_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_SHO_DT   AS SSS_SHO_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_STN_SU   AS SSS_STN_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_SU       AS SSS_SU       " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR1 AS SSS_FIL_CHR1 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR2 AS SSS_FIL_CHR2 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR3 AS SSS_FIL_CHR3 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR4 AS SSS_FIL_CHR4 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR5 AS SSS_FIL_CHR5 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM1 AS SSS_FIL_NUM1 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM2 AS SSS_FIL_NUM2 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM3 AS SSS_FIL_NUM3 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM4 AS SSS_FIL_NUM4 " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM5 AS SSS_FIL_NUM5 " & vbCrLf
        strSQL = strSQL & " FROM ( ITTSSH " & vbCrLf
        strSQL = strSQL & " LEFT JOIN ITTSSM " & vbCrLf
        strSQL = strSQL & "     ON  (ITTSSM.SSM_SYA_CD = ITTSSH.SSH_SYA_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_BST_CD = ITTSSH.SSH_BST_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_MSE_CD = ITTSSH.SSH_MSE_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_SEI_CD = ITTSSH.SSH_SEI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_TRI_CD = ITTSSH.SSH_TRI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_NOU_DT = ITTSSH.SSH_NOU_DT)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_DEN_NO = ITTSSH.SSH_DEN_NO)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO = ITTSSH.SSH_REN_NO)) " & vbCrLf
        strSQL = strSQL & " LEFT JOIN ITTSSS " & vbCrLf
        strSQL = strSQL & "     ON  (ITTSSS.SSS_SYA_CD = ITTSSM.SSM_SYA_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_BST_CD = ITTSSM.SSM_BST_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_MSE_CD = ITTSSM.SSM_MSE_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_SEI_CD = ITTSSM.SSM_SEI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_TRI_CD = ITTSSM.SSM_TRI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_NOU_DT = ITTSSM.SSM_NOU_DT)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_DEN_NO = ITTSSM.SSM_DEN_NO)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_REN_NO = ITTSSM.SSM_REN_NO)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSS.SSS_GYO_NO = ITTSSM.SSM_GYO_NO)  " & vbCrLf
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        ' CDate re-parses the stored text and Format renders it again in the layout the SQL FORMAT
        ' produces, so both sides of the comparison share one layout.
        strSQL = strSQL & " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_DEL_F  = 0 " & vbCrLf
        ' Because these tests are on SSM columns in the WHERE clause, a header with no lines
        ' produces no row, so the LEFT JOIN to SSM acts like an inner join here.
        strSQL = strSQL & " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL = strSQL & " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf

        '----------------------------------------------------
        ' ソート
        strSQL = strSQL & " ORDER BY ITTSSH.SSH_SYA_CD "
        strSQL = strSQL & "         ,ITTSSH.SSH_BST_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_MSE_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_SEI_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_TRI_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_NOU_DT"
        strSQL = strSQL & "         ,ITTSSH.SSH_DEN_NO"
        strSQL = strSQL & "         ,ITTSSH.SSH_REN_NO"
        strSQL = strSQL & "         ,ITTSSM.SSM_GYO_NO"
        ' The sort ends at the split number, so the sender receives each slip's lines and split
        ' rows in order.
        strSQL = strSQL & "         ,ITTSSS.SSS_SEI_GYO"
        '----------------------------------------------------

        dsTemp = Nothing
        ' dsTemp was cleared just before, so it holds only what OpenDataSet places under table
        ' name ITTSSHMS.
        ITZ99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTSSHMS", strSQL)

    End Function

#End Region

#Region "状態区分"

    ''' <summary>
    ''' Grades each slip of this run and writes SSH_JYO_KBN. The value is '2' when SSH_STE_KBN is
    ''' non-empty and not '0'. Otherwise it is '1' when any row shows a differing pair among
    ''' TCY_DT/SJU_DT, NGK_GOU/SNG_GOU, SSM_SU/SIR_SU and GEN_GAK/SNS_GAK, and '0' if none differ.
    ''' Rows are read in slip order, and each slip is written once its key changes. All updates
    ''' share one transaction; a failed read or update returns False, the update case after a
    ''' rollback.
    ''' </summary>
    Function LP_UpdJYO_KBN() As Boolean
        Dim drCur As DataRow
        Dim strSSH_BST_CD As String
        Dim strSSH_MSE_CD As String
        Dim strSSH_SEI_CD As String
        Dim strSSH_NOU_DT As String
        Dim strSSH_DEN_NO As String
        Dim strSSH_REN_NO As String

        Dim strSQL As String
        Dim i As Integer = 0
        ' Each slip starts from '0' and only moves up when one of its rows is flagged.
        Dim strJYO_KBN As String = "0"   '正常の場合
        Dim dsSSHM As DataSet
        dsSSHM = Nothing
        '-----------------------------------------------------------------------------------
        ' 更新対象Ｄｓ
        '-----------------------------------------------------------------------------------
        dsSSHM = New DataSet

        strSQL = "SELECT "
        strSQL = strSQL & " ITTSSH.SSH_BST_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSE_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SEI_CD  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOU_DT  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DEN_NO  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_REN_NO  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TCY_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SJU_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NGK_GOU  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SNG_GOU  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_STE_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SU       " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_GEN_GAK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SIR_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SNS_GAK  " & vbCrLf
        strSQL = strSQL & " FROM  ITTSSH " & vbCrLf
        strSQL = strSQL & " LEFT JOIN ITTSSM " & vbCrLf
        strSQL = strSQL & "     ON  (ITTSSM.SSM_SYA_CD = ITTSSH.SSH_SYA_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_BST_CD = ITTSSH.SSH_BST_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_MSE_CD = ITTSSH.SSH_MSE_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_SEI_CD = ITTSSH.SSH_SEI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_TRI_CD = ITTSSH.SSH_TRI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_NOU_DT = ITTSSH.SSH_NOU_DT)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_DEN_NO = ITTSSH.SSH_DEN_NO)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO = ITTSSH.SSH_REN_NO) " & vbCrLf
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        ' Only headers stamped in this run are graded; the LEFT JOIN keeps a header even when it
        ' has no lines, in which case its line columns are NULL.
        strSQL = strSQL & " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_DEL_F  = 0 " & vbCrLf
        ' ソート追加
        strSQL = strSQL & " ORDER BY ITTSSH.SSH_BST_CD "
        strSQL = strSQL & "         ,ITTSSH.SSH_MSE_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_SEI_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_NOU_DT"
        strSQL = strSQL & "         ,ITTSSH.SSH_DEN_NO"
        strSQL = strSQL & "         ,ITTSSH.SSH_REN_NO"
        strSQL = strSQL & "         ,ITTSSM.SSM_GYO_NO"

        With ITZ99Z.p_ITZ09D
            ' The transaction is opened only after the read succeeds, so a failed read returns
            ' with nothing to roll back.
            If .OpenDataSet(dsSSHM, "SSHM", strSQL) = True Then
                .BeginTrans()
                ' Loops one step past the last row. The extra pass (i = Count) only flushes the
                ' final slip's status, reusing drCur from the last real row.
                For i = 0 To dsSSHM.Tables("SSHM").Rows.Count
                    If i <> dsSSHM.Tables("SSHM").Rows.Count Then
                        drCur = dsSSHM.Tables("SSHM").Rows(i)
                    End If

                    '伝票が切り替わった場合（最終行の後も含む）に前伝票の状態区分を更新する
                    If i = dsSSHM.Tables("SSHM").Rows.Count _
                    OrElse ((strSSH_BST_CD <> drCur.Item("SSH_BST_CD") _
                        Or strSSH_MSE_CD <> drCur.Item("SSH_MSE_CD") _
                        Or strSSH_SEI_CD <> drCur.Item("SSH_SEI_CD") _
                        Or strSSH_NOU_DT <> drCur.Item("SSH_NOU_DT") _
                        Or strSSH_DEN_NO <> drCur.Item("SSH_DEN_NO") _
                        Or strSSH_REN_NO <> (drCur.Item("SSH_REN_NO") & "")) _
                        And i <> 0) Then

                        ' Writes the status gathered for the previous slip, whose key is still in
                        ' the strSSH_* variables; the i <> 0 term blocks a write before any slip
                        ' has been read. For example, rows for slips A, A and B write A at i = 2
                        ' and B at i = 3, the extra pass.
                        strSQL = "UPDATE ITTSSH SET "
                        strSQL = strSQL & " ITTSSH.SSH_JYO_KBN = '" & strJYO_KBN & "'"
                        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' " & vbCrLf
                        strSQL = strSQL & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
                        strSQL = strSQL & " AND   ITTSSH.SSH_BST_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strSSH_BST_CD) & "' " & vbCrLf
                        strSQL = strSQL & " AND   ITTSSH.SSH_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strSSH_MSE_CD) & "'" & vbCrLf
                        strSQL = strSQL & " AND   ITTSSH.SSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strSSH_SEI_CD) & "'" & vbCrLf
                        ' NOU_DT is placed without quotes, so it is compared as a number.
                        strSQL = strSQL & " AND   ITTSSH.SSH_NOU_DT = " & ITZ99Z.p_ITZ09A.ReSNGL(strSSH_NOU_DT) & vbCrLf
                        strSQL = strSQL & " AND   ITTSSH.SSH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(strSSH_DEN_NO) & "'" & vbCrLf
                        strSQL = strSQL & " AND   ITTSSH.SSH_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(strSSH_REN_NO) & "'" & vbCrLf
                        ' The timestamp filter keeps the update to this run's headers, even if an
                        ' older header shares the slip key.
                        strSQL = strSQL & " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
                        strSQL = strSQL & " AND   ITTSSH.SSH_DEL_F  = 0 " & vbCrLf
                        If .Execute(strSQL) = False Then
                            .RollbackTrans()
                            Return False

                        End If
                        ' Resets for the slip whose first row is about to be classified.
                        strJYO_KBN = "0"
                    End If

                    ' STE_KBN is a header column, so it has the same value on every row of a slip.
                    ' Once a slip is '1', a later row whose pairs agree does not reset it.
                    If (drCur.Item("SSH_STE_KBN") & "" <> "" And drCur.Item("SSH_STE_KBN") & "" <> "0") Then
                        strJYO_KBN = "2"
                    ElseIf _
                            LPblnDiffer(drCur.Item("SSH_TCY_DT"), drCur.Item("SSH_SJU_DT")) _
                        Or LPblnDiffer(drCur.Item("SSH_NGK_GOU"), drCur.Item("SSH_SNG_GOU")) _
                        Or LPblnDiffer(drCur.Item("SSM_SU"), drCur.Item("SSM_SIR_SU")) _
                        Or LPblnDiffer(drCur.Item("SSM_GEN_GAK"), drCur.Item("SSM_SNS_GAK")) _
                        Then
                        strJYO_KBN = "1"
                    End If
                    ' The key is stored with & "" so a NULL becomes empty text, both for the next
                    ' comparison and for the WHERE clause of the next write.
                    strSSH_BST_CD = drCur.Item("SSH_BST_CD") & ""
                    strSSH_MSE_CD = drCur.Item("SSH_MSE_CD") & ""
                    strSSH_SEI_CD = drCur.Item("SSH_SEI_CD") & ""
                    strSSH_NOU_DT = drCur.Item("SSH_NOU_DT") & ""
                    strSSH_DEN_NO = drCur.Item("SSH_DEN_NO") & ""
                    strSSH_REN_NO = (drCur.Item("SSH_REN_NO") & "")
                Next
                ' All slip updates become visible together only here.
                .CommitTrans()
            Else
                Return False
            End If
        End With
        Return True

    End Function

#End Region

    ''' <summary>
    ''' True when the two values differ. A NULL on either side is no difference, as in
    ''' ClsPRISATRO023.LP_IsDiff.
    ''' </summary>
    Private Function LPblnDiffer(ByVal objA As Object, ByVal objB As Object) As Boolean
        ' The <> comparison is late-bound on Object values, so numbers of different types but the
        ' same value compare as equal; for example, 10 and 10.0 give False.
        If IsDBNull(objA) OrElse IsDBNull(objB) Then Return False
        Return objA <> objB
    End Function

#Region "ＣＭＨ"
    ''' <summary>
    ''' Writes the sender's count into CMH_SR_CNT of the ITCCMH row for this chain and vendor that
    ''' has SR_KBN '2' and the newest ADD_DT. MAX is taken over all rows of the pair regardless of
    ''' SR_KBN, so when the newest row has another SR_KBN, nothing matches and no row changes.
    ''' Returns False only when Execute reports failure.
    ''' </summary>
    Function LPblnUpdCMH(ByVal objPRISATRO024 As ClsPRISATRO024) As Boolean

        Dim strSSH_NOU_DT As String = String.Empty
        Dim strSQL As String

        '-----------------------------------------------------------------------------------
        ' 処理件数を更新する
        '-----------------------------------------------------------------------------------
        strSQL = "UPDATE ITCCMH SET "
        ' The count is inserted without quotes, as a number.
        strSQL = strSQL & " ITCCMH.CMH_SR_CNT = " & objPRISATRO024.intCNH_CNT & vbCrLf
        strSQL = strSQL & " WHERE ITCCMH.CMH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_SR_KBN = '2'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_ADD_DT = "
        ' The inner query repeats the chain and vendor filters but not SR_KBN.
        strSQL = strSQL & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'"
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "')"


        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
        Else
            Return False
        End If
        Return True

    End Function

#End Region

#Region "プルーフリスト"
    ''' <summary>
    ''' Builds dsTempProof for the proof list. It loads the report schema named by configuration
    ''' entry REPORT/RPTITC032/SCHEMA under the schema path, then turns each row of the given query
    ''' into one report row. Header fields print only when they change, slip fields only on a new
    ''' slip, and the line number only on a new line, while running counters feed the report's
    ''' groups. Returns False when no rows were read, or when an exception occurs, in which case it
    ''' is shown and logged first.
    ''' </summary>
    Public Function LP_CreateDataSetProof(ByVal strSQL As String) As Boolean
        ' <機能>
        '   プルーフリスト用データの作成を行う
        '
        ' <戻り値>
        '   正常:True
        '   異常:False
        '

        '-------------------------------------------------------------------------------
        '   ＤＴＤのパスを取得
        '-------------------------------------------------------------------------------
        Dim rsDTD As DataRow()
        Dim Retstr As String
        Dim strDtdPath As String

        Dim strREPOTID As String = "RPTITC032"
        Dim intRecNo As Integer = 0
        Dim strDENNO_OLD As String = ""
        Dim intG1_MEI_KBN As Integer = 0
        Dim intG2_MEI_KBN As Integer = 0
        Dim intG3_MEI_KBN As Integer = 0
        Dim intNOKDATE As Integer = 0                 '納品日付比較用
        Dim SSH_OKR_NO As String = ""
        Dim SSH_USO_REN As String = ""
        Dim intSHU_DT As Integer = 0
        Dim SSH_NOS_CD As String = ""
        Dim SSH_MSE_CD As String = ""
        Dim SSH_NOS_NM As String = ""
        Dim SSH_SEI_NM As String = ""
        Dim SSH_MSE_NM As String = ""
        Dim SSH_NOS_NM2 As String = ""
        Dim SSH_DEN_NO As String = ""
        Dim SSH_REN_NO As String = ""
        Dim SSM_GYO_NO As Integer = 0

        strDtdPath = String.Empty
        ' This overload of GetConfInfo takes the section, report ID and key, and returns the
        ' matching rows in rsDTD.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strREPOTID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rsDTD) = True Then
            If IsDBNull(rsDTD(0)("VALUE")) = False Then
                Retstr = rsDTD(0)("VALUE")
                strDtdPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, Retstr)
            End If
        End If

        dsTempProof = Nothing
        dsTempProof = New DataSet
        ' The schema defines the RC033_* columns of Tables(0), and every tempDR(...) assignment
        ' below relies on those names.
        dsTempProof.ReadXmlSchema(strDtdPath)
        With ITZ99Z.p_ITZ09D
            Try

                If .OpenReader(.p_oleRdr, strSQL) = True Then
                    Do While .p_oleRdr.Read = True

                        ' A new row is created for every record read; nothing is merged, so report
                        ' rows equal query rows.
                        tempDR = dsTempProof.Tables(0).NewRow

                        ' When the formatted year of SHS_DT has fewer than four digits, the yyMMdd
                        ' text goes through GetSeireki with the p_dsiTeranConf table, and
                        ' characters 3 to 8 of the result are passed to EditDateSrash. Otherwise
                        ' the yyMMdd text goes to EditDateSrash directly. Hours and minutes are
                        ' appended in both cases.
                        If Format(.p_oleRdr("SSH_SHS_DT"), "yyyy").Length < 4 Then
                            tempDR("RC033_SHS_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(.p_oleRdr("SSH_SHS_DT"), "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(.p_oleRdr("SSH_SHS_DT"), "HH:mm")
                        Else
                            tempDR("RC033_SHS_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_SHS_DT"), "yyMMdd")) & " " & Format(.p_oleRdr("SSH_SHS_DT"), "HH:mm")
                        End If
                        ' Vendor code and name come from the context, which the calling loop has
                        ' set to the vendor currently being processed.
                        tempDR("RC033_TRI_CD") = ITZ99Z.p_strVenderCD
                        tempDR("RC033_TRI_NM") = ITZ99Z.p_strVenderNM
                        tempDR("RC033_SYA_CD") = .GetString(.p_oleRdr, "SSH_SYA_CD")
                        tempDR("RC033_SYA_NM") = .GetString(.p_oleRdr, "SSH_SYA_NM")

                        ' strDENNO_OLD tracks SHS_DT, not the slip number. LP_CreateSQLProof
                        ' selects rows by a single SHS_DT value, so the reset normally fires only
                        ' on the first row, which makes that row print its header fields.
                        If strDENNO_OLD <> .GetString(.p_oleRdr, "SSH_SHS_DT") Then
                            strDENNO_OLD = .GetString(.p_oleRdr, "SSH_SHS_DT")
                            intNOKDATE = 0
                            SSH_OKR_NO = ""
                            SSH_USO_REN = ""
                            intSHU_DT = 0
                            SSH_NOS_CD = ""
                            SSH_MSE_CD = ""
                            SSH_NOS_NM = ""
                            SSH_SEI_NM = ""
                            SSH_MSE_NM = ""
                            SSH_NOS_NM2 = ""
                            SSH_DEN_NO = ""
                            SSH_REN_NO = ""
                            SSM_GYO_NO = 0
                        End If
                        ' The ten tracked values are compared with header columns that follow the
                        ' leading sort order of LP_CreateSQLProof. When none of them changes, the
                        ' header fields are blanked, so the report shows them once per group; for
                        ' example, two consecutive rows with identical values print the header
                        ' only on the first.
                        If intNOKDATE <> .GetInt(.p_oleRdr, "SSH_TNH_DT") _
                        Or SSH_OKR_NO <> .GetString(.p_oleRdr, "SSH_OKR_NO") _
                        Or SSH_USO_REN <> .GetString(.p_oleRdr, "SSH_USO_REN") _
                        Or intSHU_DT <> .GetInt(.p_oleRdr, "SSH_SHU_DT") _
                        Or SSH_NOS_CD <> .GetString(.p_oleRdr, "SSH_HSI_CD") _
                        Or SSH_MSE_CD <> .GetString(.p_oleRdr, "SSH_MSE_CD") _
                        Or SSH_NOS_NM <> .GetString(.p_oleRdr, "SSH_NOS_CD") _
                        Or SSH_SEI_NM <> .GetString(.p_oleRdr, "SSH_SEI_NM") _
                        Or SSH_MSE_NM <> .GetString(.p_oleRdr, "SSH_MSE_NM") _
                        Or SSH_NOS_NM2 <> .GetString(.p_oleRdr, "SSH_NOS_NM") Then
                            intNOKDATE = .GetInt(.p_oleRdr, "SSH_TNH_DT")
                            SSH_OKR_NO = .GetString(.p_oleRdr, "SSH_OKR_NO")
                            SSH_USO_REN = .GetString(.p_oleRdr, "SSH_USO_REN")
                            intSHU_DT = .GetInt(.p_oleRdr, "SSH_SHU_DT")
                            SSH_NOS_CD = .GetString(.p_oleRdr, "SSH_HSI_CD")
                            SSH_MSE_CD = .GetString(.p_oleRdr, "SSH_MSE_CD")
                            SSH_NOS_NM = .GetString(.p_oleRdr, "SSH_NOS_CD")
                            SSH_SEI_NM = .GetString(.p_oleRdr, "SSH_SEI_NM")
                            SSH_MSE_NM = .GetString(.p_oleRdr, "SSH_MSE_NM")
                            SSH_NOS_NM2 = .GetString(.p_oleRdr, "SSH_NOS_NM")

                            If IsDBNull(.p_oleRdr("SSH_TNH_DT")) = True Then
                                tempDR("RC033_NOU_DT") = String.Empty
                            Else
                                ' Format with "00000000" pads a numeric date to eight digits
                                ' before EditDateSrash; for example, 1234567 becomes 01234567.
                                tempDR("RC033_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_TNH_DT"), "00000000"))
                            End If
                            tempDR("RC033_OKR_NO") = .GetString(.p_oleRdr, "SSH_OKR_NO")
                            tempDR("RC033_USO_REN") = .GetString(.p_oleRdr, "SSH_USO_REN")
                            If IsDBNull(.p_oleRdr("SSH_SHU_DT")) = True Then
                                tempDR("RC033_SHU_DT") = String.Empty
                            Else
                                tempDR("RC033_SHU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_SHU_DT"), "00000000"))
                            End If
                            tempDR("RC033_HSI_CD") = .GetString(.p_oleRdr, "SSH_HSI_CD")
                            tempDR("RC033_MSE_CD") = .GetString(.p_oleRdr, "SSH_MSE_CD")
                            ' An empty NOS_CD falls back to SEI_CD for the code and to MSE_NM for
                            ' the name, the same fallback that LPstrSQLSSHUpd applies in SQL.
                            If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                tempDR("RC033_NOS_CD") = .GetString(.p_oleRdr, "SSH_SEI_CD")
                            Else
                                tempDR("RC033_NOS_CD") = .GetString(.p_oleRdr, "SSH_NOS_CD")
                            End If
                            tempDR("RC033_SEI_NM") = .GetString(.p_oleRdr, "SSH_SEI_NM")
                            tempDR("RC033_MSE_NM") = .GetString(.p_oleRdr, "SSH_MSE_NM")
                            If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                tempDR("RC033_NOS_NM") = .GetString(.p_oleRdr, "SSH_MSE_NM")
                            Else
                                tempDR("RC033_NOS_NM") = .GetString(.p_oleRdr, "SSH_NOS_NM")
                            End If
                        Else
                            tempDR("RC033_NOU_DT") = ""
                            tempDR("RC033_OKR_NO") = ""
                            tempDR("RC033_USO_REN") = ""
                            tempDR("RC033_SHU_DT") = ""
                            tempDR("RC033_HSI_CD") = ""
                            tempDR("RC033_MSE_CD") = ""
                            tempDR("RC033_NOS_CD") = ""
                            tempDR("RC033_SEI_NM") = ""
                            tempDR("RC033_MSE_NM") = ""
                            tempDR("RC033_NOS_NM") = ""
                        End If

                        '伝票番号の区分減
                        If SSH_REN_NO <> .GetString(.p_oleRdr, "SSH_REN_NO") _
                        Or SSH_DEN_NO <> .GetString(.p_oleRdr, "SSH_DEN_NO") Then
                            ' SSH_DEN_NO and SSH_REN_NO still hold the previous row's values at
                            ' this point, because they are only updated at the end of the loop
                            ' body; this detects the first row of each slip, and GRP2 counts
                            ' slips.
                            intG2_MEI_KBN += 1
                            tempDR("RC033_DEN_NO") = .GetString(.p_oleRdr, "SSH_DEN_NO")
                            tempDR("RC033_REN_NO") = .GetString(.p_oleRdr, "SSH_REN_NO")
                            tempDR("RC033_DNK_KBN") = .GetString(.p_oleRdr, "SSH_DNH_KBN")
                        Else
                            tempDR("RC033_DEN_NO") = ""
                            tempDR("RC033_REN_NO") = ""
                            tempDR("RC033_DNK_KBN") = ""
                        End If

                        '行数の区分減
                        If SSH_REN_NO <> .GetString(.p_oleRdr, "SSH_REN_NO") _
                        Or SSH_DEN_NO <> .GetString(.p_oleRdr, "SSH_DEN_NO") _
                        Or SSM_GYO_NO <> .GetInt(.p_oleRdr, "SSM_GYO_NO") Then
                            SSM_GYO_NO = .GetInt(.p_oleRdr, "SSM_GYO_NO")
                            intG3_MEI_KBN += 1
                            tempDR("RC033_GYO_NO") = .GetString(.p_oleRdr, "SSM_GYO_NO")
                        Else
                            tempDR("RC033_GYO_NO") = ""
                        End If

                        tempDR("RC033_JAN_CD") = .GetString(.p_oleRdr, "SSM_JAN_CD")
                        tempDR("RC033_HSH_CD") = .GetString(.p_oleRdr, "SSM_HSH_CD")
                        tempDR("RC033_SHO_CD") = .GetString(.p_oleRdr, "SSM_SHO_CD")
                        tempDR("RC033_SHO_KANA") = .GetString(.p_oleRdr, "SSM_SHO_KANA")
                        tempDR("RC033_IRISU") = .GetInt(.p_oleRdr, "SSM_IRISU")
                        tempDR("RC033_HTN_KBN") = .GetString(.p_oleRdr, "SSM_HTN_KBN")
                        ' When SSM_SEI_GYO is "0", the quantities and dates come from the line
                        ' itself; any other value takes them from the joined SSS row.
                        If .GetString(.p_oleRdr, "SSM_SEI_GYO") = "0" Then
                            tempDR("RC033_HTN_SU") = .GetInt(.p_oleRdr, "SSM_HTN_SU")
                            tempDR("RC033_SU") = .GetDouble(.p_oleRdr, "SSM_SU")
                            tempDR("RC033_SEI_DT") = Format(.p_oleRdr("SSM_SEI_DT"), "00000000")
                            tempDR("RC033_SHO_DT") = Format(.p_oleRdr("SSM_SHO_DT"), "00000000")
                        Else
                            tempDR("RC033_HTN_SU") = .GetInt(.p_oleRdr, "SSS_STN_SU")
                            tempDR("RC033_SU") = .GetDouble(.p_oleRdr, "SSS_SU")
                            tempDR("RC033_SEI_DT") = Format(.p_oleRdr("SSS_SEI_DT"), "00000000")
                            tempDR("RC033_SHO_DT") = Format(.p_oleRdr("SSS_SHO_DT"), "00000000")
                        End If
                        tempDR("RC033_HUT_KBN") = .GetString(.p_oleRdr, "SSM_HTK_KBN")
                        tempDR("RC033_KPN_RYU") = .GetString(.p_oleRdr, "SSM_KPN_RYU")
                        tempDR("RC033_GEN_TAN") = .GetDouble(.p_oleRdr, "SSM_GEN_TAN")
                        tempDR("RC033_GEN_GAK") = .GetDouble(.p_oleRdr, "SSM_GEN_GAK")
                        tempDR("RC033_YOBI1") = ""
                        tempDR("RC033_YOBI2") = ""
                        tempDR("RC033_YOBI3") = ""
                        ' GRP1 is never incremented here, so every row carries 0.
                        tempDR("RC033_GRP1_KBN") = intG1_MEI_KBN
                        tempDR("RC033_GRP2_KBN") = intG2_MEI_KBN
                        tempDR("RC033_GRP3_KBN") = intG3_MEI_KBN
                        SSH_REN_NO = .GetString(.p_oleRdr, "SSH_REN_NO")
                        SSH_DEN_NO = .GetString(.p_oleRdr, "SSH_DEN_NO")
                        ' The slip key is saved only after both break checks, so the checks above
                        ' always compare against the previous row.
                        intRecNo = intRecNo + 1
                        dsTempProof.Tables(0).Rows.Add(tempDR)
                    Loop

                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                    ' No rows read shows message 10 and returns False; the reader has already been
                    ' closed and released at this point.
                    If intRecNo = 0 Then
                        '該当データなし
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        Return False
                    End If
                Else
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If

            Catch ex As Exception
                ' Any exception while building the rows is shown in full, logged under this
                ' method's name, and answered with False.
                MsgBox(ex.ToString)
                ITZ99Z.WriteLog(Me.Text, "LP_CreateDataSetProof", ex.Message)
                Return False
            End Try
        End With
        Return True
    End Function

    ''' <summary>
    ''' Returns the proof-list query: it uses the same run-timestamp filter as LP_CreateDataSet,
    ''' adds DNH_KBN and selects fewer SSS columns. Its sort order places rows with equal header
    ''' values next to each other, which LP_CreateDataSetProof's blank-when-unchanged logic depends
    ''' on.
    ''' </summary>
    Public Function LP_CreateSQLProof() As String
        ' <機能>
        '   プルーフリスト用SQL文の作成を行う
        '
        ' <戻り値>
        '   SELECTするSQL文
        '
        Dim strSQL As String
        ' dsTempProof is reset here and again inside LP_CreateDataSetProof, which runs after this
        ' method when both are called in one statement.
        dsTempProof = Nothing
        dsTempProof = New DataSet

        strSQL = "SELECT "
        strSQL = strSQL & " ITTSSH.SSH_SYA_CD   AS SSH_SYA_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_BST_CD   AS SSH_BST_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSE_CD   AS SSH_MSE_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SEI_CD   AS SSH_SEI_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TRI_CD   AS SSH_TRI_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOU_DT   AS SSH_NOU_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DEN_NO   AS SSH_DEN_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_REN_NO   AS SSH_REN_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_CMH_NO   AS SSH_CMH_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DAT_KBN  AS SSH_DAT_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SOU_CD   AS SSH_SOU_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NYT_NO   AS SSH_NYT_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_GYO_MSG  AS SSH_GYO_MSG  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DAT_DT   AS SSH_DAT_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TCY_DT   AS SSH_TCY_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SHU_DT   AS SSH_SHU_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_BUN_CD   AS SSH_BUN_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DEN_KBN  AS SSH_DEN_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_KTO_CD   AS SSH_KTO_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_URI_CD   AS SSH_URI_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NBA_CD   AS SSH_NBA_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSG      AS SSH_MSG      " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TOK_KBN  AS SSH_TOK_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_KIK_CD   AS SSH_KIK_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_HAT_DT   AS SSH_HAT_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_DNH_KBN  AS SSH_DNH_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SYA_KANA AS SSH_SYA_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SYA_NM   AS SSH_SYA_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSE_KANA AS SSH_MSE_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_MSE_NM   AS SSH_MSE_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_HSI_CD   AS SSH_HSI_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOS_CD   AS SSH_NOS_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SEI_KANA AS SSH_SEI_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SEI_NM   AS SSH_SEI_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOS_KANA AS SSH_NOS_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NOS_NM   AS SSH_NOS_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_JCK_CD   AS SSH_JCK_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SSB_CD   AS SSH_SSB_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NTS_CD   AS SSH_NTS_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_KAG_NO   AS SSH_KAG_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_OKR_NO   AS SSH_OKR_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_USO_NM   AS SSH_USO_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_USO_REN  AS SSH_USO_REN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_BUT_MSG  AS SSH_BUT_MSG  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NDN_KBN  AS SSH_NDN_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_ROT_KBN  AS SSH_ROT_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_NGK_GOU  AS SSH_NGK_GOU  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_TNH_DT   AS SSH_TNH_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR1 AS SSH_FIL_CHR1 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR2 AS SSH_FIL_CHR2 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR3 AS SSH_FIL_CHR3 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR4 AS SSH_FIL_CHR4 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR5 AS SSH_FIL_CHR5 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM1 AS SSH_FIL_NUM1 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM2 AS SSH_FIL_NUM2 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM3 AS SSH_FIL_NUM3 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM4 AS SSH_FIL_NUM4 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM5 AS SSH_FIL_NUM5 " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_STS_DT   AS SSH_STS_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_PRF_DT   AS SSH_PRF_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SHH_DT   AS SSH_SHH_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SJN_DT   AS SSH_SJN_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SHO_KBN  AS SSH_SHO_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSH.SSH_SHS_DT   AS SSH_SHS_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_GYO_NO   AS SSM_GYO_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_CMH_NO   AS SSM_CMH_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_MHD_NO   AS SSM_MHD_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_ITF_CD   AS SSM_ITF_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_JAN_CD   AS SSM_JAN_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_KJN_CD   AS SSM_KJN_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HSH_CD   AS SSM_HSH_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SHO_CD   AS SSM_SHO_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SHO_KANA AS SSM_SHO_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SHO_NM   AS SSM_SHO_NM   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SIZ_CD   AS SSM_SIZ_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_IRO_CD   AS SSM_IRO_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SIZ_KANA AS SSM_SIZ_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_IRO_KANA AS SSM_IRO_KANA " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SU       AS SSM_SU       " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HTN_SU   AS SSM_HTN_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HTN_KBN  AS SSM_HTN_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_IRISU    AS SSM_IRISU    " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_TEI_SU   AS SSM_TEI_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_TEI_TAN  AS SSM_TEI_TAN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_TEI_GNK  AS SSM_TEI_GNK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_TEI_BIK  AS SSM_TEI_BIK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_BAN_SU   AS SSM_BAN_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GEN  AS SSM_SEI_GEN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_GEN_TAN  AS SSM_GEN_TAN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_BAI_TAN  AS SSM_BAI_TAN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GAK  AS SSM_SEI_GAK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_GEN_GAK  AS SSM_GEN_GAK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_BAI_GAK  AS SSM_BAI_GAK  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_LOT_NO   AS SSM_LOT_NO   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SBR_CD   AS SSM_SBR_CD   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_PAR_MSU  AS SSM_PAR_MSU  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_PAR_DSU  AS SSM_PAR_DSU  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_KPN_SU   AS SSM_KPN_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_KPN_RYU  AS SSM_KPN_RYU  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR1 AS SSM_FIL_CHR1 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR2 AS SSM_FIL_CHR2 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR3 AS SSM_FIL_CHR3 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR4 AS SSM_FIL_CHR4 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR5 AS SSM_FIL_CHR5 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM1 AS SSM_FIL_NUM1 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM2 AS SSM_FIL_NUM2 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM3 AS SSM_FIL_NUM3 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM4 AS SSM_FIL_NUM4 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM5 AS SSM_FIL_NUM5 " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_STS_DT   AS SSM_STS_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SEI_DT   AS SSM_SEI_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SHO_DT   AS SSM_SHO_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HTK_KBN  AS SSM_HTK_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_HDK_KBN  AS SSM_HID_KBN  " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_USE_DT   AS SSM_USE_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GYO  AS SSM_SEI_GYO  " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_SEI_DT   AS SSS_SEI_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_SHO_DT   AS SSS_SHO_DT   " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_STN_SU   AS SSS_STN_SU   " & vbCrLf
        strSQL = strSQL & ",ITTSSS.SSS_SU       AS SSS_SU       " & vbCrLf
        strSQL = strSQL & " FROM ( ITTSSH " & vbCrLf
        strSQL = strSQL & " LEFT JOIN ITTSSM " & vbCrLf
        strSQL = strSQL & "     ON  (ITTSSM.SSM_SYA_CD = ITTSSH.SSH_SYA_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_BST_CD = ITTSSH.SSH_BST_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_MSE_CD = ITTSSH.SSH_MSE_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_SEI_CD = ITTSSH.SSH_SEI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_TRI_CD = ITTSSH.SSH_TRI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_NOU_DT = ITTSSH.SSH_NOU_DT)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_DEN_NO = ITTSSH.SSH_DEN_NO)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO = ITTSSH.SSH_REN_NO)) " & vbCrLf
        strSQL = strSQL & " LEFT JOIN ITTSSS " & vbCrLf
        strSQL = strSQL & "     ON  (ITTSSM.SSM_SYA_CD = ITTSSS.SSS_SYA_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_BST_CD = ITTSSS.SSS_BST_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_MSE_CD = ITTSSS.SSS_MSE_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_SEI_CD = ITTSSS.SSS_SEI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_TRI_CD = ITTSSS.SSS_TRI_CD)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_NOU_DT = ITTSSS.SSS_NOU_DT)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_DEN_NO = ITTSSS.SSS_DEN_NO)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO = ITTSSS.SSS_REN_NO)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO = ITTSSS.SSS_REN_NO)  " & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_GYO_NO = ITTSSS.SSS_GYO_NO)  " & vbCrLf
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        ' The same to-the-second timestamp comparison as LP_CreateDataSet, so the proof lists
        ' exactly the headers that were sent.
        strSQL = strSQL & " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_DEL_F  = 0 " & vbCrLf
        strSQL = strSQL & " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL = strSQL & " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf
        '---------------------------------------------------------------------
        ' ソート項目
        strSQL = strSQL & " ORDER BY ITTSSH.SSH_TNH_DT  " & vbCrLf
        ' The sort order runs TNH_DT, SHU_DT, HSI_CD, MSE_CD, NOS_CD, then slip, line and split,
        ' so header groups come before slip and line order.
        strSQL = strSQL & "         ,ITTSSH.SSH_SHU_DT  " & vbCrLf
        strSQL = strSQL & "         ,ITTSSH.SSH_HSI_CD  " & vbCrLf
        strSQL = strSQL & "         ,ITTSSH.SSH_MSE_CD  " & vbCrLf
        strSQL = strSQL & "         ,ITTSSH.SSH_NOS_CD  " & vbCrLf
        strSQL = strSQL & "         ,ITTSSH.SSH_DEN_NO  " & vbCrLf
        strSQL = strSQL & "         ,ITTSSH.SSH_REN_NO  " & vbCrLf
        strSQL = strSQL & "         ,ITTSSM.SSM_GYO_NO  " & vbCrLf
        strSQL = strSQL & "         ,ITTSSS.SSS_SEI_GYO " & vbCrLf
        Return strSQL

    End Function

#End Region

#Region "検品使用フラグ更新(SSH)"
    ''' <summary>
    ''' Stamps PRF_DT with the run timestamp on this run's headers, found by SHS_DT; btnStart_Click
    ''' calls it only after PrintReport succeeds. No transaction is opened around it.
    ''' </summary>
    Function LPblnUpdSSH() As Boolean

        Dim strSQL As String

        strSQL = "UPDATE ITTSSH SET "
        ' The text stored in PRF_DT is the same run timestamp used everywhere else in this run.
        strSQL = strSQL & " ITTSSH.SSH_PRF_DT = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_DEL_F  = 0 " & vbCrLf

        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
        Else
            Return False
        End If
        Return True
    End Function
#End Region

#Region "削除"
    ''' <summary>
    ''' Undoes a failed vendor run by timestamp. It deletes SSS, SSM and SSH rows whose ADD_DT
    ''' equals p_STRUpdateTime, then clears DSH_SHS_DT where DSH's ADD_DT equals it and SSH_SHS_DT
    ''' where ADD_DT or UPD_DT equals it. The caller wraps all of this in one transaction and rolls
    ''' back when any step returns False. SSS rows that LPstrSQLSSSUpd only updated keep their
    ''' earlier ADD_DT and survive.
    ''' </summary>
    Public Function LPblnDeleteDB() As Boolean
        ' <機能>
        '   データベースから削除する
        '
        ' <戻り値>
        '   正常終了(TRUE)/エラー終了(FALSE)
        '
        ' <機能説明>
        '   データベース削除を行う
        '
        Dim strSQL As String

        '-------------------------------------------------------------------------------
        ' ワークヘッダーテーブル削除
        '-----------------------------------------------------------------------------------
        strSQL = LPstrSQLSSSDel()

        ' Each step stops the sequence on failure, so later steps do not run and the caller's
        ' rollback discards the earlier ones.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
            Return False
        End If

        '-------------------------------------------------------------------------------
        ' ワークボディーテーブル削除
        '-----------------------------------------------------------------------------------
        strSQL = LPstrSQLSSMDel()

        ' Matches SSM lines inserted or restamped by the insert step through their ADD_DT.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
            Return False
        End If

        '-------------------------------------------------------------------------------
        ' 確認用売上データ削除
        ' 処理日時の一致した伝票を削除する
        '-----------------------------------------------------------------------------------

        strSQL = LPstrSQLSSHDel()
        ' Deletes the headers rebuilt in this run; older headers stamped only through UPD_DT
        ' survive and are handled by the last step.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
            Return False
        End If


        '-------------------------------------------------------------------------------
        ' 出荷切替処理スキップ用処理
        '-----------------------------------------------------------------------------------

        strSQL = LPstrSQLDSHDel()
        ' Clears the send stamp on DSH rows matched through DSH_ADD_DT.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
            Return False
        End If

        ' Runs after the SSH delete, so the headers it still matches are older ones whose UPD_DT
        ' was stamped by LPstrSQLSSHUpd3. Clearing SHS_DT returns them to the unsent state for the
        ' next run.
        strSQL = LPstrSQLSSHDel2()
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Builds the SSS delete for the cleanup; rows match only when ADD_DT formats to the same text
    ''' as the run timestamp.
    ''' </summary>
    Private Function LPstrSQLSSSDel() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""

        strSQL = "      DELETE FROM ITTSSS"
        strSQL = strSQL & ENTER & " WHERE ITTSSS.SSS_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTSSS.SSS_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        ' CDate re-parses the timestamp and Format renders it in the layout the SQL FORMAT
        ' produces, so the comparison is to the second.
        strSQL = strSQL & ENTER & " AND   FORMAT(ITTSSS.SSS_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        strSQL = strSQL & ENTER & " AND   ITTSSS.SSS_DEL_F = 0         "
        Return strSQL
    End Function

    ''' <summary>
    ''' Builds the SSM delete for the cleanup, matching on ADD_DT in the same way as the SSS delete.
    ''' </summary>
    Private Function LPstrSQLSSMDel() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""

        strSQL = "      DELETE FROM ITTSSM"
        strSQL = strSQL & ENTER & " WHERE ITTSSM.SSM_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTSSM.SSM_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        ' Matches the ADD_DT written by both LPstrSQLSSMIns and LPstrSQLSSMUpd.
        strSQL = strSQL & ENTER & " AND   FORMAT(ITTSSM.SSM_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        strSQL = strSQL & ENTER & " AND   ITTSSM.SSM_DEL_F = 0         "
        Return strSQL
    End Function

    ''' <summary>
    ''' Builds the SSH delete for the cleanup; it matches the ADD_DT written by LPstrSQLSSHIns.
    ''' </summary>
    Private Function LPstrSQLSSHDel() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""

        strSQL = "      DELETE FROM ITTSSH"
        strSQL = strSQL & ENTER & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        strSQL = strSQL & ENTER & " AND   FORMAT(ITTSSH.SSH_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        strSQL = strSQL & ENTER & " AND   ITTSSH.SSH_DEL_F = 0         "
        Return strSQL
    End Function

#Region "出荷切替処理スキップ用処理"
    ''' <summary>
    ''' Builds an update that clears DSH_SHS_DT and stamps DSH_UPD_DT on DSH rows of this vendor
    ''' whose ADD_DT equals the run timestamp.
    ''' </summary>
    Private Function LPstrSQLDSHDel() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""

        strSQL = "      UPDATE ITTDSH "
        strSQL = strSQL & ENTER & " SET "
        strSQL = strSQL & ENTER & " ITTDSH.DSH_SHS_DT = NULL "
        strSQL = strSQL & ENTER & ",ITTDSH.DSH_UPD_DT = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & ENTER & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        strSQL = strSQL & ENTER & " AND   FORMAT(ITTDSH.DSH_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        strSQL = strSQL & ENTER & " AND   ITTDSH.DSH_DEL_F = 0         "
        Return strSQL

    End Function

    ''' <summary>
    ''' Builds an update that clears SSH_SHS_DT and stamps UPD_DT on live headers whose ADD_DT or
    ''' UPD_DT equals the run timestamp.
    ''' </summary>
    Private Function LPstrSQLSSHDel2() As String

        Dim strSQL As String
        Dim ENTER As String = vbCrLf

        strSQL = ""

        strSQL = "      UPDATE ITTSSH "
        strSQL = strSQL & ENTER & " SET "
        strSQL = strSQL & ENTER & " ITTSSH.SSH_SHS_DT = NULL "
        strSQL = strSQL & ENTER & ",ITTSSH.SSH_UPD_DT = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & ENTER & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' "
        strSQL = strSQL & ENTER & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
        ' The OR is enclosed in parentheses so the chain, vendor and DEL_F terms apply to both
        ' alternatives.
        strSQL = strSQL & ENTER & " AND   (FORMAT(ITTSSH.SSH_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        strSQL = strSQL & ENTER & " OR     FORMAT(ITTSSH.SSH_UPD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "')" & vbCrLf
        strSQL = strSQL & ENTER & " AND   ITTSSH.SSH_DEL_F = 0         "
        Return strSQL

    End Function
#End Region

#End Region

    '/************************************************************************/
    '/*  通信接続先表示                                                      */
    '/************************************************************************/

    Private Sub setTaltanoServerText()
        Dim tmpDR() As DataRow = Nothing
        ' Compared with the CONIP value from the system configuration: an exact match sets the
        ' label to the west server, and any other value to the east server. When CONIP is missing,
        ' the label text is left as it was, but both labels are still made visible below.
        Dim rtnValue As String = "https://west-edi.example/fl340_http//HttpMainControlServlet"

        If ITZ99Z.p_ITZ09E.GetConfInfo("CONIP", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR) = True Then
            '確定速報タイプのURLが取得できた場合
            If rtnValue = tmpDR(0)("Value") Then
                '西サーバ
                lblServer.Text = "西サーバ"
            Else
                '東サーバ
                lblServer.Text = "東サーバ"
            End If
        End If
        ' Shown whether or not CONIP was found, whenever this method runs.
        lblServerTitle.Visible = True
        lblServer.Visible = True
    End Sub

End Class

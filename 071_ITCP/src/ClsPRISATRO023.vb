' Runs one confirm-and-send pass for the chain and vendor held in ITZ99Z (p_strChainCD,
' p_strVenderCD), driven from btnSoushin_Click. The click stamps p_STRUpdateTime and checks that
' work is pending with LP_DataCheckProc. LPblnInsertDB then copies the ready ITTDSH/ITTDSM/ITTDSS
' rows into ITTSSH/ITTSSM/ITTSSS inside one transaction, writing that time into the new rows.
' LP_CreateDataSet reads the rows carrying that time into dsTemp for ClsPRISATRO024.ControlProc;
' once that succeeds, LP_UpdJYO_KBN and LPblnUpdCMH run, and an optional proof list is built by
' LP_CreateSQLProof and LP_CreateDataSetProof and printed by ClsPRISATRO081. p_STRUpdateTime is
' the one shared key: the later queries and the cleanup in LPblnDeleteDB find this run's rows by
' comparing a column to it at whole-second precision, so it must be set before any of those
' methods is called.
Option Explicit On

Imports ITZP.ClsITZ99Z
Imports ITCP.ClsPRISATRO099
Imports ITBP.ClsITB09D
Imports System.Data.OleDb

Public Class ClsPRISATRO023
    Inherits ITZP.ClsITZ013


#Region "メンバー定数宣言"
    ''' <summary>
    ''' Shared context object. Its p_strChainCD and p_strVenderCD scope every query in this class,
    ''' and its p_ITZ09D member runs all the SQL, transactions, datasets and readers. Either
    ''' constructor sets it, and it must be set before OnLoad, which dereferences it at once.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Passed unchanged to ClsPRISATRO024 and ClsPRISATRO081. This class calls nothing on it
    ''' itself.
    ''' </summary>
    Private PRISATRO099 As ClsPRISATRO099
    ''' <summary>
    ''' Filled by LP_CreateDataSet and passed to ClsPRISATRO024.
    ''' </summary>
    Public dsTemp As DataSet                            '''' DataSet宣言
    ''' <summary>
    ''' Filled by LP_CreateDataSetProof and passed to ClsPRISATRO081.
    ''' </summary>
    Public dsTempProof As DataSet
    '''' 日付取得処理用変数
    Private datSyori As String
    '''' 日付取得処理用変数
    Private datEnd As String
    ''' <summary>
    ''' Run time as text shaped yyyy/MM/dd HH:mm:ss, set once per click in btnSoushin_Click. It is
    ''' written into ADD_DT, SHS_DT and UPD_DT columns and then used to find those same rows again.
    ''' It must therefore stay unchanged from LPblnInsertDB through the send, the JYO_KBN marking,
    ''' the proof and the cleanup. It is public and is also handed to ClsPRISATRO024's constructor.
    ''' </summary>
    Public p_STRUpdateTime As String
    ''' <summary>
    ''' Working row of LP_CreateDataSetProof. It is reassigned to a fresh dsTempProof row for every
    ''' reader row, so after that method it holds the last row added.
    ''' </summary>
    Public tempDR As DataRow                            '''' 作業用DataRow宣言
    Private strReportPath As String
    Private strReportID As String = "RptPRISATRO032"

    '///プログラムID
    Const c_STRITCP As String = "ITCP"
    ''' <summary>
    ''' Passed as the last argument of the message shown when LPblnInsertDB fails, the slot where
    ''' the other ShowMsgBox calls pass Me.Text.
    ''' </summary>
    Const c_STRClsITI021 As String = "ClsITI021"
    '''' 機能コード
    Const c_STRFUNCCONF As String = "PRISATRO02"


    '/// メッセージ
    Public Const c_STRMSG1 As String = "データの更新に失敗しました"
    '************************************************************************************************
    '''* 定数宣言
    '************************************************************************************************
    '/// 処理訂正区分
    Const c_strICCHI As String = "0" '//取次
    Const c_strSAI As String = "1" '//再送
    Const c_strSHODEN As String = "2" '//諸伝票
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Builds its own ITZ99Z and PRISATRO099. Both must exist before OnLoad runs, since OnLoad and
    ''' every database method reach through ITZ99Z.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '---- この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        '---- InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z
        PRISATRO099 = New ClsPRISATRO099()
    End Sub

    ''' <summary>
    ''' Uses the caller's ITZ99Z and PRISATRO099 objects, so this form works on the same instances as the
    ''' caller. The parameterless constructor creates its own.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099)

        MyBase.New()

        '---- この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        '---- InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099

    End Sub

#End Region

#Region "機能"
    '''********************************************************************************
    '''* <method>          OnLoad
    '''*
    '''* <summary>        ロードイベントの処理を行います。
    '''*
    '''* <returns>        なし</returns>
    '''*
    '''* <create>         2005/04/14</create>
    '''* <update>         2006/11/20</update>
    '''********************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '------------------------------------------------------------
        '   画面項目制御情報の取得(機能制御マスタより)
        '------------------------------------------------------------
        If ITZ99Z.p_ITZ09E.GetConfFile(c_STRITCP, c_STRFUNCCONF) Then
            '------------------------------------------------------------
            '   画面項目制御情報の設定
            '------------------------------------------------------------
            With ITZ99Z.p_ITZ09E
                '''' フォームモジュールの初期表示開始イベント処理
                .SetFrmProp("ClsPRISATRO023", Me, .p_dsFuncConf.Tables(c_STRFUNCCONF))
            End With
        End If

        '------------------------------------------------------------
        '   初期表示処理
        '------------------------------------------------------------
        '''' 表示制御
        Call LP_SetDisplayStatus()
        '''' 初期化処理
        Call LP_InitForm()

        ' The server label is filled and shown only for one fixed chain code. For any other chain,
        ' lblServer and lblServerTitle are not touched here.
        If ITZ99Z.p_strChainCD = "4902220000005" Then
            '-----------------------------------------
            '通信接続先の表示(特定チェーンの場合)
            Call setTaltanoServerText()
        End If

        Refresh()

        ' Records the form's start in the operation history with the chain and vendor codes and
        ' names. OnClosed writes the matching end entry with the same first argument 2 and the
        ' same form name.
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    ''' <summary>
    ''' Empty override. Neither this nor OnLoad nor OnClosed calls its MyBase method, so the base
    ''' class's handling of these steps is skipped, and handlers attached to the form's Load,
    ''' Closing and Closed events are not raised from here. Nothing in this class cancels a close.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    ''' <summary>
    ''' Drops the configuration that OnLoad loaded under the same program and function codes, then
    ''' logs the end entry.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '------------------------------------------------------------
        '   設定情報の破棄
        '------------------------------------------------------------
        ITZ99Z.p_ITZ09E.DropConfData(c_STRITCP, c_STRFUNCCONF)

        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    ''' <summary>
    ''' Only the first button of ctlToolBar_Exit (index 0) does anything: it closes the form, which
    ''' leads to OnClosed. IndexOf returns -1 for a button not in the collection, and that case
    ''' falls through the Select without effect.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        Dim intIndex As Integer

        intIndex = ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        Select Case intIndex
            Case 0
                Me.Close()
        End Select

    End Sub

    ''' <summary>
    ''' Hides ctlToolBar. ctlToolBar_Exit is the only toolbar whose clicks this class handles.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()
        '''' ツールバー制御
        ctlToolBar.Visible = False
    End Sub

    Private Sub LP_InitForm()

    End Sub
#End Region

    ''' <summary>
    ''' Steps in order: stamp the run time, check for pending data, copy into the target tables,
    ''' build dsTemp and hand it to ClsPRISATRO024, then on success mark JYO_KBN, update ITCCMH and
    ''' optionally print the proof. The cleanup transaction at the bottom is reached only when
    ''' LPblnInsertDB or ControlProc reports failure. The success path and the JYO_KBN/CMH failure
    ''' path both leave with Exit Sub before it.
    ''' </summary>
    Private Sub btnSoushin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoushin.Click

        Dim intRet As Integer
        Dim MyCol As Collection = New Collection


        '''' 送信処理
        ''-------------------------------------------------
        ''送信日時の取得
        '----------------------------------------------------------------------
        p_STRUpdateTime = System.DateTime.Now.ToString
        ' Now.ToString follows the current culture. When its year, formatted as yyyy, comes out
        ' shorter than four characters, the date part is rebuilt through GetSeireki; otherwise the
        ' value is just reformatted. In both branches the intended result is text shaped
        ' yyyy/MM/dd HH:mm:ss with whole seconds, which is the precision used by every later time
        ' comparison in this class.
        If Format(CDate(p_STRUpdateTime), "yyyy").Length < 4 Then
            Dim date_ As String

            ' GetSeireki receives the date as yyyyMMdd text together with the first table of
            ' p_dsiTeranConf. The time is then appended after a single space.
            date_ = ITZ99Z.p_ITZ09B.GetSeireki(Format(CDate(p_STRUpdateTime), "yyyyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            date_ &= " " & Format(CDate(p_STRUpdateTime), "HH:mm:ss")
            ' Slices the combined text by position. Characters 1-4, 5-6 and 7-8 become the date
            ' parts joined with slashes, and Mid from 9 for 11 takes the space plus HH:mm:ss.
            ' Traced with an eight-digit result, the 17-character 'yyyyMMdd HH:mm:ss' becomes
            ' 'yyyy/MM/dd HH:mm:ss'. A result of any other length shifts every slice.
            date_ = Mid(date_, 1, 4) & "/" & Mid(date_, 5, 2) & "/" & Mid(date_, 7, 2) & Mid(date_, 9, 11)
            p_STRUpdateTime = date_
        Else
            ' Round-trips through CDate so the literal used in SQL always has the fixed
            ' slash-and-colon layout, whatever the culture's own date format is.
            p_STRUpdateTime = Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss")
        End If
        ''-------------------------------------------------
        ''データの更新　Start
        '---------------------------------------------------------------------------------
        If Not LP_DataCheckProc() Then
            ' Nothing has been written to the database yet when this exit is taken.
            ' LP_DataCheckProc has already shown its own message.
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        '//カーソルのセット
        Me.Cursor = Cursors.WaitCursor

        '//送信処理前の下処理//
        '//出荷予定の更新
        If LPblnInsertDB() = False Then '台帳への登録(台帳が存在しない場合)//
            ' LPblnInsertDB rolls back its own transaction on any failure after opening one.
            ' Execution then falls through to the cleanup transaction at the end of the handler.
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG1, c_STRClsITI021)
        Else
            '''データセットの作成
            LP_CreateDataSet()
            Dim objPRISATRO024 As ClsPRISATRO024
            ' The sender gets the shared context objects and the run time text. It is created only
            ' after LP_CreateDataSet has filled dsTemp.
            objPRISATRO024 = New ClsPRISATRO024(ITZ99Z, PRISATRO099, p_STRUpdateTime)

            ' DataSet is a reference type, so both objects now refer to the same dsTemp instance
            ' rather than a copy.
            objPRISATRO024.dsTemp = dsTemp
            objPRISATRO024.strFileID = "TSYFMT"  ''テキストファイル作成のため
            objPRISATRO024.strFormat = "FIXED"  '//"FIXED"=固定長 "VARIABLE"=可変長
            objPRISATRO024.strReRunMode = String.Empty '//再送のとき 前日を除いた過去日を再送時イベントで設定(指定期間)
            ' ControlProc's result is stored in an Integer. In the comparisons below, False
            ' converts to 0 and True to -1, so zero counts as failure and -1 as success.
            intRet = objPRISATRO024.ControlProc()

            ' On failure the rows that LPblnInsertDB already committed are removed by
            ' LPblnDeleteDB at the end of the handler, since this branch does not exit.
            If intRet = False Then
                objPRISATRO024 = Nothing
            Else
                '//出荷予定区分のアップデイト(再送信区分=1)
                intRet = LP_UpdJYO_KBN()
                If intRet = True Then
                    intRet = LPblnUpdCMH(objPRISATRO024)
                End If
                ' A failure in either update leaves the committed target rows in place, because
                ' this Exit Sub bypasses LPblnDeleteDB. No message is shown from this handler in
                ' that case.
                If intRet = False Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' The completion message appears before the proof step, so the send is reported
                ' even if building or printing the proof later fails.
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "送信完了しました。", Me.Text)
                datEnd = objPRISATRO024.datEnd

                ''''出荷送信プルーフリスト
                If chkProofList.Checked = True Then
                    ' The form is disabled while the proof is built and printed, and enabled again
                    ' after PRISATRO081 is disposed.
                    Me.Enabled = False
                    Dim PRISATRO081 As ClsPRISATRO081
                    ' The proof object shares the same context objects. It is disposed whether or
                    ' not the dataset build or the print succeeds.
                    PRISATRO081 = New ClsPRISATRO081(ITZ99Z, PRISATRO099)
                    Dim strSQL As String

                    ' LP_CreateSQLProof only builds the SQL. LP_CreateDataSetProof runs it and
                    ' fills dsTempProof, which is handed to ClsPRISATRO081 only when that succeeds.
                    strSQL = LP_CreateSQLProof()
                    If LP_CreateDataSetProof(strSQL) Then

                    PRISATRO081.dsTemp = dsTempProof
                    Dim b As Boolean
                    ' PrintReport's result gates only the SSH_PRF_DT stamp. A False result shows
                    ' nothing from this handler.
                    b = PRISATRO081.PrintReport()
                    If b Then
                        ' Runs outside any transaction of this class and only after a successful
                        ' print, so SSH_PRF_DT is set only for runs whose proof list actually
                        ' printed.
                        If LPblnUpdSSH() = False Then
                            '更新ができなかった場合
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "帳票発行日時の更新に失敗しました。", Me.Text)
                        End If
                    End If
                    End If
                    PRISATRO081.Dispose()
                    Me.Enabled = True
                End If
                objPRISATRO024 = Nothing
                Me.Cursor = Cursors.Default
                ' Ends the handler on the success path so the cleanup transaction below is not
                ' reached.
                Exit Sub
            End If
        End If
        '///確定時のトランの設定
        ITZ99Z.p_ITZ09D.BeginTrans()
        If LPblnDeleteDB() = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
        Else
            ITZ99Z.p_ITZ09D.CommitTrans()
        End If

        '//カーソルのリセット
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Stamps SSH_PRF_DT with the run time on this chain's and vendor's live ITTSSH rows whose
    ''' SSH_SHS_DT equals p_STRUpdateTime, which are the headers sent in this run. The result simply
    ''' mirrors Execute; the initial True is always overwritten.
    ''' </summary>
    Public Function LPblnUpdSSH() As Boolean
        LPblnUpdSSH = True

        Dim strsql As String
        strsql = "UPDATE ITTSSH SET "
        strsql = strsql + " ITTSSH.SSH_PRF_DT = '" + p_STRUpdateTime + "'"
        strsql = strsql + " WHERE ITTSSH.SSH_SYA_CD = '" + ITZ99Z.p_strChainCD + "' " & vbNewLine
        strsql = strsql + " AND   ITTSSH.SSH_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'" & vbNewLine
        ' The column and the run time are both compared as text. The database FORMAT pattern and
        ' the .NET pattern are written with different codes, but they must yield the same layout,
        ' so changing either pattern alone stops every row from matching.
        strsql = strsql + " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" + Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") + "'" & vbNewLine
        strsql = strsql & " AND   ITTSSH.SSH_DEL_F  = 0 " & vbNewLine

        '-------------------------------

        If ITZ99Z.p_ITZ09D.Execute(strsql) Then
            '更新ができた時
            LPblnUpdSSH = True
            Exit Function
        Else
            '更新ができなかった時
            LPblnUpdSSH = False
            Exit Function
        End If

    End Function

    '''*****************************************************************************
    '''    <method>            LPblnInsertDB   </method>
    '''
    '''    <summary>           出荷確定テーブルへのinsertを行います。</summary>
    '''
    '''    <param>  </param>
    '''    <returns>          True:Execute成功,False:Execute失敗</returns>
    '''
    '''    <create>           2005/03/08</create>
    '''    <update>           2006/10/10</update>
    '''*****************************************************************************
    Public Function LPblnInsertDB() As Boolean
        ' The result stays False until the final commit. Each failing step rolls back and exits,
        ' except the first, which runs before BeginTrans and has nothing to roll back.
        LPblnInsertDB = False

        Dim ds As DataSet
        Dim dr As DataRow
        Dim strsql As String
        ' Pass 1 only reads. It fills ds with the keys of ready ITTDSH headers that already have
        ' ITTSSM rows, captured before anything is changed. The same ds and dr are reused by pass
        ' 2 inside the transaction.
        If LPstrSQLSSMDel0(1, ds, dr) = False Then Exit Function

        ITZ99Z.p_ITZ09D.BeginTrans()
        ' The ITTSSS update must run before the ITTSSH delete and re-insert further down. It
        ' reaches existing ITTSSS rows only through ITTSSH rows left by an earlier run, so it
        ' refreshes subtotal rows of header keys already present in ITTSSH.
        strsql = LPstrSQLSSSUpd()       '//出荷確定小計テーブル(追加分)
        If ITZ99Z.p_ITZ09D.Execute(strsql) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Exit Function
        End If

        ' The insert adds ITTSSS rows only for header keys that are not in live ITTSSH (its NOT IN
        ' subquery). Together with the update, each key is handled by at most one of the two
        ' statements. This also depends on ITTSSH still holding the old rows at this point.
        strsql = LPstrSQLSSSIns()       '//出荷確定小計テーブル(今回登録分)
        If ITZ99Z.p_ITZ09D.Execute(strsql) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Exit Function
        End If

        ' Pass 2 deletes the existing ITTSSM rows of each key read in pass 1, inside the
        ' transaction, so old detail rows of those keys are replaced rather than kept beside the
        ' new ones.
        If LPstrSQLSSMDel0(2, ds, dr) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Exit Function
        End If

        ' Copies the ready ITTDSM lines into ITTSSM with SSM_ADD_DT set to the run time.
        strsql = LPstrSQLSSMIns()       '//出荷確定明細テーブル(追加分)
        If ITZ99Z.p_ITZ09D.Execute(strsql) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Exit Function
        End If

        ' Copies the ITTDSM values again onto every ITTSSM row that matches a ready line, the rows
        ' just inserted included, and restamps SSM_ADD_DT with the run time.
        strsql = LPstrSQLSSMUpd()       '//出荷確定明細テーブル(今回登録分)
        If ITZ99Z.p_ITZ09D.Execute(strsql) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Exit Function
        End If

        ' Overlays values from matching ITTKSM rows. The join is inner, so lines with no ITTKSM
        ' match keep what the two earlier statements wrote.
        strsql = LPstrSQLSSMUpd2()       '//出荷確定明細テーブル(仕入先情報)
        If ITZ99Z.p_ITZ09D.Execute(strsql) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Exit Function
        End If

        ' Removes the ITTSSH rows of ready keys so that the grouped insert next re-creates them
        ' from this run's data. The ITTSSS statements above had to run first, because they depend
        ' on these rows.
        strsql = LPstrSQLSSHDel0()       '//出荷確定ヘッダーテーブル(既存分の削除)
        If ITZ99Z.p_ITZ09D.Execute(strsql) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Exit Function
        End If

        ' Inserts the header rows, with SSH_SHS_DT and SSH_ADD_DT set to the run time.
        strsql = LPstrSQLSSHIns()       '//出荷確定ヘッダーテーブル(追加分)
        If ITZ99Z.p_ITZ09D.Execute(strsql) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Exit Function
        End If

        ' Fills the remaining header columns from ITTDSH. It must come after the insert because it
        ' can update only rows that already exist.
        strsql = LPstrSQLSSHUpd()       '//出荷確定ヘッダーテーブル(今回登録分)
        If ITZ99Z.p_ITZ09D.Execute(strsql) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Exit Function
        End If

        ' Must follow LPstrSQLSSHUpd, which sets SSH_DAT_KBN to '51' on every matched row; this
        ' statement then overwrites it with '61' where DSH_ROT_KBN is '3'. In the reverse order
        ' every row would end up with '51'.
        strsql = LPstrSQLSSHUpd2()       '//出荷確定ヘッダーテーブル(ロット区分3)
        If ITZ99Z.p_ITZ09D.Execute(strsql) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Exit Function
        End If

        ' Stamps rows of this chain and vendor that still lack SSH_SHS_DT and have SSH_SHU_DT not
        ' 0. The rows inserted in this run already have SSH_SHS_DT, so this reaches older unsent
        ' rows; the SSH_UPD_DT it writes is what LPstrSQLSSHDel2 matches during cleanup.
        strsql = LPstrSQLSSHUpd3()
        If ITZ99Z.p_ITZ09D.Execute(strsql) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Exit Function
        End If

        ' Runs last so that values from ITTKSH overwrite what LPstrSQLSSHUpd copied from ITTDSH
        ' into the same columns (SSH_SSI_* and SSH_SNS_*) and replace the '0' inserted as
        ' SSH_SHO_KBN. Headers with no ITTKSH row keep the ITTDSH values.
        strsql = LPstrSQLSSHUpd4()       '//出荷確定ヘッダーテーブル(今回登録分)
        If ITZ99Z.p_ITZ09D.Execute(strsql) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Exit Function
        End If


        ' Everything from the ITTSSS update onward is committed as one unit. Any failure before
        ' this point has already been rolled back.
        ITZ99Z.p_ITZ09D.CommitTrans()
        LPblnInsertDB = True

    End Function

    '''*****************************************************************************
    '''    <method>            LPblnDeleteDB   </method>
    '''
    '''    <summary>           出荷確定テーブル状態区分を０から１にupdate</summary>
    '''
    '''    <param>  </param>
    '''    <returns>          True:Execute成功,False:Execute失敗</returns>
    '''
    '''    <create>           2005/03/08</create>
    '''    <update>           2006/10/10</update>
    '''*****************************************************************************
    Public Function LPblnDeleteDB() As Boolean
        ' Runs the five cleanup statements in order and returns False at the first failure. It
        ' opens no transaction itself, so the caller's BeginTrans and RollbackTrans decide whether
        ' the statements already run are kept.
        LPblnDeleteDB = False

        Dim strSQL As String

        ' The three deletes match rows whose ADD_DT, formatted to the second, equals the run time.
        ' Rows added in an earlier run carry a different ADD_DT and survive.
        strSQL = LPstrSQLSSSDel()
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then Exit Function

        strSQL = LPstrSQLSSMDel()     '//出荷確定明細テーブル
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then Exit Function

        strSQL = LPstrSQLSSHDel()      '//出荷確定ヘッダーテーブル
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then Exit Function

        ' Clears DSH_SHS_DT on ITTDSH rows whose DSH_ADD_DT equals the run time, which puts them
        ' back under the DSH_SHS_DT IS NULL filter used by the builders.
        strSQL = LPstrSQLDSHDel()       '//出荷データヘッダーテーブル
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then Exit Function

        ' Runs after the ITTSSH delete, so it reaches only rows whose SSH_UPD_DT equals the run
        ' time, such as older rows stamped by LPstrSQLSSHUpd3, and makes them unsent again.
        strSQL = LPstrSQLSSHDel2()       '//出荷確定ヘッダーテーブル・送信日時の更新
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then Exit Function

        LPblnDeleteDB = True

    End Function
#Region "出荷確定小計テーブルへのINSERT文"
    '''*****************************************************************************
    '''    <method>            LPstrSQLSSSIns   </method>
    '''
    '''    <summary>           出荷確定小計テーブルへのinsert文を作成します。</summary>
    '''
    '''    <param>             なし</param>
    '''    <returns>           strSQL:INSERT文</returns>
    '''
    '''    <create>            2005/03/08</create>
    '''    <update>           2006/10/10</update>
    '''*****************************************************************************
    Private Function LPstrSQLSSSIns() As String

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        ' Copies ready ITTDSS rows into ITTSSS with SSS_ADD_DT set to the run-time literal. A row
        ' qualifies when its ITTDSH header has DSH_SHK_DT set, DSH_SHS_DT still null and DSH_DEL_F
        ' 0, and its ITTDSM line has DSM_SKH_KBN and DSM_HYM_KBN both '0'. This ready filter
        ' recurs, with small variations, across the builders in this class.
        strSQL = "INSERT INTO ITTSSS("
        ''------------------KEY--------------------------------------
        strSQL = strSQL & strsp & " SSS_SYA_CD"             '//企業名
        strSQL = strSQL & strsp & ",SSS_BST_CD"             '//部
        strSQL = strSQL & strsp & ",SSS_MSE_CD"             '//部門
        strSQL = strSQL & strsp & ",SSS_TRI_CD"             '//取引先
        strSQL = strSQL & strsp & ",SSS_SEI_CD"             '//請求
        strSQL = strSQL & strsp & ",SSS_NOU_DT"             '//納品日付
        strSQL = strSQL & strsp & ",SSS_DEN_NO"             '//伝票
        strSQL = strSQL & strsp & ",SSS_REN_NO"             '//連
        strSQL = strSQL & strsp & ",SSS_GYO_NO"             '//行
        strSQL = strSQL & strsp & ",SSS_SEI_GYO"            '//請求行
        strSQL = strSQL & strsp & ",SSS_SEI_DT"             '//請求日付
        strSQL = strSQL & strsp & ",SSS_SHO_DT"             '//消費日付
        strSQL = strSQL & strsp & ",SSS_STN_SU"             '//欠品店注数
        strSQL = strSQL & strsp & ",SSS_SU"                 '//数量
        strSQL = strSQL & strsp & ",SSS_ADD_KBN"            '//予約項目(追加区分)
        strSQL = strSQL & strsp & ",SSS_ADD_DT"             '//予約項目(追加日時)
        strSQL = strSQL & strsp & ",SSS_DEL_F"              '//削除フラグ
        ' The SELECT list pairs with the column list purely by position, so both lists must change
        ' together. The quoted time literal takes the SSS_ADD_DT slot.
        strSQL = strSQL & strsp & ") SELECT "
        strSQL = strSQL & strsp & " DSS_SYA_CD"             '//企業名
        strSQL = strSQL & strsp & ",DSS_BST_CD"             '//部
        strSQL = strSQL & strsp & ",DSS_MSE_CD"             '//部門
        strSQL = strSQL & strsp & ",DSS_TRI_CD"             '//取引先
        strSQL = strSQL & strsp & ",DSS_SEI_CD"             '//請求
        strSQL = strSQL & strsp & ",DSS_NOU_DT"             '//納品日付
        strSQL = strSQL & strsp & ",DSS_DEN_NO"             '//伝票
        strSQL = strSQL & strsp & ",DSS_REN_NO"             '//連
        strSQL = strSQL & strsp & ",DSS_GYO_NO"             '//行
        strSQL = strSQL & strsp & ",DSS_SEI_GYO"            '//請求行
        strSQL = strSQL & strsp & ",DSS_SEI_DT"             '//請求日付
        strSQL = strSQL & strsp & ",DSS_SHO_DT"             '//消費日付
        strSQL = strSQL & strsp & ",DSS_STN_SU"             '//欠品店注数
        strSQL = strSQL & strsp & ",DSS_SU"                 '//数量
        strSQL = strSQL & strsp & ",DSS_ADD_KBN"            '//予約項目(追加区分)
        ' The run time goes in as quoted text. It lands in the ADD_DT column that LPstrSQLSSSDel
        ' later compares against the same time.
        strSQL = strSQL & strsp & ",'" & p_STRUpdateTime & "'"            '//予約項目(追加日時)
        strSQL = strSQL & strsp & ",DSS_DEL_F"              '//削除フラグ
        strSQL = strSQL & strsp & " FROM ( ITTDSH "
        strSQL = strSQL & strsp & " INNER JOIN ITTDSM "
        strSQL = strSQL & strsp & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO)) "
        ' ITTDSS is joined on GYO_NO as well, so one ITTDSM line produces as many ITTSSS rows as
        ' it has ITTDSS rows.
        strSQL = strSQL & strsp & " INNER JOIN ITTDSS "
        strSQL = strSQL & strsp & "     ON  (ITTDSS.DSS_SYA_CD  = ITTDSM.DSM_SYA_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_BST_CD  = ITTDSM.DSM_BST_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_MSE_CD  = ITTDSM.DSM_MSE_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_SEI_CD  = ITTDSM.DSM_SEI_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_TRI_CD  = ITTDSM.DSM_TRI_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_NOU_DT  = ITTDSM.DSM_NOU_DT) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_DEN_NO  = ITTDSM.DSM_DEN_NO) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_REN_NO  = ITTDSM.DSM_REN_NO) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_GYO_NO  = ITTDSM.DSM_GYO_NO) "
        strSQL = strSQL & strsp & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_DEL_F = 0         "
        strSQL = strSQL & strsp & " AND   ITTDSM.DSM_SKH_KBN = '0'     "
        strSQL = strSQL & strsp & " AND   ITTDSM.DSM_HYM_KBN = '0'     "
        'Del No4 2012/06/05 add Start
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SYA_CD + ITTDSH.DSH_BST_CD + ITTDSH.DSH_MSE_CD +"
        strSQL = strSQL & strsp & "       ITTDSH.DSH_SEI_CD + ITTDSH.DSH_TRI_CD + CStr(ITTDSH.DSH_NOU_DT) +"
        strSQL = strSQL & strsp & "       ITTDSH.DSH_DEN_NO + ITTDSH.DSH_REN_NO "
        strSQL = strSQL & strsp & " NOT IN ( SELECT ITTSSH.SSH_SYA_CD + ITTSSH.SSH_BST_CD + ITTSSH.SSH_MSE_CD +"
        strSQL = strSQL & strsp & "                 ITTSSH.SSH_SEI_CD + ITTSSH.SSH_TRI_CD + CStr(ITTSSH.SSH_NOU_DT) +"
        strSQL = strSQL & strsp & "                 ITTSSH.SSH_DEN_NO + ITTSSH.SSH_REN_NO "
        strSQL = strSQL & strsp & "          FROM   ITTSSH "
        strSQL = strSQL & strsp & "          WHERE  ITTSSH.SSH_DEL_F = 0 ) "
        'Del No4 2012/06/05 add End

        LPstrSQLSSSIns = strSQL
    End Function

    '''*****************************************************************************
    '''    <method>            LPstrSQLSSSUpd   </method>
    '''
    '''    <summary>           出荷確定小計テーブルへのupdate文を作成します。</summary>
    '''
    '''    <param>             なし</param>
    '''    <returns>           strSQL:UPDATE文</returns>
    '''
    '''    <create>            2005/03/08</create>
    '''    <update>           2006/10/10</update>
    '''*****************************************************************************
    Private Function LPstrSQLSSSUpd() As String

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        '''' UPDATE句
        strSQL = "      UPDATE ITTSSS INNER JOIN ("
        ' Joins ITTSSS back through ITTSSH to the ready ITTDSH/ITTDSM/ITTDSS rows, so only ITTSSS
        ' rows whose header key is still in ITTSSH are updated. ITTSSS matches ITTDSS on the
        ' header key plus GYO_NO and SEI_GYO.
        strSQL = strSQL & strsp & " ITTSSH INNER JOIN ((ITTDSH "
        strSQL = strSQL & strsp & " INNER JOIN ITTDSM "
        strSQL = strSQL & strsp & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO)) "
        strSQL = strSQL & strsp & " INNER JOIN ITTDSS "
        strSQL = strSQL & strsp & "     ON  (ITTDSS.DSS_SYA_CD  = ITTDSM.DSM_SYA_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_BST_CD  = ITTDSM.DSM_BST_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_MSE_CD  = ITTDSM.DSM_MSE_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_SEI_CD  = ITTDSM.DSM_SEI_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_TRI_CD  = ITTDSM.DSM_TRI_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_NOU_DT  = ITTDSM.DSM_NOU_DT) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_DEN_NO  = ITTDSM.DSM_DEN_NO) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_REN_NO  = ITTDSM.DSM_REN_NO) "
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_GYO_NO  = ITTDSM.DSM_GYO_NO)) "
        strSQL = strSQL & strsp & "     ON  (ITTDSH.DSH_SYA_CD  = ITTSSH.SSH_SYA_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_BST_CD  = ITTSSH.SSH_BST_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_MSE_CD  = ITTSSH.SSH_MSE_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_TRI_CD  = ITTSSH.SSH_TRI_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_NOU_DT  = ITTSSH.SSH_NOU_DT)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_SEI_CD  = ITTSSH.SSH_SEI_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_DEN_NO  = ITTSSH.SSH_DEN_NO)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_REN_NO  = ITTSSH.SSH_REN_NO))"
        strSQL = strSQL & strsp & "     ON  (ITTDSS.DSS_SYA_CD  = ITTSSS.SSS_SYA_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_BST_CD  = ITTSSS.SSS_BST_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_MSE_CD  = ITTSSS.SSS_MSE_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_SEI_CD  = ITTSSS.SSS_SEI_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_TRI_CD  = ITTSSS.SSS_TRI_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_NOU_DT  = ITTSSS.SSS_NOU_DT)"
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_DEN_NO  = ITTSSS.SSS_DEN_NO)"
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_REN_NO  = ITTSSS.SSS_REN_NO)"
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_GYO_NO  = ITTSSS.SSS_GYO_NO)"
        strSQL = strSQL & strsp & "     AND (ITTDSS.DSS_SEI_GYO = ITTSSS.SSS_SEI_GYO)"


        strSQL = strSQL & strsp & " SET "

        ' Only the four value columns are refreshed. The keys, SSS_ADD_KBN and SSS_ADD_DT keep the
        ' values set by the earlier run, so the cleanup by ADD_DT does not remove these rows.
        strSQL = strSQL & strsp & " ITTSSS.SSS_SEI_DT    = ITTDSS.DSS_SEI_DT"            '//請求日付
        strSQL = strSQL & strsp & ",ITTSSS.SSS_SHO_DT    = ITTDSS.DSS_SHO_DT"            '//消費日付
        strSQL = strSQL & strsp & ",ITTSSS.SSS_STN_SU    = ITTDSS.DSS_STN_SU"            '//欠品店注数
        strSQL = strSQL & strsp & ",ITTSSS.SSS_SU        = ITTDSS.DSS_SU"            '//数量
        strSQL = strSQL & strsp & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_DEL_F = 0         "
        strSQL = strSQL & strsp & " AND   ITTDSM.DSM_HYM_KBN = '0'     "

        LPstrSQLSSSUpd = strSQL
    End Function

    ''' <summary>
    ''' Cleanup for LPblnDeleteDB. Deletes this chain's and vendor's live ITTSSS rows whose
    ''' SSS_ADD_DT equals the run time to the second, which are the rows LPstrSQLSSSIns inserted in
    ''' this run.
    ''' </summary>
    Private Function LPstrSQLSSSDel() As String

        Dim strSQL As String
        Dim strsp As String
        strsp = vbNewLine
        '--------------------------------------
        strSQL = ""
        strSQL = "      DELETE FROM ITTSSS"
        strSQL = strSQL & strsp & " WHERE ITTSSS.SSS_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTSSS.SSS_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   FORMAT(ITTSSS.SSS_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
        strSQL = strSQL & strsp & " AND   ITTSSS.SSS_DEL_F = 0         "
        LPstrSQLSSSDel = strSQL


    End Function
#End Region
#Region "出荷確定明細テーブルへのINSERT文"
    '''*****************************************************************************
    '''    <method>            LPstrSQLSSMIns   </method>
    '''
    '''    <summary>           出荷確定明細テーブルへのinsert文を作成します。</summary>
    '''
    '''    <param>             なし</param>
    '''    <returns>           strSQL:INSERT文</returns>
    '''
    '''    <create>            2005/03/08</create>
    '''    <update>           2006/10/10</update>
    '''*****************************************************************************
    Private Function LPstrSQLSSMIns() As String

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        ' Several source and target columns have different names (DSM_SEI_GNK goes into
        ' SSM_SEI_GAK and DSM_SLO_NO into SSM_LOT_NO), so the two lists are paired by position
        ' only.
        strSQL = "INSERT INTO ITTSSM("
        ''------------------KEY--------------------------------------
        strSQL = strSQL & strsp & " SSM_SYA_CD"             '//企業名
        strSQL = strSQL & strsp & ",SSM_BST_CD"             '//部
        strSQL = strSQL & strsp & ",SSM_MSE_CD"             '//部門
        strSQL = strSQL & strsp & ",SSM_TRI_CD"             '//取引先
        strSQL = strSQL & strsp & ",SSM_SEI_CD"             '//請求
        strSQL = strSQL & strsp & ",SSM_NOU_DT"             '//納品日付
        strSQL = strSQL & strsp & ",SSM_DEN_NO"             '//伝票
        strSQL = strSQL & strsp & ",SSM_REN_NO"             '//連
        strSQL = strSQL & strsp & ",SSM_GYO_NO"             '//行
        strSQL = strSQL & strsp & ",SSM_CMH_NO"             '//メッセージ番号
        strSQL = strSQL & strsp & ",SSM_JAN_CD"             '//ＪＡＮ－ＣＤ
        strSQL = strSQL & strsp & ",SSM_KJN_CD"             '//仮ＪＡＮ－ＣＤ
        strSQL = strSQL & strsp & ",SSM_HSH_CD"             '//標準品番
        strSQL = strSQL & strsp & ",SSM_SHO_CD"             '//商品コード
        strSQL = strSQL & strsp & ",SSM_SHO_KANA"           '//商品名(漢字)
        strSQL = strSQL & strsp & ",SSM_SHO_NM"             '//商品名(カナ)
        strSQL = strSQL & strsp & ",SSM_SIZ_CD"             '//サイズコード
        strSQL = strSQL & strsp & ",SSM_IRO_CD"             '//色コード
        strSQL = strSQL & strsp & ",SSM_SIZ_KANA"           '//サイズ名
        strSQL = strSQL & strsp & ",SSM_IRO_KANA"           '//色名
        strSQL = strSQL & strsp & ",SSM_SU"                 '//数量
        strSQL = strSQL & strsp & ",SSM_HTN_SU"             '//発注数
        strSQL = strSQL & strsp & ",SSM_HTN_KBN"            '//発注区分
        strSQL = strSQL & strsp & ",SSM_IRISU"              '//入数
        strSQL = strSQL & strsp & ",SSM_SU_FU"              '//数量付区分
        strSQL = strSQL & strsp & ",SSM_TEI_SU"             '//訂正後数量
        strSQL = strSQL & strsp & ",SSM_TEI_TAN"            '//訂正後単価
        strSQL = strSQL & strsp & ",SSM_TEI_GNK"            '//訂正後原価額
        strSQL = strSQL & strsp & ",SSM_TEI_BIK"            '//（訂正用）
        strSQL = strSQL & strsp & ",SSM_BAN_SU"             '//単価阪数
        strSQL = strSQL & strsp & ",SSM_SEI_GEN"            '//請求原単価
        strSQL = strSQL & strsp & ",SSM_GEN_TAN"            '//原単価
        strSQL = strSQL & strsp & ",SSM_BAI_TAN"            '//売単価
        strSQL = strSQL & strsp & ",SSM_KIN_FU"             '//金額付区分
        strSQL = strSQL & strsp & ",SSM_SEI_GAK"            '//請求原価額
        strSQL = strSQL & strsp & ",SSM_GEN_GAK"            '//原価額
        strSQL = strSQL & strsp & ",SSM_BAI_GAK"            '//売価額
        strSQL = strSQL & strsp & ",SSM_LOT_NO"             '//ロット数
        strSQL = strSQL & strsp & ",SSM_PAR_MSU"            '//発注数量
        strSQL = strSQL & strsp & ",SSM_PAR_DSU"            '//納品数量
        strSQL = strSQL & strsp & ",SSM_KPN_RYU"            '//個別納品料率
        strSQL = strSQL & strsp & ",SSM_SEI_DT"             '//請求日付
        strSQL = strSQL & strsp & ",SSM_SHO_DT"             '//消費日付
        strSQL = strSQL & strsp & ",SSM_HTK_KBN"            '//欠品区分
        strSQL = strSQL & strsp & ",SSM_HDK_KBN"            '//品伝区分
        strSQL = strSQL & strsp & ",SSM_USE_DT"             '//使用期限
        strSQL = strSQL & strsp & ",SSM_SEI_GYO"            '//請求行番号
        ' The two tax columns are added under the same p_intChainMod test in the column list and
        ' in the SELECT list. Both places must be changed together, or the column counts stop
        ' matching.
        If ITZ99Z.p_intChainMod = 10 Then
            strSQL = strSQL & strsp & ",SSM_FIL_CHR1"       '適用税区分
            strSQL = strSQL & strsp & ",SSM_FIL_NUM1"       '税率
        End If
        strSQL = strSQL & strsp & ",SSM_ADD_KBN"            '//予約項目(追加区分)
        strSQL = strSQL & strsp & ",SSM_ADD_DT"             '//予約項目(追加日時)
        strSQL = strSQL & strsp & ",SSM_DEL_F"              '//削除フラグ
        strSQL = strSQL & strsp & ") SELECT "
        strSQL = strSQL & strsp & " DSM_SYA_CD"             '//企業名
        strSQL = strSQL & strsp & ",DSM_BST_CD"             '//部
        strSQL = strSQL & strsp & ",DSM_MSE_CD"             '//部門
        strSQL = strSQL & strsp & ",DSM_TRI_CD"             '//取引先
        strSQL = strSQL & strsp & ",DSM_SEI_CD"             '//請求
        strSQL = strSQL & strsp & ",DSM_NOU_DT"             '//納品日付
        strSQL = strSQL & strsp & ",DSM_DEN_NO"             '//伝票
        strSQL = strSQL & strsp & ",DSM_REN_NO"             '//連
        strSQL = strSQL & strsp & ",DSM_GYO_NO"             '//行
        strSQL = strSQL & strsp & ",DSM_CMH_NO"             '//メッセージ番号
        strSQL = strSQL & strsp & ",DSM_JAN_CD"             '//ＪＡＮ－ＣＤ
        strSQL = strSQL & strsp & ",DSM_KJN_CD"             '//仮ＪＡＮ－ＣＤ
        strSQL = strSQL & strsp & ",DSM_HSH_CD"             '//標準品番
        strSQL = strSQL & strsp & ",DSM_SHO_CD"             '//商品コード
        strSQL = strSQL & strsp & ",DSM_SHO_KANA"           '//商品名(漢字)
        strSQL = strSQL & strsp & ",DSM_SHO_NM"             '//商品名(カナ)
        strSQL = strSQL & strsp & ",DSM_SIZ_CD"             '//サイズコード
        strSQL = strSQL & strsp & ",DSM_IRO_CD"             '//色コード
        strSQL = strSQL & strsp & ",DSM_SIZ_KANA"           '//サイズ名
        strSQL = strSQL & strsp & ",DSM_IRO_KANA"           '//色名
        strSQL = strSQL & strsp & ",DSM_SU"                 '//数量
        strSQL = strSQL & strsp & ",DSM_HTN_SU"             '//発注数
        strSQL = strSQL & strsp & ",DSM_HTN_KBN"            '//発注区分
        strSQL = strSQL & strsp & ",DSM_IRISU"              '//入数
        strSQL = strSQL & strsp & ",DSM_SU_FU"              '//数量付区分
        strSQL = strSQL & strsp & ",DSM_TEI_SU"             '//訂正後数量
        strSQL = strSQL & strsp & ",DSM_TEI_TAN"            '//訂正後単価
        strSQL = strSQL & strsp & ",DSM_TEI_GNK"            '//訂正後原価額
        strSQL = strSQL & strsp & ",DSM_TEI_BIK"            '//（訂正用）
        strSQL = strSQL & strsp & ",DSM_BAN_SU"             '//単価阪数
        strSQL = strSQL & strsp & ",DSM_SEI_GEN"            '//請求原単価
        strSQL = strSQL & strsp & ",DSM_GEN_TAN"            '//原単価
        strSQL = strSQL & strsp & ",DSM_BAI_TAN"            '//売単価
        strSQL = strSQL & strsp & ",DSM_KIN_FU"             '//金額付区分
        strSQL = strSQL & strsp & ",DSM_SEI_GNK"            '//請求原価額
        strSQL = strSQL & strsp & ",DSM_GEN_GAK"            '//原価額
        strSQL = strSQL & strsp & ",DSM_BAI_GAK"            '//売価額
        strSQL = strSQL & strsp & ",DSM_SLO_NO"             '//ロット数
        strSQL = strSQL & strsp & ",DSM_PAR_MSU"            '//発注数量
        strSQL = strSQL & strsp & ",DSM_PAR_DSU"            '//納品数量
        strSQL = strSQL & strsp & ",DSM_KPN_RYU"            '//個別納品料率
        strSQL = strSQL & strsp & ",DSM_SEI_DT"             '//請求日付
        strSQL = strSQL & strsp & ",DSM_SHO_DT"             '//消費日付
        strSQL = strSQL & strsp & ",DSM_HTK_KBN"            '//欠品区分
        strSQL = strSQL & strsp & ",DSM_HDK_KBN"            '//品伝区分
        strSQL = strSQL & strsp & ",DSM_USE_DT"             '//使用期限
        strSQL = strSQL & strsp & ",DSM_SEI_GYO"            '//請求行番号
        If ITZ99Z.p_intChainMod = 10 Then
            ' For DSM_NOU_DT at or above the fixed cutoff number, the source tax values are
            ' copied; for lower values the columns get NULL. The date is compared as a number, so
            ' the cutoff depends on the stored dates keeping the same eight-digit layout.
            strSQL = strSQL & strsp & ",IIF(DSM_NOU_DT >= 20191001,DSM_ZEI_KBN,NULL)"       '適用税区分
            strSQL = strSQL & strsp & ",IIF(DSM_NOU_DT >= 20191001,DSM_ZEI_RIT,NULL)"       '税率
        End If
        strSQL = strSQL & strsp & ",DSM_ADD_KBN"            '//予約項目(追加区分)
        strSQL = strSQL & strsp & ",'" & p_STRUpdateTime & "'"            '//予約項目(追加日時)
        strSQL = strSQL & strsp & ",DSM_DEL_F"              '//削除フラグ
        ' There is no ITTDSS join here, so the insert produces one ITTSSM row per joined
        ' ITTDSH/ITTDSM pair.
        strSQL = strSQL & strsp & " FROM  ITTDSH "
        strSQL = strSQL & strsp & " INNER JOIN ITTDSM "
        strSQL = strSQL & strsp & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO)  "
        strSQL = strSQL & strsp & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_DEL_F = 0         "
        strSQL = strSQL & strsp & " AND   ITTDSM.DSM_SKH_KBN = '0'     "
        strSQL = strSQL & strsp & " AND   ITTDSM.DSM_HYM_KBN = '0'     "

        LPstrSQLSSMIns = strSQL
    End Function

    '''*****************************************************************************
    '''    <method>            LPstrSQLSSMUpd   </method>
    '''
    '''    <summary>           出荷確定明細テーブルへのupdate文を作成します。</summary>
    '''
    '''    <param>             なし</param>
    '''    <returns>           strSQL:UPDATE文</returns>
    '''
    '''    <create>            2005/03/08</create>
    '''    <update>           2006/10/10</update>
    '''*****************************************************************************
    Private Function LPstrSQLSSMUpd() As String

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        '''' UPDATE句
        strSQL = "      UPDATE ITTSSM "
        ' Matches ITTSSM to the ready ITTDSM lines on the header key plus GYO_NO. It runs after
        ' the insert, so rows just inserted and older rows of the same keys get the same refresh,
        ' and SSM_ADD_DT is set to the run time, which makes all of them removable by
        ' LPstrSQLSSMDel.
        strSQL = strSQL & strsp & " INNER JOIN (ITTDSH "
        strSQL = strSQL & strsp & " INNER JOIN ITTDSM "
        strSQL = strSQL & strsp & "     ON  (ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT) "
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO) "
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO)) "
        strSQL = strSQL & strsp & "     ON  (ITTDSM.DSM_SYA_CD  = ITTSSM.SSM_SYA_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_BST_CD  = ITTSSM.SSM_BST_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_MSE_CD  = ITTSSM.SSM_MSE_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_TRI_CD  = ITTSSM.SSM_TRI_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_NOU_DT  = ITTSSM.SSM_NOU_DT) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_SEI_CD  = ITTSSM.SSM_SEI_CD) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_DEN_NO  = ITTSSM.SSM_DEN_NO) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_REN_NO  = ITTSSM.SSM_REN_NO) "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_GYO_NO  = ITTSSM.SSM_GYO_NO) "


        strSQL = strSQL & strsp & " SET "

        strSQL = strSQL & strsp & " ITTSSM.SSM_CMH_NO    = ITTDSM.DSM_CMH_NO"        '//メッセージ番号
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_JAN_CD    = ITTDSM.DSM_JAN_CD"        '//ＪＡＮ－ＣＤ
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_KJN_CD    = ITTDSM.DSM_KJN_CD"        '//仮ＪＡＮ－ＣＤ
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_HSH_CD    = ITTDSM.DSM_HSH_CD"        '//標準品番
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_SHO_CD    = ITTDSM.DSM_SHO_CD"        '//商品コード
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_SHO_KANA  = ITTDSM.DSM_SHO_KANA"      '//商品名(漢字)
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_SHO_NM    = ITTDSM.DSM_SHO_NM"        '//商品名(カナ)
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_SIZ_CD    = ITTDSM.DSM_SIZ_CD"        '//サイズコード
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_IRO_CD    = ITTDSM.DSM_IRO_CD"        '//色コード
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_SIZ_KANA  = ITTDSM.DSM_SIZ_KANA"      '//サイズ名
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_IRO_KANA  = ITTDSM.DSM_IRO_KANA"      '//色名
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_SU        = ITTDSM.DSM_SU"            '//数量
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_HTN_SU    = ITTDSM.DSM_HTN_SU"        '//発注数
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_HTN_KBN   = ITTDSM.DSM_HTN_KBN"       '//発注区分
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_IRISU     = ITTDSM.DSM_IRISU"         '//入数
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_SU_FU     = ITTDSM.DSM_SU_FU"         '//数量付区分
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_TEI_SU    = ITTDSM.DSM_TEI_SU"        '//訂正後数量
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_TEI_TAN   = ITTDSM.DSM_TEI_TAN"       '//訂正後単価
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_TEI_GNK   = ITTDSM.DSM_TEI_GNK"       '//訂正後原価額
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_TEI_BIK   = ITTDSM.DSM_TEI_BIK"       '//（訂正用）
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_BAN_SU    = ITTDSM.DSM_BAN_SU"        '//単価阪数
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_SEI_GEN   = ITTDSM.DSM_SEI_GEN"       '//請求原単価
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_GEN_TAN   = ITTDSM.DSM_GEN_TAN"       '//原単価
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_BAI_TAN   = ITTDSM.DSM_BAI_TAN"       '//売単価
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_KIN_FU    = ITTDSM.DSM_KIN_FU"        '//金額付区分
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_SEI_GAK   = ITTDSM.DSM_SEI_GNK"       '//請求原価額
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_GEN_GAK   = ITTDSM.DSM_GEN_GAK"       '//原価額
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_BAI_GAK   = ITTDSM.DSM_BAI_GAK"       '//売価額
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_LOT_NO    = ITTDSM.DSM_SLO_NO"        '//ロット数
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_PAR_MSU   = ITTDSM.DSM_PAR_MSU"       '//発注数量
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_PAR_DSU   = ITTDSM.DSM_PAR_DSU"       '//納品数量
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_KPN_RYU   = ITTDSM.DSM_KPN_RYU"       '//個別納品料率
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_SEI_DT    = ITTDSM.DSM_SEI_DT"        '//請求日付
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_SHO_DT    = ITTDSM.DSM_SHO_DT"        '//消費日付
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_HTK_KBN   = ITTDSM.DSM_HTK_KBN"       '//欠品区分
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_HDK_KBN   = ITTDSM.DSM_HDK_KBN"       '//品伝区分
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_USE_DT    = ITTDSM.DSM_USE_DT"        '//使用年月日
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_SEI_GYO   = ITTDSM.DSM_SEI_GYO"       '//請求行番号
        ' Same tax rule and p_intChainMod test as in LPstrSQLSSMIns.
        If ITZ99Z.p_intChainMod = 10 Then
            strSQL = strSQL & strsp & " ,ITTSSM.SSM_FIL_CHR1    = IIF(ITTDSM.DSM_NOU_DT >= 20191001,ITTDSM.DSM_ZEI_KBN,NULL)"       '適用税区分
            strSQL = strSQL & strsp & " ,ITTSSM.SSM_FIL_NUM1    = IIF(ITTDSM.DSM_NOU_DT >= 20191001,ITTDSM.DSM_ZEI_RIT,NULL)"       '税率
        End If
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_ADD_KBN   = ITTDSM.DSM_ADD_KBN"      '//予約項目(追加区分)
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_ADD_DT    = '" & p_STRUpdateTime & "'"      '//予約項目(追加日付)
        strSQL = strSQL & strsp & " ,ITTSSM.SSM_DEL_F     = ITTDSM.DSM_DEL_F"        '//削除フラグ

        strSQL = strSQL & strsp & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_DEL_F = 0         "
        strSQL = strSQL & strsp & " AND   ITTDSM.DSM_HYM_KBN = '0'     "
        LPstrSQLSSMUpd = strSQL
        Exit Function
    End Function

    ''' <summary>
    ''' Cleanup counterpart for ITTSSM. Deletes the live rows whose SSM_ADD_DT equals the run time
    ''' at whole-second precision.
    ''' </summary>
    Private Function LPstrSQLSSMDel() As String

        Dim strSQL As String
        Dim strsp As String
        strsp = vbNewLine
        '--------------------------------------
        strSQL = ""
        strSQL = "      DELETE FROM ITTSSM"
        strSQL = strSQL & strsp & " WHERE ITTSSM.SSM_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTSSM.SSM_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   FORMAT(ITTSSM.SSM_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
        strSQL = strSQL & strsp & " AND   ITTSSM.SSM_DEL_F = 0         "
        LPstrSQLSSMDel = strSQL


    End Function
#End Region

#Region "出荷確定ヘッダーテーブルへのINSERT文"
    '''*****************************************************************************
    '''    <method>            LPstrSQLSSHIns   </method>
    '''
    '''    <summary>           出荷確定ヘッダーテーブルへのinsert文を作成します。</summary>
    '''
    '''    <param>             なし</param>
    '''    <returns>           strSQL:INSERT文</returns>
    '''
    '''    <create>            2005/03/08</create>
    '''    <update>           2006/10/10</update>
    '''*****************************************************************************
    Private Function LPstrSQLSSHIns() As String

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        ' Creates the header rows by grouping the ready ITTDSM lines. ADD_KBN and DEL_F are part
        ' of the GROUP BY, so lines of one header key that differ in either column produce
        ' separate rows.
        strSQL = "INSERT INTO ITTSSH("
        ''------------------KEY--------------------------------------
        strSQL = strSQL & strsp & " SSH_SYA_CD"                 '//企業名
        strSQL = strSQL & strsp & ",SSH_BST_CD"                 '//部
        strSQL = strSQL & strsp & ",SSH_MSE_CD"                 '//部門
        strSQL = strSQL & strsp & ",SSH_TRI_CD"                 '//取引先
        strSQL = strSQL & strsp & ",SSH_SEI_CD"                 '//請求
        strSQL = strSQL & strsp & ",SSH_NOU_DT"                 '//納品日付
        strSQL = strSQL & strsp & ",SSH_DEN_NO"                 '//伝票
        strSQL = strSQL & strsp & ",SSH_REN_NO"                 '//連
        strSQL = strSQL & strsp & ",SSH_NGK_GOU"                '//請求書発行単位
        strSQL = strSQL & strsp & ",SSH_SHO_KBN"                '//消費税区分
        strSQL = strSQL & strsp & ",SSH_SHS_DT"                 '//出荷確定送信日時
        strSQL = strSQL & strsp & ",SSH_ADD_KBN"                '//予約項目(追加区分)
        strSQL = strSQL & strsp & ",SSH_ADD_DT"                 '//予約項目(追加日時)
        strSQL = strSQL & strsp & ",SSH_DEL_F"                  '//削除フラグ
        strSQL = strSQL & strsp & ") SELECT "
        strSQL = strSQL & strsp & " DSM_SYA_CD"                 '//企業名
        strSQL = strSQL & strsp & ",DSM_BST_CD"                 '//部
        strSQL = strSQL & strsp & ",DSM_MSE_CD"                 '//部門
        strSQL = strSQL & strsp & ",DSM_TRI_CD"                 '//取引先
        strSQL = strSQL & strsp & ",DSM_SEI_CD"                 '//請求
        strSQL = strSQL & strsp & ",DSM_NOU_DT"                 '//納品日付
        strSQL = strSQL & strsp & ",DSM_DEN_NO"                 '//伝票
        strSQL = strSQL & strsp & ",DSM_REN_NO"                 '//連
        ' SSH_NGK_GOU is the sum of DSM_GEN_GAK over the grouped lines; lines of 100, 250 and 50
        ' give 400. SUM skips null values.
        strSQL = strSQL & strsp & ",SUM(DSM_GEN_GAK)"           '//請求書発行単位
        ' Inserted as '0'. LPstrSQLSSHUpd4 replaces it from KSH_FIL_CHR1 wherever an ITTKSH row
        ' matches.
        strSQL = strSQL & strsp & ",'0'"                        '//消費税区分
        ' SSH_SHS_DT and SSH_ADD_DT both get the run time. The first lets LP_CreateDataSet,
        ' LP_UpdJYO_KBN and LPblnUpdSSH find the headers sent in this run; the second lets
        ' LPstrSQLSSHDel remove them.
        strSQL = strSQL & strsp & ",'" & p_STRUpdateTime & "'"                        '//出荷確定送信日時
        strSQL = strSQL & strsp & ",DSM_ADD_KBN"                '//予約項目(追加区分)
        strSQL = strSQL & strsp & ",'" & p_STRUpdateTime & "'"                        '//予約項目(追加日時)
        strSQL = strSQL & strsp & ",DSM_DEL_F"                  '//削除フラグ
        strSQL = strSQL & strsp & " FROM ITTDSH "
        strSQL = strSQL & strsp & " INNER JOIN ITTDSM "
        strSQL = strSQL & strsp & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO)  "
        strSQL = strSQL & strsp & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO)  "

        strSQL = strSQL & strsp & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_DEL_F = 0         "
        strSQL = strSQL & strsp & " AND   ITTDSM.DSM_SKH_KBN = '0'     "
        strSQL = strSQL & strsp & " AND   ITTDSM.DSM_HYM_KBN = '0'     "
        strSQL = strSQL & strsp & " GROUP BY DSM_SYA_CD"
        strSQL = strSQL & strsp & "         ,DSM_BST_CD"
        strSQL = strSQL & strsp & "         ,DSM_MSE_CD"
        strSQL = strSQL & strsp & "         ,DSM_SEI_CD"
        strSQL = strSQL & strsp & "         ,DSM_TRI_CD"
        strSQL = strSQL & strsp & "         ,DSM_NOU_DT"
        strSQL = strSQL & strsp & "         ,DSM_DEN_NO"
        strSQL = strSQL & strsp & "         ,DSM_REN_NO"
        strSQL = strSQL & strsp & "         ,DSM_ADD_KBN"
        strSQL = strSQL & strsp & "         ,DSM_DEL_F"

        LPstrSQLSSHIns = strSQL
    End Function

    ''' <summary>
    ''' Deletes every ITTSSH row whose key, REN_NO aside, belongs to a ready ITTDSH header, before
    ''' LPstrSQLSSHIns re-creates them. It has no SSH_DEL_F test, so rows with the flag set are
    ''' deleted as well.
    ''' </summary>
    Private Function LPstrSQLSSHDel0() As String

        Dim strSQL As String
        Dim strsp As String
        strsp = vbNewLine
        strSQL = ""
        ' The text begins with a line break because strsp is put in front of every piece, the
        ' first one included.
        strSQL = strSQL & strsp & "DELETE ITTSSH.*"
        strSQL = strSQL & strsp & "FROM ITTSSH"
        strSQL = strSQL & strsp & "INNER JOIN ITTDSH"
        strSQL = strSQL & strsp & "    ON  ITTDSH.DSH_SYA_CD = ITTSSH.SSH_SYA_CD"
        strSQL = strSQL & strsp & "    AND ITTDSH.DSH_BST_CD = ITTSSH.SSH_BST_CD"
        strSQL = strSQL & strsp & "    AND ITTDSH.DSH_MSE_CD = ITTSSH.SSH_MSE_CD"
        strSQL = strSQL & strsp & "    AND ITTDSH.DSH_TRI_CD = ITTSSH.SSH_TRI_CD"
        strSQL = strSQL & strsp & "    AND ITTDSH.DSH_NOU_DT = ITTSSH.SSH_NOU_DT"
        strSQL = strSQL & strsp & "    AND ITTDSH.DSH_SEI_CD = ITTSSH.SSH_SEI_CD"
        strSQL = strSQL & strsp & "    AND ITTDSH.DSH_DEN_NO = ITTSSH.SSH_DEN_NO"
        strSQL = strSQL & strsp & "WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        strSQL = strSQL & strsp & "    AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & "    AND ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & strsp & "    AND ITTDSH.DSH_SHS_DT IS NULL"
        strSQL = strSQL & strsp & "    AND ITTDSH.DSH_DEL_F = 0"


        LPstrSQLSSHDel0 = strSQL
    End Function
    ''' <summary>
    ''' Returns Boolean and works in passes selected by intNO. Any value other than 2 runs the
    ''' SELECT into dsWk table 'SSH'. A value of 1 returns right after, while 2 skips the SELECT and
    ''' deletes using the table filled by an earlier call, so a call with 2 needs the dsWk of a
    ''' prior call with 1. Any other value selects and deletes in one call.
    ''' </summary>
    Private Function LPstrSQLSSMDel0(ByVal intNO As Integer, ByRef dsWk As DataSet, ByRef drWk As DataRow) As Boolean
        LPstrSQLSSMDel0 = False

        Dim strSQL As String
        Dim strsp As String
        strsp = vbNewLine
        strSQL = ""

        If intNO <> 2 Then
            ' Yields one result row per matching ITTSSM row, so a key appears once per detail
            ' line. The delete loop repeats the same DELETE for such a key, and the repeats find
            ' nothing left.
            strSQL = strSQL & strsp & "SELECT ITTDSH.DSH_BST_CD,ITTDSH.DSH_MSE_CD,ITTDSH.DSH_NOU_DT,ITTDSH.DSH_SEI_CD,ITTDSH.DSH_DEN_NO"
            strSQL = strSQL & strsp & "FROM ITTDSH"
            strSQL = strSQL & strsp & "INNER JOIN ITTSSM"
            strSQL = strSQL & strsp & "    ON  ITTDSH.DSH_SYA_CD = ITTSSM.SSM_SYA_CD"
            strSQL = strSQL & strsp & "    AND ITTDSH.DSH_BST_CD = ITTSSM.SSM_BST_CD"
            strSQL = strSQL & strsp & "    AND ITTDSH.DSH_MSE_CD = ITTSSM.SSM_MSE_CD"
            strSQL = strSQL & strsp & "    AND ITTDSH.DSH_TRI_CD = ITTSSM.SSM_TRI_CD"
            strSQL = strSQL & strsp & "    AND ITTDSH.DSH_NOU_DT = ITTSSM.SSM_NOU_DT"
            strSQL = strSQL & strsp & "    AND ITTDSH.DSH_SEI_CD = ITTSSM.SSM_SEI_CD"
            strSQL = strSQL & strsp & "    AND ITTDSH.DSH_DEN_NO = ITTSSM.SSM_DEN_NO"

            strSQL = strSQL & strsp & "WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & strsp & "    AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            strSQL = strSQL & strsp & "    AND ITTDSH.DSH_SHK_DT IS NOT NULL"
            strSQL = strSQL & strsp & "    AND ITTDSH.DSH_SHS_DT IS NULL"
            strSQL = strSQL & strsp & "    AND ITTDSH.DSH_DEL_F = 0"

            ' A failed OpenDataSet leaves the result False. In pass 1 this makes LPblnInsertDB
            ' stop before it opens its transaction.
            If ITZ99Z.p_ITZ09D.OpenDataSet(dsWk, "SSH", strSQL) = False Then
                Exit Function
            End If
        End If
        If intNO = 1 Then
            LPstrSQLSSMDel0 = True
            Exit Function
        End If
        With ITZ99Z.p_ITZ09D
            Dim i As Integer
            ' Issues one DELETE per row read. The key omits REN_NO, so ITTSSM rows of every REN_NO
            ' under that key are removed. Text fields are passed through ReSNGL before being
            ' quoted, while SSM_NOU_DT is written unquoted as a number.
            For i = 0 To dsWk.Tables("SSH").Rows.Count - 1
                drWk = dsWk.Tables("SSH").Rows(i)
                strSQL = ""
                strSQL = strSQL & strsp & " DELETE  ITTSSM.* "
                strSQL = strSQL & strsp & " FROM ITTSSM "
                strSQL = strSQL & strsp & "      WHERE ITTSSM.SSM_SYA_CD  = '" & ITZ99Z.p_strChainCD & "' "
                strSQL = strSQL & strsp & "      AND   ITTSSM.SSM_TRI_CD  = '" & ITZ99Z.p_strVenderCD & "'"
                ' Appending an empty string turns a DBNull field into empty text, so ReSNGL and
                ' the concatenation always receive a String.
                strSQL = strSQL & strsp & "      AND   ITTSSM.SSM_BST_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drWk("DSH_BST_CD") & "") & "'"
                strSQL = strSQL & strsp & "      AND   ITTSSM.SSM_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drWk("DSH_MSE_CD") & "") & "'"
                strSQL = strSQL & strsp & "      AND   ITTSSM.SSM_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drWk("DSH_SEI_CD") & "") & "'"
                strSQL = strSQL & strsp & "      AND   ITTSSM.SSM_NOU_DT = " & drWk("DSH_NOU_DT")
                strSQL = strSQL & strsp & "      AND   ITTSSM.SSM_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(drWk("DSH_DEN_NO") & "") & "'"
                ' Stops at the first DELETE that fails. LPblnInsertDB then calls RollbackTrans.
                If .Execute(strSQL) = False Then
                    Exit Function
                End If
            Next
        End With
        LPstrSQLSSMDel0 = True

    End Function
    '''*****************************************************************************
    '''    <method>            LPstrSQLSSHUpd   </method>
    '''
    '''    <summary>           出荷確定ヘッダーテーブルへのupdate文を作成します。</summary>
    '''
    '''    <param>             なし</param>
    '''    <returns>           strSQL:UPDATE文</returns>
    '''
    '''    <create>            2005/03/08</create>
    '''    <update>           2006/10/10</update>
    '''*****************************************************************************
    Private Function LPstrSQLSSHUpd() As String
        Const strFunctionName = "LPstrSQLSSHUpd"

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        '''' UPDATE句
        strSQL = "      UPDATE ITTSSH "
        ' Matches ITTSSH to ITTDSH on all eight header key columns and copies ITTDSH values into
        ' the remaining ITTSSH columns for ready headers. SSH_DAT_KBN is set to the fixed '51'.
        strSQL = strSQL & strsp & " INNER JOIN ITTDSH "
        strSQL = strSQL & strsp & "     ON  ITTDSH.DSH_SYA_CD  = ITTSSH.SSH_SYA_CD"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_BST_CD  = ITTSSH.SSH_BST_CD"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_MSE_CD  = ITTSSH.SSH_MSE_CD"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_TRI_CD  = ITTSSH.SSH_TRI_CD"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_NOU_DT  = ITTSSH.SSH_NOU_DT"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_SEI_CD  = ITTSSH.SSH_SEI_CD"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_DEN_NO  = ITTSSH.SSH_DEN_NO"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_REN_NO  = ITTSSH.SSH_REN_NO"
        strSQL = strSQL & strsp & " SET "
        strSQL = strSQL & strsp & " ITTSSH.SSH_CMH_NO    = ITTDSH.DSH_CMH_NO"        '//メッセージ番号
        strSQL = strSQL & strsp & ",ITTSSH.SSH_DAT_KBN   = '51'"        '//データ区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SOU_CD    = ITTDSH.DSH_SOU_CD"        '//送信順
        strSQL = strSQL & strsp & ",ITTSSH.SSH_GYO_MSG   = ITTDSH.DSH_GYO_MSG"      '//行数
        strSQL = strSQL & strsp & ",ITTSSH.SSH_DAT_DT    = ITTDSH.DSH_DAT_DT"        '//データ作成日時
        strSQL = strSQL & strsp & ",ITTSSH.SSH_TCY_DT    = ITTDSH.DSH_TNH_DT"        '//訂正納品日付
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SHU_DT    = ITTDSH.DSH_SHU_DT"        '//修正納品日産
        strSQL = strSQL & strsp & ",ITTSSH.SSH_BUN_CD    = ITTDSH.DSH_BUN_CD"        '//分類コード
        strSQL = strSQL & strsp & ",ITTSSH.SSH_DEN_KBN   = ITTDSH.DSH_DEN_KBN"        '//伝票区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_KTO_CD    = ITTDSH.DSH_KTO_CD"        '//開閉場区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_URI_CD    = ITTDSH.DSH_URI_CD"        '//売場コード
        strSQL = strSQL & strsp & ",ITTSSH.SSH_NBA_CD    = ITTDSH.DSH_NBA_CD"        '//日ばコード
        strSQL = strSQL & strsp & ",ITTSSH.SSH_MSG       = ITTDSH.DSH_MSG"        '//メッセージ
        strSQL = strSQL & strsp & ",ITTSSH.SSH_TOK_KBN   = ITTDSH.DSH_TOK_KBN"        '//特売区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_KIK_CD    = ITTDSH.DSH_KIK_CD"        '//企画コード
        strSQL = strSQL & strsp & ",ITTSSH.SSH_HAT_DT    = ITTDSH.DSH_HAT_DT"        '//発注日付
        strSQL = strSQL & strsp & ",ITTSSH.SSH_DNH_KBN   = ITTDSH.DSH_DNH_KBN"        '//分納区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SYA_KANA  = ITTDSH.DSH_SYA_KANA"              '//発注企業名(全角カナ)
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SYA_NM    = ITTDSH.DSH_SYA_NM"        '//発注企業名(漢字)
        strSQL = strSQL & strsp & ",ITTSSH.SSH_MSE_KANA  = ITTDSH.DSH_MSE_KANA"      '//発注部門名(カナ)
        strSQL = strSQL & strsp & ",ITTSSH.SSH_MSE_NM    = ITTDSH.DSH_MSE_NM"        '//発注部門名(漢字)
        strSQL = strSQL & strsp & ",ITTSSH.SSH_HSI_CD    = ITTDSH.DSH_HSI_CD"        '//発注取引先コード
        ' Fallback rule: a null or empty DSH_NOS_CD is replaced by DSH_SEI_CD, and a null or empty
        ' NOS kana or name by the MSE kana or name. For a header with DSH_NOS_CD '' and DSH_SEI_CD
        ' 'S1', both SSH_NOS_CD and SSH_SNS_CD become 'S1'.
        strSQL = strSQL & strsp & ",ITTSSH.SSH_NOS_CD    = IIf(IsNull(ITTDSH.DSH_NOS_CD) or ITTDSH.DSH_NOS_CD = '' ,ITTDSH.DSH_SEI_CD,ITTDSH.DSH_NOS_CD)"       '//納品先コード
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SEI_KANA  = ITTDSH.DSH_SEI_KANA"      '//発注者名(カナ)
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SEI_NM    = ITTDSH.DSH_SEI_NM"        '//発注者名(漢字)
        strSQL = strSQL & strsp & ",ITTSSH.SSH_NOS_KANA  = IIf(IsNull(ITTDSH.DSH_NOS_KANA) or ITTDSH.DSH_NOS_KANA = '',ITTDSH.DSH_MSE_KANA,ITTDSH.DSH_NOS_KANA)"      '//納品先名(カナ)
        strSQL = strSQL & strsp & ",ITTSSH.SSH_NOS_NM    = IIf(IsNull(ITTDSH.DSH_NOS_NM) or ITTDSH.DSH_NOS_NM = '' ,ITTDSH.DSH_MSE_NM,ITTDSH.DSH_NOS_NM)"        '//納品先名(漢字)
        strSQL = strSQL & strsp & ",ITTSSH.SSH_JCK_CD    = ITTDSH.DSH_JCK_CD"        '//常温区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SSB_CD    = ITTDSH.DSH_SSB_CD"        '//指導部長コード
        strSQL = strSQL & strsp & ",ITTSSH.SSH_NTS_CD    = ITTDSH.DSH_NTS_CD"        '//値段コード
        strSQL = strSQL & strsp & ",ITTSSH.SSH_KAG_NO    = ITTDSH.DSH_KAG_NO"        '//課コード
        strSQL = strSQL & strsp & ",ITTSSH.SSH_OKR_NO    = ITTDSH.DSH_OKR_NO"        '//送り状番号
        strSQL = strSQL & strsp & ",ITTSSH.SSH_USO_CD    = ITTDSH.DSH_USO_CD"        '//運送会社コード
        strSQL = strSQL & strsp & ",ITTSSH.SSH_USO_NM    = ITTDSH.DSH_USO_NM"        '//運送会社名(漢字)
        strSQL = strSQL & strsp & ",ITTSSH.SSH_USO_REN   = ITTDSH.DSH_USO_REN"     '//運送会社連絡先
        strSQL = strSQL & strsp & ",ITTSSH.SSH_BUT_MSG   = ITTDSH.DSH_BUT_MSG"      '//物流メッセージ
        strSQL = strSQL & strsp & ",ITTSSH.SSH_NDN_KBN   = ITTDSH.DSH_NDN_KBN"      '//値引区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_ROT_KBN   = ITTDSH.DSH_ROT_KBN"      '//ロット計算区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_TNH_DT    = ITTDSH.DSH_TNH_DT"        '//訂正納品日付
        ' The SSI columns are filled from ITTDSH's HSI and SEI columns. LPstrSQLSSHUpd4 later
        ' replaces SSI_CD, SSI_KANA and SSI_NM wherever an ITTKSH row matches.
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SSI_CD    = ITTDSH.DSH_HSI_CD"              '//請求取引先コード
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SSI_KANA  = ITTDSH.DSH_SEI_KANA"            '//請求取引先名(カナ)
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SSI_NM    = ITTDSH.DSH_SEI_NM"        '//請求取引先名(漢字)
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SNS_CD    = IIf(IsNull(ITTDSH.DSH_NOS_CD) or ITTDSH.DSH_NOS_CD = '' ,ITTDSH.DSH_SEI_CD,ITTDSH.DSH_NOS_CD)"              '//請求納品先コード
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SNS_KANA  = IIf(IsNull(ITTDSH.DSH_NOS_KANA) or ITTDSH.DSH_NOS_KANA = '',ITTDSH.DSH_MSE_KANA,ITTDSH.DSH_NOS_KANA)"              '//請求納品先名(カナ)
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SNS_NM    = IIf(IsNull(ITTDSH.DSH_NOS_NM) or ITTDSH.DSH_NOS_NM = '' ,ITTDSH.DSH_MSE_NM,ITTDSH.DSH_NOS_NM)"        '//請求納品先名(漢字)
        strSQL = strSQL & strsp & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_DEL_F = 0         "
        LPstrSQLSSHUpd = strSQL
    End Function

    Private Function LPstrSQLSSHUpd2() As String
        Const strFunctionName = "LPstrSQLSSHUpd2"

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        '''' UPDATE句
        strSQL = "      UPDATE ITTSSH "
        ' Same join and ready filter as LPstrSQLSSHUpd, narrowed to headers whose DSH_ROT_KBN is
        ' '3'.
        strSQL = strSQL & strsp & " INNER JOIN ITTDSH "
        strSQL = strSQL & strsp & "     ON  ITTDSH.DSH_SYA_CD  = ITTSSH.SSH_SYA_CD"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_BST_CD  = ITTSSH.SSH_BST_CD"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_MSE_CD  = ITTSSH.SSH_MSE_CD"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_TRI_CD  = ITTSSH.SSH_TRI_CD"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_NOU_DT  = ITTSSH.SSH_NOU_DT"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_SEI_CD  = ITTSSH.SSH_SEI_CD"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_DEN_NO  = ITTSSH.SSH_DEN_NO"
        strSQL = strSQL & strsp & "     AND ITTDSH.DSH_REN_NO  = ITTSSH.SSH_REN_NO"
        strSQL = strSQL & strsp & " SET "
        strSQL = strSQL & strsp & " ITTSSH.SSH_DAT_KBN   = '61'"        '//データ区分
        strSQL = strSQL & strsp & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHK_DT  IS NOT NULL "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHS_DT  IS NULL     "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_DEL_F   = 0         "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_ROT_KBN = '3'       "
        LPstrSQLSSHUpd2 = strSQL
    End Function

    Private Function LPstrSQLSSHUpd3() As String
        Const strFunctionName = "LPstrSQLSSHUpd3"

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        '''' UPDATE句
        strSQL = "      UPDATE ITTSSH "
        strSQL = strSQL & strsp & " SET "
        strSQL = strSQL & strsp & " ITTSSH.SSH_SHS_DT = '" & p_STRUpdateTime & "'"        '//出荷確定送信日時
        strSQL = strSQL & strsp & ",ITTSSH.SSH_UPD_DT = '" & p_STRUpdateTime & "'"        '//更新日
        ' There is no join with ITTDSH here. The filter works on ITTSSH alone, so any row of this
        ' chain and vendor with a null SSH_SHS_DT, SSH_DEL_F 0 and SSH_SHU_DT not 0 is stamped,
        ' whether or not it came from this run.
        strSQL = strSQL & strsp & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   ITTSSH.SSH_SHS_DT IS NULL      "
        strSQL = strSQL & strsp & " AND   ITTSSH.SSH_DEL_F   = 0         "
        strSQL = strSQL & strsp & " AND   ITTSSH.SSH_SHU_DT <> 0       "

        LPstrSQLSSHUpd3 = strSQL
    End Function

    Private Function LPstrSQLSSHUpd4() As String
        Const strFunctionName = "LPstrSQLSSHUpd4"

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        '''' UPDATE句
        strSQL = "      UPDATE (ITTSSH "
        ' ITTKSH is joined on the header key without REN_NO, so one ITTKSH row can feed ITTSSH
        ' rows of several REN_NO values. The inner joins limit the update to ready headers that
        ' have an ITTKSH row.
        strSQL = strSQL & strsp & " INNER JOIN ITTDSH "
        strSQL = strSQL & strsp & "     ON  (ITTDSH.DSH_SYA_CD  = ITTSSH.SSH_SYA_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_BST_CD  = ITTSSH.SSH_BST_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_MSE_CD  = ITTSSH.SSH_MSE_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_TRI_CD  = ITTSSH.SSH_TRI_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_SEI_CD  = ITTSSH.SSH_SEI_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_NOU_DT  = ITTSSH.SSH_NOU_DT)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_DEN_NO  = ITTSSH.SSH_DEN_NO)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_REN_NO  = ITTSSH.SSH_REN_NO))"
        strSQL = strSQL & strsp & " INNER JOIN ITTKSH "
        strSQL = strSQL & strsp & "     ON  (ITTKSH.KSH_SYA_CD  = ITTSSH.SSH_SYA_CD)"
        strSQL = strSQL & strsp & "     AND (ITTKSH.KSH_BST_CD  = ITTSSH.SSH_BST_CD)"
        strSQL = strSQL & strsp & "     AND (ITTKSH.KSH_MSE_CD  = ITTSSH.SSH_MSE_CD)"
        strSQL = strSQL & strsp & "     AND (ITTKSH.KSH_TRI_CD  = ITTSSH.SSH_TRI_CD)"
        strSQL = strSQL & strsp & "     AND (ITTKSH.KSH_NOU_DT  = ITTSSH.SSH_NOU_DT)"
        strSQL = strSQL & strsp & "     AND (ITTKSH.KSH_SEI_CD  = ITTSSH.SSH_SEI_CD)"
        strSQL = strSQL & strsp & "     AND (ITTKSH.KSH_DEN_NO  = ITTSSH.SSH_DEN_NO)"
        strSQL = strSQL & strsp & " SET "
        strSQL = strSQL & strsp & " ITTSSH.SSH_SHT_DT    = ITTKSH.KSH_HAT_DT"
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SJU_DT    = ITTKSH.KSH_JUR_DT"        '//修正受領日付
        strSQL = strSQL & strsp & ",ITTSSH.SSH_STO_KBN   = ITTKSH.KSH_TOK_KBN"        '//特売区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SKI_CD    = ITTKSH.KSH_KIK_CD"        '//企画コード
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SMSG      = ITTKSH.KSH_MSG"        '//社内メッセージ
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SKD_NO    = ITTKSH.KSH_KDN_NO"        '//契約書番号
        strSQL = strSQL & strsp & ",ITTSSH.SSH_STE_KBN   = ITTKSH.KSH_TEI_KBN"        '//訂正区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SND_KBN   = ITTKSH.KSH_NDN_KBN"        '//値引区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SRO_KBN   = ITTKSH.KSH_ROT_KBN"        '//ロット計算区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SNS_MSG   = ITTKSH.KSH_NSK_MSG"        '//仕入先請求書Ｍ
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SSI_DT    = ITTKSH.KSH_SIM_DT"        '//仕入先請求書日
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SNG_GOU   = ITTKSH.KSH_NGK_GOU"        '//仕入先請求書金額
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SSI_KANA  = ITTKSH.KSH_SEI_KANA"
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SSI_NM    = ITTKSH.KSH_SEI_NM"
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SSE_KANA  = ITTKSH.KSH_MSE_KANA"
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SSE_NM    = ITTKSH.KSH_MSE_NM"
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SSI_CD    = ITTKSH.KSH_HSI_CD"
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SNS_CD    = ITTKSH.KSH_NNS_CD"
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SNS_KANA  = ITTKSH.KSH_NOS_KANA"
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SNS_NM    = ITTKSH.KSH_NOS_NM"
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SJN_DT    = ITTKSH.KSH_ADD_DT"        '//修正日付
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SHO_KBN   = KSH_FIL_CHR1 "     '//消費税区分
        strSQL = strSQL & strsp & ",ITTSSH.SSH_FIL_CHR1   = ITTKSH.KSH_REN_NO"        '//予約項目
        strSQL = strSQL & strsp & ",ITTSSH.SSH_FIL_NUM1   = ITTKSH.KSH_NOU_DT"        '//予約項目
        ' For the matched rows, SSH_SHS_DT is set to the run time once more and SSH_JYO_FLG to
        ' '0'.
        strSQL = strSQL & strsp & ",ITTSSH.SSH_SHS_DT    = '" & p_STRUpdateTime & "'"        '//出荷確定送信日時
        strSQL = strSQL & strsp & ",ITTSSH.SSH_JYO_FLG   = '0'"
        strSQL = strSQL & strsp & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHK_DT  IS NOT NULL "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHS_DT  IS NULL     "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_DEL_F   = 0         "
        LPstrSQLSSHUpd4 = strSQL

    End Function

    Private Function LPstrSQLSSMUpd2() As String
        Const strFunctionName = "LPstrSQLSSMUpd2"

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        '''' UPDATE句
        strSQL = "      UPDATE (ITTSSM "
        ' Both joins are inner. ITTDSH limits the update to ready headers, and ITTKSM matches on
        ' the header key plus GYO_NO without REN_NO. Lines with no ITTKSM row are left unchanged.
        strSQL = strSQL & strsp & " INNER JOIN ITTDSH "
        strSQL = strSQL & strsp & "     ON  (ITTDSH.DSH_SYA_CD  = ITTSSM.SSM_SYA_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_BST_CD  = ITTSSM.SSM_BST_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_MSE_CD  = ITTSSM.SSM_MSE_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_TRI_CD  = ITTSSM.SSM_TRI_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_SEI_CD  = ITTSSM.SSM_SEI_CD)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_NOU_DT  = ITTSSM.SSM_NOU_DT)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_DEN_NO  = ITTSSM.SSM_DEN_NO)"
        strSQL = strSQL & strsp & "     AND (ITTDSH.DSH_REN_NO  = ITTSSM.SSM_REN_NO))"
        strSQL = strSQL & strsp & " INNER JOIN ITTKSM "
        strSQL = strSQL & strsp & "     ON  (ITTKSM.KSM_SYA_CD  = ITTSSM.SSM_SYA_CD)"
        strSQL = strSQL & strsp & "     AND (ITTKSM.KSM_BST_CD  = ITTSSM.SSM_BST_CD)"
        strSQL = strSQL & strsp & "     AND (ITTKSM.KSM_MSE_CD  = ITTSSM.SSM_MSE_CD)"
        strSQL = strSQL & strsp & "     AND (ITTKSM.KSM_TRI_CD  = ITTSSM.SSM_TRI_CD)"
        strSQL = strSQL & strsp & "     AND (ITTKSM.KSM_NOU_DT  = ITTSSM.SSM_NOU_DT)"
        strSQL = strSQL & strsp & "     AND (ITTKSM.KSM_SEI_CD  = ITTSSM.SSM_SEI_CD)"
        strSQL = strSQL & strsp & "     AND (ITTKSM.KSM_DEN_NO  = ITTSSM.SSM_DEN_NO)"
        strSQL = strSQL & strsp & "     AND (ITTKSM.KSM_GYO_NO  = ITTSSM.SSM_GYO_NO)"
        strSQL = strSQL & strsp & " SET "

        strSQL = strSQL & strsp & " ITTSSM.SSM_SJA_CD    = ITTKSM.KSM_JAN_CD"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SJN_CD    = ITTKSM.KSM_KJN_CD"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SSH_CD   = ITTKSM.KSM_SHO_CD"        '//修正商品コード
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SHT_IRI    = ITTKSM.KSM_IRISU"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SSH_KANA  = ITTKSM.KSM_SHO_KANA"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SIR_SU    = ITTKSM.KSM_SU"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_STN_SU   = ITTKSM.KSM_JTN_SU"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_STN_KBN   = ITTKSM.KSM_HTN_KBN"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SNS_GEN   = ITTKSM.KSM_NSK_GEN"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SNS_GAK   = ITTKSM.KSM_NSK_GAK"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SZI_KBN    = ITTKSM.KSM_ZEI_KBN"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SZI_RIT   = ITTKSM.KSM_ZEI_RIT"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SNO_CD  = ITTKSM.KSM_NOK_CD"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SNO_NM    = ITTKSM.KSM_NOK_NM"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SSI_SIT    = ITTKSM.KSM_SIH_SIT"
        strSQL = strSQL & strsp & ",ITTSSM.SSM_SSI_DT    = ITTKSM.KSM_SIH_DT"

        strSQL = strSQL & strsp & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHK_DT  IS NOT NULL "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHS_DT  IS NULL     "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_DEL_F   = 0         "

        LPstrSQLSSMUpd2 = strSQL

    End Function
    ''' <summary>
    ''' Cleanup counterpart for ITTSSH. Deletes the live rows whose SSH_ADD_DT equals the run time,
    ''' which are the rows LPstrSQLSSHIns inserted in this run.
    ''' </summary>
    Private Function LPstrSQLSSHDel() As String

        Dim strSQL As String
        Dim strsp As String
        strsp = vbNewLine
        '--------------------------------------
        strSQL = ""
        strSQL = "      DELETE FROM ITTSSH"
        strSQL = strSQL & strsp & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   FORMAT(ITTSSH.SSH_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
        strSQL = strSQL & strsp & " AND   ITTSSH.SSH_DEL_F = 0         "
        LPstrSQLSSHDel = strSQL

    End Function
#End Region

#Region "出荷データヘッダーテーブルへのUPDATE文"
    '''*****************************************************************************
    '''    <method>            LPstrSQLDSHUpd   </method>
    '''
    '''    <summary>           出荷データヘッダーテーブルの送信日時を更新します。</summary>
    '''
    '''    <param>             なし</param>
    '''    <returns>           strSQL:UPDATE文</returns>
    '''
    '''    <create>            2006/10/10</create>
    '''    <update>           2006/10/30 最大更新日付でマックス以下の日付は走らない</update>
    '''*****************************************************************************
    Private Function LPstrSQLDSHUpd() As String
        Const strFunctionName = "LPstrSQLDSHUpd"

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        '''' UPDATE句
        strSQL = "      UPDATE ITTDSH "
        ' Sets DSH_SHS_DT and DSH_UPD_DT to the run time on ready ITTDSH rows. Once stamped, those
        ' rows no longer pass the DSH_SHS_DT IS NULL condition that the other builders require.
        strSQL = strSQL & strsp & " SET "
        strSQL = strSQL & strsp & " ITTDSH.DSH_SHS_DT = '" & p_STRUpdateTime & "'"           '//出荷確定送信日付
        strSQL = strSQL & strsp & ",ITTDSH.DSH_UPD_DT = '" & p_STRUpdateTime & "'"        '//更新日
        strSQL = strSQL & strsp & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_SHS_DT IS NULL    "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_DEL_F = 0         "

        LPstrSQLDSHUpd = strSQL

    End Function


    Private Function LPstrSQLDSHDel() As String
        Const strFunctionName = "LPstrSQLDSHDel"

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        '''' UPDATE句
        strSQL = "      UPDATE ITTDSH "
        ' Despite its name, this builds an UPDATE. It clears DSH_SHS_DT on ITTDSH rows whose
        ' DSH_ADD_DT equals the run time and sets DSH_UPD_DT to the run time.
        strSQL = strSQL & strsp & " SET "
        strSQL = strSQL & strsp & " ITTDSH.DSH_SHS_DT = NULL "           '//出荷確定送信日付
        strSQL = strSQL & strsp & ",ITTDSH.DSH_UPD_DT = '" & p_STRUpdateTime & "'"        '//更新日
        strSQL = strSQL & strsp & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   FORMAT(ITTDSH.DSH_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
        strSQL = strSQL & strsp & " AND   ITTDSH.DSH_DEL_F = 0         "

        LPstrSQLDSHDel = strSQL


    End Function
#End Region

    Private Function LPstrSQLSSHDel2() As String
        Const strFunctionName = "LPstrSQLSSHDel2"

        Dim strsp As String = vbNewLine
        Dim strSQL As String
        '--------------------------------------
        'INSERT SQL分
        '--------------------------------------
        strSQL = ""
        '''' UPDATE句
        strSQL = "      UPDATE ITTSSH "
        ' Also an UPDATE: clears SSH_SHS_DT where SSH_ADD_DT or SSH_UPD_DT equals the run time.
        ' The OR is wrapped in parentheses so that the chain, vendor and DEL_F tests apply to both
        ' sides of it.
        strSQL = strSQL & strsp & " SET "
        strSQL = strSQL & strsp & " ITTSSH.SSH_SHS_DT = NULL "           '//出荷確定送信日付
        strSQL = strSQL & strsp & ",ITTSSH.SSH_UPD_DT = '" & p_STRUpdateTime & "'"        '//更新日
        strSQL = strSQL & strsp & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL = strSQL & strsp & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & strsp & " AND   (FORMAT(ITTSSH.SSH_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
        strSQL = strSQL & strsp & " OR     FORMAT(ITTSSH.SSH_UPD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "')" & vbNewLine
        strSQL = strSQL & strsp & " AND   ITTSSH.SSH_DEL_F = 0         "
        LPstrSQLSSHDel2 = strSQL
    End Function
    Public Function LP_CreateDataSet() As String

        ' Fills dsTemp with every header stamped with this run's send time, joined to its details
        ' and subtotals. ClsPRISATRO024 receives it as dsTemp. The return value is always Nothing.
        dsTemp = Nothing
        dsTemp = New DataSet
        LP_CreateDataSet = Nothing

        ''添付ファイル分を出力する
        Dim strSQL As String
        strSQL = "SELECT "
        strSQL = strSQL & " ITTSSH.SSH_SYA_CD   AS SSH_SYA_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_BST_CD   AS SSH_BST_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_MSE_CD   AS SSH_MSE_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SEI_CD   AS SSH_SEI_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_TRI_CD   AS SSH_TRI_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NOU_DT   AS SSH_NOU_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_DEN_NO   AS SSH_DEN_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_REN_NO   AS SSH_REN_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_CMH_NO   AS SSH_CMH_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_DAT_KBN  AS SSH_DAT_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SOU_CD   AS SSH_SOU_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NYT_NO   AS SSH_NYT_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_GYO_MSG  AS SSH_GYO_MSG  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_DAT_DT   AS SSH_DAT_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_TCY_DT   AS SSH_TCY_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SHU_DT   AS SSH_SHU_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_BUN_CD   AS SSH_BUN_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_DEN_KBN  AS SSH_DEN_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_KTO_CD   AS SSH_KTO_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_URI_CD   AS SSH_URI_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NBA_CD   AS SSH_NBA_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_MSG      AS SSH_MSG      " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_TOK_KBN  AS SSH_TOK_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_KIK_CD   AS SSH_KIK_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_HAT_DT   AS SSH_HAT_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SYA_KANA AS SSH_SYA_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SYA_NM   AS SSH_SYA_NM   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_MSE_KANA AS SSH_MSE_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_MSE_NM   AS SSH_MSE_NM   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_HSI_CD   AS SSH_HSI_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NOS_CD   AS SSH_NOS_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SEI_KANA AS SSH_SEI_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SEI_NM   AS SSH_SEI_NM   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NOS_KANA AS SSH_NOS_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NOS_NM   AS SSH_NOS_NM   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_JCK_CD   AS SSH_JCK_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SSB_CD   AS SSH_SSB_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NTS_CD   AS SSH_NTS_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_KAG_NO   AS SSH_KAG_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_OKR_NO   AS SSH_OKR_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_USO_NM   AS SSH_USO_NM   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_USO_REN  AS SSH_USO_REN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_BUT_MSG  AS SSH_BUT_MSG  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NDN_KBN  AS SSH_NDN_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_ROT_KBN  AS SSH_ROT_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NGK_GOU  AS SSH_NGK_GOU  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_TNH_DT   AS SSH_TNH_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR1 AS SSH_FIL_CHR1 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR2 AS SSH_FIL_CHR2 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR3 AS SSH_FIL_CHR3 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR4 AS SSH_FIL_CHR4 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR5 AS SSH_FIL_CHR5 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM1 AS SSH_FIL_NUM1 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM2 AS SSH_FIL_NUM2 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM3 AS SSH_FIL_NUM3 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM4 AS SSH_FIL_NUM4 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM5 AS SSH_FIL_NUM5 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_STS_DT   AS SSH_STS_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_PRF_DT   AS SSH_PRF_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SHH_DT   AS SSH_SHH_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SJN_DT   AS SSH_SJN_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SHO_KBN  AS SSH_SHO_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SHS_DT   AS SSH_SHS_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_GYO_NO   AS SSM_GYO_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_CMH_NO   AS SSM_CMH_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_MHD_NO   AS SSM_MHD_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_ITF_CD   AS SSM_ITF_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_JAN_CD   AS SSM_JAN_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_KJN_CD   AS SSM_KJN_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_HSH_CD   AS SSM_HSH_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SHO_CD   AS SSM_SHO_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SHO_KANA AS SSM_SHO_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SHO_NM   AS SSM_SHO_NM   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SIZ_CD   AS SSM_SIZ_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_IRO_CD   AS SSM_IRO_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SIZ_KANA AS SSM_SIZ_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_IRO_KANA AS SSM_IRO_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SU       AS SSM_SU       " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_HTN_SU   AS SSM_HTN_SU   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_HTN_KBN  AS SSM_HTN_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_IRISU    AS SSM_IRISU    " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_TEI_SU   AS SSM_TEI_SU   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_TEI_TAN  AS SSM_TEI_TAN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_TEI_GNK  AS SSM_TEI_GNK  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_TEI_BIK  AS SSM_TEI_BIK  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_BAN_SU   AS SSM_BAN_SU   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GEN  AS SSM_SEI_GEN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_GEN_TAN  AS SSM_GEN_TAN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_BAI_TAN  AS SSM_BAI_TAN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GAK  AS SSM_SEI_GAK  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_GEN_GAK  AS SSM_GEN_GAK  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_BAI_GAK  AS SSM_BAI_GAK  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_LOT_NO   AS SSM_LOT_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SBR_CD   AS SSM_SBR_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_PAR_MSU  AS SSM_PAR_MSU  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_PAR_DSU  AS SSM_PAR_DSU  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_KPN_SU   AS SSM_KPN_SU   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_KPN_RYU  AS SSM_KPN_RYU  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR1 AS SSM_FIL_CHR1 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR2 AS SSM_FIL_CHR2 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR3 AS SSM_FIL_CHR3 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR4 AS SSM_FIL_CHR4 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR5 AS SSM_FIL_CHR5 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM1 AS SSM_FIL_NUM1 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM2 AS SSM_FIL_NUM2 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM3 AS SSM_FIL_NUM3 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM4 AS SSM_FIL_NUM4 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM5 AS SSM_FIL_NUM5 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_STS_DT   AS SSM_STS_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SEI_DT   AS SSM_SEI_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SHO_DT   AS SSM_SHO_DT   " & vbNewLine
        ' The aliases SSM_HUT_KBN and SSM_HID_KBN differ from the source column names. Code that
        ' reads dsTemp sees only the alias names.
        strSQL = strSQL & ",ITTSSM.SSM_HTK_KBN  AS SSM_HUT_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_HDK_KBN  AS SSM_HID_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_USE_DT   AS SSM_USE_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GYO  AS SSM_SEI_GYO  " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_SEI_GYO  AS SSS_SEI_GYO  " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_SEI_DT   AS SSS_SEI_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_SHO_DT   AS SSS_SHO_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_STN_SU   AS SSS_STN_SU   " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_SU       AS SSS_SU       " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR1 AS SSS_FIL_CHR1 " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR2 AS SSS_FIL_CHR2 " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR3 AS SSS_FIL_CHR3 " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR4 AS SSS_FIL_CHR4 " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_FIL_CHR5 AS SSS_FIL_CHR5 " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM1 AS SSS_FIL_NUM1 " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM2 AS SSS_FIL_NUM2 " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM3 AS SSS_FIL_NUM3 " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM4 AS SSS_FIL_NUM4 " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_FIL_NUM5 AS SSS_FIL_NUM5 " & vbNewLine

        ' The joins are LEFT JOINs, yet the SSM tests in the WHERE pass a row only when the column
        ' is non-null, empty text included. As a result, headers with no ITTSSM row are left out,
        ' and each dsTemp row carries detail values.
        strSQL = strSQL & " FROM ( ITTSSH " & vbNewLine
        strSQL = strSQL & " LEFT JOIN ITTSSM " & vbNewLine
        strSQL = strSQL & "     ON  (ITTSSM.SSM_SYA_CD = ITTSSH.SSH_SYA_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_BST_CD = ITTSSH.SSH_BST_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_MSE_CD = ITTSSH.SSH_MSE_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_SEI_CD = ITTSSH.SSH_SEI_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_TRI_CD = ITTSSH.SSH_TRI_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_NOU_DT = ITTSSH.SSH_NOU_DT)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_DEN_NO = ITTSSH.SSH_DEN_NO)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO = ITTSSH.SSH_REN_NO)) " & vbNewLine

        ' ITTSSS is joined per line on GYO_NO, so a line with several ITTSSS rows yields several
        ' dsTemp rows, ordered by SSS_SEI_GYO at the end of the ORDER BY.
        strSQL = strSQL & " LEFT JOIN ITTSSS " & vbNewLine
        strSQL = strSQL & "     ON  (ITTSSS.SSS_SYA_CD = ITTSSM.SSM_SYA_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSS.SSS_BST_CD = ITTSSM.SSM_BST_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSS.SSS_MSE_CD = ITTSSM.SSM_MSE_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSS.SSS_SEI_CD = ITTSSM.SSM_SEI_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSS.SSS_TRI_CD = ITTSSM.SSM_TRI_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSS.SSS_NOU_DT = ITTSSM.SSM_NOU_DT)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSS.SSS_DEN_NO = ITTSSM.SSM_DEN_NO)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSS.SSS_REN_NO = ITTSSM.SSM_REN_NO)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSS.SSS_GYO_NO = ITTSSM.SSM_GYO_NO)  " & vbNewLine

        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbNewLine
        strSQL = strSQL & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        ' Selects only the headers stamped in this run, comparing SSH_SHS_DT as text with the run
        ' time at whole seconds.
        strSQL = strSQL & " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
        strSQL = strSQL & " AND   ITTSSH.SSH_DEL_F  = 0 " & vbNewLine
        strSQL = strSQL & " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbNewLine
        strSQL = strSQL & " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbNewLine
        strSQL = strSQL & " ORDER BY ITTSSH.SSH_SYA_CD "
        strSQL = strSQL & "         ,ITTSSH.SSH_BST_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_MSE_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_SEI_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_TRI_CD"
        strSQL = strSQL & "         ,ITTSSH.SSH_NOU_DT"
        strSQL = strSQL & "         ,ITTSSH.SSH_DEN_NO"
        strSQL = strSQL & "         ,ITTSSH.SSH_REN_NO"
        strSQL = strSQL & "         ,ITTSSM.SSM_GYO_NO"
        strSQL = strSQL & "         ,ITTSSS.SSS_SEI_GYO"

        ' The DataSet created at the start of the method is dropped here. OpenDataSet is asked to
        ' fill dsTemp with the table 'ITTSSHMS'.
        dsTemp = Nothing
        ITZ99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTSSHMS", strSQL)


    End Function

    ''' <summary>
    ''' Chooses between two fixed label texts by comparing the first CONIP value in p_dsSysConf with
    ''' the address constant. The two labels are made visible even when GetConfInfo fails, in which
    ''' case lblServer keeps its current text.
    ''' </summary>
    Private Sub setTaltanoServerText()
        Const conNsHnkName As String = "https://oskcpweb.tradefront.ne.jp/fl340_http//HttpMainControlServlet"
        Dim tmpDrArray() As DataRow = Nothing

        If ITZ99Z.p_ITZ09E.GetConfInfo("CONIP", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDrArray) = True Then
            ' This is an exact string comparison: any difference, such as letter case or a
            ' trailing character, selects the second text.
            If conNsHnkName = tmpDrArray(0)("Value") Then
                lblServer.Text = "西サーバ"
            Else
                lblServer.Text = "東サーバ"
            End If
        End If

        lblServerTitle.Visible = True
        lblServer.Visible = True
    End Sub


    ''' <summary>
    ''' Returns the proof query and resets dsTempProof; it runs no SQL. Its ORDER BY (SSH_TNH_DT,
    ''' SSH_SHU_DT, SSH_HSI_CD, SSH_MSE_CD, SSH_NOS_CD, then DEN_NO, REN_NO, GYO_NO and SEI_GYO) is
    ''' the order LP_CreateDataSetProof relies on when it detects group changes by comparing each
    ''' row with the previous one.
    ''' </summary>
    Public Function LP_CreateSQLProof() As String


        ' This New DataSet is replaced again in LP_CreateDataSetProof before any row is added.
        dsTempProof = Nothing
        dsTempProof = New DataSet
        ' The Nothing assigned here is superseded by the Return at the end of the function.
        LP_CreateSQLProof = Nothing

        ''添付ファイル分を出力する
        Dim strSQL As String
        strSQL = "SELECT "
        strSQL = strSQL & " ITTSSH.SSH_SYA_CD   AS SSH_SYA_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_BST_CD   AS SSH_BST_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_MSE_CD   AS SSH_MSE_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SEI_CD   AS SSH_SEI_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_TRI_CD   AS SSH_TRI_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NOU_DT   AS SSH_NOU_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_DEN_NO   AS SSH_DEN_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_REN_NO   AS SSH_REN_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_CMH_NO   AS SSH_CMH_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_DAT_KBN  AS SSH_DAT_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SOU_CD   AS SSH_SOU_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NYT_NO   AS SSH_NYT_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_GYO_MSG  AS SSH_GYO_MSG  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_DAT_DT   AS SSH_DAT_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_TCY_DT   AS SSH_TCY_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SHU_DT   AS SSH_SHU_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_BUN_CD   AS SSH_BUN_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_DEN_KBN  AS SSH_DEN_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_KTO_CD   AS SSH_KTO_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_URI_CD   AS SSH_URI_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NBA_CD   AS SSH_NBA_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_MSG      AS SSH_MSG      " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_TOK_KBN  AS SSH_TOK_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_KIK_CD   AS SSH_KIK_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_HAT_DT   AS SSH_HAT_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_DNH_KBN  AS SSH_DNH_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SYA_KANA AS SSH_SYA_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SYA_NM   AS SSH_SYA_NM   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_MSE_KANA AS SSH_MSE_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_MSE_NM   AS SSH_MSE_NM   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_HSI_CD   AS SSH_HSI_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NOS_CD   AS SSH_NOS_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SEI_KANA AS SSH_SEI_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SEI_NM   AS SSH_SEI_NM   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NOS_KANA AS SSH_NOS_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NOS_NM   AS SSH_NOS_NM   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_JCK_CD   AS SSH_JCK_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SSB_CD   AS SSH_SSB_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NTS_CD   AS SSH_NTS_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_KAG_NO   AS SSH_KAG_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_OKR_NO   AS SSH_OKR_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_USO_NM   AS SSH_USO_NM   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_USO_REN  AS SSH_USO_REN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_BUT_MSG  AS SSH_BUT_MSG  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NDN_KBN  AS SSH_NDN_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_ROT_KBN  AS SSH_ROT_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_NGK_GOU  AS SSH_NGK_GOU  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_TNH_DT   AS SSH_TNH_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR1 AS SSH_FIL_CHR1 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR2 AS SSH_FIL_CHR2 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR3 AS SSH_FIL_CHR3 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR4 AS SSH_FIL_CHR4 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_CHR5 AS SSH_FIL_CHR5 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM1 AS SSH_FIL_NUM1 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM2 AS SSH_FIL_NUM2 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM3 AS SSH_FIL_NUM3 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM4 AS SSH_FIL_NUM4 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_FIL_NUM5 AS SSH_FIL_NUM5 " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_STS_DT   AS SSH_STS_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_PRF_DT   AS SSH_PRF_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SHH_DT   AS SSH_SHH_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SJN_DT   AS SSH_SJN_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SHO_KBN  AS SSH_SHO_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSH.SSH_SHS_DT   AS SSH_SHS_DT   " & vbNewLine

        strSQL = strSQL & ",ITTSSM.SSM_GYO_NO   AS SSM_GYO_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_CMH_NO   AS SSM_CMH_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_MHD_NO   AS SSM_MHD_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_ITF_CD   AS SSM_ITF_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_JAN_CD   AS SSM_JAN_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_KJN_CD   AS SSM_KJN_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_HSH_CD   AS SSM_HSH_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SHO_CD   AS SSM_SHO_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SHO_KANA AS SSM_SHO_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SHO_NM   AS SSM_SHO_NM   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SIZ_CD   AS SSM_SIZ_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_IRO_CD   AS SSM_IRO_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SIZ_KANA AS SSM_SIZ_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_IRO_KANA AS SSM_IRO_KANA " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SU       AS SSM_SU       " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_HTN_SU   AS SSM_HTN_SU   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_HTN_KBN  AS SSM_HTN_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_IRISU    AS SSM_IRISU    " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_TEI_SU   AS SSM_TEI_SU   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_TEI_TAN  AS SSM_TEI_TAN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_TEI_GNK  AS SSM_TEI_GNK  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_TEI_BIK  AS SSM_TEI_BIK  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_BAN_SU   AS SSM_BAN_SU   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GEN  AS SSM_SEI_GEN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_GEN_TAN  AS SSM_GEN_TAN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_BAI_TAN  AS SSM_BAI_TAN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GAK  AS SSM_SEI_GAK  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_GEN_GAK  AS SSM_GEN_GAK  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_BAI_GAK  AS SSM_BAI_GAK  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_LOT_NO   AS SSM_LOT_NO   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SBR_CD   AS SSM_SBR_CD   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_PAR_MSU  AS SSM_PAR_MSU  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_PAR_DSU  AS SSM_PAR_DSU  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_KPN_SU   AS SSM_KPN_SU   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_KPN_RYU  AS SSM_KPN_RYU  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR1 AS SSM_FIL_CHR1 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR2 AS SSM_FIL_CHR2 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR3 AS SSM_FIL_CHR3 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR4 AS SSM_FIL_CHR4 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_CHR5 AS SSM_FIL_CHR5 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM1 AS SSM_FIL_NUM1 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM2 AS SSM_FIL_NUM2 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM3 AS SSM_FIL_NUM3 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM4 AS SSM_FIL_NUM4 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_FIL_NUM5 AS SSM_FIL_NUM5 " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_STS_DT   AS SSM_STS_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SEI_DT   AS SSM_SEI_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SHO_DT   AS SSM_SHO_DT   " & vbNewLine
        ' Here SSM_HTK_KBN keeps its own name, which is the name LP_CreateDataSetProof reads.
        ' SSM_HDK_KBN is still aliased SSM_HID_KBN, as in LP_CreateDataSet.
        strSQL = strSQL & ",ITTSSM.SSM_HTK_KBN  AS SSM_HTK_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_HDK_KBN  AS SSM_HID_KBN  " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_USE_DT   AS SSM_USE_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSM.SSM_SEI_GYO  AS SSM_SEI_GYO  " & vbNewLine

        strSQL = strSQL & ",ITTSSS.SSS_SEI_DT   AS SSS_SEI_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_SHO_DT   AS SSS_SHO_DT   " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_STN_SU   AS SSS_STN_SU   " & vbNewLine
        strSQL = strSQL & ",ITTSSS.SSS_SU       AS SSS_SU       " & vbNewLine


        strSQL = strSQL & " FROM ( ITTSSH " & vbNewLine
        strSQL = strSQL & " LEFT JOIN ITTSSM " & vbNewLine
        strSQL = strSQL & "     ON  (ITTSSM.SSM_SYA_CD = ITTSSH.SSH_SYA_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_BST_CD = ITTSSH.SSH_BST_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_MSE_CD = ITTSSH.SSH_MSE_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_SEI_CD = ITTSSH.SSH_SEI_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_TRI_CD = ITTSSH.SSH_TRI_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_NOU_DT = ITTSSH.SSH_NOU_DT)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_DEN_NO = ITTSSH.SSH_DEN_NO)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO = ITTSSH.SSH_REN_NO)) " & vbNewLine

        ' Matches ITTSSS to each line on the header key plus GYO_NO, the same relation as in
        ' LP_CreateDataSet with the two sides of each test swapped.
        strSQL = strSQL & " LEFT JOIN ITTSSS " & vbNewLine
        strSQL = strSQL & "     ON  (ITTSSM.SSM_SYA_CD = ITTSSS.SSS_SYA_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_BST_CD = ITTSSS.SSS_BST_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_MSE_CD = ITTSSS.SSS_MSE_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_SEI_CD = ITTSSS.SSS_SEI_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_TRI_CD = ITTSSS.SSS_TRI_CD)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_NOU_DT = ITTSSS.SSS_NOU_DT)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_DEN_NO = ITTSSS.SSS_DEN_NO)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO = ITTSSS.SSS_REN_NO)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO = ITTSSS.SSS_REN_NO)  " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_GYO_NO = ITTSSS.SSS_GYO_NO)  " & vbNewLine

        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbNewLine
        strSQL = strSQL & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        ' Same run-time filter as LP_CreateDataSet, so the proof lists the headers stamped with
        ' this run's time.
        strSQL = strSQL & " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
        strSQL = strSQL & " AND   ITTSSH.SSH_DEL_F  = 0 " & vbNewLine
        strSQL = strSQL & " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbNewLine
        strSQL = strSQL & " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbNewLine

        strSQL = strSQL & " ORDER BY ITTSSH.SSH_TNH_DT  " & vbNewLine
        strSQL = strSQL & "         ,ITTSSH.SSH_SHU_DT  " & vbNewLine
        strSQL = strSQL & "         ,ITTSSH.SSH_HSI_CD  " & vbNewLine
        strSQL = strSQL & "         ,ITTSSH.SSH_MSE_CD  " & vbNewLine
        strSQL = strSQL & "         ,ITTSSH.SSH_NOS_CD  " & vbNewLine
        strSQL = strSQL & "         ,ITTSSH.SSH_DEN_NO  " & vbNewLine
        strSQL = strSQL & "         ,ITTSSH.SSH_REN_NO  " & vbNewLine
        strSQL = strSQL & "         ,ITTSSM.SSM_GYO_NO  " & vbNewLine
        strSQL = strSQL & "         ,ITTSSS.SSS_SEI_GYO " & vbNewLine

        Return strSQL

    End Function

    ''' <summary>
    ''' Returns True when at least one of two counts is non-zero. The first counts ready
    ''' ITTDSH/ITTDSM lines (the same filter as the insert builders); the second counts unsent
    ''' ITTSSH headers with detail and SSH_SHU_DT not 0. When both are zero it shows message 10 and
    ''' returns False; a failed query or an empty read shows message 5 and returns False.
    ''' </summary>
    Public Function LP_DataCheckProc() As Boolean

        Dim strSQL As String
        Dim objRRDR As ITZP.ClsITZ09D
        Dim objRRDR2 As ITZP.ClsITZ09D
        Dim strMODE11 As String
        Dim strMODE40 As String

        '' 1.出荷データヘッダテーブル対象件数の取得
        strSQL = "SELECT "
        strSQL = strSQL & " COUNT(*) " & vbNewLine
        strSQL = strSQL & " FROM  ITTDSH " & vbNewLine
        strSQL = strSQL & " INNER JOIN ITTDSM " & vbNewLine
        strSQL = strSQL & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD) " & vbNewLine
        strSQL = strSQL & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD) " & vbNewLine
        strSQL = strSQL & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD) " & vbNewLine
        strSQL = strSQL & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD) " & vbNewLine
        strSQL = strSQL & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD) " & vbNewLine
        strSQL = strSQL & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT) " & vbNewLine
        strSQL = strSQL & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO) " & vbNewLine
        strSQL = strSQL & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO) " & vbNewLine
        strSQL = strSQL & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbNewLine
        strSQL = strSQL & " AND   ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        strSQL = strSQL & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL" & vbNewLine
        strSQL = strSQL & " AND   ITTDSH.DSH_SHS_DT IS NULL    " & vbNewLine
        strSQL = strSQL & " AND   ITTDSH.DSH_DEL_F = 0         " & vbNewLine
        strSQL = strSQL & " AND   ITTDSM.DSM_SKH_KBN = '0'     " & vbNewLine
        strSQL = strSQL & " AND   ITTDSM.DSM_HYM_KBN = '0'     " & vbNewLine

        ' objRRDR and objRRDR2 both point at the same p_ITZ09D object and use its p_oleRdr field.
        ' Setting them to Nothing clears only the local variables.
        objRRDR = ITZ99Z.p_ITZ09D
        With objRRDR
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read = True Then
                    ' The count text from GetString is compared with 0. A count of 0 sets
                    ' strMODE11 to 'ON', so here 'ON' means nothing is pending, not that work is
                    ' present.
                    If .GetString(.p_oleRdr, 0) = 0 Then
                        strMODE11 = "ON"

                    End If
                Else
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    .p_oleRdr.Close()
                    Return False
                End If
            Else
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False
            End If
        End With
        ' The first reader must be closed before the second OpenReader reuses the same p_oleRdr
        ' field.
        objRRDR.p_oleRdr.Close()
        objRRDR = Nothing

        '' 2.出荷確定ヘッダテーブル対象件数の取得
        strSQL = "SELECT "
        strSQL = strSQL & " COUNT(*) " & vbNewLine
        strSQL = strSQL & " FROM  ITTSSH " & vbNewLine
        strSQL = strSQL & " INNER JOIN ITTSSM " & vbNewLine
        strSQL = strSQL & "     ON  (ITTSSM.SSM_SYA_CD  = ITTSSH.SSH_SYA_CD) " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_BST_CD  = ITTSSH.SSH_BST_CD) " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_MSE_CD  = ITTSSH.SSH_MSE_CD) " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_SEI_CD  = ITTSSH.SSH_SEI_CD) " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_TRI_CD  = ITTSSH.SSH_TRI_CD) " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_NOU_DT  = ITTSSH.SSH_NOU_DT) " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_DEN_NO  = ITTSSH.SSH_DEN_NO) " & vbNewLine
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO  = ITTSSH.SSH_REN_NO) " & vbNewLine
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbNewLine
        strSQL = strSQL & " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        strSQL = strSQL & " AND   ITTSSH.SSH_SHS_DT IS NULL    " & vbNewLine
        strSQL = strSQL & " AND   ITTSSH.SSH_DEL_F = 0         " & vbNewLine
        ' The second count covers ITTSSH headers with detail that still lack SSH_SHS_DT and have
        ' SSH_SHU_DT not 0, the same rows that LPstrSQLSSHUpd3 stamps.
        strSQL = strSQL & " AND   ITTSSH.SSH_SHU_DT <> 0       " & vbNewLine
        strSQL = strSQL & " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbNewLine
        strSQL = strSQL & " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbNewLine

        objRRDR2 = ITZ99Z.p_ITZ09D
        With objRRDR2
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read = True Then
                    If .GetString(.p_oleRdr, 0) = 0 Then
                        strMODE40 = "ON"

                    End If
                Else
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    .p_oleRdr.Close()
                    Return False
                End If
            Else
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False
            End If
        End With

        '両方ともデータがなければ処理終了
        If strMODE11 = "ON" And strMODE40 = "ON" Then
            ' Both flags 'ON' means both counts were zero. Either count above zero on its own lets
            ' the send go on.
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            objRRDR2.p_oleRdr.Close()
            Return False
        End If
        objRRDR2.p_oleRdr.Close()
        objRRDR2 = Nothing

        Return True

    End Function

    Public Function LP_CreateDataSetProof(ByVal strSQL As String) As Boolean

        ' Builds dsTempProof for the proof report, one row per reader row. Header and slip fields
        ' are filled only on the row where they change and left empty on the following rows, so
        ' the report shows each value once per block; this depends on the ORDER BY in
        ' LP_CreateSQLProof. Returns False after a message when no rows come back or an exception
        ' is caught, and without one when the reader cannot be opened.
        Dim strRPTID As String = "RPTITC032"
        Dim strSCHEMA_NM As String
        Dim strSaved As String
        Dim arrDr() As DataRow
        Dim intCnt As Integer = 0
        Dim strSEI_DT_KEY As String = ""
        Dim intM_CNT As Integer = 0
        Dim intH_CNT As Integer = 0
        Dim intSM_CNT As Integer = 0

        Dim datSeiDT_KEY As Integer = 0
        Dim strOKR_NO_KEY As String = ""
        Dim strUSO_REN_KEY As String = ""
        Dim intSHU_DT_KEY As Integer = 0
        Dim strHSI_CD_KEY As String = ""
        Dim strMSE_CD_KEY As String = ""
        Dim strNOS_CD_KEY As String = ""
        Dim strSEI_NM_KEY As String = ""
        Dim strMSE_NM_KEY As String = ""
        Dim strNOS_NM_KEY As String = ""

        Dim strDEN_NO_KEY As String = ""
        Dim strREN_NO_KEY As String = ""
        Dim intGYO_NO_KEY As Integer = 0


        '------------------------------------------------------------
        '   スキーマファイルの読込　
        '------------------------------------------------------------
        strSCHEMA_NM = String.Empty
        ' The schema file name comes from the REPORT/RPTITC032/SCHEMA entry of p_dsSysConf and is
        ' combined with p_strSchemaPath. When the entry is missing or null, strSCHEMA_NM keeps
        ' String.Empty.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strRPTID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), arrDr) Then
            If IsDBNull(arrDr(0).Item("VALUE")) = False Then
                strSaved = arrDr(0).Item("VALUE")
                strSCHEMA_NM = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSaved)
            End If
        End If

        LP_CreateDataSetProof = Nothing

        dsTempProof = Nothing
        dsTempProof = New DataSet

        ' dsTempProof's tables and RC033_ columns all come from this schema. The call sits outside
        ' the Try, so an exception here reaches btnSoushin_Click instead of the Catch below.
        dsTempProof.ReadXmlSchema(strSCHEMA_NM)

        ''添付ファイル分を出力する
        Try
            With ITZ99Z.p_ITZ09D

                If .OpenReader(.p_oleRdr, strSQL) = True Then
                    Do Until .p_oleRdr.Read = False

                        ' Each reader row becomes one new row of the first table, which is added
                        ' at the end of the loop body.
                        tempDR = dsTempProof.Tables(0).NewRow()

                        ' In the short-year branch, SSH_SHS_DT as yyMMdd is passed through
                        ' GetSeireki and characters 3 to 8 of the result go to EditDateSrash;
                        ' otherwise the yyMMdd text goes straight to EditDateSrash. HH:mm is
                        ' appended in both branches, so seconds are not printed.
                        If Format(.p_oleRdr("SSH_SHS_DT"), "yyyy").Length < 4 Then
                            tempDR.Item("RC033_SHS_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(.p_oleRdr("SSH_SHS_DT"), "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(.p_oleRdr("SSH_SHS_DT"), "HH:mm")
                        Else
                            tempDR.Item("RC033_SHS_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_SHS_DT"), "yyMMdd")) & " " & Format(.p_oleRdr("SSH_SHS_DT"), "HH:mm")
                        End If
                        ' The vendor code and name come from ITZ99Z, not from the reader.
                        tempDR.Item("RC033_TRI_CD") = ITZ99Z.p_strVenderCD
                        tempDR.Item("RC033_TRI_NM") = ITZ99Z.p_strVenderNM
                        tempDR.Item("RC033_SYA_CD") = .GetString(.p_oleRdr, "SSH_SYA_CD")
                        tempDR.Item("RC033_SYA_NM") = .GetString(.p_oleRdr, "SSH_SYA_NM")

                        ' Every row of the query carries the same SSH_SHS_DT, because the query
                        ' filters on one run time, so this reset fires on the first row only and
                        ' makes that row print every field.
                        If strSEI_DT_KEY <> .GetString(.p_oleRdr, "SSH_SHS_DT") Then
                            strSEI_DT_KEY = .GetString(.p_oleRdr, "SSH_SHS_DT")
                            datSeiDT_KEY = 0
                            strOKR_NO_KEY = ""
                            strUSO_REN_KEY = ""
                            intSHU_DT_KEY = 0
                            strHSI_CD_KEY = ""
                            strMSE_CD_KEY = ""
                            strNOS_CD_KEY = ""
                            strSEI_NM_KEY = ""
                            strMSE_NM_KEY = ""
                            strNOS_NM_KEY = ""
                            strDEN_NO_KEY = ""
                            strREN_NO_KEY = ""
                            intGYO_NO_KEY = 0

                        End If

                        ' Header group test: a change in any of these ten ITTSSH fields prints the
                        ' group fields on this row and stores the new values; otherwise the ten
                        ' RC033 fields get empty text. Two consecutive rows with the same ten
                        ' values therefore print them only on the first.
                        If datSeiDT_KEY <> .GetInt(.p_oleRdr, "SSH_TNH_DT") _
                        Or strOKR_NO_KEY <> .GetString(.p_oleRdr, "SSH_OKR_NO") _
                        Or strUSO_REN_KEY <> .GetString(.p_oleRdr, "SSH_USO_REN") _
                        Or intSHU_DT_KEY <> .GetInt(.p_oleRdr, "SSH_SHU_DT") _
                        Or strHSI_CD_KEY <> .GetString(.p_oleRdr, "SSH_HSI_CD") _
                        Or strMSE_CD_KEY <> .GetString(.p_oleRdr, "SSH_MSE_CD") _
                        Or strNOS_CD_KEY <> .GetString(.p_oleRdr, "SSH_NOS_CD") _
                        Or strSEI_NM_KEY <> .GetString(.p_oleRdr, "SSH_SEI_NM") _
                        Or strMSE_NM_KEY <> .GetString(.p_oleRdr, "SSH_MSE_NM") _
                        Or strNOS_NM_KEY <> .GetString(.p_oleRdr, "SSH_NOS_NM") Then

                            datSeiDT_KEY = .GetInt(.p_oleRdr, "SSH_TNH_DT")
                            strOKR_NO_KEY = .GetString(.p_oleRdr, "SSH_OKR_NO")
                            strUSO_REN_KEY = .GetString(.p_oleRdr, "SSH_USO_REN")
                            intSHU_DT_KEY = .GetInt(.p_oleRdr, "SSH_SHU_DT")
                            strHSI_CD_KEY = .GetString(.p_oleRdr, "SSH_HSI_CD")
                            strMSE_CD_KEY = .GetString(.p_oleRdr, "SSH_MSE_CD")
                            strNOS_CD_KEY = .GetString(.p_oleRdr, "SSH_NOS_CD")
                            strSEI_NM_KEY = .GetString(.p_oleRdr, "SSH_SEI_NM")
                            strMSE_NM_KEY = .GetString(.p_oleRdr, "SSH_MSE_NM")
                            strNOS_NM_KEY = .GetString(.p_oleRdr, "SSH_NOS_NM")

                            ' A null date prints as empty text. Otherwise the number is padded to
                            ' eight digits, so 1234567 becomes '01234567', before EditDateSrash
                            ' formats it.
                            If IsDBNull(.p_oleRdr("SSH_TNH_DT")) = True Then
                                tempDR.Item("RC033_NOU_DT") = String.Empty
                            Else
                                tempDR.Item("RC033_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_TNH_DT"), "00000000"))
                            End If
                            tempDR.Item("RC033_OKR_NO") = .GetString(.p_oleRdr, "SSH_OKR_NO")
                            tempDR.Item("RC033_USO_REN") = .GetString(.p_oleRdr, "SSH_USO_REN")
                            If IsDBNull(.p_oleRdr("SSH_SHU_DT")) = True Then
                                tempDR.Item("RC033_SHU_DT") = String.Empty
                            Else
                                tempDR.Item("RC033_SHU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_SHU_DT"), "00000000"))
                            End If
                            tempDR.Item("RC033_HSI_CD") = .GetString(.p_oleRdr, "SSH_HSI_CD")
                            tempDR.Item("RC033_MSE_CD") = .GetString(.p_oleRdr, "SSH_MSE_CD")

                            ' Same fallback as in LPstrSQLSSHUpd: an empty SSH_NOS_CD prints
                            ' SSH_SEI_CD. The NOS name below falls back to SSH_MSE_NM on the same
                            ' SSH_NOS_CD test, not on the name itself.
                            If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                tempDR.Item("RC033_NOS_CD") = .GetString(.p_oleRdr, "SSH_SEI_CD")
                            Else
                                tempDR.Item("RC033_NOS_CD") = .GetString(.p_oleRdr, "SSH_NOS_CD")
                            End If

                            tempDR.Item("RC033_SEI_NM") = .GetString(.p_oleRdr, "SSH_SEI_NM")
                            tempDR.Item("RC033_MSE_NM") = .GetString(.p_oleRdr, "SSH_MSE_NM")
                            If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                tempDR.Item("RC033_NOS_NM") = .GetString(.p_oleRdr, "SSH_MSE_NM")
                            Else
                                tempDR.Item("RC033_NOS_NM") = .GetString(.p_oleRdr, "SSH_NOS_NM")
                            End If
                        Else
                            tempDR.Item("RC033_NOU_DT") = ""
                            tempDR.Item("RC033_OKR_NO") = ""
                            tempDR.Item("RC033_USO_REN") = ""
                            tempDR.Item("RC033_SHU_DT") = ""
                            tempDR.Item("RC033_HSI_CD") = ""
                            tempDR.Item("RC033_MSE_CD") = ""
                            tempDR.Item("RC033_NOS_CD") = ""
                            tempDR.Item("RC033_SEI_NM") = ""
                            tempDR.Item("RC033_MSE_NM") = ""
                            tempDR.Item("RC033_NOS_NM") = ""

                        End If

                        ' DEN_NO/REN_NO break: raises intH_CNT and prints DEN_NO, REN_NO and
                        ' DNH_KBN only on the first row of each pair. The keys it compares are
                        ' updated only at the end of the row, after the GYO_NO test below has used
                        ' them as well.
                        If strREN_NO_KEY <> .GetString(.p_oleRdr, "SSH_REN_NO") _
                        Or strDEN_NO_KEY <> .GetString(.p_oleRdr, "SSH_DEN_NO") Then

                            intH_CNT = intH_CNT + 1
                            tempDR.Item("RC033_DEN_NO") = .GetString(.p_oleRdr, "SSH_DEN_NO")
                            tempDR.Item("RC033_REN_NO") = .GetString(.p_oleRdr, "SSH_REN_NO")
                            tempDR.Item("RC033_DNK_KBN") = .GetString(.p_oleRdr, "SSH_DNH_KBN")
                        Else
                            tempDR.Item("RC033_DEN_NO") = ""
                            tempDR.Item("RC033_REN_NO") = ""
                            tempDR.Item("RC033_DNK_KBN") = ""
                        End If

                        If strREN_NO_KEY <> .GetString(.p_oleRdr, "SSH_REN_NO") _
                        Or strDEN_NO_KEY <> .GetString(.p_oleRdr, "SSH_DEN_NO") _
                        Or intGYO_NO_KEY <> .GetInt(.p_oleRdr, "SSM_GYO_NO") Then
                            intGYO_NO_KEY = .GetInt(.p_oleRdr, "SSM_GYO_NO")
                            intSM_CNT = intSM_CNT + 1
                            tempDR.Item("RC033_GYO_NO") = .GetString(.p_oleRdr, "SSM_GYO_NO")
                        Else
                            tempDR.Item("RC033_GYO_NO") = ""
                        End If
                        tempDR.Item("RC033_JAN_CD") = .GetString(.p_oleRdr, "SSM_JAN_CD")
                        tempDR.Item("RC033_HSH_CD") = .GetString(.p_oleRdr, "SSM_HSH_CD")
                        tempDR.Item("RC033_SHO_CD") = .GetString(.p_oleRdr, "SSM_SHO_CD")
                        tempDR.Item("RC033_SHO_KANA") = .GetString(.p_oleRdr, "SSM_SHO_KANA")
                        tempDR.Item("RC033_IRISU") = .GetInt(.p_oleRdr, "SSM_IRISU")
                        tempDR.Item("RC033_HTN_KBN") = .GetString(.p_oleRdr, "SSM_HTN_KBN")
                        ' When SSM_SEI_GYO is '0', quantities and dates come from the ITTSSM line;
                        ' any other value takes them from the joined ITTSSS row. The dates are
                        ' padded to eight digits here without going through EditDateSrash.
                        If .GetString(.p_oleRdr, "SSM_SEI_GYO") = "0" Then
                            tempDR.Item("RC033_HTN_SU") = .GetInt(.p_oleRdr, "SSM_HTN_SU")
                            tempDR.Item("RC033_SU") = .GetDouble(.p_oleRdr, "SSM_SU")
                            tempDR.Item("RC033_SEI_DT") = Format(.p_oleRdr("SSM_SEI_DT"), "00000000")
                            tempDR.Item("RC033_SHO_DT") = Format(.p_oleRdr("SSM_SHO_DT"), "00000000")
                        Else
                            tempDR.Item("RC033_HTN_SU") = .GetInt(.p_oleRdr, "SSS_STN_SU")
                            tempDR.Item("RC033_SU") = .GetDouble(.p_oleRdr, "SSS_SU")
                            tempDR.Item("RC033_SEI_DT") = Format(.p_oleRdr("SSS_SEI_DT"), "00000000")
                            tempDR.Item("RC033_SHO_DT") = Format(.p_oleRdr("SSS_SHO_DT"), "00000000")
                        End If
                        tempDR.Item("RC033_HUT_KBN") = .GetString(.p_oleRdr, "SSM_HTK_KBN")
                        tempDR.Item("RC033_KPN_RYU") = .GetString(.p_oleRdr, "SSM_KPN_RYU")
                        tempDR.Item("RC033_GEN_TAN") = .GetDouble(.p_oleRdr, "SSM_GEN_TAN")
                        tempDR.Item("RC033_GEN_GAK") = .GetDouble(.p_oleRdr, "SSM_GEN_GAK")
                        tempDR.Item("RC033_YOBI1") = ""
                        tempDR.Item("RC033_YOBI2") = ""
                        tempDR.Item("RC033_YOBI3") = ""
                        ' intM_CNT is never changed in this method, so RC033_GRP1_KBN is 0 on
                        ' every row. GRP2 and GRP3 carry the running group numbers from the two
                        ' breaks above.
                        tempDR.Item("RC033_GRP1_KBN") = intM_CNT
                        tempDR.Item("RC033_GRP2_KBN") = intH_CNT
                        tempDR.Item("RC033_GRP3_KBN") = intSM_CNT
                        ' Stored after both break tests have run, so the next row is compared
                        ' against this row's DEN_NO and REN_NO.
                        strREN_NO_KEY = .GetString(.p_oleRdr, "SSH_REN_NO")
                        strDEN_NO_KEY = .GetString(.p_oleRdr, "SSH_DEN_NO")
                        intCnt = intCnt + 1

                        dsTempProof.Tables(0).Rows.Add(tempDR)
                    Loop
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                    ' An empty result shows message 10 and returns False, so the caller skips
                    ' printing and dsTempProof holds only its schema.
                    If intCnt = 0 Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        LP_CreateDataSetProof = False
                        Exit Function
                    End If
                Else
                    ' The reader could not be opened: returns False without showing a message.
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                    LP_CreateDataSetProof = False
                    Exit Function
                End If
            End With
        Catch ex As Exception
            ' Any exception in the loop is shown in full, logged under this form's text and turned
            ' into False. Rows already added stay in dsTempProof.
            MsgBox(ex.ToString)
            ITZ99Z.WriteLog(Me.Text, "LP_CreateDataSetProof", ex.Message)
            LP_CreateDataSetProof = False
            Exit Function
        End Try

        LP_CreateDataSetProof = True

    End Function

    ''' <summary>
    ''' Called only after ControlProc and LP_UpdJYO_KBN have succeeded. It reads intCNH_CNT from the
    ''' same ClsPRISATRO024 instance that ran, and its result is Execute's result.
    ''' </summary>
    Public Function LPblnUpdCMH(ByVal objPRISATRO024 As ClsPRISATRO024) As Boolean

        Dim strSql As String
        strSql = String.Empty


        '//取引先従属情報
        strSql = "UPDATE ITCCMH SET "
        ' Writes the count from ClsPRISATRO024 into the newest ITCCMH row of this chain and vendor. The
        ' MAX subquery does not filter on CMH_SR_KBN, so a row changes only when that newest row
        ' has CMH_SR_KBN '2'.
        strSql = strSql & " ITCCMH.CMH_SR_CNT = " & CStr(objPRISATRO024.intCNH_CNT) & vbNewLine
        strSql = strSql & " WHERE ITCCMH.CMH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strSql = strSql & " AND ITCCMH.CMH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        strSql = strSql & " AND ITCCMH.CMH_SR_KBN = '2'" & vbNewLine
        strSql = strSql & " AND ITCCMH.CMH_ADD_DT = "
        strSql = strSql & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        strSql = strSql & " AND ITCCMH.CMH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "')"

        If ITZ99Z.p_ITZ09D.Execute(strSql) = True Then
            '更新ができた時
            LPblnUpdCMH = True
        Else
            '更新ができなかった時
            LPblnUpdCMH = False
        End If

    End Function

    ''' <summary>
    ''' Treats a null on either side as no difference, so a missing value never raises JYO_KBN.
    ''' Otherwise it applies &lt;&gt; to the two Objects. LP_IsDiff(5, 7) is True, and
    ''' LP_IsDiff(DBNull.Value, 7) is False.
    ''' </summary>
    Private Function LP_IsDiff(ByVal objA As Object, ByVal objB As Object) As Boolean
        If IsDBNull(objA) OrElse IsDBNull(objB) Then Return False
        Return CBool(objA <> objB)
    End Function

    ''' <summary>
    ''' Sets SSH_JYO_KBN on each header read for this run. The value is '2' when SSH_STE_KBN is
    ''' non-empty and not '0'; else '1' when any of its lines shows a difference in one of four
    ''' column pairs; else '0'. Rows are read ordered by header key and GYO_NO, a control break
    ''' writes each header's value once its rows are done, and all writes share one transaction.
    ''' </summary>
    Public Function LP_UpdJYO_KBN() As Boolean
        Const THIS_METHOD_NAME As String = "LP_UpdJYO_KBN"
        Dim strSQL As String
        Dim i As Integer

        'บันทึกการออกใบส่งสินค้าเมื่อการออกใบส่งสินค้าใหม่หรือแบบแก้ไขถูกต้อง
        Dim WK_JYO_KBN As String = "0"
        i = 0
        Dim l_OldBST_CD As String
        Dim l_OldMSE_CD As String
        Dim l_OldSEI_CD As String
        Dim l_OldNOU_DT As String
        Dim l_OldDEN_NO As String
        Dim l_OldREN_NO As String
        Dim dsWk As New DataSet
        Dim drWk As DataRow

        strSQL = "SELECT "
        strSQL &= " ITTSSH.SSH_BST_CD   " & vbNewLine
        strSQL &= ",ITTSSH.SSH_MSE_CD   " & vbNewLine
        strSQL &= ",ITTSSH.SSH_SEI_CD  " & vbNewLine
        strSQL &= ",ITTSSH.SSH_NOU_DT  " & vbNewLine
        strSQL &= ",ITTSSH.SSH_DEN_NO  " & vbNewLine
        strSQL &= ",ITTSSH.SSH_REN_NO  " & vbNewLine
        strSQL &= ",ITTSSH.SSH_TCY_DT   " & vbNewLine
        strSQL &= ",ITTSSH.SSH_SJU_DT   " & vbNewLine
        strSQL &= ",ITTSSH.SSH_NGK_GOU  " & vbNewLine
        strSQL &= ",ITTSSH.SSH_SNG_GOU  " & vbNewLine
        strSQL &= ",ITTSSH.SSH_STE_KBN  " & vbNewLine
        strSQL &= ",ITTSSM.SSM_SU       " & vbNewLine
        strSQL &= ",ITTSSM.SSM_GEN_GAK  " & vbNewLine
        strSQL &= ",ITTSSM.SSM_SIR_SU   " & vbNewLine
        strSQL &= ",ITTSSM.SSM_SNS_GAK  " & vbNewLine

        strSQL &= " FROM  ITTSSH " & vbNewLine
        strSQL &= " LEFT JOIN ITTSSM " & vbNewLine
        strSQL &= "     ON  (ITTSSM.SSM_SYA_CD = ITTSSH.SSH_SYA_CD)  " & vbNewLine
        strSQL &= "     AND (ITTSSM.SSM_BST_CD = ITTSSH.SSH_BST_CD)  " & vbNewLine
        strSQL &= "     AND (ITTSSM.SSM_MSE_CD = ITTSSH.SSH_MSE_CD)  " & vbNewLine
        strSQL &= "     AND (ITTSSM.SSM_SEI_CD = ITTSSH.SSH_SEI_CD)  " & vbNewLine
        strSQL &= "     AND (ITTSSM.SSM_TRI_CD = ITTSSH.SSH_TRI_CD)  " & vbNewLine
        strSQL &= "     AND (ITTSSM.SSM_NOU_DT = ITTSSH.SSH_NOU_DT)  " & vbNewLine
        strSQL &= "     AND (ITTSSM.SSM_DEN_NO = ITTSSH.SSH_DEN_NO)  " & vbNewLine
        strSQL &= "     AND (ITTSSM.SSM_REN_NO = ITTSSH.SSH_REN_NO) " & vbNewLine
        strSQL &= " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbNewLine
        strSQL &= " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        strSQL &= " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
        strSQL &= " AND   ITTSSH.SSH_DEL_F  = 0 " & vbNewLine
        strSQL &= " ORDER BY ITTSSH.SSH_BST_CD "
        strSQL &= "         ,ITTSSH.SSH_MSE_CD"
        strSQL &= "         ,ITTSSH.SSH_SEI_CD"
        strSQL &= "         ,ITTSSH.SSH_NOU_DT"
        strSQL &= "         ,ITTSSH.SSH_DEN_NO"
        strSQL &= "         ,ITTSSH.SSH_REN_NO"
        strSQL &= "         ,ITTSSM.SSM_GYO_NO"

        With ITZ99Z.p_ITZ09D
            ' If the rows cannot be read, the function returns False before the transaction is
            ' opened.
            If .OpenDataSet(dsWk, "SSHM", strSQL) = False Then
                Return False
            End If

            .BeginTrans()
            ' The loop runs one step past the last row. The final pass, with i equal to Count,
            ' reads no row and exists only to write the last header's value.
            For i = 0 To dsWk.Tables("SSHM").Rows.Count
                ''一番目の行で集計されており、次のKEYが変わった場合、
                ''XXXX.DSM_BAI_GAK = 集計しておいた値の設定をおこない、
                ''集計を加算する
                If i <> dsWk.Tables("SSHM").Rows.Count Then
                    drWk = dsWk.Tables("SSHM").Rows(i)
                End If
                ' Writes the previous header's value when the loop is past the end or any key
                ' column differs from the previous row. The i <> 0 test stops the first row from
                ' writing, since no previous header exists yet. For rows A1, A2, B1: i=0 and i=1
                ' only accumulate A, i=2 writes A and starts B, and i=3 writes B.
                If i = dsWk.Tables("SSHM").Rows.Count _
                OrElse ((l_OldBST_CD <> drWk("SSH_BST_CD") _
                Or l_OldMSE_CD <> drWk("SSH_MSE_CD") _
                Or l_OldSEI_CD <> drWk("SSH_SEI_CD") _
                Or l_OldNOU_DT <> drWk("SSH_NOU_DT") _
                Or l_OldDEN_NO <> drWk("SSH_DEN_NO") _
                Or l_OldREN_NO <> drWk("SSH_REN_NO") & "") And i <> 0) Then
                    ' The UPDATE targets the previous key and is also limited to this run's
                    ' SSH_SHS_DT, so only headers of this run change.
                    strSQL = "UPDATE ITTSSH SET "
                    strSQL &= " ITTSSH.SSH_JYO_KBN = '" & WK_JYO_KBN & "'"
                    strSQL &= " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' " & vbNewLine
                    strSQL &= " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
                    strSQL &= " AND   ITTSSH.SSH_BST_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(l_OldBST_CD) & "' " & vbNewLine
                    strSQL &= " AND   ITTSSH.SSH_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(l_OldMSE_CD) & "'" & vbNewLine
                    strSQL &= " AND   ITTSSH.SSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(l_OldSEI_CD) & "'" & vbNewLine
                    strSQL &= " AND   ITTSSH.SSH_NOU_DT = " & ITZ99Z.p_ITZ09A.ReSNGL(l_OldNOU_DT) & "" & vbNewLine
                    strSQL &= " AND   ITTSSH.SSH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(l_OldDEN_NO) & "'" & vbNewLine
                    strSQL &= " AND   ITTSSH.SSH_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(l_OldREN_NO) & "'" & vbNewLine
                    strSQL &= " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbNewLine
                    strSQL &= " AND   ITTSSH.SSH_DEL_F  = 0 " & vbNewLine
                    If .Execute(strSQL) = False Then
                        .RollbackTrans()
                        Return False
                    End If

                    ' Reset after each write so that the next header starts from '0'.
                    WK_JYO_KBN = "0"
                End If

                ' SSH_STE_KBN comes from the header and repeats on every row of it, so '2' is set
                ' on each of that header's rows. The difference tests are checked only when
                ' SSH_STE_KBN is empty or '0', and a '1' holds until the write for that header. On
                ' the final pass this runs once more on the last row, which has no effect because
                ' nothing is written afterwards.
                If drWk("SSH_STE_KBN") & "" <> "" And drWk("SSH_STE_KBN") & "" <> "0" Then
                    WK_JYO_KBN = "2"
                ElseIf LP_IsDiff(drWk("SSH_TCY_DT"), drWk("SSH_SJU_DT")) _
                Or LP_IsDiff(drWk("SSH_NGK_GOU"), drWk("SSH_SNG_GOU")) _
                Or LP_IsDiff(drWk("SSM_SU"), drWk("SSM_SIR_SU")) _
                Or LP_IsDiff(drWk("SSM_GEN_GAK"), drWk("SSM_SNS_GAK")) Then
                    ' Any one differing pair is enough: SSH_TCY_DT against SSH_SJU_DT, SSH_NGK_GOU
                    ' against SSH_SNG_GOU, SSM_SU against SSM_SIR_SU, or SSM_GEN_GAK against
                    ' SSM_SNS_GAK. For example, SSM_SU 10 with SSM_SIR_SU 8 gives '1'.
                    WK_JYO_KBN = "1"
                End If

                ' The keys are saved as text, with DBNull becoming empty text, for the next row's
                ' comparison and for the WHERE of the next write.
                l_OldBST_CD = drWk("SSH_BST_CD") & ""
                l_OldMSE_CD = drWk("SSH_MSE_CD") & ""
                l_OldSEI_CD = drWk("SSH_SEI_CD") & ""
                l_OldNOU_DT = drWk("SSH_NOU_DT") & ""
                l_OldDEN_NO = drWk("SSH_DEN_NO") & ""
                l_OldREN_NO = drWk("SSH_REN_NO") & ""
            Next
            ' Commits all header writes at once. A failed UPDATE earlier in the loop rolls all of
            ' them back instead.
            .CommitTrans()
        End With

        Return True

    End Function


End Class

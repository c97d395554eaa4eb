' Runs a Windows form that prints two reports from the ITTSSH header table and its ITTSSM and
' ITTSSS detail tables, limited to the chain and vendor held in the shared ITZ99Z object. On load
' it reads the ITCP/PRISATRO08 configuration, fills the filter combos from the database and resets
' every choice. The toolbar handler validates the filters. For each chosen report it then looks up
' schema and layout paths, builds SQL from the combos and fills dsTemp row by row, then hands
' dsTemp to ClsITZ014 to preview or print. After a print with rdoUnissue or rdoRyoho selected,
' LPblnUpdSSH rebuilds the same filters into an UPDATE that stamps that report's issue column. The
' two SELECT builders, the dataset builders and the update all read the same radio and combo
' state, so their filter code has to change together.
Imports System.Data.SqlTypes
Imports System.ComponentModel
Imports System.Data.OleDb
Imports ITZP

''' ********************************************************************************
'''　処理名　　：出荷案内データ作成処理
'''　クラス名　：ClsPRISATRO081
'''　機能概要　：出荷案内データ作成処理
'''
'''　　備考　　：
'''  　作成日　：2004/10/18
''' <changeHistory>
''' 2008/08/07 発行日,発行時間が以前で取れない事を修正
''' </changeHistory>
'''
''' ********************************************************************************

Public Class ClsPRISATRO081
    Inherits ITZP.ClsITZ016      '帳票共通
    '***************************************************************************
    '*   内部変数定義
    '***************************************************************************
    '　クラス定義
    Private ITZ99Z As ITZP.ClsITZ99Z                     'Function class
    Private PRISATRO099 As ClsPRISATRO099
    ''' <summary>
    ''' Set from the REPORT configuration value of the current report ID, once per report in the
    ''' toolbar loop and once in PrintReport, always joined to ITZ99Z.p_strReportPath.
    ''' </summary>
    Private strReportPath As String                     '帳票パス格納
    ''' <summary>
    ''' The report IDs are also the keys for the SCHEMA and REPORT configuration lookups and the
    ''' selector in LPblnUpdSSH. ID1 pairs with LPblnCreateDS_SsnPru and the SSH_PRF_DT column, and
    ''' ID2 pairs with LPblnCreateDS_SHU and the SSH_SHH_DT column.
    ''' </summary>
    Private strReportID1 As String = "RptPRISATRO032"        '帳票ID
    Private strReportID2 As String = "RptPRISATRO042"        '帳票ID
    Private Const c_intKAIJO As Integer = 0             '帳票用解除ボタン押下時
    Private Const c_intPRINT As Integer = 1             '帳票用OKボタン押下時
    ''' <summary>
    ''' Compared with the index of the clicked toolbar button. Index 2 opens the prepared report as
    ''' a modal dialog, and index 1 prints it directly.
    ''' </summary>
    Private Const c_intPREPRINT As Integer = 2          '帳票印刷前処理用OKボタン押下時
    ''' <summary>
    ''' These are the keyword entries of the three To combos. The SQL builders, LPblnUpdSSH and
    ''' LPblnDataCheck compare the To text with these constants, so the combo entries and these
    ''' values must stay identical.
    ''' </summary>
    Private Const c_strNOMI As String = "のみ"          'コンボボックス日付範囲選択項目
    Private Const c_strIZEN As String = "以前"          'コンボボックス日付範囲選択項目
    Private Const c_strIKOU As String = "以降"          'コンボボックス日付範囲選択項目
    ''' <summary>
    ''' Upper bounds substituted for 以前 and 以降 in the numeric delivery and ship date ranges.
    ''' 99999999 is the largest eight-digit value and fits in an Integer.
    ''' </summary>
    Private Const c_intMINDT As Integer = 0             '開始データ
    Private Const c_intMAXDT As Integer = 99999999      '終了データ
    ''' <summary>
    ''' Set per report in the toolbar loop before a dataset builder runs. Both builders pass it to
    ''' ReadXmlSchema, so calling a builder before this is set reads the previous report's schema or
    ''' none.
    ''' </summary>
    Private strSchemaPath As String                     'スキーマファイルパス
    ''' <summary>
    ''' Replaced by each dataset builder and then handed to PrepareReport. PrintReport also reads
    ''' it, so it always holds the most recently built report's rows.
    ''' </summary>
    Public dsTemp As New DataSet                        'データセット
    ''' <summary>
    ''' The row being filled by a dataset builder. It is added to the first table of dsTemp at the
    ''' end of each reader row.
    ''' </summary>
    Public tempDR As DataRow                            'データセット行
    ''' <summary>
    ''' Timestamp text built at the start of LPblnUpdSSH and written into both the issue column and
    ''' SSH_UPD_DT.
    ''' </summary>
    Private strNow As String                            '現在時刻

    ''' <summary>
    ''' Stand-alone construction creates its own ITZ99Z (with False) and PRISATRO099.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Windows フォーム デザイナでこのフォームをデザインするために必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        PRISATRO099 = New ClsPRISATRO099
    End Sub

    ''' <summary>
    ''' Opened from another screen, this form shares the caller's ITZ99Z and PRISATRO099, so chain,
    ''' vendor and path settings come from that caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099)
        MyBase.New()
        'Windows フォーム デザイナでこのフォームをデザインするために必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099

    End Sub

    '***************************************************************************
    '*   フォームロードイベント
    '***************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Order matters here. The base load runs first, then the ITCP/PRISATRO08 configuration is
        ' loaded and applied to the form and to each control, then the combos are filled. If
        ' the configuration cannot be loaded, the method returns before the combos are filled
        ' and before the start entry is written to the operation history.
        MyBase.OnLoad(e)

        'デザイナーとDBフィールド長範囲チェック
        With ITZ99Z.p_ITZ09E

            If .GetConfFile("ITCP", "PRISATRO08") = False Then
                Exit Sub
            End If

            ' SetFrmProp and each SetCtlProp take their settings from the first table of
            ' p_dsFuncConf, which GetConfFile has just filled. Only the controls named here
            ' receive configured properties, so a control added to the form needs its own call.
            Call .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))      'フォームプロパティ設定
            Call .SetCtlProp(Me.Name, Me.grpTyohyo, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.rdoSouPru, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.rdoSyuList, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.rdoPrintRyoho, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.grpTaisyo, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.rdoUnissue, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.rdoReissue, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.rdoRyoho, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.grpZyoken, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.lblSeiKai, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.cboSeiKai, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.lblShsDt, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.cboShsDtFrom, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.cboShsDtTo, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.lblNou, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.cboNouFrom, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.cboNouTo, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.lblSyu, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.cboSyuFrom, .p_dsFuncConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.cboSyuTo, .p_dsFuncConf.Tables(0))

        End With

        Call LP_InitForm()  'データセット用プロポティ設定
        Me.Refresh()

        ' The start entry uses the name from GetFormName plus 開始, together with the chain and
        ' vendor codes and names. OnClosed writes the matching 終了 entry with the same values.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    ''' <summary>
    ''' Fills the combos before resetting the selections. LPSubInit sets SelectedIndex to 0 on every
    ''' combo, and that works only once each list holds at least one item. The To combos always do,
    ''' through their four fixed entries.
    ''' </summary>
    Private Sub LP_InitForm()
        Call LPblnSetcboDate()  'コンボボックスデータセット
        Call LPSubInit()        'データセット用プロポティ設定

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        MyBase.OnClosing(e)
    End Sub

    '*************************************************************************************
    '　機能：フォームクローズ時処理
    '　引数：e As EventArgs - イベント情報
    '　戻値：なし
    '*************************************************************************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        'Function COMP Unload
        ITZ99Z.p_ITZ09E.DropConfData("ITCP", "PRISATRO08")
        ' DropConfData above releases the configuration that OnLoad loaded under the same
        ' ITCP/PRISATRO08 keys. This end entry is written even when OnLoad returned early because
        ' GetConfFile failed, so the history can then hold an end entry without a start.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    '***************************************************************************
    '   各ボタンクリックイベント
    '***************************************************************************
    Protected Shadows Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        '変数定義
        Dim strReportID As String       '帳票ID 
        ' Holds the report ID of the current loop pass, not a counter: strReportID1 on the first
        ' pass and strReportID2 on the second.
        Dim i As String                 'ループ用
        Dim drSchema() As DataRow       'スキーマファイル情報
        ' Handed to the ClsITZ014 constructor. It becomes True only when button 2 is pressed with
        ' every filter empty. Button 1 with empty filters asks for confirmation instead and leaves
        ' it at its initial False.
        Dim blnSkip As Boolean          '条件指定省略フラグ
        ' Declared as Object, so each use casts it to ClsITZ014 or to Form.
        Dim objReport As Object         'レポートオブジェクト
        Dim strTemp As String = ""      'テンポラリー 

        '******************************************************************************
        'クリックされたボタンはどれか
        '******************************************************************************
        Select Case CType(sender, System.Windows.Forms.ToolBar).Name

            ' This handler serves both toolbars, and the sender's Name picks the branch. The Exit
            ' toolbar only closes the form, and OnClosed then drops the configuration and writes
            ' the end entry.
            Case "ctlToolBar_Exit"                                      'Exitボタンの処理
                '******************************************************************************
                'このFunctionを終了する
                '******************************************************************************
                Me.Close()

            Case "ctlToolBar"                                           'ToolBarボタンの処理
                '******************************************************************************
                '処理実行
                'button押下時の処理
                '******************************************************************************
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)

                    ' Clear resets the radios and combo selections through LPSubInit. It does not
                    ' re-run the combo queries, so the lists keep what was loaded when the form
                    ' opened.
                    Case 0                                              'クリアボタンクリック
                        Call LPSubInit()                                '初期化処理の呼び出し

                    ' Buttons 1 and 2 share validation and the report loop and differ only after
                    ' PrepareReport. Index 2, which equals c_intPREPRINT, shows the report form
                    ' modally, and index 1 calls PrintReport on it at once.
                    Case 1, 2 'プレビュー or プリントボタンクリック
                        '*********************************************************
                        '入力チェック
                        '*********************************************************
                        If Trim(Me.cboSeiKai.Text) = String.Empty And _
                           Trim(Me.cboShsDtFrom.Text) = String.Empty And _
                           Trim(Me.cboShsDtTo.Text) = String.Empty And _
                           Trim(Me.cboNouFrom.Text) = String.Empty And _
                           Trim(Me.cboNouTo.Text) = String.Empty And _
                           Trim(Me.cboSyuFrom.Text) = String.Empty And _
                           Trim(Me.cboSyuTo.Text) = String.Empty Then

                            ' With no filter chosen, button 1 asks before running. Answering No
                            ' leaves the handler before validation, and nothing is queried or
                            ' printed. Button 2 skips the question and sets blnSkip instead.
                            If e.Button.Equals(ctlToolBar.Buttons.Item(1)) Then
                                If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "出力条件を指定していません。" & vbCrLf _
                                                               & "全件印刷されますがよろしいでしょうか。", Me.Text) = MsgBoxResult.No Then '
                                    Exit Sub
                                End If
                            Else
                                blnSkip = True
                            End If
                        Else
                            blnSkip = False
                        End If


                        'エラーチェック処理部
                        If LPblnDataCheck() = False Then Exit Sub

                        '*********************************************************
                        '帳票印刷呼出
                        '*********************************************************
                        '◎対象件数分繰返す
                        For intCnt As Integer = 1 To 2 'レポートの数 
                            ' Each pass handles one report. Pass 1 runs only when rdoSouPru or
                            ' rdoPrintRyoho is checked, and pass 2 only when rdoSyuList or
                            ' rdoPrintRyoho is. Otherwise GoTo CONTINUE_NEXT jumps to Next. With
                            ' both reports chosen, report 1 is fully printed and stamped before
                            ' report 2's SQL runs. Each report stamps its own column, so stamping
                            ' report 1 does not change which rows report 2 selects.
                            Select Case intCnt
                                Case 1
                                    If rdoSouPru.Checked = True Or rdoPrintRyoho.Checked = True Then
                                        i = strReportID1
                                    Else
                                        GoTo CONTINUE_NEXT
                                    End If
                                Case 2
                                    If rdoSyuList.Checked = True Or rdoPrintRyoho.Checked = True Then
                                        i = strReportID2
                                    Else
                                        GoTo CONTINUE_NEXT
                                    End If
                            End Select

                            '*********************************************************
                            'スキーマファイル
                            '*********************************************************
                            strSchemaPath = String.Empty
                            ' The SCHEMA value under REPORT for this report ID is taken from the
                            ' system configuration table and joined to ITZ99Z.p_strSchemaPath. The
                            ' result goes into the strSchemaPath field, which the dataset builders
                            ' read, so this lookup must stay ahead of them.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", i, _
                                                         "SCHEMA", _
                                                          ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSchema) = True Then

                                If Not IsDBNull(drSchema(0)("VALUE")) Then
                                    strTemp = drSchema(0)("VALUE")
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strTemp)
                                End If
                            End If
                            ' A missing schema ends the whole handler. With both reports chosen, a
                            ' missing schema for report 1 therefore also stops report 2.
                            If strSchemaPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)  '一般:メッセージ
                                Me.Enabled = True
                                Exit Sub
                            End If

                            '*****************************************************
                            '・対象データの読込み
                            '*****************************************************
                            Select Case intCnt
                                ' The radio test repeats the pass filter above and always holds
                                ' here. A False result for report 1 moves on to report 2, while a
                                ' False result for report 2 leaves the handler. In both cases the
                                ' builder has already shown its own message.
                                Case 1
                                    If rdoSouPru.Checked = True Or rdoPrintRyoho.Checked = True Then
                                        If LPblnCreateDS_SsnPru(LPstrMakeSQL_SsnPru()) = False Then
                                            Me.Enabled = True
                                            GoTo CONTINUE_NEXT
                                        End If
                                    End If
                                Case 2
                                    If rdoSyuList.Checked = True Or rdoPrintRyoho.Checked = True Then
                                        If LPblnCreateDS_SHU(LPstrMakeSQL_SHU()) = False Then
                                            Me.Enabled = True
                                            Exit Sub
                                        End If
                                    End If
                            End Select
                            ' Input stays disabled until the final Me.Enabled = True. This also
                            ' keeps the radios and combos unchanged between building the SELECT
                            ' and the LPblnUpdSSH call that reads them again.
                            Me.Enabled = False

                            '==========================
                            '帳票パス名（REPORTS配下）
                            '==========================
                            strReportPath = String.Empty
                            ' The layout path comes from the REPORT value under the same report
                            ' ID, joined to ITZ99Z.p_strReportPath. drSchema is reused from the
                            ' schema lookup and overwritten here.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", i, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSchema) = True Then

                                If Not IsDBNull(drSchema(0)("VALUE")) Then
                                    strTemp = drSchema(0)("VALUE")
                                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strTemp)
                                End If
                            End If
                            ' A missing layout shows message 5, and the loop goes on to the next
                            ' report. A missing schema, by contrast, ends the handler.
                            If strReportPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text) 'メッセージ表示
                            Else
                                ' ClsITZ014 receives the shared ITZ99Z and blnSkip. PrepareReport
                                ' then receives the layout path, the report ID and the dsTemp that
                                ' was just built.
                                objReport = New ITZP.ClsITZ014(ITZ99Z, blnSkip)
                                Call CType(objReport, ITZP.ClsITZ014).PrepareReport(strReportPath, i, dsTemp)
                                'Button判別
                                If ctlToolBar.Buttons.IndexOf(e.Button) = c_intPREPRINT Then
                                    ' The dialog is modal, so the check below runs only after it
                                    ' closes. The stamp is written only when
                                    ' ITZ99Z.p_ITZ014_IsPrinted is True at that point.
                                    CType(objReport, System.Windows.Forms.Form).ShowDialog()
                                    If ITZ99Z.p_ITZ014_IsPrinted = True Then
                                        ' Issue times are stamped only when rdoUnissue or rdoRyoho
                                        ' is checked. With rdoReissue alone, a print leaves the
                                        ' issue column as it is.
                                        If rdoUnissue.Checked = True Or rdoRyoho.Checked = True Then
                                            ' A failed update only shows message 91. The printout
                                            ' stands, and the loop continues with the next report.
                                            If LPblnUpdSSH(i) = False Then
                                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "帳票発行日時の更新に失敗しました。", Me.Text)  'メッセージ表示
                                            End If
                                        End If
                                    End If

                                Else


                                    ' Direct print for button 1. The stamping rule is the same as
                                    ' after the dialog.
                                    CType(objReport, ITZP.ClsITZ014).PrintReport()
                                    If ITZ99Z.p_ITZ014_IsPrinted = True Then
                                        If rdoUnissue.Checked = True Or rdoRyoho.Checked = True Then
                                            If LPblnUpdSSH(i) = False Then
                                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "帳票発行日時の更新に失敗しました。", Me.Text)  'メッセージ表示
                                            End If
                                        End If
                                    End If

                                End If
                                ' Released on every path that created it, before the next pass
                                ' builds a fresh instance.
                                CType(objReport, ITZP.ClsITZ014).Dispose()

                            End If
' Target of the GoTo jumps. Reaching it only advances the loop to the next report.
CONTINUE_NEXT:
                        Next
                End Select

        End Select
        ' Restores input after the loop. The early exits either happen before Enabled was turned
        ' off or set it back themselves.
        Me.Enabled = True

    End Sub

    '***************************************************************************
    '   SQL作成（送信プルーフリスト）
    '***************************************************************************
    Private Function LPstrMakeSQL_SsnPru() As String
        '-------------------------
        '送信プルーフリスト
        '-------------------------
        Dim sbuSQL As String = "SELECT "

        ' A plain SELECT that returns one row per joined header, line and ITTSSS combination.
        ' LPblnCreateDS_SsnPru reads these columns by name, so a column dropped here fails there
        ' at run time.
        sbuSQL &= " ITTSSH.SSH_SYA_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_BST_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_MSE_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_SEI_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_TRI_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_NOU_DT   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_DEN_NO   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_REN_NO   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_SHU_DT   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_DNH_KBN  " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_MSE_NM   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_SYA_NM   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_SEI_NM   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_HSI_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_NOS_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_NOS_NM   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_OKR_NO   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_USO_REN  " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_TNH_DT   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_SHS_DT   " & vbCrLf

        sbuSQL &= ",ITTSSM.SSM_GYO_NO   " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_JAN_CD   " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_HSH_CD   " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_SHO_CD   " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_SHO_KANA " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_IRISU    " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_HTN_KBN  " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_HTN_SU   " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_SU       " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_HTK_KBN  " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_SEI_DT   " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_SEI_GYO  " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_SHO_DT   " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_KPN_RYU  " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_GEN_TAN  " & vbCrLf
        sbuSQL &= ",ITTSSM.SSM_GEN_GAK  " & vbCrLf

        sbuSQL &= ",ITTSSS.SSS_SEI_DT   " & vbCrLf
        sbuSQL &= ",ITTSSS.SSS_SHO_DT   " & vbCrLf
        sbuSQL &= ",ITTSSS.SSS_STN_SU   " & vbCrLf
        sbuSQL &= ",ITTSSS.SSS_SU       " & vbCrLf
        ' Both joins are LEFT JOINs on the eight shared key columns, and ITTSSS also matches the
        ' line number SSM_GYO_NO. A line with several ITTSSS rows yields one result row each, and
        ' a line with none still appears with NULL ITTSSS columns.
        sbuSQL &= " FROM ( ITTSSH " & vbCrLf
        sbuSQL &= " LEFT JOIN ITTSSM " & vbCrLf
        sbuSQL &= " ON  (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD)  " & vbCrLf
        sbuSQL &= " AND (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD)  " & vbCrLf
        sbuSQL &= " AND (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD)  " & vbCrLf
        sbuSQL &= " AND (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD)  " & vbCrLf
        sbuSQL &= " AND (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD)  " & vbCrLf
        sbuSQL &= " AND (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT)  " & vbCrLf
        sbuSQL &= " AND (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO)  " & vbCrLf
        sbuSQL &= " AND (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO)) " & vbCrLf
        sbuSQL &= " LEFT JOIN ITTSSS " & vbCrLf
        sbuSQL &= " ON  (ITTSSM.SSM_SYA_CD = ITTSSS.SSS_SYA_CD)  " & vbCrLf
        sbuSQL &= " AND (ITTSSM.SSM_BST_CD = ITTSSS.SSS_BST_CD)  " & vbCrLf
        sbuSQL &= " AND (ITTSSM.SSM_MSE_CD = ITTSSS.SSS_MSE_CD)  " & vbCrLf
        sbuSQL &= " AND (ITTSSM.SSM_SEI_CD = ITTSSS.SSS_SEI_CD)  " & vbCrLf
        sbuSQL &= " AND (ITTSSM.SSM_TRI_CD = ITTSSS.SSS_TRI_CD)  " & vbCrLf
        sbuSQL &= " AND (ITTSSM.SSM_NOU_DT = ITTSSS.SSS_NOU_DT)  " & vbCrLf
        sbuSQL &= " AND (ITTSSM.SSM_DEN_NO = ITTSSS.SSS_DEN_NO)  " & vbCrLf
        sbuSQL &= " AND (ITTSSM.SSM_REN_NO = ITTSSS.SSS_REN_NO)  " & vbCrLf
        sbuSQL &= " AND (ITTSSM.SSM_REN_NO = ITTSSS.SSS_REN_NO)  " & vbCrLf
        sbuSQL &= " AND (ITTSSM.SSM_GYO_NO = ITTSSS.SSS_GYO_NO)  " & vbCrLf

        ' The chain and vendor codes from ITZ99Z limit every query, update and combo list in this
        ' form to one chain and one vendor.
        sbuSQL &= " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        sbuSQL &= " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf

        '未発行、発行済条件
        If rdoReissue.Checked = True Then
            ' rdoReissue keeps headers whose SSH_PRF_DT is set, rdoUnissue keeps those where it is
            ' NULL, and rdoRyoho adds no condition. SSH_PRF_DT is the column LPblnUpdSSH stamps
            ' for report 1.
            sbuSQL &= " AND ITTSSH.SSH_PRF_DT IS NOT NULL " & vbCrLf
        ElseIf rdoUnissue.Checked = True Then
            sbuSQL &= " AND ITTSSH.SSH_PRF_DT IS NULL " & vbCrLf
        End If

        '生協
        If Trim(cboSeiKai.Text) <> "" Then
            ' The cboSeiKai text must have the form code:name. The part before the first colon is
            ' matched to SSH_HSI_CD and the part after it to SSH_SEI_NM, each trimmed and with
            ' single quotes doubled. Text without a colon has no element 1, so the Split index
            ' throws. A name that itself contains a colon is cut at that colon.
            sbuSQL &= " AND ITTSSH.SSH_HSI_CD = '" & Replace(Trim(cboSeiKai.Text.Split(":"c)(0)), "'", "''") & "'" & vbCrLf
            sbuSQL &= " AND ITTSSH.SSH_SEI_NM = '" & Replace(Trim(cboSeiKai.Text.Split(":"c)(1)), "'", "''") & "'" & vbCrLf
        End If

        '処理対象
        If Trim(cboShsDtFrom.Text) <> String.Empty Then
            ' Send-time rules: From alone or From with のみ gives equality, 以前 gives <= From, 以降
            ' gives >= From, and a second time gives BETWEEN. Both sides go through Format with
            ' 'yyyyMMdd hh:mm', the same pattern that fills these combos, so the values compare as
            ' text of equal length. The nine-space blank entry of the To combo trims to empty and
            ' takes the equality branch below.
            If Trim(cboShsDtTo.Text) <> String.Empty Then
                Select Case Trim(cboShsDtTo.Text)
                    Case c_strNOMI  'のみ
                        sbuSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                        sbuSQL &= "Format('" & (Trim(cboShsDtFrom.Text)) & "','yyyyMMdd hh:mm')" & vbCrLf

                    Case c_strIZEN  '以前
                        sbuSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') <= "
                        sbuSQL &= "Format('" & Trim(cboShsDtFrom.Text) & "','yyyyMMdd hh:mm')" & vbCrLf

                    Case c_strIKOU  '以降
                        sbuSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') >= "
                        sbuSQL &= "Format('" & Trim(cboShsDtFrom.Text) & "','yyyyMMdd hh:mm')" & vbCrLf

                    Case Else
                        sbuSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') BETWEEN "
                        sbuSQL &= "Format('" & Trim(cboShsDtFrom.Text) & "','yyyyMMdd hh:mm') AND "
                        sbuSQL &= "Format('" & Trim(cboShsDtTo.Text) & "','yyyyMMdd hh:mm')" & vbCrLf

                End Select
            Else
                sbuSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                sbuSQL &= "Format('" & Trim(cboShsDtFrom.Text) & "','yyyyMMdd hh:mm')" & vbCrLf

            End If

        Else
            ' From empty with a time in To filters on that single value. From empty with a keyword
            ' never reaches this point, because LPblnDataCheck rejects that pair first.
            If Trim(cboShsDtTo.Text) <> String.Empty Then
                sbuSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                sbuSQL &= "Format('" & Trim(cboShsDtTo.Text) & "','yyyyMMdd hh:mm')" & vbCrLf
            End If

        End If

        '訂正後納品日
        Dim intNouDtTo As Integer
        ' Delivery dates are numbers written without quotes. のみ copies From into the upper bound,
        ' 以前 uses c_intMINDT and 以降 uses c_intMAXDT. A To date is converted to Integer, which
        ' throws if its text is not numeric. Example: From 11112222 with 以降 gives BETWEEN 11112222
        ' AND 99999999, and with 以前 it gives BETWEEN 11112222 AND 0, with the bounds kept in that
        ' order.
        If Trim(cboNouFrom.Text) <> String.Empty Then
            If Trim(cboNouTo.Text) <> String.Empty Then
                Select Case Trim(cboNouTo.Text)
                    Case c_strNOMI  'のみ
                        intNouDtTo = Trim(cboNouFrom.Text)

                    Case c_strIZEN  '以前
                        intNouDtTo = c_intMINDT

                    Case c_strIKOU  '以降
                        intNouDtTo = c_intMAXDT

                    Case Else
                        intNouDtTo = Trim(cboNouTo.Text)

                End Select

                sbuSQL &= "AND ITTSSH.SSH_TNH_DT BETWEEN " & Trim(cboNouFrom.Text) & " AND " & intNouDtTo & "" & vbCrLf

            Else
                ' With To empty, or set to the blank entry, the filter is exact equality on From.
                sbuSQL &= "AND   ITTSSH.SSH_TNH_DT = " & Trim(cboNouFrom.Text) & vbCrLf

            End If

        Else
            If Trim(cboNouTo.Text) <> String.Empty Then
                sbuSQL &= "AND   ITTSSH.SSH_TNH_DT = " & Trim(cboNouTo.Text) & vbCrLf

            End If

        End If

        '出荷日
        Dim intSyuDtTo As Integer
        ' The ship date SSH_SHU_DT follows the same rules as the delivery date, with its own
        ' upper-bound variable.
        If Trim(cboSyuFrom.Text) <> String.Empty Then
            If Trim(cboSyuTo.Text) <> String.Empty Then
                Select Case Trim(cboSyuTo.Text)
                    Case c_strNOMI  'のみ
                        intSyuDtTo = Trim(cboSyuFrom.Text)

                    Case c_strIZEN  '以前
                        intSyuDtTo = c_intMINDT

                    Case c_strIKOU  '以降
                        intSyuDtTo = c_intMAXDT

                    Case Else
                        intSyuDtTo = Trim(cboSyuTo.Text)

                End Select

                sbuSQL &= "AND ITTSSH.SSH_SHU_DT BETWEEN " & Trim(cboSyuFrom.Text) & " AND " & intSyuDtTo & "" & vbCrLf

            Else
                sbuSQL &= "AND   ITTSSH.SSH_SHU_DT = " & Trim(cboSyuFrom.Text) & vbCrLf

            End If

        Else
            If Trim(cboSyuTo.Text) <> String.Empty Then
                sbuSQL &= "AND   ITTSSH.SSH_SHU_DT = " & Trim(cboSyuTo.Text) & vbCrLf

            End If

        End If

        ' Headers flagged deleted or with SSH_TCY_DT equal to 0 are excluded. The combo queries
        ' and LPblnUpdSSH apply the same two conditions, so the lists, the report and the stamps
        ' cover the same headers.
        sbuSQL &= " AND ITTSSH.SSH_DEL_F = 0 " & vbCrLf       '削除フラグが立っているデータは除く
        sbuSQL &= " AND ITTSSH.SSH_TCY_DT <> 0 " & vbCrLf   '訂正後翌日納品日が０は除く
        ' These tests read ITTSSM columns. A header whose LEFT JOIN found no detail row has NULL
        ' codes and fails them, so only headers with detail rows reach the report.
        sbuSQL &= " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        sbuSQL &= " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf

        ' The break logic in LPblnCreateDS_SsnPru depends on this order. Rows sharing delivery
        ' date, ship date, HSI, store, NOS code, slip and line must be adjacent for their header
        ' and slip fields to print once per group.
        sbuSQL &= " ORDER BY ITTSSH.SSH_TNH_DT  " & vbCrLf
        sbuSQL &= "         ,ITTSSH.SSH_SHU_DT  " & vbCrLf
        sbuSQL &= "         ,ITTSSH.SSH_HSI_CD  " & vbCrLf
        sbuSQL &= "         ,ITTSSH.SSH_MSE_CD  " & vbCrLf
        sbuSQL &= "         ,ITTSSH.SSH_NOS_CD  " & vbCrLf
        sbuSQL &= "         ,ITTSSH.SSH_DEN_NO  " & vbCrLf
        sbuSQL &= "         ,ITTSSH.SSH_REN_NO  " & vbCrLf
        sbuSQL &= "         ,ITTSSM.SSM_GYO_NO  " & vbCrLf
        sbuSQL &= "         ,ITTSSS.SSS_SEI_GYO " & vbCrLf

        LPstrMakeSQL_SsnPru = sbuSQL
    End Function

    '***************************************************************************
    '　機能：データセット作成（送信プルーフ）
    '　引数：String strSQL    - SQL文字列
    '　戻値：True   --> 取得データあり
    '　　　：False  --> 取得データなし
    '***************************************************************************
    Public Function LPblnCreateDS_SsnPru(ByVal strSQL As String) As Boolean

        ' Turns the reader rows into rows of dsTemp's first table, whose RC033 columns come from
        ' the XSD at strSchemaPath. The stroldXXX variables remember the previous row, so repeated
        ' header, slip and line values are written as empty strings. The GRP counters number the
        ' slip and line groups on every row.
        Dim intCountTotal As Integer = 0    '総レコードカウント
        ' Send time of the previous row. When it changes, every other remembered key is reset,
        ' which forces a full header, slip and line number on the next row.
        Dim stroldSSH_SHS_DT As String = ""
        Dim intGrp1 As Integer = 0
        Dim intGrp2 As Integer = 0
        Dim intGrp3 As Integer = 0
        Dim intTNH_DT As Integer = 0
        Dim stroldOKR_NO As String = ""
        Dim stroldUSO_REN As String = ""
        Dim intSHU_DT As Integer = 0
        Dim stroldSSH_HSI_CD As String = ""
        Dim stroldSSH_MSE_CD As String = ""
        Dim stroldSSH_NOS_CD As String = ""
        Dim stroldSSH_SEI_NM As String = ""
        Dim stroldSSH_MSE_NM As String = ""
        Dim stroldSSH_NOS_NM As String = ""
        Dim stroldSSH_DEN_NO As String = ""
        Dim stroldSSH_REN_NO As String = ""
        Dim stroldSSM_GYO_NO As Integer = 0
        '*********************************************************************
        'データセットテーブル定義
        '*********************************************************************
        dsTemp = Nothing
        dsTemp = New DataSet
        ' Replacing dsTemp drops any rows built for the other report. The schema read here defines
        ' the RC033 columns that the code below assigns, and a name missing from it throws on
        ' assignment.
        dsTemp.ReadXmlSchema(strSchemaPath)

        '*********************************************************************
        'データ取得処理部
        '*********************************************************************
        With ITZ99Z.p_ITZ09D
            Try
                ' p_oleRdr is the reader field of p_ITZ09D. It is opened with the SQL passed in,
                ' and after the loop it is closed and set to Nothing.
                If .OpenReader(.p_oleRdr, strSQL) = True Then
                    While .p_oleRdr.Read

                        tempDR = dsTemp.Tables(0).NewRow

                        ' A NULL send time gives empty text. Otherwise the date goes to
                        ' EditDateSrash as yyMMdd text, and the time is appended as HH:mm. When
                        ' Format does not return a four-character year, the yyMMdd text first goes
                        ' through GetSeireki with the p_dsiTeranConf table, and characters 3 to 8
                        ' of its result are used.
                        If Not IsDBNull(.p_oleRdr("SSH_SHS_DT")) Then
                            If Format(.p_oleRdr("SSH_SHS_DT"), "yyyy").Length < 4 Then
                                tempDR("RC033_SHS_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki((Format(.p_oleRdr("SSH_SHS_DT"), "yyMMdd")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(.p_oleRdr("SSH_SHS_DT"), "HH:mm")
                            Else
                                tempDR("RC033_SHS_DT") = ITZ99Z.p_ITZ09B.EditDateSrash((Format(.p_oleRdr("SSH_SHS_DT"), "yyMMdd"))) & " " & Format(.p_oleRdr("SSH_SHS_DT"), "HH:mm")
                            End If
                        Else
                            tempDR("RC033_SHS_DT") = String.Empty
                        End If

                        tempDR("RC033_TRI_CD") = ITZ99Z.p_strVenderCD   '取引先コード
                        tempDR("RC033_TRI_NM") = ITZ99Z.p_strVenderNM   '取引先名
                        tempDR("RC033_SYA_CD") = .GetString(.p_oleRdr, "SSH_SYA_CD")    '社コード
                        tempDR("RC033_SYA_NM") = .GetString(.p_oleRdr, "SSH_SYA_NM")    '社名

                        ' The comparison uses GetString, so the remembered value is the reader's
                        ' text form of the send time, not the formatted text written above.
                        If stroldSSH_SHS_DT <> .GetString(.p_oleRdr, "SSH_SHS_DT") Then
                            stroldSSH_SHS_DT = .GetString(.p_oleRdr, "SSH_SHS_DT")
                            intTNH_DT = 0
                            stroldOKR_NO = ""
                            stroldUSO_REN = ""
                            intSHU_DT = 0
                            stroldSSH_HSI_CD = ""
                            stroldSSH_MSE_CD = ""
                            stroldSSH_NOS_CD = ""
                            stroldSSH_SEI_NM = ""
                            stroldSSH_MSE_NM = ""
                            stroldSSH_NOS_NM = ""
                            stroldSSH_DEN_NO = ""
                            stroldSSH_REN_NO = ""
                            stroldSSM_GYO_NO = 0
                        End If

                        ' A change in any of these ten header values starts a new header block:
                        ' the values are remembered and the header columns are filled. Otherwise
                        ' those columns are written as empty strings, so the report shows them
                        ' only on the first row of the block. Example: two adjacent rows with the
                        ' same dates, HSI, store and NOS values give a filled header on the first
                        ' row and blanks on the second.
                        If intTNH_DT <> .GetInt(.p_oleRdr, "SSH_TNH_DT") Or _
                            stroldOKR_NO <> .GetString(.p_oleRdr, "SSH_OKR_NO") Or _
                            stroldUSO_REN <> .GetString(.p_oleRdr, "SSH_USO_REN") Or _
                            intSHU_DT <> .GetInt(.p_oleRdr, "SSH_SHU_DT") Or _
                            stroldSSH_HSI_CD <> .GetString(.p_oleRdr, "SSH_HSI_CD") Or _
                            stroldSSH_MSE_CD <> .GetString(.p_oleRdr, "SSH_MSE_CD") Or _
                            stroldSSH_NOS_CD <> .GetString(.p_oleRdr, "SSH_NOS_CD") Or _
                            stroldSSH_SEI_NM <> .GetString(.p_oleRdr, "SSH_SEI_NM") Or _
                            stroldSSH_MSE_NM <> .GetString(.p_oleRdr, "SSH_MSE_NM") Or _
                            stroldSSH_NOS_NM <> .GetString(.p_oleRdr, "SSH_NOS_NM") Then

                            intTNH_DT = .GetInt(.p_oleRdr, "SSH_TNH_DT")
                            stroldOKR_NO = .GetString(.p_oleRdr, "SSH_OKR_NO")
                            stroldUSO_REN = .GetString(.p_oleRdr, "SSH_USO_REN")
                            intSHU_DT = .GetInt(.p_oleRdr, "SSH_SHU_DT")
                            stroldSSH_HSI_CD = .GetString(.p_oleRdr, "SSH_HSI_CD")
                            stroldSSH_MSE_CD = .GetString(.p_oleRdr, "SSH_MSE_CD")
                            stroldSSH_NOS_CD = .GetString(.p_oleRdr, "SSH_NOS_CD")
                            stroldSSH_SEI_NM = .GetString(.p_oleRdr, "SSH_SEI_NM")
                            stroldSSH_MSE_NM = .GetString(.p_oleRdr, "SSH_MSE_NM")
                            stroldSSH_NOS_NM = .GetString(.p_oleRdr, "SSH_NOS_NM")

                            ' Delivery and ship dates are padded to eight digits with Format
                            ' 00000000 before EditDateSrash. A value shorter than eight digits
                            ' gets leading zeros, and a NULL gives empty text.
                            If IsDBNull(.p_oleRdr("SSH_TNH_DT")) Then
                                tempDR("RC033_NOU_DT") = String.Empty  '納品日
                            Else
                                tempDR("RC033_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_TNH_DT"), "00000000"))  '納品日
                            End If

                            tempDR("RC033_OKR_NO") = .GetString(.p_oleRdr, "SSH_OKR_NO")   '送り状番号
                            tempDR("RC033_USO_REN") = .GetString(.p_oleRdr, "SSH_USO_REN")  '送り状連番

                            If IsDBNull(.p_oleRdr("SSH_SHU_DT")) Then
                                tempDR("RC033_SHU_DT") = String.Empty   '出荷日
                            Else
                                tempDR("RC033_SHU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_SHU_DT"), "00000000"))    '出荷日
                            End If

                            tempDR("RC033_HSI_CD") = .GetString(.p_oleRdr, "SSH_HSI_CD")   '発信者コード
                            tempDR("RC033_MSE_CD") = .GetString(.p_oleRdr, "SSH_MSE_CD")   '店CD

                            ' When SSH_NOS_CD is empty, the SEI code stands in for the delivery
                            ' code. Below, the store name likewise stands in for the delivery
                            ' name.
                            If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                tempDR("RC033_NOS_CD") = .GetString(.p_oleRdr, "SSH_SEI_CD")
                            Else
                                tempDR("RC033_NOS_CD") = .GetString(.p_oleRdr, "SSH_NOS_CD")    '納品先コード
                            End If

                            tempDR("RC033_SEI_NM") = .GetString(.p_oleRdr, "SSH_SEI_NM")    '生協名
                            tempDR("RC033_MSE_NM") = .GetString(.p_oleRdr, "SSH_MSE_NM")    '店名

                            If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                tempDR("RC033_NOS_NM") = .GetString(.p_oleRdr, "SSH_MSE_NM")
                            Else
                                tempDR("RC033_NOS_NM") = .GetString(.p_oleRdr, "SSH_NOS_NM")   '納品先名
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

                        '伝票番号
                        If stroldSSH_REN_NO <> .GetString(.p_oleRdr, "SSH_REN_NO") Or _
                            stroldSSH_DEN_NO <> .GetString(.p_oleRdr, "SSH_DEN_NO") Then

                            ' A new slip, where DEN_NO or REN_NO differs from the previous row,
                            ' increments intGrp2 and shows the slip number, serial and
                            ' SSH_DNH_KBN. Repeat rows leave those three columns empty.
                            intGrp2 += 1
                            tempDR("RC033_DEN_NO") = .GetString(.p_oleRdr, "SSH_DEN_NO")    '伝票番号
                            tempDR("RC033_REN_NO") = .GetString(.p_oleRdr, "SSH_REN_NO")    '連番
                            tempDR("RC033_DNK_KBN") = .GetString(.p_oleRdr, "SSH_DNH_KBN")    '単価区分
                        Else
                            tempDR("RC033_DEN_NO") = "" '伝票番号
                            tempDR("RC033_REN_NO") = "" '連番
                            tempDR("RC033_DNK_KBN") = "" '単価区分
                        End If

                        '商品行番号
                        If stroldSSH_REN_NO <> .GetString(.p_oleRdr, "SSH_REN_NO") Or _
                            stroldSSH_DEN_NO <> .GetString(.p_oleRdr, "SSH_DEN_NO") Or _
                            stroldSSM_GYO_NO <> .GetInt(.p_oleRdr, "SSM_GYO_NO") Then

                            stroldSSM_GYO_NO = .GetInt(.p_oleRdr, "SSM_GYO_NO")
                            intGrp3 += 1
                            tempDR("RC033_GYO_NO") = .GetString(.p_oleRdr, "SSM_GYO_NO")
                        Else
                            tempDR("RC033_GYO_NO") = ""
                        End If


                        ' Detail columns are copied on every row. A line joined to several ITTSSS
                        ' rows therefore repeats its JAN, product and package values.
                        tempDR("RC033_JAN_CD") = .GetString(.p_oleRdr, "SSM_JAN_CD")   'JANコード
                        tempDR("RC033_HSH_CD") = .GetString(.p_oleRdr, "SSM_HSH_CD")   '包装サイズコード
                        tempDR("RC033_SHO_CD") = .GetString(.p_oleRdr, "SSM_SHO_CD")   '商品コード
                        tempDR("RC033_SHO_KANA") = .GetString(.p_oleRdr, "SSM_SHO_KANA") '商品名
                        tempDR("RC033_IRISU") = .GetInt(.p_oleRdr, "SSM_IRISU")    '入数
                        tempDR("RC033_HTN_KBN") = .GetString(.p_oleRdr, "SSM_HTN_KBN")   '返品区分
                        tempDR("RC033_IRISU") = .GetInt(.p_oleRdr, "SSM_IRISU")    '入数
                        tempDR("RC033_HTN_KBN") = .GetString(.p_oleRdr, "SSM_HTN_KBN")   '返品区分
                        tempDR("RC033_HUT_KBN") = .GetString(.p_oleRdr, "SSM_HTK_KBN")   '不着区分

                        ' SSM_SEI_GYO with text 0 takes the quantities and dates from the ITTSSM
                        ' line. Any other value takes them from the joined ITTSSS row, where a
                        ' NULL date becomes 0 and so prints as 00000000.
                        If .GetString(.p_oleRdr, "SSM_SEI_GYO") = "0" Then
                            tempDR("RC033_HTN_SU") = .GetInt(.p_oleRdr, "SSM_HTN_SU")      '返品数
                            tempDR("RC033_SU") = .GetDouble(.p_oleRdr, "SSM_SU")          '数量
                            tempDR("RC033_SEI_DT") = Format(.p_oleRdr("SSM_SEI_DT"), "00000000")  '製造年月日
                            tempDR("RC033_SHO_DT") = Format(.p_oleRdr("SSM_SHO_DT"), "00000000")  '賞味期限年月日

                        Else
                            tempDR("RC033_HTN_SU") = .GetInt(.p_oleRdr, "SSS_STN_SU")              '変動商品返品数
                            tempDR("RC033_SU") = .GetDouble(.p_oleRdr, "SSS_SU")              '変動商品数

                            tempDR("RC033_SEI_DT") = Format(IIf(IsDBNull(.p_oleRdr("SSS_SEI_DT")), 0, .p_oleRdr("SSS_SEI_DT")), "00000000")
                            tempDR("RC033_SHO_DT") = Format(IIf(IsDBNull(.p_oleRdr("SSS_SHO_DT")), 0, .p_oleRdr("SSS_SHO_DT")), "00000000")
                        End If


                        ' Price and amount come from the ITTSSM line, whichever branch supplied
                        ' the quantities.
                        tempDR("RC033_KPN_RYU") = .GetString(.p_oleRdr, "SSM_KPN_RYU")   '通貨略号
                        tempDR("RC033_GEN_TAN") = .GetDouble(.p_oleRdr, "SSM_GEN_TAN")   '原単価
                        tempDR("RC033_GEN_GAK") = .GetDouble(.p_oleRdr, "SSM_GEN_GAK")   '原価額

                        tempDR("RC033_YOBI1") = ""
                        tempDR("RC033_YOBI2") = ""
                        tempDR("RC033_YOBI3") = ""

                        ' The counters are written on every row, repeat rows included, so all rows
                        ' of one slip or one line carry the same number.
                        tempDR("RC033_GRP1_KBN") = intGrp1
                        tempDR("RC033_GRP2_KBN") = intGrp2
                        tempDR("RC033_GRP3_KBN") = intGrp3

                        ' Remembered only now, after both the slip test and the line test have
                        ' used the previous values.
                        stroldSSH_DEN_NO = .GetString(.p_oleRdr, "SSH_DEN_NO")
                        stroldSSH_REN_NO = .GetString(.p_oleRdr, "SSH_REN_NO")

                        intCountTotal += 1
                        dsTemp.Tables(0).Rows.Add(tempDR)

                    End While

                    .p_oleRdr.Close()

                    .p_oleRdr = Nothing
                    ' An empty result shows message 10 and returns False, and the caller then
                    ' skips this report. The message is shown here, so the caller adds none.
                    If intCountTotal = 0 Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)  '対象データなし
                        Return False
                    End If
                Else
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If
            Catch ex As Exception
                ' Any exception shows its full text in a message box, is logged under the name
                ' LPblnCreateDS and returns False. Rows already added stay in dsTemp.
                MsgBox(ex.ToString)
                ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", ex.Message)
                LPblnCreateDS_SsnPru = False
                Exit Function
            End Try
        End With
        LPblnCreateDS_SsnPru = True
    End Function

    '***************************************************************************
    '　機能：データセット作成（出荷リスト）
    '　引数：String strSQL    - SQL文字列
    '　戻値：True   --> 取得データあり
    '　　　：False  --> 取得データなし
    '***************************************************************************
    Public Function LPblnCreateDS_SHU(ByVal strSQL As String) As Boolean

        ' Builds dsTemp for report 2 from the header-only rows of LPstrMakeSQL_SHU, one report row
        ' per header. Header fields appear only on the first row of each group, and intGrp2
        ' numbers the groups. The break keys depend on ITZ99Z.p_intChainMod, matching the extra
        ' sort columns that LPstrMakeSQL_SHU adds for modes other than 10.
        Dim intCountTotal As Integer = 0    '総レコードカウント
        Dim intGrp1 As Integer = 0          '明細集計用
        Dim intGrp2 As Integer = 0          '明細集計用
        ' Compared with and assigned from the reader's text value, which VB converts to a number
        ' in both places. A text that is not numeric throws, and the Catch below turns that into
        ' False.
        Dim intOld_NouDt As Integer = 0     '明細集計用
        Dim strOld_SEI_CD As String = ""
        Dim strOld_HSI_CD As String = ""
        Dim strOld_MSE_CD As String = ""
        Dim strOld_SEI_NM As String = ""
        Dim strOld_MSE_NM As String = ""

        '*********************************************************************
        'データセットテーブル定義
        '*********************************************************************
        dsTemp = Nothing
        dsTemp = New DataSet
        ' Same reset as in LPblnCreateDS_SsnPru. This schema must define the RC043 columns
        ' assigned below.
        dsTemp.ReadXmlSchema(strSchemaPath)

        '*********************************************************************
        'データ取得処理部
        '*********************************************************************
        With ITZ99Z.p_ITZ09D
            Try
                If .OpenReader(.p_oleRdr, strSQL) = True Then
                    While .p_oleRdr.Read

                        tempDR = dsTemp.Tables(0).NewRow

                        tempDR("RC043_TRI_CD") = ITZ99Z.p_strVenderCD   '取引先コード
                        tempDR("RC043_TRI_NM") = ITZ99Z.p_strVenderNM   '取引先名
                        tempDR("RC043_SYA_CD") = .GetString(.p_oleRdr, "SSH_SYA_CD")    '社コード
                        tempDR("RC043_SYA_NM") = .GetString(.p_oleRdr, "SSH_SYA_NM")    '社名

                        ' A change of delivery date always opens a new group. It shows the full
                        ' header, including the date as eight digits, and reloads the remembered
                        ' keys from this row.
                        If intOld_NouDt <> .GetString(.p_oleRdr, "SSH_TNH_DT") Then
                            intOld_NouDt = .GetString(.p_oleRdr, "SSH_TNH_DT")

                            If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                strOld_SEI_CD = .GetString(.p_oleRdr, "SSH_SEI_CD")
                            Else
                                strOld_SEI_CD = .GetString(.p_oleRdr, "SSH_NOS_CD")
                            End If
                            strOld_HSI_CD = .GetString(.p_oleRdr, "SSH_HSI_CD")
                            strOld_MSE_CD = .GetString(.p_oleRdr, "SSH_MSE_CD")
                            ' Mode 10 leaves the remembered names unchanged, since its break test
                            ' below does not look at names.
                            Select Case ITZ99Z.p_intChainMod
                                Case 10
                                Case Else
                                    strOld_SEI_NM = .GetString(.p_oleRdr, "SSH_SEI_NM")
                                    strOld_MSE_NM = .GetString(.p_oleRdr, "SSH_MSE_NM")
                            End Select


                            intGrp2 += 1
                            tempDR("RC043_NOU_DT") = Format(.p_oleRdr("SSH_TNH_DT"), "00000000")  '納品日

                            If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                tempDR("RC043_NOS_CD") = .GetString(.p_oleRdr, "SSH_SEI_CD")
                            Else
                                tempDR("RC043_NOS_CD") = .GetString(.p_oleRdr, "SSH_NOS_CD")    '納品先コード
                            End If


                            tempDR("RC043_HSI_CD") = .GetString(.p_oleRdr, "SSH_HSI_CD")   '発信者コード
                            tempDR("RC043_MSE_CD") = .GetString(.p_oleRdr, "SSH_MSE_CD")   '店CD
                            tempDR("RC043_NOS_NM") = .GetString(.p_oleRdr, "SSH_NOS_NM")    '納品先名
                            tempDR("RC043_SEI_NM") = .GetString(.p_oleRdr, "SSH_SEI_NM")    '生協名
                            tempDR("RC043_MSE_NM") = .GetString(.p_oleRdr, "SSH_MSE_NM")    '店名
                        Else
                            ' Same delivery date in mode 10: a new group opens when the delivery
                            ' code changes (NOS code, or SEI code when NOS is empty), or when the
                            ' HSI or store code changes. The date column stays empty on such rows
                            ' because it printed on the group's first row.
                            Select Case ITZ99Z.p_intChainMod
                                Case 10
                                    If strOld_SEI_CD <> CStr(IIf(.GetString(.p_oleRdr, "SSH_NOS_CD") = "", .GetString(.p_oleRdr, "SSH_SEI_CD"), .GetString(.p_oleRdr, "SSH_NOS_CD"))) Or _
                                    strOld_HSI_CD <> .GetString(.p_oleRdr, "SSH_HSI_CD") Or _
                                    strOld_MSE_CD <> .GetString(.p_oleRdr, "SSH_MSE_CD") Then

                                        If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                            strOld_SEI_CD = .GetString(.p_oleRdr, "SSH_SEI_CD")
                                        Else
                                            strOld_SEI_CD = .GetString(.p_oleRdr, "SSH_NOS_CD")
                                        End If

                                        strOld_HSI_CD = .GetString(.p_oleRdr, "SSH_HSI_CD")
                                        strOld_MSE_CD = .GetString(.p_oleRdr, "SSH_MSE_CD")

                                        intGrp2 += 1
                                        tempDR("RC043_NOU_DT") = ""  '納品日

                                        If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                            tempDR("RC043_NOS_CD") = .GetString(.p_oleRdr, "SSH_SEI_CD")
                                        Else
                                            tempDR("RC043_NOS_CD") = .GetString(.p_oleRdr, "SSH_NOS_CD")   '納品先コード
                                        End If

                                        tempDR("RC043_HSI_CD") = .GetString(.p_oleRdr, "SSH_HSI_CD")   '発信者コード
                                        tempDR("RC043_MSE_CD") = .GetString(.p_oleRdr, "SSH_MSE_CD")   '店CD
                                        tempDR("RC043_NOS_NM") = .GetString(.p_oleRdr, "SSH_NOS_NM")   '納品先名
                                        tempDR("RC043_SEI_NM") = .GetString(.p_oleRdr, "SSH_SEI_NM")   '生協名
                                        tempDR("RC043_MSE_NM") = .GetString(.p_oleRdr, "SSH_MSE_NM")   '店名
                                    Else
                                        tempDR("RC043_NOU_DT") = ""  '納品日
                                        tempDR("RC043_NOS_CD") = ""   '納品先コード
                                        tempDR("RC043_HSI_CD") = ""   '発信者コード
                                        tempDR("RC043_MSE_CD") = ""   '店CD
                                        tempDR("RC043_NOS_NM") = ""   '納品先名
                                        tempDR("RC043_SEI_NM") = ""   '生協名
                                        tempDR("RC043_MSE_NM") = ""   '店名
                                    End If
                                ' Other modes also break on SEI name and store name. Example: rows
                                ' of one date with stores 001, 001, 002 get GRP1_KBN 1, 1, 2, with
                                ' header fields only on the first and third rows.
                                Case Else
                                    '全面変更時にもグループの更新を行う
                                    If strOld_SEI_CD <> CStr(IIf(.GetString(.p_oleRdr, "SSH_NOS_CD") = "", .GetString(.p_oleRdr, "SSH_SEI_CD"), .GetString(.p_oleRdr, "SSH_NOS_CD"))) Or _
                                    strOld_HSI_CD <> .GetString(.p_oleRdr, "SSH_HSI_CD") Or _
                                    strOld_SEI_NM <> .GetString(.p_oleRdr, "SSH_SEI_NM") Or _
                                    strOld_MSE_NM <> .GetString(.p_oleRdr, "SSH_MSE_NM") Or _
                                    strOld_MSE_CD <> .GetString(.p_oleRdr, "SSH_MSE_CD") Then

                                        If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                            strOld_SEI_CD = .GetString(.p_oleRdr, "SSH_SEI_CD")
                                        Else
                                            strOld_SEI_CD = .GetString(.p_oleRdr, "SSH_NOS_CD")
                                        End If

                                        strOld_HSI_CD = .GetString(.p_oleRdr, "SSH_HSI_CD")
                                        strOld_MSE_CD = .GetString(.p_oleRdr, "SSH_MSE_CD")
                                        strOld_SEI_NM = .GetString(.p_oleRdr, "SSH_SEI_NM")
                                        strOld_MSE_NM = .GetString(.p_oleRdr, "SSH_MSE_NM")

                                        intGrp2 += 1
                                        tempDR("RC043_NOU_DT") = ""  '納品日

                                        If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                            tempDR("RC043_NOS_CD") = .GetString(.p_oleRdr, "SSH_SEI_CD")
                                        Else
                                            tempDR("RC043_NOS_CD") = .GetString(.p_oleRdr, "SSH_NOS_CD")   '納品先コード
                                        End If

                                        tempDR("RC043_HSI_CD") = .GetString(.p_oleRdr, "SSH_HSI_CD")   '発信者コード
                                        tempDR("RC043_MSE_CD") = .GetString(.p_oleRdr, "SSH_MSE_CD")   '店CD
                                        tempDR("RC043_NOS_NM") = .GetString(.p_oleRdr, "SSH_NOS_NM")   '納品先名
                                        tempDR("RC043_SEI_NM") = .GetString(.p_oleRdr, "SSH_SEI_NM")   '生協名
                                        tempDR("RC043_MSE_NM") = .GetString(.p_oleRdr, "SSH_MSE_NM")   '店名
                                    Else
                                        tempDR("RC043_NOU_DT") = ""  '納品日
                                        tempDR("RC043_NOS_CD") = ""   '納品先コード
                                        tempDR("RC043_HSI_CD") = ""   '発信者コード
                                        tempDR("RC043_MSE_CD") = ""   '店CD
                                        tempDR("RC043_NOS_NM") = ""   '納品先名
                                        tempDR("RC043_SEI_NM") = ""   '生協名
                                        tempDR("RC043_MSE_NM") = ""   '店名
                                    End If
                            End Select

                        End If

                        ' Slip-level values are written on every row, since each row here is one
                        ' header.
                        tempDR("RC043_DEN_NO") = .GetString(.p_oleRdr, "SSH_DEN_NO")
                        tempDR("RC043_REN_NO") = .GetString(.p_oleRdr, "SSH_REN_NO")
                        tempDR("RC043_OKR_NO") = .GetString(.p_oleRdr, "SSH_OKR_NO")
                        tempDR("RC043_USO_NM") = .GetString(.p_oleRdr, "SSH_USO_NM")
                        tempDR("RC043_USO_REN") = .GetString(.p_oleRdr, "SSH_USO_REN")
                        tempDR("RC043_NGK_GOU") = .GetLng(.p_oleRdr, "SSH_NGK_GOU")

                        ' Rows of one group share this number. It is the only group column that
                        ' this report's rows receive.
                        tempDR("RC043_GRP1_KBN") = intGrp2     'データ集計区分１

                        intCountTotal = intCountTotal + 1
                        dsTemp.Tables(0).Rows.Add(tempDR)

                    End While

                    .p_oleRdr.Close()

                    .p_oleRdr = Nothing
                    ' An empty result shows message 10 and returns False. The caller then leaves
                    ' the handler instead of moving on.
                    If intCountTotal = 0 Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)  '対象データなし
                        Return False
                    End If
                Else
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If
            Catch ex As Exception
                ' Exceptions are reported and logged the same way as in LPblnCreateDS_SsnPru.
                MsgBox(ex.ToString)
                ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", ex.Message)
                LPblnCreateDS_SHU = False
                Exit Function
            End Try
        End With
        LPblnCreateDS_SHU = True
    End Function

    '***************************************************************************
    '　機能：帳票印刷処理（送信プルーフ）
    '　引数：なし
    '　戻値：True   --> 印刷成功
    '　　　：False  --> 印刷失敗
    '***************************************************************************
    Public Function PrintReport() As Boolean
        ' Prints whatever dsTemp holds with report 1's layout, with no preview and no issue stamp.
        ' It returns False when the layout path is missing or ClsITZ014.PrintReport returns False.
        ' It also returns False when dsTemp is Nothing, since the result is then never assigned.
        ' The ClsITZ014 constructor used here takes ITZ99Z only.
        Dim drSchema() As DataRow
        Dim strReportID As String
        Dim strTemp As String = ""      'テンポラリー 

        If Not IsNothing(dsTemp) Then
            strReportID = strReportID1
            '==========================
            '帳票パス名（REPORTS配下）
            '==========================
            strReportPath = String.Empty
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, _
                                           "REPORT", _
                                            ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSchema) = True Then

                If Not IsDBNull(drSchema(0)("VALUE")) Then
                    strTemp = drSchema(0)("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strTemp)
                End If
            End If
            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)  'メッセージ
                PrintReport = False
                Exit Function
            End If

            Dim objReport As ITZP.ClsITZ014
            objReport = New ITZP.ClsITZ014(ITZ99Z)
            ' dsTemp must hold rows shaped by report 1's schema. After a report 2 build it holds
            ' RC043 rows instead.
            Call objReport.PrepareReport(strReportPath, strReportID, dsTemp)
            If objReport.PrintReport() = False Then
                PrintReport = False
                objReport.Dispose()
                Exit Function
            Else
                PrintReport = True
                objReport.Dispose()
            End If

        End If

    End Function

    '***************************************************************************
    '   エラーチェック（日付関連項目）
    '***************************************************************************
    Private Function LPblnDataCheck() As Boolean

        ' Checks the three From/To pairs and collects every offending combo. The error text goes
        ' into the From combo's Tag, and the whole collection is handed to SetCtlError at once.
        ' The result is True only when nothing was collected.
        Dim objErrors As New Collection

        '**************************************************************
        '　エラーフィールドの初期化
        '**************************************************************
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSeiKai)        '入力欄の初期化
        ' Earlier error marks are cleared first, so a field corrected since the last run does not
        ' stay flagged.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboShsDtFrom)   '送信日開始
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboShsDtTo)     '送信日終了
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouFrom)       '訂正後納品日開始
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouTo)         '訂正後納品日終了
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyuFrom)     '出荷日開始
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyuTo)        '出荷日終了

        '**********************************************************************
        '日付範囲チェック [ cboShsDtFrom ～ cboShsDtTo ]
        '**********************************************************************
        If cboShsDtFrom.Text.Trim = "" Then
            ' A keyword in To needs a value in From to refer to, so From is flagged. The
            ' comparison uses the untrimmed text, which matches the keyword entries exactly as
            ' they were added.
            If cboShsDtTo.Text.Trim <> "" Then
                If cboShsDtTo.Text = c_strNOMI Or _
                   cboShsDtTo.Text = c_strIZEN Or _
                   cboShsDtTo.Text = c_strIKOU Then

                    cboShsDtFrom.Tag = "日付を選択してください。"
                    objErrors.Add(cboShsDtFrom)
                End If
            End If
        ElseIf cboShsDtTo.Text.Trim <> "" Then
            ' When both are filled, the values are compared as strings. Eight-digit dates and
            ' yyyyMMdd hh:mm times of equal length compare in date order as text, so From 11112233
            ' with To 11112222 flags both combos. A keyword in To does not trip this check, since
            ' digits sort before its characters.
            If cboShsDtFrom.Text > cboShsDtTo.Text Then
                cboShsDtFrom.Tag = "日付の整合性に誤りがあります"
                objErrors.Add(cboShsDtFrom)
                objErrors.Add(cboShsDtTo)
            End If

        End If

        '**********************************************************************
        '日付範囲チェック [ cboNouFrom ～ cboNouTo ]
        '**********************************************************************
        If cboNouFrom.Text.Trim = "" Then
            If cboNouTo.Text.Trim <> "" Then
                If cboNouTo.Text = c_strNOMI Or _
                   cboNouTo.Text = c_strIZEN Or _
                   cboNouTo.Text = c_strIKOU Then

                    cboNouFrom.Tag = "日付を選択してください。"
                    objErrors.Add(cboNouFrom)
                End If
            End If
        ElseIf cboNouTo.Text.Trim <> "" Then
            If cboNouFrom.Text > cboNouTo.Text Then
                cboNouFrom.Tag = "日付の整合性に誤りがあります"
                objErrors.Add(cboNouFrom)
                objErrors.Add(cboNouTo)
            End If

        End If

        '**********************************************************************
        '日付範囲チェック [ cboSyuFrom ～ cboSyuTo ]
        '**********************************************************************
        If cboSyuFrom.Text.Trim = "" Then
            If cboSyuTo.Text.Trim <> "" Then
                If cboSyuTo.Text = c_strNOMI Or _
                   cboSyuTo.Text = c_strIZEN Or _
                   cboSyuTo.Text = c_strIKOU Then

                    cboSyuFrom.Tag = "日付を選択してください。"
                    objErrors.Add(cboSyuFrom)
                End If
            End If
        ElseIf cboSyuTo.Text.Trim <> "" Then
            If cboSyuFrom.Text > cboSyuTo.Text Then
                cboSyuFrom.Tag = "日付の整合性に誤りがあります"
                objErrors.Add(cboSyuFrom)
                objErrors.Add(cboSyuTo)
            End If

        End If
        ' Called even when nothing is wrong, with an empty collection.
        ITZ99Z.p_ITZ09C.SetCtlError(objErrors)

        If objErrors.Count = 0 Then
            LPblnDataCheck = True
        Else
            LPblnDataCheck = False
        End If

    End Function

    '***************************************************************************
    '   SQL作成（出荷リスト）
    '***************************************************************************
    Private Function LPstrMakeSQL_SHU() As String
        '-------------------------
        '出荷リスト
        '-------------------------
        Dim sbuSQL As String = "SELECT DISTINCT "

        ' SELECT DISTINCT on header columns only. The ITTSSM join exists for the detail-code
        ' filters, and DISTINCT folds the one row per detail line back into one row per header.
        sbuSQL &= " ITTSSH.SSH_SYA_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_BST_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_MSE_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_SEI_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_TRI_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_NOU_DT   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_DEN_NO   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_REN_NO   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_MSE_NM   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_SYA_NM   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_HSI_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_SEI_NM   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_NOS_CD   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_NOS_NM   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_OKR_NO   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_USO_NM   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_USO_REN  " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_TNH_DT   " & vbCrLf
        sbuSQL &= ",ITTSSH.SSH_NGK_GOU  " & vbCrLf

        sbuSQL &= " FROM ITTSSH " & vbCrLf
        sbuSQL &= " LEFT JOIN ITTSSM ON"
        sbuSQL &= "  (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD)               " & vbCrLf
        sbuSQL &= "  AND (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD)           " & vbCrLf
        sbuSQL &= "  AND (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD)           " & vbCrLf
        sbuSQL &= "  AND (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD)           " & vbCrLf
        sbuSQL &= "  AND (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD)           " & vbCrLf
        sbuSQL &= "  AND (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO)           " & vbCrLf
        sbuSQL &= "  AND (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO)           " & vbCrLf
        sbuSQL &= "  AND (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT)           " & vbCrLf

        sbuSQL &= " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        sbuSQL &= " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf

        '未発行、発行済条件
        If rdoReissue.Checked = True Then
            ' Issue state for report 2 is tested on SSH_SHH_DT, the column LPblnUpdSSH stamps for
            ' strReportID2.
            sbuSQL &= " AND ITTSSH.SSH_SHH_DT IS NOT NULL " & vbCrLf
        ElseIf rdoUnissue.Checked = True Then
            sbuSQL &= " AND ITTSSH.SSH_SHH_DT IS NULL " & vbCrLf
        End If

        '生協
        If Trim(cboSeiKai.Text) <> "" Then
            ' The filters from here to the deletion flag repeat LPstrMakeSQL_SsnPru. A change to
            ' one builder must be copied to the other and to LPblnUpdSSH, or the stamped headers
            ' stop matching the printed ones.
            sbuSQL &= " AND ITTSSH.SSH_HSI_CD = '" & Replace(Trim(cboSeiKai.Text.Split(":"c)(0)), "'", "''") & "'" & vbCrLf
            sbuSQL &= " AND ITTSSH.SSH_SEI_NM = '" & Replace(Trim(cboSeiKai.Text.Split(":"c)(1)), "'", "''") & "'" & vbCrLf
        End If

        '処理対象
        If Trim(cboShsDtFrom.Text) <> String.Empty Then
            If Trim(cboShsDtTo.Text) <> String.Empty Then
                Select Case Trim(cboShsDtTo.Text)
                    Case c_strNOMI  'のみ
                        sbuSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                        sbuSQL &= "Format('" & (Trim(cboShsDtFrom.Text)) & "','yyyyMMdd hh:mm')" & vbCrLf

                    Case c_strIZEN  '以前
                        sbuSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') <= "
                        sbuSQL &= "Format('" & Trim(cboShsDtFrom.Text) & "','yyyyMMdd hh:mm')" & vbCrLf

                    Case c_strIKOU  '以降
                        sbuSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') >= "
                        sbuSQL &= "Format('" & Trim(cboShsDtFrom.Text) & "','yyyyMMdd hh:mm')" & vbCrLf

                    Case Else
                        sbuSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') BETWEEN "
                        sbuSQL &= "Format('" & Trim(cboShsDtFrom.Text) & "','yyyyMMdd hh:mm') AND "
                        sbuSQL &= "Format('" & Trim(cboShsDtTo.Text) & "','yyyyMMdd hh:mm')" & vbCrLf

                End Select
            Else
                sbuSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                sbuSQL &= "Format('" & Trim(cboShsDtFrom.Text) & "','yyyyMMdd hh:mm')" & vbCrLf

            End If

        Else
            If Trim(cboShsDtTo.Text) <> String.Empty Then
                sbuSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                sbuSQL &= "Format('" & Trim(cboShsDtTo.Text) & "','yyyyMMdd hh:mm')" & vbCrLf
            End If

        End If

        '訂正後納品日
        Dim intNouDtTo As Integer
        If Trim(cboNouFrom.Text) <> String.Empty Then
            If Trim(cboNouTo.Text) <> String.Empty Then
                Select Case Trim(cboNouTo.Text)
                    Case c_strNOMI  'のみ
                        intNouDtTo = Trim(cboNouFrom.Text)

                    Case c_strIZEN  '以前
                        intNouDtTo = c_intMINDT

                    Case c_strIKOU  '以降
                        intNouDtTo = c_intMAXDT

                    Case Else
                        intNouDtTo = Trim(cboNouTo.Text)

                End Select

                sbuSQL &= "AND ITTSSH.SSH_TNH_DT BETWEEN " & Trim(cboNouFrom.Text) & " AND " & intNouDtTo & "" & vbCrLf

            Else
                sbuSQL &= "AND   ITTSSH.SSH_TNH_DT = " & Trim(cboNouFrom.Text) & vbCrLf

            End If

        Else
            If Trim(cboNouTo.Text) <> String.Empty Then
                sbuSQL &= "AND   ITTSSH.SSH_TNH_DT = " & Trim(cboNouTo.Text) & vbCrLf

            End If

        End If

        '出荷日
        Dim intSyuDtTo As Integer
        If Trim(cboSyuFrom.Text) <> String.Empty Then
            If Trim(cboSyuTo.Text) <> String.Empty Then
                Select Case Trim(cboSyuTo.Text)
                    Case c_strNOMI  'のみ
                        intSyuDtTo = Trim(cboSyuFrom.Text)

                    Case c_strIZEN  '以前
                        intSyuDtTo = c_intMINDT

                    Case c_strIKOU  '以降
                        intSyuDtTo = c_intMAXDT

                    Case Else
                        intSyuDtTo = Trim(cboSyuTo.Text)

                End Select

                sbuSQL &= "AND ITTSSH.SSH_SHU_DT BETWEEN " & Trim(cboSyuFrom.Text) & " AND " & intSyuDtTo & "" & vbCrLf

            Else
                sbuSQL &= "AND   ITTSSH.SSH_SHU_DT = " & Trim(cboSyuFrom.Text) & vbCrLf

            End If

        Else
            If Trim(cboSyuTo.Text) <> String.Empty Then
                sbuSQL &= "AND   ITTSSH.SSH_SHU_DT = " & Trim(cboSyuTo.Text) & vbCrLf

            End If

        End If

        sbuSQL &= " AND ITTSSH.SSH_DEL_F = 0 " & vbCrLf       '削除フラグが立っているデータは除く
        sbuSQL &= " AND ITTSSH.SSH_TCY_DT <> 0 " & vbCrLf '訂正後翌日納品日が０は除く

        sbuSQL &= " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        sbuSQL &= " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf

        ' The order follows the break keys of LPblnCreateDS_SHU. For modes other than 10 the two
        ' names join the sort because that builder also breaks on them. REN_NO and then DEN_NO
        ' order the rows inside a group.
        sbuSQL &= " ORDER BY ITTSSH.SSH_TNH_DT " & vbCrLf
        sbuSQL &= "         ,ITTSSH.SSH_HSI_CD " & vbCrLf
        sbuSQL &= "         ,ITTSSH.SSH_NOS_CD " & vbCrLf
        sbuSQL &= "         ,ITTSSH.SSH_MSE_CD " & vbCrLf
        Select Case ITZ99Z.p_intChainMod
            Case 10
            Case Else
                sbuSQL &= "         ,ITTSSH.SSH_SEI_NM " & vbCrLf
                sbuSQL &= "         ,ITTSSH.SSH_MSE_NM " & vbCrLf
        End Select

        sbuSQL &= "         ,ITTSSH.SSH_REN_NO " & vbCrLf
        sbuSQL &= "         ,ITTSSH.SSH_DEN_NO " & vbCrLf
        LPstrMakeSQL_SHU = sbuSQL
    End Function

    '***************************************************************************
    '   ＳＳＨテーブル更新処理
    '***************************************************************************
    Private Function LPblnUpdSSH(ByVal strID As String) As Boolean
        ' Builds and runs one UPDATE that writes the current time into the report's issue column
        ' and into SSH_UPD_DT for the headers matching the current filters. The WHERE is rebuilt
        ' from the form instead of from the printed rows, so it relies on the radios and combos
        ' being unchanged since the SELECT.
        Dim strSQL As String
        ' Upper bound for the delivery range and then the ship range. Each block assigns it before
        ' use.
        Dim intTo As Integer
        '更新日時
        If Format(Date.Now, "yyyy").Length < 4 Then
            ' Same fallback as for the send time. Without a four-character year, the yyMMdd text
            ' goes through GetSeireki, characters 3 to 8 of its result feed EditDateSrash, and
            ' HH:mm:ss is appended. Otherwise the text is yyyy/MM/dd HH:mm:ss.
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki((Format(Date.Now, "yyMMdd")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        strSQL = "UPDATE ITTSSH SET "
        ' The report ID decides which issue column gets the time. RptPRISATRO032 sets SSH_PRF_DT
        ' and RptPRISATRO042 sets SSH_SHH_DT, so each report keeps its own issued state.
        Select Case strID
            Case strReportID1

                strSQL &= " ITTSSH.SSH_PRF_DT = '" & strNow & "'"
            Case strReportID2
                strSQL &= " ITTSSH.SSH_SHH_DT = '" & strNow & "'"
        End Select

        ' SSH_UPD_DT receives the same text as the issue column.
        strSQL &= " ,ITTSSH.SSH_UPD_DT = '" & strNow & "'"

        ' The WHERE repeats the SELECT's header filters and uses this report's issue column for
        ' rdoReissue and rdoUnissue. With rdoRyoho no issue test is added, so already-stamped
        ' headers receive the new time too. There is no join here, so the ITTSSM code tests of the
        ' SELECT are not repeated.
        strSQL &= " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL &= " AND   ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        '未発行、発行済条件
        Select Case strID
            Case strReportID1
                If rdoReissue.Checked = True Then
                    strSQL &= " AND ITTSSH.SSH_PRF_DT IS NOT NULL " & vbCrLf
                ElseIf rdoUnissue.Checked = True Then
                    strSQL &= " AND ITTSSH.SSH_PRF_DT IS NULL " & vbCrLf
                End If
            Case strReportID2
                If rdoReissue.Checked = True Then
                    strSQL &= " AND ITTSSH.SSH_SHH_DT IS NOT NULL " & vbCrLf
                ElseIf rdoUnissue.Checked = True Then
                    strSQL &= " AND ITTSSH.SSH_SHH_DT IS NULL " & vbCrLf
                End If
        End Select

        '生協
        If Trim(cboSeiKai.Text) <> "" Then
            ' The same code:name split as in the SELECT builders, with the same need for a colon
            ' in the text.
            strSQL &= " AND ITTSSH.SSH_HSI_CD = '" & Replace(Trim(cboSeiKai.Text.Split(":"c)(0)), "'", "''") & "'" & vbCrLf
            strSQL &= " AND ITTSSH.SSH_SEI_NM = '" & Replace(Trim(cboSeiKai.Text.Split(":"c)(1)), "'", "''") & "'" & vbCrLf
        End If

        '処理対象
        If Trim(cboShsDtFrom.Text) <> String.Empty Then
            If Trim(cboShsDtTo.Text) <> String.Empty Then
                Select Case Trim(cboShsDtTo.Text)
                    Case c_strNOMI  'のみ
                        strSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                        strSQL &= "Format('" & (Trim(cboShsDtFrom.Text)) & "','yyyyMMdd hh:mm')" & vbCrLf

                    Case c_strIZEN  '以前
                        strSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') <= "
                        strSQL &= "Format('" & Trim(cboShsDtFrom.Text) & "','yyyyMMdd hh:mm')" & vbCrLf

                    Case c_strIKOU  '以降
                        strSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') >= "
                        strSQL &= "Format('" & Trim(cboShsDtFrom.Text) & "','yyyyMMdd hh:mm')" & vbCrLf

                    Case Else
                        strSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') BETWEEN "
                        strSQL &= "Format('" & Trim(cboShsDtFrom.Text) & "','yyyyMMdd hh:mm') AND "
                        strSQL &= "Format('" & Trim(cboShsDtTo.Text) & "','yyyyMMdd hh:mm')" & vbCrLf

                End Select
            Else
                strSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                strSQL &= "Format('" & Trim(cboShsDtFrom.Text) & "','yyyyMMdd hh:mm')" & vbCrLf

            End If

        Else
            If Trim(cboShsDtTo.Text) <> String.Empty Then
                strSQL &= " AND Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') = "
                strSQL &= "Format('" & Trim(cboShsDtTo.Text) & "','yyyyMMdd hh:mm')" & vbCrLf
            End If

        End If

        '訂正後納品日
        If Trim(cboNouFrom.Text) <> String.Empty Then
            If Trim(cboNouTo.Text) <> String.Empty Then
                Select Case Trim(cboNouTo.Text)
                    Case c_strNOMI  'のみ
                        intTo = Trim(cboNouFrom.Text)

                    Case c_strIZEN  '以前
                        intTo = c_intMINDT

                    Case c_strIKOU  '以降
                        intTo = c_intMAXDT

                    Case Else
                        intTo = Trim(cboNouTo.Text)

                End Select

                strSQL &= "AND ITTSSH.SSH_TNH_DT BETWEEN " & Trim(cboNouFrom.Text) & " AND " & intTo & "" & vbCrLf

            Else
                strSQL &= "AND   ITTSSH.SSH_TNH_DT = " & Trim(cboNouFrom.Text) & vbCrLf

            End If

        Else
            If Trim(cboNouTo.Text) <> String.Empty Then
                strSQL &= "AND   ITTSSH.SSH_TNH_DT = " & Trim(cboNouTo.Text) & vbCrLf

            End If

        End If

        '出荷日
        If Trim(cboSyuFrom.Text) <> String.Empty Then
            If Trim(cboSyuTo.Text) <> String.Empty Then
                Select Case Trim(cboSyuTo.Text)
                    Case c_strNOMI  'のみ
                        intTo = Trim(cboSyuFrom.Text)

                    Case c_strIZEN  '以前
                        intTo = c_intMINDT

                    Case c_strIKOU  '以降
                        intTo = c_intMAXDT

                    Case Else
                        intTo = Trim(cboSyuTo.Text)

                End Select

                strSQL &= "AND ITTSSH.SSH_SHU_DT BETWEEN " & Trim(cboSyuFrom.Text) & " AND " & intTo & "" & vbCrLf

            Else
                strSQL &= "AND   ITTSSH.SSH_SHU_DT = " & Trim(cboSyuFrom.Text) & vbCrLf

            End If

        Else
            If Trim(cboSyuTo.Text) <> String.Empty Then
                strSQL &= "AND   ITTSSH.SSH_SHU_DT = " & Trim(cboSyuTo.Text) & vbCrLf

            End If

        End If

        ' Deletion flag and SSH_TCY_DT mirror the SELECT, so the same headers are candidates for
        ' the stamp.
        strSQL &= " AND ITTSSH.SSH_DEL_F = 0 " & vbCrLf       '削除フラグが立っているデータは除く
        strSQL &= " AND ITTSSH.SSH_TCY_DT <> 0 " & vbCrLf ' 訂正後翌日納品区分が0は除く

        ' Execute's Boolean becomes the result, and the caller shows message 91 when it is False.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            LPblnUpdSSH = True
        Else
            LPblnUpdSSH = False
        End If

    End Function

    '***************************************************************************
    '   コンボボックス作成
    '***************************************************************************
    Private Sub LPblnSetcboDate()
        ' Fills the seven filter combos from ITTSSH for the current chain and vendor, using only
        ' non-deleted headers with a send time and a nonzero SSH_TCY_DT. The SEI, delivery and
        ' ship lists also join ITTSSM with the reports' detail-code tests, so those lists offer
        ' values the reports can find. Each To combo starts with a blank entry and the three
        ' keywords, followed by the queried values.
        Dim strSQL As String
        Dim strArray() As Object

        '生協
        strSQL = " SELECT DISTINCT ITTSSH.SSH_HSI_CD AS SSH_HSI_CD " & vbCrLf
        strSQL &= " ,ITTSSH.SSH_SEI_NM AS SSH_SEI_NM " & vbCrLf
        strSQL &= " FROM ITTSSH " & vbCrLf
        strSQL &= " LEFT JOIN ITTSSM ON"
        strSQL &= "  (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD)               " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT)           " & vbCrLf

        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL &= " AND ITTSSH.SSH_DEL_F = 0 " & vbCrLf
        strSQL &= " AND ITTSSH.SSH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND  ITTSSH.SSH_TCY_DT <> 0 " & vbCrLf
        strSQL &= " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL &= " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf
        strSQL &= " ORDER BY SSH_HSI_CD " & vbCrLf

        ' GetCboString fills strArray from this two-column query. The SQL builders later split the
        ' chosen text at ':' into HSI code and SEI name, so each item must carry both, in that
        ' order.
        ITZ99Z.p_ITZ09G.GetCboString(strArray, 1, strSQL, True)
        cboSeiKai.Items.Clear()
        cboSeiKai.Items.AddRange(strArray.Clone)

        '送信日
        strSQL = " SELECT DISTINCT Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') AS SSH_SHS_DT " & vbCrLf
        ' Send times are listed as yyyyMMdd hh:mm text, the same pattern the builders pass to
        ' Format, so a chosen entry compares exactly with the column. This query has no ITTSSM
        ' join and no ORDER BY.
        strSQL &= " FROM ITTSSH " & vbCrLf
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL &= " AND ITTSSH.SSH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTSSH.SSH_DEL_F = 0 " & vbCrLf
        strSQL &= " AND  ITTSSH.SSH_TCY_DT <> 0 " & vbCrLf

        ITZ99Z.p_ITZ09G.GetCboString(strArray, 0, strSQL, True)
        cboShsDtFrom.Items.Clear()
        cboShsDtFrom.Items.AddRange(strArray.Clone)

        ' Same query for the To list. It runs only after the four fixed entries have been added.
        strSQL = " SELECT DISTINCT Format(ITTSSH.SSH_SHS_DT,'yyyyMMdd hh:mm') AS SSH_SHS_DT " & vbCrLf
        strSQL &= " FROM ITTSSH " & vbCrLf
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL &= " AND ITTSSH.SSH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTSSH.SSH_DEL_F = 0 " & vbCrLf
        strSQL &= " AND  ITTSSH.SSH_TCY_DT <> 0 " & vbCrLf

        ' strArray ends with four slots, indices 0 to 3: a nine-space blank entry and the three
        ' keywords. Trim turns the blank entry into an empty string, so choosing it means no To
        ' value.
        ReDim strArray(0)
        ReDim strArray(1)
        ReDim strArray(2)
        ReDim strArray(3)
        strArray(0) = New Object
        strArray(1) = New Object
        strArray(2) = New Object
        strArray(3) = New Object
        strArray(0) = "         "           '先頭行空白
        strArray(1) = c_strNOMI             'のみ
        strArray(2) = c_strIZEN             '以前
        strArray(3) = c_strIKOU             '以降

        cboShsDtTo.Items.Clear()
        cboShsDtTo.Items.AddRange(strArray.Clone)

        ' The query reuses strArray. Its values are appended after the fixed entries only when the
        ' first element is not Nothing.
        ITZ99Z.p_ITZ09G.GetCboString(strArray, 0, strSQL, False)

        If Not CType(strArray(0), Object) = Nothing Then
            cboShsDtTo.Items.AddRange(strArray.Clone)
        End If

        '訂正後納品日
        strSQL = " SELECT DISTINCT FORMAT(ITTSSH.SSH_TNH_DT,'00000000') AS SSH_TNH_DT" & vbCrLf
        ' Delivery dates are listed as eight-digit text through FORMAT '00000000', matching the
        ' digits that the builders insert without quotes, and are sorted on that text.
        strSQL &= " FROM ITTSSH " & vbCrLf
        strSQL &= " LEFT JOIN ITTSSM ON"
        strSQL &= "  (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD)               " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT)           " & vbCrLf
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL &= " AND ITTSSH.SSH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTSSH.SSH_DEL_F = 0 " & vbCrLf
        strSQL &= " AND  ITTSSH.SSH_TCY_DT <> 0 " & vbCrLf
        strSQL &= " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL &= " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf
        strSQL &= " ORDER BY FORMAT(ITTSSH.SSH_TNH_DT,'00000000') " & vbCrLf

        ITZ99Z.p_ITZ09G.GetCboString(strArray, 0, strSQL, True)
        cboNouFrom.Items.Clear()
        cboNouFrom.Items.AddRange(strArray.Clone)

        strSQL = " SELECT DISTINCT FORMAT(ITTSSH.SSH_TNH_DT,'00000000') AS SSH_TNH_DT" & vbCrLf
        strSQL &= " FROM ITTSSH " & vbCrLf
        strSQL &= " LEFT JOIN ITTSSM ON"
        strSQL &= "  (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD)               " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT)           " & vbCrLf
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL &= " AND ITTSSH.SSH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTSSH.SSH_DEL_F = 0 " & vbCrLf
        strSQL &= " AND  ITTSSH.SSH_TCY_DT <> 0 " & vbCrLf
        strSQL &= " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL &= " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf
        strSQL &= " ORDER BY FORMAT(ITTSSH.SSH_TNH_DT,'00000000') " & vbCrLf

        ReDim strArray(0)
        ReDim strArray(1)
        ReDim strArray(2)
        ReDim strArray(3)
        strArray(0) = New Object
        strArray(1) = New Object
        strArray(2) = New Object
        strArray(3) = New Object
        strArray(0) = "         "           '先頭行空白
        strArray(1) = c_strNOMI             'のみ
        strArray(2) = c_strIZEN             '以前
        strArray(3) = c_strIKOU             '以降

        cboNouTo.Items.Clear()
        cboNouTo.Items.AddRange(strArray.Clone)

        ITZ99Z.p_ITZ09G.GetCboString(strArray, 0, strSQL, False)

        If Not CType(strArray(0), Object) = Nothing Then
            cboNouTo.Items.AddRange(strArray.Clone)
        End If

        '出荷日
        strSQL = " SELECT DISTINCT FORMAT(ITTSSH.SSH_SHU_DT,'00000000') AS SSH_SHU_DT" & vbCrLf
        ' Ship dates follow the delivery-date pattern. The To query below additionally requires
        ' SSH_SHU_DT to be non-NULL, while this From query does not.
        strSQL &= " FROM ITTSSH " & vbCrLf
        strSQL &= " LEFT JOIN ITTSSM ON"
        strSQL &= "  (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD)               " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT)           " & vbCrLf
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL &= " AND ITTSSH.SSH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTSSH.SSH_DEL_F = 0 " & vbCrLf
        strSQL &= " AND  ITTSSH.SSH_TCY_DT <> 0 " & vbCrLf
        strSQL &= " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL &= " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf
        strSQL &= " ORDER BY FORMAT(ITTSSH.SSH_SHU_DT,'00000000') " & vbCrLf

        ITZ99Z.p_ITZ09G.GetCboString(strArray, 0, strSQL, True)
        cboSyuFrom.Items.Clear()
        cboSyuFrom.Items.AddRange(strArray.Clone)

        strSQL = " SELECT DISTINCT FORMAT(ITTSSH.SSH_SHU_DT,'00000000') AS SSH_SHU_DT" & vbCrLf
        strSQL &= " FROM ITTSSH " & vbCrLf
        strSQL &= " LEFT JOIN ITTSSM ON"
        strSQL &= "  (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD)               " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO)           " & vbCrLf
        strSQL &= "  AND (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT)           " & vbCrLf
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL &= " AND ITTSSH.SSH_SHS_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTSSH.SSH_SHU_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTSSH.SSH_DEL_F = 0 " & vbCrLf
        strSQL &= " AND  ITTSSH.SSH_TCY_DT <> 0 " & vbCrLf
        strSQL &= " AND   (ITTSSM.SSM_SHO_CD <> '' OR NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf
        strSQL &= " AND   (ITTSSM.SSM_JAN_CD <> '' OR NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf
        strSQL &= " ORDER BY FORMAT(ITTSSH.SSH_SHU_DT,'00000000') " & vbCrLf

        ReDim strArray(0)
        ReDim strArray(1)
        ReDim strArray(2)
        ReDim strArray(3)
        strArray(0) = New Object
        strArray(1) = New Object
        strArray(2) = New Object
        strArray(3) = New Object
        strArray(0) = "         "           '先頭行空白
        strArray(1) = c_strNOMI             'のみ
        strArray(2) = c_strIZEN             '以前
        strArray(3) = c_strIKOU             '以降

        cboSyuTo.Items.Clear()
        cboSyuTo.Items.AddRange(strArray.Clone)
        ITZ99Z.p_ITZ09G.GetCboString(strArray, 0, strSQL, False)

        If Not CType(strArray(0), Object) = Nothing Then
            cboSyuTo.Items.AddRange(strArray.Clone)
        End If

    End Sub

    '***************************************************************************
    '   初期処理
    '***************************************************************************
    Private Sub LPSubInit()
        ' Restores the defaults: report 1 only, unissued only, and the first item of every combo.
        ' Setting SelectedIndex to 0 throws on an empty combo, so this must run after
        ' LPblnSetcboDate. For the To combos, item 0 is the blank entry.
        rdoSouPru.Checked = True
        rdoSyuList.Checked = False
        rdoPrintRyoho.Checked = False
        rdoUnissue.Checked = True
        rdoReissue.Checked = False
        rdoRyoho.Checked = False
        cboSeiKai.SelectedIndex = 0
        cboShsDtFrom.SelectedIndex = 0
        cboShsDtTo.SelectedIndex = 0
        cboNouFrom.SelectedIndex = 0
        cboNouTo.SelectedIndex = 0
        cboSyuFrom.SelectedIndex = 0
        cboSyuTo.SelectedIndex = 0

    End Sub
#Region " Functionプロパティ設定 "
    '***************************************************************************
    '　機能：データセットから任意のフィールドを取り出し倍精度を返す
    '　引数：objTarget   - 任意フィールド
    '　戻値：倍精度数値
    '***************************************************************************
    Public Function GetDouble(ByVal objTarget As Object) As Double
        '変数定義
        Dim dblTemp As Double
        ' DBNull becomes 0. Anything else goes through Val, which reads the leading numeric part
        ' of the value's text, so 12.5kg gives 12.5 and text with no leading number gives 0.
        If IsDBNull(objTarget) Then
            dblTemp = 0
        Else
            dblTemp = Val(objTarget)
        End If

        Return dblTemp
    End Function

    '***************************************************************************
    '　機能：データセットから任意のフィールドを取り出し文字列に変換する
    '　引数：objTarget   - 任意フィールド
    '　戻値：文字列
    '***************************************************************************
    Public Function GetString(ByVal objTarget As Object) As String
        '変数定義
        Dim strTemp As String

        ' DBNull becomes an empty string. Other values lose trailing spaces only, so a
        ' right-padded value equals its short form, while leading spaces remain.
        If IsDBNull(objTarget) Then
            strTemp = String.Empty
        Else
            strTemp = RTrim(objTarget)
        End If
        Return strTemp

    End Function
#End Region

End Class

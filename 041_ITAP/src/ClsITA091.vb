' Builds one of seven vendor reports from ITTDSH headers left-joined to ITTDSM lines: receive
' proof, product or store picking lists by shop delivery or ship date, delivery statements and
' goods receipts. Loading applies configured control properties and fills the filter combos. A
' print click validates the filters and looks up schema and layout paths. It then runs a SQL
' builder and a data-set builder, which numbers groups by spotting key changes in the sorted rows,
' and ClsITZ014 prints or previews the result. After a confirmed print, LPblnUpdDSH stamps
' still-empty issue-date columns with strNow.
Imports ITZP

''' <summary>
''' The toolbars, option groups and combos are created by InitializeComponent. Every query builder
''' here reads those controls directly at call time. So the control state at the moment of a print
''' click decides three things: which rows are listed, how they are grouped, and which rows are
''' later stamped as issued.
''' </summary>
Public Class ClsITA091
    Inherits ClsITZ016

#Region " 宣言 "

    ''' <summary>
    ''' Context object for the whole form. It supplies the chain and vendor codes, chain mode, base
    ''' folders and the print flag. The p_ITZ09B to p_ITZ09G members reached through it carry every
    ''' database, config, message, history and date-formatting call made here. It is either created
    ''' by the parameterless constructor or taken from the caller.
    ''' </summary>
    Private ITZ99Z As ClsITZ99Z
    ''' <summary>
    ''' Replaced with a new instance at the start of each SQL builder and of LPblnUpdDSH. Only its
    ''' ReSNGL is called, on the two parts of the co-op text placed between quotes in the WHERE
    ''' clause.
    ''' </summary>
    Private ITZ09A As ClsITZ09A
    Private ITA099 As ClsITA099

    ''' <summary>
    ''' Full layout path for the current print. It is cleared first and then rebuilt from the config
    ''' VALUE joined to ITZ99Z.p_strReportPath, so an empty value after the lookup means the layout
    ''' could not be found.
    ''' </summary>
    Private strReportPath As String
    ''' <summary>
    ''' Report IDs used as keys in the REPORT section of the system config, once with SCHEMA and
    ''' once with REPORT. ID2 supplies the schema for both picking kinds and ID4 the schema for both
    ''' statement kinds. ID3 and ID5 are only ever used to find layouts.
    ''' </summary>
    Private strReportID1 As String = "RptITA032"
    Private strReportID2 As String = "RptITA042"
    Private strReportID3 As String = "RptITA043"
    Private strReportID4 As String = "RptITA092"
    Private strReportID5 As String = "RptITA093"

    ''' <summary>
    ''' XML schema path for dsTemp. The click handler sets it just before calling a LPblnCreateDS_*
    ''' function, and each of those functions loads it with ReadXmlSchema. Calling a builder before
    ''' it is set leaves nothing valid to read.
    ''' </summary>
    Private strSchemaPath As String
    ''' <summary>
    ''' Report data set handed to ClsITZ014.PrepareReport. Each builder replaces it with a new
    ''' DataSet. It stays in place after output, which lets the public PrintReport print the last
    ''' built data again.
    ''' </summary>
    Public dsTemp As New DataSet
    ''' <summary>
    ''' Row being filled in the current reader pass. A fresh one comes from dsTemp.Tables(0).NewRow
    ''' every pass, so its columns always follow the schema just loaded.
    ''' </summary>
    Public tempDR As DataRow
    ''' <summary>
    ''' Timestamp text taken once per print click, before validation and before the query runs.
    ''' LPblnUpdDSH writes this same text to the issue-date column and to DSH_UPD_DT, so all rows
    ''' stamped by one print carry one identical time.
    ''' </summary>
    Private strNow As String

#End Region

#Region " 初期処理 "

    ''' <summary>
    ''' Standalone construction: creates its own ClsITZ99Z, passing False, and its own ClsITA099, so
    ''' no state comes from another form.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = New ClsITZ99Z(False)
        ITA099 = New ClsITA099
    End Sub

    ''' <summary>
    ''' Construction from a calling form. It keeps the objects passed in, so chain, vendor, config
    ''' and database state are the caller's.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
    End Sub

#End Region

#Region "フォームイベント"

    ''' <summary>
    ''' フォームロードイベント
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' The base load runs first. Then the ITAP/ITA09 function config is fetched. If GetConfFile
        ' returns False the method ends there: no configured control properties, empty filter
        ' combos and no start entry in the operation history.
        MyBase.OnLoad(e)

        ' Short-lived local reference. The SetFrmProp and SetCtlProp calls below all read
        ' p_dsFuncConf.Tables(0), which is only used after GetConfFile has reported success.
        Dim oClsITZ09E As ClsITZ09E = ITZ99Z.p_ITZ09E

        '設定ファイル取得
        If oClsITZ09E.GetConfFile("ITAP", "ITA09") = True Then    '設定取得成功

            ' Applies the configured properties keyed by this form's Name, first to the form, then
            ' to each group box, option button, label and combo box in turn. A control added to
            ' the form gets no configured properties unless a matching call is added to this list.
            oClsITZ09E.SetFrmProp(Name, Me, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.grpTyohyo, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.rdoZsnPru, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.rdoShoNou, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.rdoShoSyu, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.rdoMseNou, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.rdoMseSyu, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.rdoNouhin, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.rdoBupin, oClsITZ09E.p_dsFuncConf.Tables(0))

            oClsITZ09E.SetCtlProp(Name, Me.grpTaisyo, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.rdoUnissue, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.rdoReissue, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.rdoRyoho, oClsITZ09E.p_dsFuncConf.Tables(0))

            oClsITZ09E.SetCtlProp(Name, Me.grpTaisyo2, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.rdoSizi, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.rdoZenken, oClsITZ09E.p_dsFuncConf.Tables(0))

            oClsITZ09E.SetCtlProp(Name, Me.grpZyoken, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.lblSeiKai, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.cboSeiKai, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.lblZysn, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.cboZysnFrom, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.cboZysnTo, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.lblNou, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.cboNouFrom, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.cboNouTo, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.lblSyu, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.cboSyuFrom, oClsITZ09E.p_dsFuncConf.Tables(0))
            oClsITZ09E.SetCtlProp(Name, Me.cboSyuTo, oClsITZ09E.p_dsFuncConf.Tables(0))

            ' Clears only the local variable. ITZ99Z.p_ITZ09E itself remains in use in OnClosed
            ' and in the print handler.
            oClsITZ09E = Nothing

            '画面初期処理
            LP_InitForm()

            'フォームの再描画
            Me.Refresh()

            ' Writes the form name plus 開始 to the operation history with code 2 and the chain and
            ' vendor codes and names. OnClosed writes the matching entry with 終了.
            Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
            ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
        End If
    End Sub

#End Region

#Region " プロシージャ "

    ''========================================================================================
    '' 機能：フォーム初期処理
    '' 引数：なし
    '' 戻値：なし
    '' 備考：
    ''========================================================================================
    Private Sub LP_InitForm()

        'コンボボックスのデータセット
        LPblnSetcboDate()

    End Sub

    ''========================================================================================
    '' 機能：フォームClosingイベント
    '' 引数：なし
    '' 戻値：なし
    '' 備考：
    ''========================================================================================
    Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        ' Only forwards to the base class. No close confirmation happens here, so closing is never
        ' held back by this form.
        MyBase.OnClosing(e)

    End Sub

    ''========================================================================================
    '' 機能：フォームClosedイベント
    '' 引数：なし
    '' 戻値：なし
    '' 備考：
    ''========================================================================================
    Protected Overloads Overrides Sub OnClosed(ByVal e As System.EventArgs)
        '終了処理
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA09")

        ' Runs after the ITAP/ITA09 config data has been dropped, and whether or not OnLoad's
        ' GetConfFile succeeded. An end entry can therefore appear in the history without a start
        ' entry.
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
         ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

#End Region

#Region "ツールバーボタン押下処理"

    ''========================================================================================
    '' 機能：ボタン押下処理
    '' 引数：sender; システムから渡される。オブジェクト自身のポイント
    ''       e; システムから渡される。どのボタンが押下されたか情報
    '' 戻値：なし
    '' 備考：
    ''========================================================================================
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        '帳票ID
        Dim strRptID As String
        ' Receives the config rows that GetConfInfo matched. Only DR(0) is read, and only after
        ' GetConfInfo has returned True.
        Dim DR() As DataRow

        '条件なし　出力確認フラグ
        Dim blnNoKenIn As Boolean

        '印刷オブジェクト宣言
        Dim objPrintObj As Object

        ' Relative path text read from the config VALUE column, before it is joined to the schema
        ' or report base folder.
        Dim strTemp As String = ""

        'ツールボタンのクリック処理
        Select Case CType(sender, Control).Name
            ' Both toolbars are wired to this handler, and the branch is picked by the sender
            ' control's Name text. Renaming either toolbar control makes clicks on it fall through
            ' without doing anything.
            Case "ctlToolBar_Exit"     '終了ボタン押下(閉じる)
                Me.Close()
            Case "ctlToolBar"      '閉じる以外のツールバー
                ' Buttons are identified by position only: 0 clears, 1 prints directly and 2 opens
                ' ClsITZ014 as a modal form. Reordering the toolbar buttons changes which action
                ' runs.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0  'クリア 
                        ' Restores the defaults: receive proof, unissued rows, the first option of
                        ' the second group, and index 0 in every combo. In the three To combos
                        ' index 0 is the nine-space item, which trims to empty, so no To condition
                        ' remains after a clear.
                        Me.rdoZsnPru.Checked = True
                        Me.rdoUnissue.Checked = True
                        Me.rdoSizi.Checked = True
                        Me.cboSeiKai.SelectedIndex = 0
                        Me.cboZysnFrom.SelectedIndex = 0
                        Me.cboZysnTo.SelectedIndex = 0
                        Me.cboNouFrom.SelectedIndex = 0
                        Me.cboNouTo.SelectedIndex = 0
                        Me.cboSyuFrom.SelectedIndex = 0
                        Me.cboSyuTo.SelectedIndex = 0

                    ' Both print buttons share the validation, the config lookups and the data
                    ' building. They differ only in the empty-filter prompt and in the final
                    ' output call.
                    Case 1, 2  '印刷 
                        ' All seven filter combos empty (after Trim) means the rows are limited
                        ' only by chain, vendor, the deletion flag and the option-button
                        ' conditions built into each query.
                        If Trim(Me.cboSeiKai.Text) = String.Empty And _
                        Trim(Me.cboZysnFrom.Text) = String.Empty And _
                        Trim(Me.cboZysnTo.Text) = String.Empty And _
                        Trim(Me.cboNouFrom.Text) = String.Empty And _
                        Trim(Me.cboNouTo.Text) = String.Empty And _
                        Trim(Me.cboSyuFrom.Text) = String.Empty And _
                        Trim(Me.cboSyuTo.Text) = String.Empty Then
                            ' The direct print (index 1) asks before printing everything and stops
                            ' on No; on Yes blnNoKenIn stays False. The dialog path (index 2)
                            ' skips the prompt and passes True to ClsITZ014 instead.
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 1 Then
                                If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "出力条件を指定していません。" & vbCrLf & _
                               "全件印刷されますがよろしいでしょうか。", Me.Text) = MsgBoxResult.No Then
                                    Exit Sub
                                End If
                            Else
                                blnNoKenIn = True
                            End If
                        Else
                            ' Any non-empty filter combo makes ClsITZ014 receive False, whichever
                            ' button was pressed.
                            blnNoKenIn = False
                        End If

                        ' Builds strNow as yyyy/MM/dd HH:mm:ss text. If the current culture
                        ' formats the year in fewer than four characters, it instead passes the
                        ' yyMMdd text and p_dsiTeranConf.Tables(0) to GetSeireki. It then keeps
                        ' six characters from the third on, formats them with EditDateSrash and
                        ' appends the time.
                        If Format(Date.Now(), "yyyy").Length < 4 Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash( _
                            Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now(), "yyMMdd"), _
                            ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now(), "HH:mm:ss")
                        Else
                            strNow = Format(Date.Now(), "yyyy/MM/dd HH:mm:ss")
                        End If

                        '入力データの検証
                        If LPblnDataCheck() = False Then
                            ' LPblnDataCheck has already marked the faulty combos. Stopping here
                            ' leaves the form enabled and prints nothing.
                            Exit Sub
                        End If

                        '帳票用、内部テーブルデータセット作成
                        If rdoZsnPru.Checked Then
                            ' First mapping, which picks the schema ID. Product and store picking
                            ' both use ID2 because both builders fill RA043_* columns. Statements
                            ' and receipts both use ID4 because they share the RA092_* builder.
                            strRptID = strReportID1
                        ElseIf rdoShoNou.Checked Then
                            strRptID = strReportID2
                        ElseIf rdoShoSyu.Checked Then
                            strRptID = strReportID2
                        ElseIf rdoMseNou.Checked Then
                            strRptID = strReportID2
                        ElseIf rdoMseSyu.Checked Then
                            strRptID = strReportID2
                        ElseIf rdoNouhin.Checked Then
                            strRptID = strReportID4
                        ElseIf rdoBupin.Checked Then
                            strRptID = strReportID4
                        End If

                        '帳票スキーマパスを取得
                        strSchemaPath = String.Empty
                        ' Looks up REPORT / <ID> / SCHEMA in p_dsSysConf.Tables(0). VALUE holds a
                        ' path relative to ITZ99Z.p_strSchemaPath. A missing row or a DBNull VALUE
                        ' leaves strSchemaPath empty.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", _
                            strRptID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), DR) = True Then
                            If IsDBNull(DR(0)("VALUE")) = False Then
                                strTemp = CStr(DR(0)("VALUE"))
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strTemp)
                            End If
                        End If
                        ' With no schema path, message 4 is shown and the handler stops before any
                        ' query is built or run.
                        If strSchemaPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                            Exit Sub
                        End If

                        ' Each builder receives the SQL text from its matching LPstrMakeSQL_*
                        ' function, which is evaluated first from the current control state. A
                        ' False return, meaning an error or no rows, stops here while the form is
                        ' still enabled. The delivery-date and ship-date variants share a builder;
                        ' both the SQL function and the builder read the option buttons to choose
                        ' the date column.
                        If rdoZsnPru.Checked Then
                            If LPblnCreateDS_ZsnPru(LPstrMakeSQL_ZsnPru) = False Then
                                Exit Sub
                            End If
                        ElseIf rdoShoNou.Checked Then
                            If LPblnCreateDS_SHOPIKING(LPstrMakeSQL_PIK) = False Then
                                Exit Sub
                            End If
                        ElseIf rdoShoSyu.Checked Then
                            If LPblnCreateDS_SHOPIKING(LPstrMakeSQL_PIK) = False Then
                                Exit Sub
                            End If
                        ElseIf rdoMseNou.Checked Then
                            If LPblnCreateDS_MSEPIKING(LPstrMakeSQL_PIK) = False Then
                                Exit Sub
                            End If
                        ElseIf rdoMseSyu.Checked Then
                            If LPblnCreateDS_MSEPIKING(LPstrMakeSQL_PIK) = False Then
                                Exit Sub
                            End If
                        ElseIf rdoNouhin.Checked Then
                            If LPblnCreateDS_NOU_BUP(LPstrMakeSQL_NOU_BUP) = False Then
                                Exit Sub
                            End If
                        ElseIf rdoBupin.Checked Then
                            If LPblnCreateDS_NOU_BUP(LPstrMakeSQL_NOU_BUP) = False Then
                                Exit Sub
                            End If
                        End If

                        '帳票出力
                        Me.Enabled = False

                        '帳票IDセット
                        If rdoZsnPru.Checked Then
                            ' Second mapping, which picks the layout ID. Product picking prints
                            ' with ID3 and goods receipts with ID5. The other kinds use the same
                            ' ID they used for their schema.
                            strRptID = strReportID1
                        ElseIf rdoShoNou.Checked Then
                            strRptID = strReportID3
                        ElseIf rdoShoSyu.Checked Then
                            strRptID = strReportID3
                        ElseIf rdoMseNou.Checked Then
                            strRptID = strReportID2
                        ElseIf rdoMseSyu.Checked Then
                            strRptID = strReportID2
                        ElseIf rdoNouhin.Checked Then
                            strRptID = strReportID4
                        ElseIf rdoBupin.Checked Then
                            strRptID = strReportID5
                        End If

                        '帳票パスを取得
                        strReportPath = String.Empty
                        ' Same config lookup with the key REPORT instead of SCHEMA. VALUE is
                        ' relative to ITZ99Z.p_strReportPath.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", _
                            strRptID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), DR) = True Then
                            If IsDBNull(DR(0)("VALUE")) = False Then
                                strTemp = CStr(DR(0)("VALUE"))
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strTemp)
                            End If
                        End If
                        ' A missing layout shows message 5 and skips output. Execution still
                        ' reaches the re-enable step at the end of the handler.
                        If strReportPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                        Else
                            ' ClsITZ014 gets the context and blnNoKenIn. PrepareReport then binds
                            ' the layout path, the report ID and the dsTemp just built.
                            objPrintObj = New ClsITZ014(ITZ99Z, blnNoKenIn)
                            CType(objPrintObj, ClsITZ014).PrepareReport(strReportPath, strRptID, dsTemp)
                            ' Dialog path: the ClsITZ014 form is shown modally and then disposed.
                            ' ITZ99Z.p_ITZ014_IsPrinted, read afterwards, decides whether the
                            ' listed rows count as issued.
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 2 Then
                                CType(objPrintObj, Form).ShowDialog()
                                CType(objPrintObj, Form).Dispose()
                                ' Stamping needs a print that set p_ITZ014_IsPrinted and the
                                ' unissued or both-states option. Reissue prints leave every stamp
                                ' untouched. A failed update shows message 91, but the print
                                ' itself has already happened.
                                If ITZ99Z.p_ITZ014_IsPrinted = True And (rdoUnissue.Checked = True Or rdoRyoho.Checked = True) Then
                                    If LPblnUpdDSH() = False Then     '更新失敗
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "帳票発行日時の更新に失敗しました。", Me.Text)
                                    End If
                                End If
                            Else
                                ' Direct path: prints without showing a form, then applies the
                                ' same IsPrinted check before stamping.
                                CType(objPrintObj, ClsITZ014).PrintReport()
                                If ITZ99Z.p_ITZ014_IsPrinted = True And (rdoUnissue.Checked = True Or rdoRyoho.Checked = True) Then
                                    If LPblnUpdDSH() = False Then     '更新失敗
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "帳票発行日時の更新に失敗しました。", Me.Text)
                                    End If
                                End If
                            End If
                        End If
                End Select
        End Select
        ' Every path that returns normally after the form was disabled ends here, including a
        ' missing layout. The earlier Exit Sub paths return before the form was disabled.
        Me.Enabled = True
    End Sub

#End Region

#Region "受信プルーフ用データテーブル作成"

    ''========================================================================================
    '' 機能：受信プルーフ用データテーブル作成
    '' 引数：ByVal strSQL As String
    '' 戻値：True; 成功
    ''     ：False; 失敗
    '' 備考：SQL生成は別メソッド (LPstrMakeSQL_ZsnPru)にて行う
    ''========================================================================================
    Public Function LPblnCreateDS_ZsnPru(ByVal strSQL As String) As Boolean

        ' Number of rows added. Zero after the loop means the query returned no rows.
        Dim intResultCounter As Integer = 0        '処理がなされたかの判定用カウンタ
        ' Receive-date text of the current block. When it changes, every header and slip tracker
        ' and both counters are reset, so no group crosses two receive dates.
        Dim strJOUREN_RCVDT As String = ""         '条件項目用_情報連絡ED配信日時
        ' Header-group number within one receive date, written to RA033_GRP1_KBN. It rises by one
        ' each time the header key changes.
        Dim intGROUP1_KBN As Integer = 0            '伝票枚数
        ' Slip number within the current header group, written to RA033_GRP2_KBN. It is set to 0
        ' on each new header, so the first slip of a header is 0 and each later slip is 1, 2 and
        ' so on.
        Dim intGROUP2_KBN As Integer = 0            '単位
        ' Delivery and order date trackers. Incoming values pass through Val and CInt, so an empty
        ' date compares as 0.
        Dim intNOU_DT As Integer = 0                '条件項目用_納品日
        Dim intHAT_DT As Integer = 0                '      発注日
        ' Header code trackers plus the last slip number and serial. All are cleared when a new
        ' receive date starts.
        Dim strHSI_CD As String = ""                '条件項目用_配信識別コード
        Dim strMSE_CD As String = ""                '      店コード
        Dim strSEI_CD As String = ""                '      生協コード
        Dim strREN_NO As String = ""                '      行情報連絡Ⅱ－送品伝票連番
        Dim strDEN_NO As String = ""                '      行情報連絡Ⅱ－送品伝票番号
        ' Comparison code for this row: DSH_NOS_CD, or DSH_SEI_CD when that is empty. strSEI_CD is
        ' stored with the same fallback, so the two compare like with like.
        Dim strNOS_CD As String = ""                '判定用納品センターコード
        ' Co-op and store name trackers. They are compared, and reset on a new receive date, only
        ' outside chain mode 10.
        Dim strSEI_NM As String = ""                '      生協名(会員名)
        Dim strMSE_NM As String = ""                '      店名(事業所名)

        '帳票表示用データセット作成
        dsTemp = Nothing
        ' A new data set for each build drops the rows of any earlier print. The schema loaded
        ' next defines Tables(0) and its RA033_* columns.
        dsTemp = New DataSet

        'データテーブルスキーマの読込
        dsTemp.ReadXmlSchema(strSchemaPath)

        ' Shared database helper. The reader lives in its p_oleRdr field and is closed and cleared
        ' once reading ends.
        Dim ITZ09D As ClsITZ09D = ITZ99Z.p_ITZ09D

        Try
            ' OpenReader is given the p_oleRdr field and the SQL. On True, rows are read until
            ' Read returns False, and each one becomes exactly one report row.
            If ITZ09D.OpenReader(ITZ09D.p_oleRdr, strSQL) = True Then
                Do Until ITZ09D.p_oleRdr.Read = False  'データを取り出す
                    '1.新規行追加と同時に取得情報をカラムにセットする
                    tempDR = dsTemp.Tables(0).NewRow()
                    '受信日時　編集にて日付(漢字)取得
                    If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_RCV_DT")) = False Then
                        ' Receive date as display text. If the value's year formats in fewer than
                        ' four characters, it is rebuilt through GetSeireki and EditDateSrash in
                        ' the same way as strNow. Otherwise GetDate formats it. DBNull gives empty
                        ' text.
                        If Format(ITZ09D.p_oleRdr.Item("DSH_RCV_DT"), "yyyy").Length < 4 Then
                            tempDR("RA033_RCV_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                            Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(ITZ09D.p_oleRdr.Item("DSH_RCV_DT"), "yyMMdd"), _
                            ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(ITZ09D.p_oleRdr.Item("DSH_RCV_DT"), "HH:mm:ss")
                        Else
                            tempDR("RA033_RCV_DT") = ITZ09D.GetDate(ITZ09D.p_oleRdr, "DSH_RCV_DT")
                        End If
                    Else
                        tempDR("RA033_RCV_DT") = String.Empty
                    End If
                    ' Vendor code and name come from ITZ99Z rather than from the row, so every row
                    ' shows the same vendor as the query's vendor filter.
                    tempDR("RA033_TRI_CD") = ITZ99Z.p_strVenderCD
                    tempDR("RA033_TRI_NM") = ITZ99Z.p_strVenderNM
                    tempDR("RA033_SYA_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SYA_CD")
                    tempDR("RA033_SYA_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SYA_NM")

                    ' Compares the raw receive-date text with the tracker. The query sorts by
                    ' DSH_RCV_DT first, so each receive date forms one unbroken block of rows.
                    If strJOUREN_RCVDT <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_RCV_DT") Then
                        '上の判定でなければ、新規に各カウント項目を初期化
                        strJOUREN_RCVDT = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_RCV_DT")

                        ' Zero and empty trackers make the next header comparison differ for any
                        ' row with a non-zero date or a non-empty code. So the first row of each
                        ' receive date normally opens a header group.
                        intNOU_DT = 0                '条件項目用_納品日
                        intHAT_DT = 0                '      発注日

                        strHSI_CD = ""                '条件項目用_配信識別コード
                        strMSE_CD = ""                '      店コード
                        strSEI_CD = ""                '      生協コード
                        strREN_NO = ""                '      行情報連絡Ⅱ－送品伝票連番
                        strDEN_NO = ""                '      行情報連絡Ⅱ－送品伝票番号

                        ' In chain mode 10 the name trackers are left alone, because that mode
                        ' never compares names.
                        Select Case ITZ99Z.p_intChainMod
                            Case 10
                            Case Else
                                strSEI_NM = ""                '      生協名(会員名)
                                strMSE_NM = ""                '      店名(事業所名)
                        End Select

                        ' Both counters restart for each receive date. For example, two headers
                        ' under receive date A and one under B give GRP1 values 1, 2 and then 1.
                        intGROUP1_KBN = 0            '伝票枚数
                        intGROUP2_KBN = 0            '単位
                    End If

                    'カウント用多重行情報連絡Ⅱの納品伝票番号を判定するために納品センターコードが異なっていれば'
                    If ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD") = "" Then
                        strNOS_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_CD")
                    Else
                        strNOS_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")
                    End If

                    ' Header key: delivery date, order date, HSI code, store code and the
                    ' centre-or-co-op code. Outside mode 10 the co-op and store names are added.
                    ' This matches the ORDER BY that LPstrMakeSQL_ZsnPru chooses for the same
                    ' mode.
                    Select Case ITZ99Z.p_intChainMod
                        Case 10
                            ' Val turns each date text into a number. An empty DSH_NOU_DT compares
                            ' as 0 and so matches a freshly reset tracker.
                            If intNOU_DT <> Val(ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOU_DT")) Or _
                            intHAT_DT <> Val(ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HAT_DT")) Or _
                            strHSI_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD") Or _
                            strMSE_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD") Or _
                            strSEI_CD <> strNOS_CD Then

                                ' Stores the new header key. The yyyyMMdd values kept through
                                ' CInt(Val(...)) stay well within the Integer range.
                                intNOU_DT = CInt(Val(ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOU_DT")))        '      納品日
                                intHAT_DT = CInt(Val(ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HAT_DT")))        '      発注日

                                strHSI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD")      '      配信識別コード
                                strMSE_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD")      '店コード

                                ' The stored code uses the same centre-first fallback as
                                ' strNOS_CD, so the next row's comparison stays consistent.
                                If ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD") = "" Then
                                    strSEI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_CD")      '      生協コード
                                Else
                                    strSEI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")      '      生協コード
                                End If

                                ' The slip trackers take this row's slip, so the next row of the
                                ' same slip falls into the continuation case.
                                strREN_NO = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO")      ' 送品伝票連番
                                strDEN_NO = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO")      ' 送品伝票番号

                                ' A new header counts as a new sheet. Example rows (H1, slip A),
                                ' (H1, A), (H1, B), (H2, C) get GRP1/GRP2 of 1/0, 1/0, 1/1 and
                                ' 2/0, and ZYU_MAI of 1, 0, 1 and 1.
                                intGROUP1_KBN = intGROUP1_KBN + 1       '伝票枚数　加算

                                intGROUP2_KBN = 0                       '単位項目を初期化

                                ' Numeric dates are padded to eight digits with Format before
                                ' EditDateSrash. DBNull gives empty text.
                                If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_NOU_DT")) = True Then
                                    tempDR("RA033_NOU_DT") = String.Empty
                                Else
                                    tempDR("RA033_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                            Format(ITZ09D.p_oleRdr.Item("DSH_NOU_DT"), "00000000"))
                                End If

                                If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_HAT_DT")) = True Then
                                    tempDR("RA033_HAT_DT") = String.Empty
                                Else
                                    tempDR("RA033_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                            Format(ITZ09D.p_oleRdr.Item("DSH_HAT_DT"), "00000000"))
                                End If
                                ' Header columns are filled only on the first row of a header
                                ' group. Continuation rows blank them below, so the report shows
                                ' each header once.
                                tempDR("RA033_HSI_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD")     '日付情報　配信識別コード
                                tempDR("RA033_MSE_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD")     '店コード
                                tempDR("RA033_SEI_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_NM")    '生協名(会員名)
                                tempDR("RA033_MSE_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_NM")    '店名(事業所名)

                                ' When the row has no centre code, the co-op code stands in. When
                                ' it has no centre name, the store name stands in.
                                If ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD") = "" Then
                                    tempDR("RA033_NOS_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_CD")    '納品センターコード
                                Else
                                    tempDR("RA033_NOS_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")    '納品センターコード
                                End If
                                If ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_NM") = "" Then
                                    tempDR("RA033_NOS_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_NM")    '納品センター名
                                Else
                                    tempDR("RA033_NOS_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_NM")    '納品センター名
                                End If
                                ' Slip columns and status flags of the slip opened by this row.
                                tempDR("RA033_DEN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO")    '送品伝票番号
                                tempDR("RA033_REN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO")    '送品伝票連番
                                tempDR("RA033_DNH_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DNH_KBN")    '納品書発行済区分
                                tempDR("RA033_NMH_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NMH_KBN")    '納品済区分(納品チェック)
                                tempDR("RA033_BJH_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_BJH_KBN")    '物品受領済区分(受領書チェック)
                                ' ZYU_MAI and KAU_MAI are 1 on the first row of every slip and 0
                                ' on its other rows, so their column totals equal the number of
                                ' slips started.
                                tempDR("RA033_ZYU_MAI") = 1            '送品伝票枚数項目に１セット
                                tempDR("RA033_KAU_MAI") = 1            'カウント用の伝票枚数項目に1セット
                                tempDR("RA033_KIK_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_KIK_CD")    '帳票表示用機器コード
                            Else
                                ' Same header as the previous row: all header columns are blank.
                                ' Only the slip columns can still appear, if a new slip begins.
                                tempDR("RA033_NOU_DT") = ""            '納品日　条件項目用のみセットのため空白にする
                                tempDR("RA033_HAT_DT") = ""            '発注日
                                tempDR("RA033_HSI_CD") = ""            '配信識別コード
                                tempDR("RA033_MSE_CD") = ""            '店コード
                                tempDR("RA033_SEI_NM") = ""            '生協名(会員名)
                                tempDR("RA033_MSE_NM") = ""            '店名(事業所名)
                                tempDR("RA033_NOS_CD") = ""            '納品センターコード
                                tempDR("RA033_NOS_NM") = ""            '納品センター名
                                ' Inside one header, a change of serial or slip number starts a
                                ' new slip: GRP2 rises and the slip columns are filled. Otherwise
                                ' the row is another line of the same slip, with blank slip
                                ' columns and counts of 0.
                                If strREN_NO <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO") Or _
                                strDEN_NO <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO") Then
                                    '連絡伝票番号と伝票連番が異なっていれば実行
                                    strREN_NO = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO")        ' 送品伝票連番
                                    strDEN_NO = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO")        ' 送品伝票番号
                                    ' The first new slip after a header gets 1, while the header's
                                    ' own slip stays 0.
                                    intGROUP2_KBN = intGROUP2_KBN + 1       '単位項目セット
                                    tempDR("RA033_DEN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO")        '送品伝票番号
                                    tempDR("RA033_REN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO")        '送品伝票連番
                                    tempDR("RA033_DNH_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DNH_KBN")        '納品書発行済区分
                                    tempDR("RA033_NMH_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NMH_KBN")        '納品済区分(納品チェック)
                                    tempDR("RA033_BJH_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_BJH_KBN")        '物品受領済区分(受領書チェック)
                                    tempDR("RA033_ZYU_MAI") = 1        '送品伝票枚数項目に１セット
                                    tempDR("RA033_KAU_MAI") = 1        'カウント用の伝票枚数項目に1セット 
                                    tempDR("RA033_KIK_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_KIK_CD")        '帳票表示用機器コード
                                Else
                                    ' Continuation lines of one slip carry no slip data. The
                                    ' report's counts over ZYU_MAI and KAU_MAI therefore skip
                                    ' them.
                                    tempDR("RA033_DEN_NO") = ""        '送品伝票番号
                                    tempDR("RA033_REN_NO") = ""        '送品伝票連番
                                    tempDR("RA033_DNH_KBN") = ""        '納品書発行済区分
                                    tempDR("RA033_NMH_KBN") = ""        '納品済区分(納品チェック)
                                    tempDR("RA033_BJH_KBN") = ""        '物品受領済区分(受領書チェック)
                                    tempDR("RA033_ZYU_MAI") = 0        '送品伝票枚数項目 
                                    tempDR("RA033_KAU_MAI") = 0        'カウント用の伝票枚数項目 
                                    tempDR("RA033_KIK_CD") = ""        '帳票表示用機器コード 
                                End If
                            End If
                        ' Outside mode 10 the header key also covers DSH_SEI_NM and DSH_MSE_NM, so
                        ' identical codes under a changed name open a new header group.
                        Case Else
                            If intNOU_DT <> Val(ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOU_DT")) Or _
                            intHAT_DT <> Val(ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HAT_DT")) Or _
                            strHSI_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD") Or _
                            strMSE_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD") Or _
                            strSEI_NM <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_NM") Or _
                            strMSE_NM <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_NM") Or _
                            strSEI_CD <> strNOS_CD Then

                                intNOU_DT = CInt(Val(ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOU_DT")))        '      納品日
                                intHAT_DT = CInt(Val(ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HAT_DT")))        '      発注日

                                strHSI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD")      '      配信識別コード
                                strMSE_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD")      '店コード
                                ' The name trackers are updated only in this branch. Mode 10 never
                                ' changes them from their initial empty values.
                                strSEI_NM = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_NM")      '生協名(会員名)
                                strMSE_NM = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_NM")      '店名(事業所名)

                                If ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD") = "" Then
                                    strSEI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_CD")      '      生協コード
                                Else
                                    strSEI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")      '      生協コード
                                End If

                                strREN_NO = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO")      ' 送品伝票連番
                                strDEN_NO = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO")      ' 送品伝票番号

                                ' Header numbering works the same way as in mode 10; only the key
                                ' is wider.
                                intGROUP1_KBN = intGROUP1_KBN + 1       '伝票枚数　加算

                                intGROUP2_KBN = 0                       '単位項目を初期化

                                If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_NOU_DT")) = True Then
                                    tempDR("RA033_NOU_DT") = String.Empty
                                Else
                                    tempDR("RA033_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                            Format(ITZ09D.p_oleRdr.Item("DSH_NOU_DT"), "00000000"))
                                End If

                                If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_HAT_DT")) = True Then
                                    tempDR("RA033_HAT_DT") = String.Empty
                                Else
                                    tempDR("RA033_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                            Format(ITZ09D.p_oleRdr.Item("DSH_HAT_DT"), "00000000"))
                                End If
                                tempDR("RA033_HSI_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD")     '日付情報　配信識別コード
                                tempDR("RA033_MSE_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD")     '店コード
                                tempDR("RA033_SEI_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_NM")    '生協名(会員名)
                                tempDR("RA033_MSE_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_NM")    '店名(事業所名)

                                If ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD") = "" Then
                                    tempDR("RA033_NOS_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_CD")    '納品センターコード
                                Else
                                    tempDR("RA033_NOS_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")    '納品センターコード
                                End If
                                If ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_NM") = "" Then
                                    tempDR("RA033_NOS_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_NM")    '納品センター名
                                Else
                                    tempDR("RA033_NOS_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_NM")    '納品センター名
                                End If
                                tempDR("RA033_DEN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO")    '送品伝票番号
                                tempDR("RA033_REN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO")    '送品伝票連番
                                tempDR("RA033_DNH_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DNH_KBN")    '納品書発行済区分
                                tempDR("RA033_NMH_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NMH_KBN")    '納品済区分(納品チェック)
                                tempDR("RA033_BJH_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_BJH_KBN")    '物品受領済区分(受領書チェック)
                                tempDR("RA033_ZYU_MAI") = 1            '送品伝票枚数項目に１セット
                                tempDR("RA033_KAU_MAI") = 1            'カウント用の伝票枚数項目に1セット
                                tempDR("RA033_KIK_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_KIK_CD")    '帳票表示用機器コード
                            Else
                                ' Header columns are blanked for rows that continue an existing
                                ' header group, exactly as in mode 10.
                                tempDR("RA033_NOU_DT") = ""            '納品日　条件項目用のみセットのため空白にする
                                tempDR("RA033_HAT_DT") = ""            '発注日
                                tempDR("RA033_HSI_CD") = ""            '配信識別コード
                                tempDR("RA033_MSE_CD") = ""            '店コード
                                tempDR("RA033_SEI_NM") = ""            '生協名(会員名)
                                tempDR("RA033_MSE_NM") = ""            '店名(事業所名)
                                tempDR("RA033_NOS_CD") = ""            '納品センターコード
                                tempDR("RA033_NOS_NM") = ""            '納品センター名
                                ' Slip detection inside a header works the same way as in mode 10:
                                ' serial or slip number changed means a new slip.
                                If strREN_NO <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO") Or _
                                strDEN_NO <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO") Then
                                    '連絡伝票番号と伝票連番が異なっていれば実行
                                    strREN_NO = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO")        ' 送品伝票連番
                                    strDEN_NO = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO")        ' 送品伝票番号
                                    intGROUP2_KBN = intGROUP2_KBN + 1       '単位項目セット
                                    tempDR("RA033_DEN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO")        '送品伝票番号
                                    tempDR("RA033_REN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO")        '送品伝票連番
                                    tempDR("RA033_DNH_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DNH_KBN")        '納品書発行済区分
                                    tempDR("RA033_NMH_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NMH_KBN")        '納品済区分(納品チェック)
                                    tempDR("RA033_BJH_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_BJH_KBN")        '物品受領済区分(受領書チェック)
                                    tempDR("RA033_ZYU_MAI") = 1        '送品伝票枚数項目に１セット
                                    tempDR("RA033_KAU_MAI") = 1        'カウント用の伝票枚数項目に1セット
                                    tempDR("RA033_KIK_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_KIK_CD")        '帳票表示用機器コード
                                Else
                                    tempDR("RA033_DEN_NO") = ""        '送品伝票番号
                                    tempDR("RA033_REN_NO") = ""        '送品伝票連番
                                    tempDR("RA033_DNH_KBN") = ""        '納品書発行済区分
                                    tempDR("RA033_NMH_KBN") = ""        '納品済区分(納品チェック)
                                    tempDR("RA033_BJH_KBN") = ""        '物品受領済区分(受領書チェック)
                                    tempDR("RA033_ZYU_MAI") = 0        '送品伝票枚数項目 
                                    tempDR("RA033_KAU_MAI") = 0        'カウント用の伝票枚数項目 
                                    tempDR("RA033_KIK_CD") = ""        '帳票表示用機器コード 
                                End If
                            End If
                    End Select

                    ' Detail columns are filled on every row, whatever the grouping result.
                    tempDR("RA033_GYO_NO") = ITZ09D.GetInt(ITZ09D.p_oleRdr, "DSM_GYO_NO")        '行Ｎｏ

                    tempDR("RA033_JAN_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_JAN_CD")      '商品マスタ－JANｺｰﾄﾞ
                    tempDR("RA033_HSH_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_HSH_CD")       '      変換対象商品分類コード
                    tempDR("RA033_SHO_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHO_CD")        '      商品コード
                    tempDR("RA033_SHO_KANA") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHO_KANA")    '      商品名・規格
                    tempDR("RA033_IRISU") = ITZ09D.GetInt(ITZ09D.p_oleRdr, "DSM_IRISU")             '入数
                    tempDR("RA033_HTN_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_HTN_KBN")      '発注単位区分
                    ' HTN_SU comes from DSM_TEI_TAN, and SU and GEN_GAK come from the corrected
                    ' DSM_TEI_SU and DSM_TEI_GNK. The picking builders read DSM_HTN_SU and DSM_SU
                    ' instead.
                    tempDR("RA033_HTN_SU") = ITZ09D.GetInt(ITZ09D.p_oleRdr, "DSM_TEI_TAN")          '発注数（訂正値）
                    tempDR("RA033_SU") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DSM_TEI_SU")            '数量（訂正値）
                    tempDR("RA033_GEN_TAN") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DSM_GEN_TAN")      '原単価
                    tempDR("RA033_GEN_GAK") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DSM_TEI_GNK")      '原　価　額（訂正値）
                    tempDR("RA033_HTK_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_HTK_KBN")      '変更区分
                    ' Fixed values for every proof row: THY_KYU_KBN "1", empty spare columns and
                    ' SHU_KBN 0.
                    tempDR("RA033_THY_KYU_KBN") = "1"           '帳票表示用確認済区分
                    tempDR("RA033_YOBI1") = ""                  '予備
                    tempDR("RA033_YOBI2") = ""                  '予備
                    tempDR("RA033_YOBI3") = ""                  '予備
                    tempDR("RA033_SHU_KBN") = 0                         '出力対象区分
                    ' Lines whose DSM_HYM_KBN is "1" get ERR_KBN 777 and the others 0. The proof
                    ' query does not filter on DSM_HYM_KBN, so such lines are printed with this
                    ' value, while the picking queries leave them out.
                    If ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_HYM_KBN") = "1" Then
                        tempDR("RA033_ERR_KBN") = 777                  'エラー区分
                    Else
                        tempDR("RA033_ERR_KBN") = 0                  'エラー区分
                    End If
                    ' Counters are written after the grouping branches, so continuation rows carry
                    ' the numbers of their group.
                    tempDR("RA033_GRP1_KBN") = intGROUP1_KBN        '伝票枚数
                    tempDR("RA033_GRP2_KBN") = intGROUP2_KBN        '単位
                    tempDR("RA033_SHI_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHI_KBN")      '支社区分
                    tempDR("RA033_THA_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_THA_KBN")      '手交区分

                    '取得件数のカウント
                    intResultCounter = intResultCounter + 1

                    '帳票表示用データテーブルに追加
                    dsTemp.Tables(0).Rows.Add(tempDR)

                Loop
                ' After a complete read the reader is closed and the field cleared, before the
                ' empty-result check.
                ITZ09D.p_oleRdr.Close()
                ITZ09D.p_oleRdr = Nothing

                ' No rows: message 10 is shown and False is returned, so the caller neither prints
                ' nor stamps.
                If intResultCounter = 0 Then     'データなし
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                    Return (False)
                End If
            Else
                ' OpenReader returned False: the reader field is closed and cleared here too, and
                ' no rows are added.
                ITZ09D.p_oleRdr.Close()
                ITZ09D.p_oleRdr = Nothing
            End If

        Catch oExcept As Exception

            ' Any exception while reading shows the full exception text, logs its message under
            ' the name LPblnCreateDS and returns False. Rows added before the failure stay in
            ' dsTemp, but the caller stops before output.
            MsgBox(oExcept.ToString)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", oExcept.Message)
            Return (False)

        End Try

        ITZ09D = Nothing
        Return (True)

    End Function

#End Region

#Region "商品別・店別ピッｷﾝｸﾞ用ＤＳ作成"

    ''========================================================================================
    '' 機能：商品別ピッｷﾝｸﾞ用データテーブル作成
    '' 引数：ByVal strSQL As String
    '' 戻値：True; 成功
    ''     ：False; 失敗
    '' 備考：SQL生成は別メソッド (LPstrMakeSQL_PIK)にて行う
    ''========================================================================================
    Public Function LPblnCreateDS_SHOPIKING(ByVal strSQL As String) As Boolean

        ' Number of rows added. Zero means the picking query matched nothing.
        Dim intResultCounter As Integer = 0        '処理がなされたかの判定用カウンタ
        ' Sheet number. It rises on every change of the sort date and is never reset, so date
        ' blocks are numbered 1, 2, 3 across the whole result. It is written to RA043_GRP2_KBN.
        Dim intGROUP1_KBN As Integer = 0           '枚数目番号（納品日加算）
        ' Unit number within a date block, counting changes of JAN. It is written to
        ' RA043_GRP1_KBN, so the two counters swap columns on output.
        Dim intGROUP2_KBN As Integer = 0           '単位番号（品目NO加算）
        Dim strWK1_RCV As String = ""             '条件項目用_納品日 or 出荷日
        ' Name of the date column that divides sheets. It is chosen from the option buttons to
        ' match the first ORDER BY key of LPstrMakeSQL_PIK.
        Dim strWK1 As String = ""                 '      納品日 or 出荷日 の項目名... "DSH_TNH_DT" or "DSH_SHU_DT"
        ' Written unchanged to every row as RA043_SHU_KBN: 0 for the delivery-date variant, 1 for
        ' the ship-date variant.
        Dim intSHU_KBN As Integer = 0             '      出力対象（ 0:納品日 1:出荷日　の区分)
        ' JAN of the last row that printed product columns. A row shows product columns only when
        ' its JAN differs from this.
        Dim strJAN_CD As String = ""              '商品マスタ－JANコード
        ' Store-block trackers: centre, HSI code, store and the two message texts. Under one
        ' product, store columns are printed again only when one of them changes.
        Dim strNOS_CD As String = ""             'DSH_NOS_CD	納品センターコード
        Dim strHSI_CD As String = ""             'DSH_HSI_CD 	配信識別コード
        Dim strMSE_CD As String = ""              '      店コード
        Dim strMSG As String = ""                 '      新着メッセージ
        Dim strNSK_MSG As String = ""             '      入力メッセージ
        Dim strKEY_F As String = ""

        '帳票表示用データセット作成
        dsTemp = Nothing
        dsTemp = New DataSet

        'データテーブルスキーマの読込
        dsTemp.ReadXmlSchema(strSchemaPath)

        ' rdoShoNou selects DSH_TNH_DT. Any other state, which here means rdoShoSyu, selects
        ' DSH_SHU_DT.
        If rdoShoNou.Checked Then
            intSHU_KBN = 0      '納品日
            strWK1 = "DSH_TNH_DT"  '納品日
        Else
            intSHU_KBN = 1      '出荷日
            strWK1 = "DSH_SHU_DT"  '出荷日
        End If

        Dim ITZ09D As ClsITZ09D = ITZ99Z.p_ITZ09D

        Try
            If ITZ09D.OpenReader(ITZ09D.p_oleRdr, strSQL) = True Then
                Do Until ITZ09D.p_oleRdr.Read = False  'データを取り出す
                    '1.新規行追加と同時に取得情報をカラムにセットする
                    tempDR = dsTemp.Tables(0).NewRow()

                    ' A new sort-date value starts a sheet: sheet number plus one, unit number 0,
                    ' and all product and store trackers cleared. The first row of each sheet
                    ' therefore prints its product and store columns in full.
                    If strWK1_RCV <> ITZ09D.GetString(ITZ09D.p_oleRdr, strWK1) Then
                        '上の判定でなければ、新規に各カウント項目を初期化
                        strWK1_RCV = ITZ09D.GetString(ITZ09D.p_oleRdr, strWK1)
                        intGROUP1_KBN = intGROUP1_KBN + 1       '枚数目番号
                        intGROUP2_KBN = 0            '単位番号

                        strJAN_CD = ""               'JANコード
                        strKEY_F = ""
                        strNOS_CD = ""                '      納品センターコード
                        strHSI_CD = ""                '条件項目用_配信識別コード
                        strMSE_CD = ""                '      店コード
                        strMSG = ""               '      新着メッセージ
                        strNSK_MSG = ""              '      入力メッセージ
                    End If

                    ' Picking rows carry no receive date. The three dates below are filled, or
                    ' blanked, from each row.
                    tempDR("RA043_RCV_DT") = ""                ' 受信日時[DSH_RCV_DT]

                    'DSH_NOU_DT	納品日
                    If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_NOU_DT")) = True Then
                        tempDR("RA043_NOU_DT") = String.Empty
                    Else
                        tempDR("RA043_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                Format(ITZ09D.p_oleRdr.Item("DSH_NOU_DT"), "00000000"))
                    End If

                    'DSH_TNH_DT	店向け納品日
                    If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_TNH_DT")) = True Then
                        tempDR("RA043_TNH_DT") = String.Empty
                    Else
                        tempDR("RA043_TNH_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                Format(ITZ09D.p_oleRdr.Item("DSH_TNH_DT"), "00000000"))
                    End If

                    'DSH_SHU_DT	出荷日
                    If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_SHU_DT")) = True Then
                        ' Ship date is blank both for DBNull and for a stored 0. Only other values
                        ' are padded and passed to EditDateSrash.
                        tempDR("RA043_SHU_DT") = String.Empty
                    ElseIf ITZ09D.p_oleRdr.Item("DSH_SHU_DT") = 0 Then
                        '0がセットされた場合の空白セット
                        tempDR("RA043_SHU_DT") = String.Empty
                    Else
                        tempDR("RA043_SHU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                Format(ITZ09D.p_oleRdr.Item("DSH_SHU_DT"), "00000000"))
                    End If

                    ' Vendor code and name come from ITZ99Z, as in the proof rows.
                    tempDR("RA043_TRI_CD") = ITZ99Z.p_strVenderCD               ' 取引先コード[DSH_TRI_CD]
                    tempDR("RA043_TRI_NM") = ITZ99Z.p_strVenderNM              ' 取引先名
                    tempDR("RA043_SYA_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SYA_CD")                ' 発信者コード[DSH_SYA_CD]
                    tempDR("RA043_SYA_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SYA_NM")               '      発信者名[DSH_SYA_NM]

                    ' A change of product within the sheet prints the product columns and reloads
                    ' every store tracker from this row. The store block therefore restarts under
                    ' each product, and the first store always prints.
                    If strJAN_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_JAN_CD") Then
                        strJAN_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_JAN_CD")

                        tempDR("RA043_JAN_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_JAN_CD")           '      商品マスタ－JANｺｰﾄﾞ
                        ' Column mapping as coded: RA043_HSH_CD receives DSM_SHO_CD.
                        tempDR("RA043_HSH_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHO_CD")            '      商品分類コード
                        tempDR("RA043_KJN_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_KJN_CD")           '      社内管理コード
                        tempDR("RA043_SHO_KANA") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHO_KANA")      '      商品名・規格

                        strNOS_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")      '納品センター
                        strHSI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD")      '配信識別コード
                        strMSE_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD")      '店コード
                        strMSG = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSG")                 '      新着メッセージ
                        strNSK_MSG = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NSK_MSG")             '      入力メッセージ

                        tempDR("RA043_HSI_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD")          '日付情報　配信識別コード
                        tempDR("RA043_MSE_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD")          '店コード
                        tempDR("RA043_SEI_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_NM")    '生協名(会員名)
                        tempDR("RA043_MSE_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_NM")    '店名(事業所名)
                        tempDR("RA043_MSG") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSG")      '新着メッセージ
                        tempDR("RA043_NSK_MSG") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NSK_MSG")  '入力メッセージ

                        tempDR("RA043_NOS_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")                    '納品センターコード
                        tempDR("RA043_NOS_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_NM")                    '納品センター名

                    Else
                        ' Same product as the previous row: product columns are blank, and the
                        ' store columns appear only if the store block changed.
                        tempDR("RA043_JAN_CD") = ""         '商品マスタ－JANｺｰﾄﾞ
                        tempDR("RA043_HSH_CD") = ""         '      変換対象商品分類コード
                        tempDR("RA043_KJN_CD") = ""         '      社内管理コード
                        tempDR("RA043_SHO_KANA") = ""         '      商品名・規格

                        ' Store-block key for product picking: centre, HSI code, store and both
                        ' messages compared as raw text. Any change prints the store columns;
                        ' otherwise they stay blank.
                        If strNOS_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD") Or _
                           strHSI_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD") Or _
                           strMSE_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD") Or _
                           strMSG <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSG") Or _
                           strNSK_MSG <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NSK_MSG") Then

                            strNOS_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")     '納品センター
                            strHSI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD")     '配信識別コード
                            strMSE_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD")     '店コード
                            strMSG = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSG")                 '      新着メッセージ
                            strNSK_MSG = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NSK_MSG")         '      入力メッセージ
                            tempDR("RA043_HSI_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD")          '日付情報　配信識別コード
                            tempDR("RA043_MSE_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD")          '店コード
                            tempDR("RA043_SEI_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_NM")    '生協名(会員名)
                            tempDR("RA043_MSE_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_NM")    '店名(事業所名)
                            tempDR("RA043_MSG") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSG")      '新着メッセージ
                            tempDR("RA043_NSK_MSG") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NSK_MSG")  '入力メッセージ

                            tempDR("RA043_NOS_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")                    '納品センターコード
                            tempDR("RA043_NOS_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_NM")                    '納品センター名
                        Else
                            ' Same store block as the previous row under the same product, so
                            ' every store column stays blank.
                            tempDR("RA043_HSI_CD") = ""         '日付情報　配信識別コード
                            tempDR("RA043_MSE_CD") = ""         '店コード
                            tempDR("RA043_SEI_NM") = ""         '生協名(会員名)
                            tempDR("RA043_MSE_NM") = ""         '店名(事業所名)
                            tempDR("RA043_MSG") = ""        '新着メッセージ
                            tempDR("RA043_NSK_MSG") = ""        '入力メッセージ
                            tempDR("RA043_NOS_CD") = ""         '納品センターコード
                            tempDR("RA043_NOS_NM") = ""         '納品センター名
                        End If
                    End If

                    ' strKEY_F tracks the JAN code apart from strJAN_CD and is cleared on a
                    ' date change. The unit number thus counts consecutive distinct JAN codes
                    ' within a sheet.
                    If strKEY_F <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_JAN_CD") Then
                        strKEY_F = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_JAN_CD")
                        intGROUP2_KBN = intGROUP2_KBN + 1       '単位項目セット
                    End If
                    ' The following quantity and slip columns are filled on every row.
                    tempDR("RA043_IRISU") = ITZ09D.GetInt(ITZ09D.p_oleRdr, "DSM_IRISU")             '入数
                    tempDR("RA043_HTN_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_HTN_KBN")      '発注単位区分
                    ' Shipped date from the detail row, padded and formatted like the header
                    ' dates. DBNull gives empty text.
                    If IsDBNull(ITZ09D.p_oleRdr.Item("DSM_SSZ_DT")) = True Then
                        tempDR("RA043_SSZ_DT") = String.Empty               '出荷済日時
                    Else
                        tempDR("RA043_SSZ_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                Format(ITZ09D.p_oleRdr.Item("DSM_SSZ_DT"), "00000000"))
                    End If
                    ' Quantities come from DSM_HTN_SU and DSM_SU, not from the corrected DSM_TEI_*
                    ' columns that the proof builder uses.
                    tempDR("RA043_HTN_SU") = ITZ09D.GetInt(ITZ09D.p_oleRdr, "DSM_HTN_SU")                 '発注数（訂正値）
                    tempDR("RA043_SU") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DSM_SU")            '数量（訂正値）
                    tempDR("RA043_HTK_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_HTK_KBN")       '変更区分
                    tempDR("RA043_DEN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO")            '送品伝票番号[DSH_DEN_NO]
                    ' The line number is stored as text through GetString here, while the proof
                    ' builder reads the same column with GetInt.
                    tempDR("RA043_GYO_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_GYO_NO")                '行Ｎｏ[DSM_GYO_NO]
                    tempDR("RA043_REN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO")           '送品伝票連番[DSH_REN_NO]

                    tempDR("RA043_YOBI1") = ""         '予備
                    tempDR("RA043_YOBI2") = ""         '予備
                    tempDR("RA043_YOBI3") = ""         '予備

                    ' Example rows (date D1, JAN X, store S1), (D1, X, S2), (D1, Y, S1), (D2, X,
                    ' S1) get sheet numbers 1, 1, 1, 2 and unit numbers 1, 1, 2, 1. Product
                    ' columns appear on rows 1, 3 and 4. Store columns appear on all four: the
                    ' store changes on row 2, and rows 3 and 4 start a product or a sheet.
                    tempDR("RA043_SHU_KBN") = intSHU_KBN           '日時出力対象区分
                    tempDR("RA043_GRP1_KBN") = intGROUP2_KBN       '単位番号（品目NO加算）
                    tempDR("RA043_GRP2_KBN") = intGROUP1_KBN       '枚数目番号（納品日加算）
                    tempDR("RA043_KIK_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_KIK_CD")           '帳票表示用機器コード[DSH_KIK_CD]
                    tempDR("RA043_SHI_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHI_KBN")        '支社区分
                    tempDR("RA043_THA_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_THA_KBN")        '手交区分

                    '取得件数のカウント
                    intResultCounter = intResultCounter + 1

                    '帳票表示用データテーブルに追加
                    dsTemp.Tables(0).Rows.Add(tempDR)

                Loop
                ' Reader closed and field cleared after a complete read.
                ITZ09D.p_oleRdr.Close()
                ITZ09D.p_oleRdr = Nothing

                ' No rows: message 10 and False, so nothing is printed or stamped.
                If intResultCounter = 0 Then     'データなし
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                    Return (False)
                End If
            Else
                ITZ09D.p_oleRdr.Close()
                ITZ09D.p_oleRdr = Nothing
            End If

        Catch oExcept As Exception

            ' Same failure handling as the proof builder: full exception text shown, the message
            ' logged under LPblnCreateDS, and False returned.
            MsgBox(oExcept.ToString)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", oExcept.Message)
            Return (False)

        End Try

        ITZ09D = Nothing

        Return (True)

    End Function

#End Region

#Region "店別・商品別ピッキングリスト用ＤＳ作成"

    ''========================================================================================
    '' 機能：店別ピッキングリスト用データテーブル作成
    '' 引数：ByVal strSQL As String
    '' 戻値：True; 成功
    ''     ：False; 失敗
    '' 備考：SQL生成は別メソッド (LPstrMakeSQL_PIK)にて行う
    ''========================================================================================
    Public Function LPblnCreateDS_MSEPIKING(ByVal strSQL As String) As Boolean

        ' Number of rows added. Zero means the store-picking query matched nothing.
        Dim intResultCounter As Integer = 0        '処理がなされたかの判定用カウンタ
        ' Unit number within a date block. It rises when the raw DSH_NOS_CD or DSH_HSI_CD changes
        ' and is written to RA043_GRP1_KBN.
        Dim intGROUP2_KBN As Integer = 0           '単位番号
        ' Sheet number. It rises on each sort-date change, is never reset, and is written to
        ' RA043_GRP2_KBN.
        Dim intGROUP1_KBN As Integer = 0           '枚数目番号
        ' Store-block trackers: the centre-or-co-op code, HSI code, store code and the two
        ' messages.
        Dim strSEI_CD As String = ""               '      生協コード
        Dim strHSI_CD As String = ""               'DSH_HSI_CD  配信識別コード
        Dim strMSE_CD As String = ""               '      店コード
        ' Last sort-date value. A change starts a new sheet.
        Dim strWK1_RCV As String = ""              '条件項目用_納品日 or 出荷日
        Dim strWK1 As String = ""                  '      納品日 or 出荷日 の項目名... "DSH_TNH_DT" or "DSH_SHU_DT"
        Dim intSHU_KBN As Integer = 0              '      出力対象（ 0:納品日 1:出荷日　の区分)
        ' Comparison code for this row: DSH_NOS_CD, or DSH_SEI_CD when that is empty.
        Dim strCurSEI_CD As String                 '判定用生協コード
        Dim strJAN_CD As String = ""               '商品マスタ－JANコード
        ' Raw centre code and HSI code used only for unit numbering, kept apart from the
        ' store-block trackers.
        Dim strNOS_CD As String = ""               '単位判定用　納品センターコード
        Dim strGRP_HSI_CD As String = ""           '単位判定用　配信識別コード
        Dim strMSG As String = ""                  '      新着メッセージ
        Dim strNSK_MSG As String = ""              '      入力メッセージ

        '帳票表示用データセット作成
        dsTemp = Nothing
        dsTemp = New DataSet

        'データテーブルスキーマの読込
        dsTemp.ReadXmlSchema(strSchemaPath)

        ' rdoMseNou selects DSH_TNH_DT; otherwise DSH_SHU_DT. This matches the first sort key of
        ' the store variant in LPstrMakeSQL_PIK.
        If rdoMseNou.Checked Then
            intSHU_KBN = 0          '納品日
            strWK1 = "DSH_TNH_DT"    '納品日
        Else
            intSHU_KBN = 1          '出荷日
            strWK1 = "DSH_SHU_DT"  '出荷日
        End If

        Dim ITZ09D As ClsITZ09D = ITZ99Z.p_ITZ09D

        Try
            If ITZ09D.OpenReader(ITZ09D.p_oleRdr, strSQL) = True Then
                Do Until ITZ09D.p_oleRdr.Read = False  'データを取り出す
                    '1.新規行追加と同時に取得情報をカラムにセットする
                    tempDR = dsTemp.Tables(0).NewRow()

                    ' A change of sort date starts a sheet and clears every tracker, the unit
                    ' trackers included. The first row prints store and product in full, and unit
                    ' numbering restarts at 1.
                    If strWK1_RCV <> ITZ09D.GetString(ITZ09D.p_oleRdr, strWK1) Then
                        '上の判定でなければ、新規に各カウント項目を初期化
                        'DSH_TNH_DT  納品日
                        strWK1_RCV = ITZ09D.GetString(ITZ09D.p_oleRdr, strWK1)
                        intGROUP1_KBN = intGROUP1_KBN + 1       '枚数目番号
                        intGROUP2_KBN = 0            '単位番号

                        strSEI_CD = ""               '      生協コード
                        strHSI_CD = ""               '      配信識別コード
                        strMSE_CD = ""               '      店コード
                        strJAN_CD = ""               '      JANコード
                        strNOS_CD = ""
                        strGRP_HSI_CD = ""
                        strMSG = ""                  '      新着メッセージ
                        strNSK_MSG = ""              '      入力メッセージ
                    End If

                    ' Receive date is left empty in store-picking rows as well.
                    tempDR("RA043_RCV_DT") = ""                ' 受信日時[DSH_RCV_DT]

                    'DSH_NOU_DT	納品日
                    If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_NOU_DT")) = True Then
                        tempDR("RA043_NOU_DT") = String.Empty
                    Else
                        tempDR("RA043_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                Format(ITZ09D.p_oleRdr.Item("DSH_NOU_DT"), "00000000"))
                    End If

                    'DSH_TNH_DT 店向け納品日
                    If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_TNH_DT")) = True Then
                        tempDR("RA043_TNH_DT") = String.Empty
                    Else
                        tempDR("RA043_TNH_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                Format(ITZ09D.p_oleRdr.Item("DSH_TNH_DT"), "00000000"))
                    End If

                    'DSH_SHU_DT	出荷日
                    If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_SHU_DT")) = True Then
                        ' A DBNull or 0 ship date gives empty text.
                        tempDR("RA043_SHU_DT") = String.Empty
                    ElseIf ITZ09D.p_oleRdr.Item("DSH_SHU_DT") = 0 Then
                        '0がセットされた場合の空白セット
                        tempDR("RA043_SHU_DT") = String.Empty
                    Else
                        tempDR("RA043_SHU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                Format(ITZ09D.p_oleRdr.Item("DSH_SHU_DT"), "00000000"))
                    End If

                    tempDR("RA043_TRI_CD") = ITZ99Z.p_strVenderCD               ' 取引先コード[DSH_TRI_CD]
                    tempDR("RA043_TRI_NM") = ITZ99Z.p_strVenderNM               ' 取引先名
                    tempDR("RA043_SYA_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SYA_CD")                ' 発信者コード[DSH_SYA_CD]
                    tempDR("RA043_SYA_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SYA_NM")               '      発信者名[DSH_SYA_NM]

                    ' Builds the comparison code with the centre-first fallback before the
                    ' store-block test.
                    If ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD") = "" Then
                        strCurSEI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_CD")      '生協コード
                    Else
                        strCurSEI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")      '生協コード
                    End If

                    ' Store-block key for store picking. A change prints the store header columns
                    ' and, always, this row's product columns. It also resets the JAN tracker to
                    ' this row's JAN, so the first product under each store is shown.
                    If strSEI_CD <> strCurSEI_CD Or _
                       strHSI_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD") Or _
                       strMSE_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD") Or _
                       strMSG <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSG") Or _
                       strNSK_MSG <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NSK_MSG") Then

                        If ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD") = "" Then
                            strSEI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_CD")     '生協コード
                        Else
                            strSEI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")     '生協コード
                        End If

                        strHSI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD")     '配信識別コード
                        strMSE_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD")     '店コード
                        strMSG = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSG")                 '      新着メッセージ
                        strNSK_MSG = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NSK_MSG")             '      入力メッセージ

                        ' RA043_NOS_CD falls back to the co-op code. RA043_NOS_NM is copied as
                        ' read, with no fallback.
                        If ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD") = "" Then
                            tempDR("RA043_NOS_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_CD")                '納品センターコード
                        Else
                            tempDR("RA043_NOS_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")                '納品センターコード
                        End If
                        tempDR("RA043_NOS_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_NM")                    '納品センター名

                        tempDR("RA043_HSI_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD")          '日付情報　配信識別コード
                        tempDR("RA043_SEI_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_NM")    '生協名(会員名)
                        tempDR("RA043_MSE_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_CD")          '店コード
                        tempDR("RA043_MSE_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_NM")    '店名(事業所名)
                        tempDR("RA043_MSG") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSG")      '新着メッセージ
                        tempDR("RA043_NSK_MSG") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NSK_MSG")  '入力メッセージ

                        ' Product tracker restarts with each store block, so a product repeated
                        ' under the next store is printed again.
                        strJAN_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_JAN_CD")
                        tempDR("RA043_JAN_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_JAN_CD")           '      商品マスタ－JANｺｰﾄﾞ
                        tempDR("RA043_HSH_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHO_CD")            '      商品分類コード
                        tempDR("RA043_KJN_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_KJN_CD")           '      社内管理コード
                        tempDR("RA043_SHO_KANA") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHO_KANA")      '      商品名・規格
                    Else
                        ' Same store block as the previous row: store columns are blank. Product
                        ' columns appear only when the JAN changes.
                        tempDR("RA043_NOS_CD") = ""         '納品センターコード
                        tempDR("RA043_NOS_NM") = ""         '納品センター名
                        tempDR("RA043_HSI_CD") = ""         '日付情報　配信識別コード
                        tempDR("RA043_SEI_NM") = ""         '生協名(会員名)
                        tempDR("RA043_MSE_CD") = ""         '店コード
                        tempDR("RA043_MSE_NM") = ""         '店名(事業所名)
                        tempDR("RA043_MSG") = ""        '新着メッセージ
                        tempDR("RA043_NSK_MSG") = ""        '入力メッセージ

                        If strJAN_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_JAN_CD") Then
                            strJAN_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_JAN_CD")
                            tempDR("RA043_JAN_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_JAN_CD")           '      商品マスタ－JANｺｰﾄﾞ
                            tempDR("RA043_HSH_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHO_CD")            '      商品分類コード
                            tempDR("RA043_KJN_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_KJN_CD")           '      社内管理コード
                            tempDR("RA043_SHO_KANA") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHO_KANA")      '      商品名・規格
                        Else
                            ' Same store and same JAN as the previous row, so the product columns
                            ' are blank.
                            tempDR("RA043_JAN_CD") = ""         '商品マスタ－JANｺｰﾄﾞ
                            tempDR("RA043_HSH_CD") = ""         '      商品分類コード
                            tempDR("RA043_KJN_CD") = ""         '      社内管理コード
                            tempDR("RA043_SHO_KANA") = ""         '      商品名・規格
                        End If
                    End If

                    ' The unit number rises when the raw DSH_NOS_CD or DSH_HSI_CD changes, not
                    ' when the store changes. Several stores under one centre therefore share a
                    ' unit number. Like the store trackers, these two trackers are cleared
                    ' on a date change.
                    If strNOS_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD") Or _
                       strGRP_HSI_CD <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD") Then

                        strNOS_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_CD")     '納品センター
                        strGRP_HSI_CD = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_HSI_CD")     '配信識別コード

                        intGROUP2_KBN = intGROUP2_KBN + 1       '単位項目セット
                    End If

                    ' Detail and slip columns are filled on every row.
                    tempDR("RA043_IRISU") = ITZ09D.GetInt(ITZ09D.p_oleRdr, "DSM_IRISU")             '入数
                    tempDR("RA043_HTN_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_HTN_KBN")      '発注単位区分
                    If IsDBNull(ITZ09D.p_oleRdr.Item("DSM_SSZ_DT")) = True Then
                        tempDR("RA043_SSZ_DT") = String.Empty               '出荷済日時
                    Else
                        tempDR("RA043_SSZ_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                Format(ITZ09D.p_oleRdr.Item("DSM_SSZ_DT"), "00000000"))
                    End If
                    tempDR("RA043_HTN_SU") = ITZ09D.GetInt(ITZ09D.p_oleRdr, "DSM_HTN_SU")                 '発注数（訂正値）
                    tempDR("RA043_SU") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DSM_SU")                   '数量（訂正値）
                    tempDR("RA043_HTK_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_HTK_KBN")       '変更区分
                    tempDR("RA043_DEN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO")            '送品伝票番号[DSH_DEN_NO]
                    tempDR("RA043_GYO_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_GYO_NO")                '行Ｎｏ[DSM_GYO_NO]
                    tempDR("RA043_REN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO")           '送品伝票連番[DSH_REN_NO]

                    tempDR("RA043_YOBI1") = ""       '予備
                    tempDR("RA043_YOBI2") = ""       '予備
                    tempDR("RA043_YOBI3") = ""       '予備

                    ' Example within one date block, with equal messages, rows (H, centre C1,
                    ' store S1, JAN X), (H, C1, S1, Y), (H, C1, S2, X), (H, C2, S3, X) get unit
                    ' numbers 1, 1, 1, 2. Store columns appear on rows 1, 3 and 4. Product columns
                    ' appear on every row: each is either a new JAN or the first row under a
                    ' store.
                    tempDR("RA043_SHU_KBN") = intSHU_KBN           '日時出力対象区分
                    tempDR("RA043_GRP1_KBN") = intGROUP2_KBN        '単位番号
                    tempDR("RA043_GRP2_KBN") = intGROUP1_KBN        '枚数目番号（日付加算）
                    tempDR("RA043_KIK_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_KIK_CD")           '帳票表示用機器コード[DSH_KIK_CD]
                    tempDR("RA043_SHI_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHI_KBN")        '支社区分
                    tempDR("RA043_THA_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_THA_KBN")        '手交区分

                    '取得件数のカウント
                    intResultCounter = intResultCounter + 1

                    '帳票表示用データテーブルに追加
                    dsTemp.Tables(0).Rows.Add(tempDR)

                Loop
                ' Reader closed and field cleared after a complete read.
                ITZ09D.p_oleRdr.Close()
                ITZ09D.p_oleRdr = Nothing

                ' No rows: message 10 and False.
                If intResultCounter = 0 Then     'データなし
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                    Return (False)
                End If
            Else
                ITZ09D.p_oleRdr.Close()
                ITZ09D.p_oleRdr = Nothing
            End If

        Catch oExcept As Exception

            ' Same failure handling as the other builders: text shown, message logged under
            ' LPblnCreateDS, False returned.
            MsgBox(oExcept.ToString)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", oExcept.Message)
            Return (False)

        End Try

        ITZ09D = Nothing

        Return (True)

    End Function

#End Region

#Region "納品・物品受領書データテーブル作成"

    ''========================================================================================
    '' 機能：納品・物品受領書データテーブル作成
    '' 引数：ByVal strSQL As String
    '' 戻値：True; 成功
    ''     ：False; 失敗
    '' 備考：SQL生成は別メソッド (LPstrMakeSQL_NOU_BUP)にて行う
    ''========================================================================================
    Public Function LPblnCreateDS_NOU_BUP(ByVal strSQL As String) As Boolean

        ' Number of rows added. Zero means the statement or receipt query matched nothing.
        Dim intResultCounter As Integer = 0        '処理がなされたかの判定用カウンタ
        ' Unit number, raised whenever DSH_REN_NO differs from the previous row's value only. It
        ' is never reset, so it runs across the whole result.
        Dim intGROUP2_KBN As Integer = 0           '単位番号
        ' DSH_REN_NO of the previous row.
        Dim strKEY_F As String = ""

        '帳票表示用データセット作成
        dsTemp = Nothing
        dsTemp = New DataSet

        'データテーブルスキーマの読込
        dsTemp.ReadXmlSchema(strSchemaPath)

        Dim ITZ09D As ClsITZ09D = ITZ99Z.p_ITZ09D

        Try
            If ITZ09D.OpenReader(ITZ09D.p_oleRdr, strSQL) = True Then
                Do Until ITZ09D.p_oleRdr.Read = False  'データを取り出す
                    '1.新規行追加と同時に取得情報をカラムにセットする
                    tempDR = dsTemp.Tables(0).NewRow()

                    ' Receive date goes straight through GetDate, without the short-year
                    ' conversion that the proof builder applies.
                    tempDR("RA092_RCV_DT") = ITZ09D.GetDate(ITZ09D.p_oleRdr, "DSH_RCV_DT")    '受信日時
                    tempDR("RA092_TRI_CD") = ITZ99Z.p_strVenderCD                             '取引先コード
                    tempDR("RA092_TRI_NM") = ITZ99Z.p_strVenderNM                             '取引先名
                    tempDR("RA092_SYA_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SYA_CD")  '発信者コード
                    tempDR("RA092_SYA_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SYA_NM")  '発信者名

                    '納品日
                    If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_NOU_DT")) = True Then
                        tempDR("RA092_NOU_DT") = String.Empty
                    Else
                        tempDR("RA092_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                Format(ITZ09D.p_oleRdr.Item("DSH_NOU_DT"), "00000000"))
                    End If

                    '店向け納品日
                    If IsDBNull(ITZ09D.p_oleRdr.Item("DSH_TNH_DT")) = True Then
                        tempDR("RA092_TNH_DT") = String.Empty
                    Else
                        tempDR("RA092_TNH_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                Format(ITZ09D.p_oleRdr.Item("DSH_TNH_DT"), "00000000"))
                    End If

                    ' Co-op, store and centre names are printed on every row, unlike the slip
                    ' columns below.
                    tempDR("RA092_SEI_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_SEI_NM")   '生協名(会員名)
                    tempDR("RA092_MSE_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSE_NM")   '店名(事業所名)
                    tempDR("RA092_NOS_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NOS_NM")   '納品センター名

                    ' The first row of each run of one serial prints slip number, serial,
                    ' category, slip kind and both messages; later rows of the run leave them
                    ' blank. Example serials 001, 001, 002, 001 give units 1, 1, 2, 3 and slip
                    ' columns on rows 1, 3 and 4.
                    If strKEY_F <> ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO") Then
                        'DSH_REN_NO
                        strKEY_F = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO")
                        intGROUP2_KBN = intGROUP2_KBN + 1       '単位項目セット

                        tempDR("RA092_DEN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_NO")    '送品伝票番号
                        tempDR("RA092_REN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_REN_NO")    '送品伝票連番
                        tempDR("RA092_BUN_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_BUN_CD")    '物品分類コード
                        tempDR("RA092_DEN_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_DEN_KBN")  '伝票区分
                        tempDR("RA092_MSG") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_MSG")      '新着メッセージ
                        tempDR("RA092_NSK_MSG") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSH_NSK_MSG")  '入力メッセージ
                    Else
                        tempDR("RA092_DEN_NO") = ""
                        tempDR("RA092_REN_NO") = ""
                        tempDR("RA092_BUN_CD") = ""
                        tempDR("RA092_DEN_KBN") = ""
                        tempDR("RA092_MSG") = ""
                        tempDR("RA092_NSK_MSG") = ""
                    End If

                    ' Line and product columns are filled on every row.
                    tempDR("RA092_GYO_NO") = ITZ09D.GetInt(ITZ09D.p_oleRdr, "DSM_GYO_NO")           '行Ｎｏ
                    tempDR("RA092_JAN_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_JAN_CD")        'JANコード

                    tempDR("RA092_HSH_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_HSH_CD")        '変換対象商品分類コード
                    tempDR("RA092_SHO_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHO_CD")        '商品コード
                    tempDR("RA092_SHO_KANA") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_SHO_KANA")    '商品名・規格
                    tempDR("RA092_IRISU") = ITZ09D.GetInt(ITZ09D.p_oleRdr, "DSM_IRISU")             '入数
                    tempDR("RA092_HTN_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_HTN_KBN")      '発注単位区分
                    tempDR("RA092_HTN_SU") = ITZ09D.GetInt(ITZ09D.p_oleRdr, "DSM_HTN_SU")           '発注数（訂正値）
                    ' RA092_TEI_SU holds the corrected quantity and RA092_SU the quantity, both
                    ' printed on each line.
                    tempDR("RA092_TEI_SU") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DSM_TEI_SU")       '数量（訂正値）
                    '訂正有り表示用(「DSM_TEI_SU」と「DSM_SU」の値が異なれば「あり」表示
                    If ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DSM_TEI_SU") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DSM_SU") Then
                        tempDR("RA092_TEI") = ""    '訂正有り表示用「なし」
                    Else
                        tempDR("RA092_TEI") = "あり"    '訂正有り表示用「あり」
                    End If
                    tempDR("RA092_SU") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DSM_SU")                    '数量
                    tempDR("RA092_HTK_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DSM_HTK_KBN")        '変更区分

                    tempDR("RA092_YOBI1") = ""       '予備
                    tempDR("RA092_YOBI2") = ""       '予備
                    tempDR("RA092_YOBI3") = ""       '予備

                    ' GRP1 carries the serial-based unit number.
                    tempDR("RA092_GRP1_KBN") = intGROUP2_KBN       '単位番号（伝票連番加算）
                    tempDR("RA092_GRP2_KBN") = 0                   '帳票では未使用だがデフォルト０をセットしておく	

                    '取得件数のカウント
                    intResultCounter = intResultCounter + 1

                    '帳票表示用データテーブルに追加
                    dsTemp.Tables(0).Rows.Add(tempDR)

                Loop
                ' Reader closed and field cleared after a complete read.
                ITZ09D.p_oleRdr.Close()
                ITZ09D.p_oleRdr = Nothing

                ' No rows: message 10 and False, so the caller neither prints nor stamps.
                If intResultCounter = 0 Then     'データなし
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                    Return (False)
                End If
            Else
                ITZ09D.p_oleRdr.Close()
                ITZ09D.p_oleRdr = Nothing
            End If

        Catch oExcept As Exception

            ' Same failure handling as the other builders.
            MsgBox(oExcept.ToString)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", oExcept.Message)
            Return (False)

        End Try

        ITZ09D = Nothing

        Return (True)

    End Function

#End Region

#Region "帳票ＤＳ作成"

    ''========================================================================================
    '' 機能：帳票内部テーブルから作成
    '' 引数：
    '' 戻値：
    '' 備考：
    ''========================================================================================
    Public Function PrintReport(ByVal intSyubetsu As Integer) As Boolean

        Dim strRptID As String
        Dim DR() As DataRow
        Dim strTemp As String = ""

        ' Public reprint entry. It prints whatever dsTemp last received from a builder, with no
        ' dialog, no new query and no issue-date stamping. intSyubetsu 1 to 5 map to IDs 1, 3, 2,
        ' 4 and 5, the same layouts the toolbar uses for proof, product picking, store picking,
        ' statements and receipts. When dsTemp is Nothing it returns False without output.
        If IsNothing(dsTemp) = False Then
            '帳票IDセット
            Select Case intSyubetsu
                Case 1
                    strRptID = strReportID1
                Case 2
                    strRptID = strReportID3
                Case 3
                    strRptID = strReportID2
                Case 4
                    strRptID = strReportID4
                Case 5
                    strRptID = strReportID5
            End Select

            '帳票パスを取得
            strReportPath = String.Empty
            ' Layout lookup as in the click handler. Missing config shows message 5 and returns
            ' False.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", _
                strRptID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), DR) = True Then
                If IsDBNull(DR(0)("VALUE")) = False Then
                    strTemp = CStr(DR(0)("VALUE"))
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strTemp)
                End If
            End If
            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                PrintReport = False
                Exit Function
            End If

            ' Uses the one-argument ClsITZ014 constructor, whereas the click handler also passes
            ' blnNoKenIn.
            Dim objPrintObj As New ClsITZ014(ITZ99Z)
            objPrintObj.PrepareReport(strReportPath, strRptID, dsTemp)

            ' The result follows ClsITZ014.PrintReport. ITZ99Z.p_ITZ014_IsPrinted is not read
            ' here.
            If objPrintObj.PrintReport = False Then
                PrintReport = False
                Exit Function
            Else
                PrintReport = True
            End If

        End If
    End Function

#End Region

#Region "入力データチェック"

    ''========================================================================================
    '' 機能：データのチェック 
    '' 引数：なし
    '' 戻値：真； 成功
    ''     ：偽； 失敗
    '' 備考：
    ''========================================================================================
    Private Function LPblnDataCheck() As Boolean

        ' Collects the controls in error. Each gets its message in Tag before being added, and the
        ' whole collection goes to SetCtlError at the end.
        Dim colMsg As New Collection

        ' Clears marks from every filter combo first, so marks left by an earlier click do not
        ' stay on controls that are now valid.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboSeiKai)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboZysnFrom)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboZysnTo)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboNouFrom)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboNouTo)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboSyuFrom)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboSyuTo)

        '受信日時（From～To）整合性チェック
        If Me.cboZysnFrom.Text.Trim = "" _
        AndAlso Me.cboZysnTo.Text.Trim <> "" Then
            ' From empty with a keyword in To: the keyword needs a From date, so From is flagged.
            ' From empty with a date in To is accepted and later filtered as equality on that To
            ' value.
            If (Me.cboZysnTo.Text = "のみ" _
            Or Me.cboZysnTo.Text = "以前" _
            Or Me.cboZysnTo.Text = "以降") = True Then
                Me.cboZysnFrom.Tag = "日付を選択してください。"
                colMsg.Add(Me.cboZysnFrom)
            End If
        ElseIf Me.cboZysnTo.Text.Trim <> "" Then
            ' Both filled: plain string comparison. Receive-date texts share one fixed-width
            ' format, so text order matches time order, and a From later than To flags both
            ' combos. A keyword To is compared too; under binary comparison digit texts sort below
            ' these keyword texts, so no error results.
            If Me.cboZysnFrom.Text > Me.cboZysnTo.Text Then
                Me.cboZysnFrom.Tag = "日付の整合性に誤りがあります"
                colMsg.Add(Me.cboZysnFrom)
                colMsg.Add(Me.cboZysnTo)
            End If
        End If

        '納品日（From～To）整合性チェック
        If Me.cboNouFrom.Text.Trim = "" _
        AndAlso Me.cboNouTo.Text.Trim <> "" Then
            ' Same keyword rule for delivery dates.
            If (Me.cboNouTo.Text = "のみ" _
            Or Me.cboNouTo.Text = "以前" _
            Or Me.cboNouTo.Text = "以降") = True Then
                Me.cboNouFrom.Tag = "日付を選択してください。"
                colMsg.Add(Me.cboNouFrom)
            End If
        ElseIf Me.cboNouTo.Text.Trim <> "" Then
            ' Delivery-date texts are eight-digit Format results, so comparing the strings gives
            ' the numeric order.
            If Me.cboNouFrom.Text > Me.cboNouTo.Text Then
                Me.cboNouFrom.Tag = "日付の整合性に誤りがあります"
                colMsg.Add(Me.cboNouFrom)
                colMsg.Add(Me.cboNouTo)
            End If
        End If

        '出荷日（From～To）整合性チェック
        If Me.cboSyuFrom.Text.Trim = "" _
        AndAlso Me.cboSyuTo.Text.Trim <> "" Then
            ' Same keyword rule for ship dates.
            If (Me.cboSyuTo.Text = "のみ" _
            Or Me.cboSyuTo.Text = "以前" _
            Or Me.cboSyuTo.Text = "以降") = True Then
                Me.cboSyuFrom.Tag = "日付を選択してください。"
                colMsg.Add(Me.cboSyuFrom)
            End If
        ElseIf Me.cboSyuTo.Text.Trim <> "" Then
            ' Ship-date texts are eight-digit Format results as well, so text order is date order.
            If Me.cboSyuFrom.Text > Me.cboSyuTo.Text Then
                Me.cboSyuFrom.Tag = "日付の整合性に誤りがあります"
                colMsg.Add(Me.cboSyuFrom)
                colMsg.Add(Me.cboSyuTo)
            End If
        End If

        ' Called even when nothing failed. The return value depends only on whether anything was
        ' collected.
        ITZ99Z.p_ITZ09C.SetCtlError(colMsg)

        If colMsg.Count = 0 Then
            Return True
        Else
            Return (False)
        End If

    End Function

#End Region

#Region "選択肢１　受信プルーフ用SQL文　生成"

    ''========================================================================================
    '' 機能： 受信プルーフSQL文　生成を行う
    '' 引数：
    '' 戻値：
    '' 備考：
    ''========================================================================================
    Private Function LPstrMakeSQL_ZsnPru() As String

        ' New ClsITZ09A for this call. Only its ReSNGL is used below.
        ITZ09A = Nothing
        ITZ09A = New ClsITZ09A

        ' The function name serves as the accumulator: each step appends a fragment, and the final
        ' value is returned.
        LPstrMakeSQL_ZsnPru = "SELECT "

        ' Header columns first, then detail columns. LPblnCreateDS_ZsnPru reads all of these by
        ' name, so every column it reads must stay in this list.
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_RCV_DT, " & vbCrLf  ' 受信日時
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_TRI_CD, " & vbCrLf  ' 取引先コード
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_SYA_CD, " & vbCrLf  '      発信者コード
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_SYA_NM, " & vbCrLf  '      発信者名
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_NOU_DT, " & vbCrLf  '      納品日
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_TNH_DT, " & vbCrLf  '      店向け納品日
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_HAT_DT, " & vbCrLf  '      発注日
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_HSI_CD, " & vbCrLf  '      配信識別コード
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_SEI_CD, " & vbCrLf  '      生協コード
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_MSE_CD, " & vbCrLf  '      店コード
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_SEI_NM, " & vbCrLf  '      生協名
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_MSE_NM, " & vbCrLf  '      店名
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_NOS_CD, " & vbCrLf  '      納品センターコード
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_NOS_NM, " & vbCrLf  '      納品センター名
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_DEN_NO, " & vbCrLf  '      送品伝票番号
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_REN_NO, " & vbCrLf  '      送品伝票連番
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_DNH_KBN, " & vbCrLf  '      納品書発行済区分

        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_GYO_NO, " & vbCrLf  '  行Ｎｏ
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_JAN_CD, " & vbCrLf  '  変換対象商品マスタJANコード

        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_HSH_CD, " & vbCrLf  '      変換対象商品分類コード
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_SHO_CD, " & vbCrLf  '      商品コード
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_SHO_KANA, " & vbCrLf  '      商品名・規格
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_IRISU, " & vbCrLf  '      入数
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_HTN_KBN, " & vbCrLf  '      発注単位区分
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_TEI_TAN, " & vbCrLf  '      発注数（訂正値）
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_TEI_SU, " & vbCrLf  '      数量（訂正値）
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_HTK_KBN, " & vbCrLf  '      変更区分
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_GEN_TAN, " & vbCrLf  '      原単価
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_TEI_GNK, " & vbCrLf  '      原　価　額（訂正値）
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_HYM_KBN, " & vbCrLf  '  表示用区分
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_NMH_KBN, " & vbCrLf  '      納品済区分(納品チェック)
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_BJH_KBN, " & vbCrLf  '      物品受領済区分(受領書チェック)
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSH.DSH_KIK_CD, " & vbCrLf  '      帳票表示用機器コード
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_SHI_KBN, " & vbCrLf  '      支社区分
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ITTDSM.DSM_THA_KBN  " & vbCrLf   '      手交区分

        ' LEFT JOIN on eight key pairs (SYA_CD, BST_CD, MSE_CD, SEI_CD, TRI_CD, NOU_DT, DEN_NO,
        ' REN_NO) gives one row per detail line. A header with no lines still gives one row with
        ' NULL detail columns.
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " FROM ITTDSH " & vbCrLf
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " LEFT JOIN ITTDSM " & vbCrLf
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ON " & _
                " (ITTDSH.DSH_SYA_CD = ITTDSM.DSM_SYA_CD) " & vbCrLf
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND " & _
                "(ITTDSH.DSH_BST_CD = ITTDSM.DSM_BST_CD) " & vbCrLf
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND " & _
                "(ITTDSH.DSH_MSE_CD = ITTDSM.DSM_MSE_CD) " & vbCrLf
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND " & _
                "(ITTDSH.DSH_SEI_CD = ITTDSM.DSM_SEI_CD) " & vbCrLf
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND " & _
                "(ITTDSH.DSH_TRI_CD = ITTDSM.DSM_TRI_CD) " & vbCrLf
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND " & _
                "(ITTDSH.DSH_NOU_DT = ITTDSM.DSM_NOU_DT) " & vbCrLf
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND " & _
                "(ITTDSH.DSH_DEN_NO = ITTDSM.DSM_DEN_NO) " & vbCrLf
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND " & _
                "(ITTDSH.DSH_REN_NO = ITTDSM.DSM_REN_NO) " & vbCrLf

        ' Rows are limited to the chain and vendor codes held by ITZ99Z.
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " WHERE ITTDSH.DSH_SYA_CD = '" _
        & ITZ99Z.p_strChainCD & "'" & vbCrLf

        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_TRI_CD = '" _
        & ITZ99Z.p_strVenderCD & "'" & vbCrLf

        '追加区分
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND DSH_ADD_KBN = '2'" & vbCrLf

        '出力対象
        If rdoReissue.Checked Then
            ' The proof's issue state uses DSH_PRF_DT: reissue needs a stamp, unissued needs none,
            ' and the both-states option adds no condition.
            LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_PRF_DT IS NOT NULL " & vbCrLf
        ElseIf rdoUnissue.Checked Then
            LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_PRF_DT IS NULL " & vbCrLf
        End If

        '会員生協
        If Trim(Me.cboSeiKai.Text) <> "" Then
            ' The co-op entry is split at ":". The first part is matched to DSH_HSI_CD and the
            ' second to DSH_SEI_NM, each passed through ReSNGL. Without a colon the second
            ' part is empty.
            LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_HSI_CD = '" _
            & ITZ09A.ReSNGL(Trim(Me.cboSeiKai.Text.Split(":"c)(0))) & "'" & vbCrLf
            LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_SEI_NM = '" _
            & ITZ09A.ReSNGL(Trim((Me.cboSeiKai.Text & ":").Split(":"c)(1))) & "'" & vbCrLf
        End If

        '受信日時
        If Trim(Me.cboZysnFrom.Text) <> "" Then
            ' Receive-date filter: the formatted IIF expression, the same one that fills the
            ' receive-date combos, is compared with the combo text formatted the same way. To のみ
            ' gives = From, 以前 gives <= From, 以降 gives >= From, and a date in To gives BETWEEN
            ' From AND To. From alone gives = From, and To alone gives = To.
            If Trim(Me.cboZysnTo.Text) <> "" Then
                Select Case Trim(Me.cboZysnTo.Text)
                    ' With DSH_ADD_KBN = '2' already required above, the IIF in this query always
                    ' takes DSH_RCV_DT.
                    Case "のみ"
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以前"
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') <= "
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以降"
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') >= "
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case Else
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') BETWEEN "
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm') AND "
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & "Format('" & Me.cboZysnTo.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                End Select
            Else
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        Else
            If Trim(Me.cboZysnTo.Text) <> "" Then
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & "Format('" & Me.cboZysnTo.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        End If

        '納品日
        If Trim(Me.cboNouFrom.Text) <> "" Then
            ' Delivery dates go into the SQL unquoted. The combo texts are eight-digit Format
            ' results of DSH_NOU_DT, so they compare as the stored numbers. Keyword and BETWEEN
            ' rules are the same as for receive dates.
            If Trim(Me.cboNouTo.Text) <> "" Then
                Select Case Trim(Me.cboNouTo.Text)
                    Case "のみ"
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_NOU_DT = " _
                         & Me.cboNouFrom.Text.Trim & vbCrLf

                    Case "以前"
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_NOU_DT <= " _
                         & Me.cboNouFrom.Text.Trim & vbCrLf

                    Case "以降"
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_NOU_DT >= " _
                         & Me.cboNouFrom.Text.Trim & vbCrLf

                    Case Else
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_NOU_DT BETWEEN " _
                         & Me.cboNouFrom.Text.Trim & " AND " & Me.cboNouTo.Text.Trim & vbCrLf
                End Select
            Else
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_NOU_DT = " _
                & Me.cboNouFrom.Text.Trim & vbCrLf
            End If
        Else
            If Trim(Me.cboNouTo.Text) <> "" Then
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_NOU_DT = " _
                & Me.cboNouTo.Text.Trim & vbCrLf
            End If
        End If
        '出荷日
        If Trim(Me.cboSyuFrom.Text) <> "" Then
            ' Ship-date filter on DSH_SHU_DT, following the same rules.
            If Trim(Me.cboSyuTo.Text) <> "" Then
                Select Case Trim(Me.cboSyuTo.Text)
                    Case "のみ"
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_SHU_DT = " _
                         & Me.cboSyuFrom.Text.Trim & vbCrLf

                    Case "以前"
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_SHU_DT <= " _
                         & Me.cboSyuFrom.Text.Trim & vbCrLf

                    Case "以降"
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_SHU_DT >= " _
                         & Me.cboSyuFrom.Text.Trim & vbCrLf

                    Case Else
                        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_SHU_DT BETWEEN " _
                         & Me.cboSyuFrom.Text.Trim & " AND " & Me.cboSyuTo.Text.Trim & vbCrLf
                End Select
            Else
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_SHU_DT = " _
                & Me.cboSyuFrom.Text.Trim & vbCrLf
            End If
        Else
            If Trim(Me.cboSyuTo.Text) <> "" Then
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_SHU_DT = " _
                & Me.cboSyuTo.Text.Trim & vbCrLf
            End If
        End If

        ' Headers whose DSH_DEL_F is not 0 are left out.
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf

        'ソート順
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ORDER BY ITTDSH.DSH_RCV_DT " & vbCrLf
        ' This sort order is the grouping order LPblnCreateDS_ZsnPru depends on: receive date,
        ' delivery date, order date, the header codes, then slip number, serial and line. Changing
        ' it changes how headers and slips are numbered.
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ,ITTDSH.DSH_NOU_DT " & vbCrLf
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ,ITTDSH.DSH_HAT_DT " & vbCrLf

        ' Chain mode 10 sorts on the joined HSI, store and centre codes with no name keys. Other
        ' modes sort on each code and then on co-op and store names, matching the name comparison
        ' the builder performs outside mode 10.
        Select Case ITZ99Z.p_intChainMod
            Case 10
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ,ITTDSH.DSH_HSI_CD + ITTDSH.DSH_MSE_CD + ITTDSH.DSH_NOS_CD " & vbCrLf
            Case Else

                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ,ITTDSH.DSH_HSI_CD " & vbCrLf
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ,ITTDSH.DSH_MSE_CD " & vbCrLf
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ,ITTDSH.DSH_NOS_CD " & vbCrLf
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ,ITTDSH.DSH_SEI_NM " & vbCrLf
                LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ,ITTDSH.DSH_MSE_NM " & vbCrLf
        End Select

        ' Slip number, serial and line number close the order, so the lines of one slip are
        ' adjacent and in line order.
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ,ITTDSH.DSH_DEN_NO " & vbCrLf
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ,ITTDSH.DSH_REN_NO " & vbCrLf
        LPstrMakeSQL_ZsnPru = LPstrMakeSQL_ZsnPru & " ,ITTDSM.DSM_GYO_NO " & vbCrLf

        Return LPstrMakeSQL_ZsnPru

    End Function

#End Region

#Region "選択肢２　ピッキングリスト(商品・店別ピッキング)SQL文　生成"

    ''========================================================================================
    '' 機能： 商品・店別ピッキングリストSQL文　生成を行う
    '' 引数：
    '' 戻値：
    '' 備考：
    ''========================================================================================
    Private Function LPstrMakeSQL_PIK() As String

        ' Shared by both picking kinds. The option buttons decide the issue column and the sort
        ' order below.
        ITZ09A = Nothing
        ITZ09A = New ClsITZ09A
        LPstrMakeSQL_PIK = "SELECT "

        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " FORMAT(ITTDSH.DSH_RCV_DT,'yyyyMMdd hh:mm'), " & vbCrLf   ' 受信日時

        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_NOU_DT, " & vbCrLf   '納品日
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_SHU_DT, " & vbCrLf   '出荷日
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_TRI_CD, " & vbCrLf   '取引先コード
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_SYA_CD, " & vbCrLf   ' 発信者コード
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_SYA_NM, " & vbCrLf   ' 発信者名

        ' Detail, header and slip columns read by name by both picking builders.
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_GYO_NO, " & vbCrLf   ' 行Ｎｏ
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_JAN_CD, " & vbCrLf   ' 変換対象商品マスタJANコード
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_HSH_CD, " & vbCrLf   ' 変換対象商品分類コード
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_SHO_CD, " & vbCrLf   ' 商品コード
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_KJN_CD, " & vbCrLf   ' 社内商品分類コード
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_SHO_KANA, " & vbCrLf   ' 商品名・規格
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_HSI_CD, " & vbCrLf   ' 配信識別コード
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_SEI_CD, " & vbCrLf   ' 生協コード
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_MSE_CD, " & vbCrLf   ' 店コード
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_SEI_NM, " & vbCrLf   ' 生協名
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_MSE_NM, " & vbCrLf   ' 店名
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_MSG, " & vbCrLf   ' 新着メッセージ
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_NSK_MSG, " & vbCrLf   ' 入力メッセージ
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_NOS_CD, " & vbCrLf   ' 納品センターコード
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_NOS_NM, " & vbCrLf   ' 納品センター名
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_TNH_DT, " & vbCrLf    ' 店向け納品日付

        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_IRISU, " & vbCrLf   ' 入数
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_HTN_KBN, " & vbCrLf   ' 発注単位区分
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_SSZ_DT, " & vbCrLf   ' 出荷済日時
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_HTN_SU, " & vbCrLf   ' 発注数（訂正値）
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_SU, " & vbCrLf   ' 数量
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_HTK_KBN, " & vbCrLf   ' 変更区分

        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_DEN_NO, " & vbCrLf   ' 送品伝票番号
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_REN_NO, " & vbCrLf   ' 送品伝票連番

        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_KIK_CD, " & vbCrLf      ' 機器コード

        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_SHI_KBN, " & vbCrLf   ' 支社区分
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSM.DSM_THA_KBN  " & vbCrLf   ' 手交区分

        ' Same eight-pair LEFT JOIN as the proof query.
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " FROM ITTDSH " & vbCrLf
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " LEFT JOIN ITTDSM " & vbCrLf
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ON " & _
                " (ITTDSH.DSH_SYA_CD = ITTDSM.DSM_SYA_CD) " & vbCrLf
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND " & _
                "(ITTDSH.DSH_BST_CD = ITTDSM.DSM_BST_CD) " & vbCrLf
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND " & _
                "(ITTDSH.DSH_MSE_CD = ITTDSM.DSM_MSE_CD) " & vbCrLf
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND " & _
                "(ITTDSH.DSH_SEI_CD = ITTDSM.DSM_SEI_CD) " & vbCrLf
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND " & _
                "(ITTDSH.DSH_TRI_CD = ITTDSM.DSM_TRI_CD) " & vbCrLf
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND " & _
                "(ITTDSH.DSH_NOU_DT = ITTDSM.DSM_NOU_DT) " & vbCrLf
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND " & _
                "(ITTDSH.DSH_DEN_NO = ITTDSM.DSM_DEN_NO) " & vbCrLf
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND " & _
                "(ITTDSH.DSH_REN_NO = ITTDSM.DSM_REN_NO) " & vbCrLf

        ' Rows limited to the ITZ99Z chain and vendor codes.
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " WHERE ITTDSH.DSH_SYA_CD = '" _
        & ITZ99Z.p_strChainCD & "'" & vbCrLf

        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_TRI_CD = '" _
        & ITZ99Z.p_strVenderCD & "'" & vbCrLf

        ' Issue state uses DSH_MPN_DT for store picking and DSH_SPN_DT for product picking, so the
        ' two lists are tracked separately. The both-states option adds nothing.
        If Me.rdoReissue.Checked Then
            If (Me.rdoMseNou.Checked = True Or Me.rdoMseSyu.Checked = True) Then
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_MPN_DT IS NOT NULL " & vbCrLf
            ElseIf (Me.rdoShoNou.Checked = True Or Me.rdoShoSyu.Checked = True) Then
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_SPN_DT IS NOT NULL " & vbCrLf
            End If
        ElseIf Me.rdoUnissue.Checked Then
            If (Me.rdoMseNou.Checked = True Or Me.rdoMseSyu.Checked = True) Then
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_MPN_DT IS NULL " & vbCrLf
            ElseIf (Me.rdoShoNou.Checked = True Or Me.rdoShoSyu.Checked = True) Then
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_SPN_DT IS NULL " & vbCrLf
            End If
        End If

        ' Rows with DSH_SHK_DT set are left out of picking lists, whichever issue option is
        ' chosen.
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_SHK_DT IS NULL " & vbCrLf

        ' Example: the text 'H01:Name' gives DSH_HSI_CD = 'H01' and DSH_SEI_NM = 'Name'. The text
        ' 'H01' gives an empty-name condition.
        If Trim(Me.cboSeiKai.Text) <> "" Then
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_HSI_CD = '" _
            & ITZ09A.ReSNGL(Trim(Me.cboSeiKai.Text.Split(":"c)(0))) & "'" & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_SEI_NM = '" _
            & ITZ09A.ReSNGL(Trim((Me.cboSeiKai.Text & ":").Split(":"c)(1))) & "'" & vbCrLf
        End If

        '受信日時
        If Trim(Me.cboZysnFrom.Text) <> "" Then
            ' Receive-date rules as in the proof query. This query has no DSH_ADD_KBN condition,
            ' so the IIF takes DSH_TEL_DT for rows whose DSH_ADD_KBN is not '2'.
            If Trim(Me.cboZysnTo.Text) <> "" Then
                Select Case Trim(Me.cboZysnTo.Text)
                    Case "のみ"
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以前"
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') <= "
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以降"
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') >= "
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case Else
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') BETWEEN "
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm') AND "
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & "Format('" & Me.cboZysnTo.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                End Select
            Else
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        Else
            If Trim(Me.cboZysnTo.Text) <> "" Then
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & "Format('" & Me.cboZysnTo.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        End If

        ' Delivery-date and ship-date filters follow the same rules as the proof query.
        If Trim(Me.cboNouFrom.Text) <> "" Then
            If Trim(Me.cboNouTo.Text) <> "" Then
                Select Case Trim(Me.cboNouTo.Text)
                    Case "のみ"
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_NOU_DT = " _
                         & Me.cboNouFrom.Text.Trim & vbCrLf

                    Case "以前"
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_NOU_DT <= " _
                         & Me.cboNouFrom.Text.Trim & vbCrLf

                    Case "以降"
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_NOU_DT >= " _
                         & Me.cboNouFrom.Text.Trim & vbCrLf

                    Case Else
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_NOU_DT BETWEEN " _
                         & Me.cboNouFrom.Text.Trim & " AND " & Me.cboNouTo.Text.Trim & vbCrLf
                End Select
            Else
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_NOU_DT = " _
                & Me.cboNouFrom.Text.Trim & vbCrLf
            End If
        Else
            If Trim(Me.cboNouTo.Text) <> "" Then
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_NOU_DT = " _
                & Me.cboNouTo.Text.Trim & vbCrLf
            End If
        End If

        If Trim(Me.cboSyuFrom.Text) <> "" Then
            If Trim(Me.cboSyuTo.Text) <> "" Then
                Select Case Trim(Me.cboSyuTo.Text)
                    Case "のみ"
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_SHU_DT = " _
                         & Me.cboSyuFrom.Text.Trim & vbCrLf

                    Case "以前"
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_SHU_DT <= " _
                         & Me.cboSyuFrom.Text.Trim & vbCrLf

                    Case "以降"
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_SHU_DT >= " _
                         & Me.cboSyuFrom.Text.Trim & vbCrLf

                    Case Else
                        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_SHU_DT BETWEEN " _
                         & Me.cboSyuFrom.Text.Trim & " AND " & Me.cboSyuTo.Text.Trim & vbCrLf
                End Select
            Else
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_SHU_DT = " _
                & Me.cboSyuFrom.Text.Trim & vbCrLf
            End If
        Else
            If Trim(Me.cboSyuTo.Text) <> "" Then
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_SHU_DT = " _
                & Me.cboSyuTo.Text.Trim & vbCrLf
            End If
        End If

        ' Deleted headers are excluded.
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf

        ' Only lines with DSM_HYM_KBN '0' are listed. Because this condition sits in WHERE on the
        ' joined table, headers with no detail line drop out as well.
        LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & "AND   ITTDSM.DSM_HYM_KBN = '0'" & vbCrLf

        ' Store picking sorts by the chosen date, HSI, centre and store, then JAN. The store
        ' blocks and unit numbers in LPblnCreateDS_MSEPIKING depend on this order.
        If (Me.rdoMseNou.Checked = True Or Me.rdoMseSyu.Checked = True) Then
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ORDER BY " & vbCrLf
            If Me.rdoMseNou.Checked Then
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_TNH_DT " & vbCrLf
            Else
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_SHU_DT " & vbCrLf
            End If

            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSH.DSH_HSI_CD " & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSH.DSH_NOS_CD " & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSH.DSH_MSE_CD " & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSM.DSM_JAN_CD " & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSH.DSH_DEN_NO " & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSH.DSH_REN_NO " & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSM.DSM_GYO_NO " & vbCrLf

        ElseIf (Me.rdoShoNou.Checked = True Or Me.rdoShoSyu.Checked = True) Then
            ' Product picking sorts by date, then JAN before the store keys. Each product's stores
            ' therefore follow one another, as LPblnCreateDS_SHOPIKING expects.
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ORDER BY " & vbCrLf
            If Me.rdoShoNou.Checked Then
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_TNH_DT " & vbCrLf
            Else
                LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ITTDSH.DSH_SHU_DT " & vbCrLf
            End If

            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSM.DSM_JAN_CD " & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSH.DSH_HSI_CD " & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSH.DSH_NOS_CD " & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSH.DSH_MSE_CD " & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSH.DSH_DEN_NO " & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSH.DSH_REN_NO " & vbCrLf
            LPstrMakeSQL_PIK = LPstrMakeSQL_PIK & " ,ITTDSM.DSM_GYO_NO " & vbCrLf
        End If

        Return LPstrMakeSQL_PIK

    End Function

#End Region

#Region "選択肢３　納品・物品受領SQL文　生成"

    ''========================================================================================
    '' 機能： 納品・物品受領SQL文　生成を行う
    '' 引数：
    '' 戻値：
    '' 備考：
    ''========================================================================================
    Private Function LPstrMakeSQL_NOU_BUP() As String

        ' New ClsITZ09A for the co-op ReSNGL calls below.
        ITZ09A = Nothing
        ITZ09A = New ClsITZ09A

        LPstrMakeSQL_NOU_BUP = "SELECT "

        ' Columns read by LPblnCreateDS_NOU_BUP. Both DSM_TEI_SU and DSM_SU are selected so the
        ' builder can mark corrected lines.
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_RCV_DT, " & vbCrLf   ' 受信日時
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_TRI_CD, " & vbCrLf   '取引先コード
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_SYA_CD, " & vbCrLf   ' 発信者コード
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_SYA_NM, " & vbCrLf   ' 発信者名
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_NOU_DT, " & vbCrLf   '納品日
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_TNH_DT, " & vbCrLf   '店向け納品日付
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_SEI_NM, " & vbCrLf   ' 生協名
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_MSE_NM, " & vbCrLf   ' 店名（事業所名)
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_NOS_NM, " & vbCrLf   '納品センター名
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_DEN_NO, " & vbCrLf   ' 送品伝票番号
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_REN_NO, " & vbCrLf   ' 送品伝票連番
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_BUN_CD, " & vbCrLf   '物品分類コード
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_DEN_KBN, " & vbCrLf    '伝票区分
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_MSG, " & vbCrLf    ' 新着メッセージ
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSH.DSH_NSK_MSG, " & vbCrLf    ' 入力メッセージ

        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSM.DSM_GYO_NO, " & vbCrLf   ' 行Ｎｏ
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSM.DSM_JAN_CD, " & vbCrLf   ' 変換対象商品マスタJANコード
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSM.DSM_HSH_CD, " & vbCrLf   ' 変換対象商品分類コード
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSM.DSM_SHO_CD, " & vbCrLf   ' 商品コード
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSM.DSM_SHO_KANA, " & vbCrLf   ' 商品名・規格
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSM.DSM_IRISU, " & vbCrLf   ' 入数
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSM.DSM_HTN_KBN, " & vbCrLf   ' 発注単位区分
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSM.DSM_HTN_SU, " & vbCrLf   ' 発注数（訂正値）
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSM.DSM_TEI_SU, " & vbCrLf    ' 訂正数量
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSM.DSM_SU, " & vbCrLf    ' 数量
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ITTDSM.DSM_HTK_KBN " & vbCrLf    ' 変更区分

        ' Same eight-pair LEFT JOIN as the other queries.
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " FROM ITTDSH " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " LEFT JOIN ITTDSM " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ON " & _
                " (ITTDSH.DSH_SYA_CD = ITTDSM.DSM_SYA_CD) " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND " & _
                "(ITTDSH.DSH_BST_CD = ITTDSM.DSM_BST_CD) " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND " & _
                "(ITTDSH.DSH_MSE_CD = ITTDSM.DSM_MSE_CD) " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND " & _
                "(ITTDSH.DSH_SEI_CD = ITTDSM.DSM_SEI_CD) " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND " & _
                "(ITTDSH.DSH_TRI_CD = ITTDSM.DSM_TRI_CD) " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND " & _
                "(ITTDSH.DSH_NOU_DT = ITTDSM.DSM_NOU_DT) " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND " & _
                "(ITTDSH.DSH_DEN_NO = ITTDSM.DSM_DEN_NO) " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND " & _
                "(ITTDSH.DSH_REN_NO = ITTDSM.DSM_REN_NO) " & vbCrLf

        ' Rows limited to the ITZ99Z chain and vendor codes.
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " WHERE ITTDSH.DSH_SYA_CD = '" _
        & ITZ99Z.p_strChainCD & "'" & vbCrLf

        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_TRI_CD = '" _
        & ITZ99Z.p_strVenderCD & "'" & vbCrLf

        '追加区分
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND DSH_ADD_KBN = '2'" & vbCrLf

        '出力対象
        If Me.rdoReissue.Checked Then
            ' Issue state uses DSH_NMH_DT for statements and DSH_BJH_DT for receipts. The
            ' both-states option adds nothing.
            If Me.rdoNouhin.Checked Then
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " and ITTDSH.DSH_NMH_DT IS NOT NULL " & vbCrLf
            ElseIf Me.rdoBupin.Checked Then
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " and ITTDSH.DSH_BJH_DT IS NOT NULL " & vbCrLf
            End If
        ElseIf Me.rdoUnissue.Checked Then
            If Me.rdoNouhin.Checked Then
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " and ITTDSH.DSH_NMH_DT IS NULL " & vbCrLf
            ElseIf Me.rdoBupin.Checked Then
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " and ITTDSH.DSH_BJH_DT IS NULL " & vbCrLf
            End If
        End If

        '会員生協
        If Trim(Me.cboSeiKai.Text) <> "" Then
            ' Co-op text split at ':' into the HSI code and co-op name, as in the other queries.
            LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_HSI_CD = '" _
            & ITZ09A.ReSNGL(Trim(Me.cboSeiKai.Text.Split(":"c)(0))) & "'" & vbCrLf
            LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_SEI_NM = '" _
            & ITZ09A.ReSNGL(Trim((Me.cboSeiKai.Text & ":").Split(":"c)(1))) & "'" & vbCrLf
        End If

        '受信日時
        If Trim(Me.cboZysnFrom.Text) <> "" Then
            ' Receive-date rules as in the proof query. DSH_ADD_KBN = '2' is required here too, so
            ' the IIF takes DSH_RCV_DT.
            If Trim(Me.cboZysnTo.Text) <> "" Then
                Select Case Trim(Me.cboZysnTo.Text)
                    Case "のみ"
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以前"
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') <= "
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以降"
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') >= "
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case Else
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') BETWEEN "
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm') AND "
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & "Format('" & Me.cboZysnTo.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                End Select
            Else
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        Else
            If Trim(Me.cboZysnTo.Text) <> "" Then
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & "Format('" & Me.cboZysnTo.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        End If

        '納品日
        If Trim(Me.cboNouFrom.Text) <> "" Then
            ' Delivery-date filter, unquoted eight-digit values, same rules as before.
            If Trim(Me.cboNouTo.Text) <> "" Then
                Select Case Trim(Me.cboNouTo.Text)
                    Case "のみ"
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_NOU_DT = " _
                         & Me.cboNouFrom.Text.Trim & vbCrLf

                    Case "以前"
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_NOU_DT <= " _
                         & Me.cboNouFrom.Text.Trim & vbCrLf

                    Case "以降"
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_NOU_DT >= " _
                         & Me.cboNouFrom.Text.Trim & vbCrLf

                    Case Else
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_NOU_DT BETWEEN " _
                         & Me.cboNouFrom.Text.Trim & " AND " & Me.cboNouTo.Text.Trim & vbCrLf
                End Select
            Else
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_NOU_DT = " _
                & Me.cboNouFrom.Text.Trim & vbCrLf
            End If
        Else
            If Trim(Me.cboNouTo.Text) <> "" Then
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_NOU_DT = " _
                & Me.cboNouTo.Text.Trim & vbCrLf
            End If
        End If
        '出荷日
        If Trim(Me.cboSyuFrom.Text) <> "" Then
            ' Ship-date filter, same rules.
            If Trim(Me.cboSyuTo.Text) <> "" Then
                Select Case Trim(Me.cboSyuTo.Text)
                    Case "のみ"
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_SHU_DT = " _
                         & Me.cboSyuFrom.Text.Trim & vbCrLf

                    Case "以前"
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_SHU_DT <= " _
                         & Me.cboSyuFrom.Text.Trim & vbCrLf

                    Case "以降"
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_SHU_DT >= " _
                         & Me.cboSyuFrom.Text.Trim & vbCrLf

                    Case Else
                        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_SHU_DT BETWEEN " _
                         & Me.cboSyuFrom.Text.Trim & " AND " & Me.cboSyuTo.Text.Trim & vbCrLf
                End Select
            Else
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_SHU_DT = " _
                & Me.cboSyuFrom.Text.Trim & vbCrLf
            End If
        Else
            If Trim(Me.cboSyuTo.Text) <> "" Then
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_SHU_DT = " _
                & Me.cboSyuTo.Text.Trim & vbCrLf
            End If
        End If

        ' Only this query and LPblnUpdDSH read the second option group. With rdoSizi it lists
        ' only rows with DSH_NMH_KBN "0" for statements or DSH_BJH_KBN "0" for receipts.
        ' rdoZenken adds no condition.
        If Me.rdoSizi.Checked Then
            If Me.rdoNouhin.Checked Then
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " and ITTDSH.DSH_NMH_KBN = '0' " & vbCrLf
            ElseIf Me.rdoBupin.Checked Then
                LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " and ITTDSH.DSH_BJH_KBN = '0' " & vbCrLf
            End If
        End If

        ' Deleted headers are excluded.
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf

        ' Receipts list only lines with DSM_HYM_KBN '0'. Statements list every line, and also
        ' headers with no detail rows.
        If Me.rdoBupin.Checked Then
            LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & "AND   ITTDSM.DSM_HYM_KBN = '0'" & vbCrLf
        End If

        'ソート順
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ORDER BY ITTDSH.DSH_TNH_DT " & vbCrLf
        ' Sorted by shop delivery date, HSI, store, centre, slip number and serial. Each serial's
        ' lines are then adjacent, and the builder's serial-change test marks each slip once.
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ,ITTDSH.DSH_HSI_CD " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ,ITTDSH.DSH_MSE_CD " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ,ITTDSH.DSH_NOS_CD " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ,ITTDSH.DSH_DEN_NO " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ,ITTDSH.DSH_REN_NO " & vbCrLf
        LPstrMakeSQL_NOU_BUP = LPstrMakeSQL_NOU_BUP & " ,ITTDSM.DSM_GYO_NO " & vbCrLf

        Return LPstrMakeSQL_NOU_BUP

    End Function

#End Region

#Region "各々、該当帳票一覧の日時更新処理"

    ''========================================================================================
    '' 機能：押下されたツールバーの該当帳票一覧の日時を現在の時刻で更新する
    '' 引数：Nil
    '' 戻値：True; 成功
    ''     ：False; 失敗
    '' 備考：
    ''========================================================================================
    Private Function LPblnUpdDSH() As Boolean

        ' Name of the issue-date column to stamp. Each report kind has its own, and it is the same
        ' column the select queries test with IS NULL or IS NOT NULL.
        Dim strWhere As String

        ITZ09A = Nothing
        ITZ09A = New ClsITZ09A

        ' Column chosen from the report option buttons: proof, product picking, store picking,
        ' statements or receipts.
        If Me.rdoZsnPru.Checked Then
            strWhere = "ITTDSH.DSH_PRF_DT"

        ElseIf Me.rdoShoSyu.Checked Or Me.rdoShoNou.Checked Then
            strWhere = "ITTDSH.DSH_SPN_DT"

        ElseIf Me.rdoMseSyu.Checked Or Me.rdoMseNou.Checked Then
            strWhere = "ITTDSH.DSH_MPN_DT"

        ElseIf Me.rdoNouhin.Checked Then
            strWhere = "ITTDSH.DSH_NMH_DT"

        ElseIf Me.rdoBupin.Checked Then
            strWhere = "ITTDSH.DSH_BJH_DT"

        End If

        ' The update joins ITTDSM on the same eight key pairs as the selects, so detail conditions
        ' such as DSM_HYM_KBN can limit which headers are stamped.
        Dim strSQL As String = "UPDATE ITTDSH "
        strSQL = strSQL & " LEFT JOIN ITTDSM " & vbCrLf
        strSQL = strSQL & " ON " & _
                " (ITTDSH.DSH_SYA_CD = ITTDSM.DSM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " AND " & _
                "(ITTDSH.DSH_BST_CD = ITTDSM.DSM_BST_CD) " & vbCrLf
        strSQL = strSQL & " AND " & _
                "(ITTDSH.DSH_MSE_CD = ITTDSM.DSM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND " & _
                "(ITTDSH.DSH_SEI_CD = ITTDSM.DSM_SEI_CD) " & vbCrLf
        strSQL = strSQL & " AND " & _
                "(ITTDSH.DSH_TRI_CD = ITTDSM.DSM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND " & _
                "(ITTDSH.DSH_NOU_DT = ITTDSM.DSM_NOU_DT) " & vbCrLf
        strSQL = strSQL & " AND " & _
                "(ITTDSH.DSH_DEN_NO = ITTDSM.DSM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " AND " & _
                "(ITTDSH.DSH_REN_NO = ITTDSM.DSM_REN_NO) " & vbCrLf
        strSQL = strSQL & " SET "
        ' Sets the chosen column and DSH_UPD_DT to the strNow text taken when the print was
        ' clicked.
        strSQL = strSQL & strWhere & " = '" & strNow & "',"    '更新
        strSQL = strSQL & " ITTDSH.DSH_UPD_DT = '" & strNow & "'"
        strSQL = strSQL & " WHERE ITTDSH.DSH_SYA_CD = '" _
            & ITZ99Z.p_strChainCD & "'" & vbCrLf

        strSQL = strSQL & " AND ITTDSH.DSH_TRI_CD = '" _
            & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        ' Only unstamped rows are updated. With the both-states option, rows stamped earlier keep
        ' their original time.
        strSQL = strSQL & " AND " & strWhere & " IS NULL " & vbCrLf

        ' The remaining conditions mirror the select for the chosen report: DSH_ADD_KBN '2' for
        ' proof and statement kinds, DSH_SHK_DT IS NULL for picking, then the same co-op, date and
        ' deletion filters.
        If Me.rdoZsnPru.Checked Or Me.rdoNouhin.Checked Or Me.rdoBupin.Checked Then
            '追加区分
            strSQL = strSQL & " AND DSH_ADD_KBN = '2'" & vbCrLf
        End If

        If Me.rdoMseNou.Checked Or Me.rdoMseSyu.Checked Or Me.rdoShoNou.Checked Or _
        Me.rdoShoSyu.Checked Then
            strSQL = strSQL & " AND ITTDSH.DSH_SHK_DT IS NULL " & vbCrLf
        End If

        ' Co-op condition built exactly as in the select queries, so the same co-op's rows are
        ' stamped.
        If Trim(Me.cboSeiKai.Text) <> "" Then
            strSQL = strSQL & " AND ITTDSH.DSH_HSI_CD = '" _
            & ITZ09A.ReSNGL(Trim(Me.cboSeiKai.Text.Split(":"c)(0))) & "'" & vbCrLf
            strSQL = strSQL & " AND ITTDSH.DSH_SEI_NM = '" _
            & ITZ09A.ReSNGL(Trim((Me.cboSeiKai.Text & ":").Split(":"c)(1))) & "'" & vbCrLf
        End If

        '受信日時
        If Trim(Me.cboZysnFrom.Text) <> "" Then
            ' Receive-date conditions repeat the select rules for the combo values current at
            ' print time.
            If Trim(Me.cboZysnTo.Text) <> "" Then
                Select Case Trim(Me.cboZysnTo.Text)
                    Case "のみ"
                        strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                        strSQL = strSQL & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以前"
                        strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') <= "
                        strSQL = strSQL & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case "以降"
                        strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') >= "
                        strSQL = strSQL & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                    Case Else
                        strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') BETWEEN "
                        strSQL = strSQL & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm') AND "
                        strSQL = strSQL & "Format('" & Me.cboZysnTo.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
                End Select
            Else
                strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                strSQL = strSQL & "Format('" & Me.cboZysnFrom.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        Else
            If Trim(Me.cboZysnTo.Text) <> "" Then
                strSQL = strSQL & " AND Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') = "
                strSQL = strSQL & "Format('" & Me.cboZysnTo.Text.Trim & "','yyyyMMdd hh:mm')" & vbCrLf
            End If
        End If

        '納品日
        If Trim(Me.cboNouFrom.Text) <> "" Then
            ' Delivery-date conditions, same rules and unquoted values as in the selects.
            If Trim(Me.cboNouTo.Text) <> "" Then
                Select Case Trim(Me.cboNouTo.Text)
                    Case "のみ"
                        strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT = " _
                         & Me.cboNouFrom.Text.Trim & vbCrLf

                    Case "以前"
                        strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT <= " _
                         & Me.cboNouFrom.Text.Trim & vbCrLf

                    Case "以降"
                        strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT >= " _
                         & Me.cboNouFrom.Text.Trim & vbCrLf

                    Case Else
                        strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT BETWEEN " _
                         & Me.cboNouFrom.Text.Trim & " AND " & Me.cboNouTo.Text.Trim & vbCrLf
                End Select
            Else
                strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT = " _
                & Me.cboNouFrom.Text.Trim & vbCrLf
            End If
        Else
            If Trim(Me.cboNouTo.Text) <> "" Then
                strSQL = strSQL & " AND ITTDSH.DSH_NOU_DT = " _
                & Me.cboNouTo.Text.Trim & vbCrLf
            End If
        End If
        '出荷日
        If Trim(Me.cboSyuFrom.Text) <> "" Then
            ' Ship-date conditions, same rules.
            If Trim(Me.cboSyuTo.Text) <> "" Then
                Select Case Trim(Me.cboSyuTo.Text)
                    Case "のみ"
                        strSQL = strSQL & " AND ITTDSH.DSH_SHU_DT = " _
                         & Me.cboSyuFrom.Text.Trim & vbCrLf

                    Case "以前"
                        strSQL = strSQL & " AND ITTDSH.DSH_SHU_DT <= " _
                         & Me.cboSyuFrom.Text.Trim & vbCrLf

                    Case "以降"
                        strSQL = strSQL & " AND ITTDSH.DSH_SHU_DT >= " _
                         & Me.cboSyuFrom.Text.Trim & vbCrLf

                    Case Else
                        strSQL = strSQL & " AND ITTDSH.DSH_SHU_DT BETWEEN " _
                         & Me.cboSyuFrom.Text.Trim & " AND " & Me.cboSyuTo.Text.Trim & vbCrLf
                End Select
            Else
                strSQL = strSQL & " AND ITTDSH.DSH_SHU_DT = " _
                & Me.cboSyuFrom.Text.Trim & vbCrLf
            End If
        Else
            If Trim(Me.cboSyuTo.Text) <> "" Then
                strSQL = strSQL & " AND ITTDSH.DSH_SHU_DT = " _
                & Me.cboSyuTo.Text.Trim & vbCrLf
            End If
        End If

        strSQL = strSQL & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf

        ' The second option group narrows statements and receipts as in LPstrMakeSQL_NOU_BUP.
        If Me.rdoSizi.Checked Then
            If Me.rdoNouhin.Checked Then
                strSQL = strSQL & " and ITTDSH.DSH_NMH_KBN = '0' " & vbCrLf
            ElseIf Me.rdoBupin.Checked Then
                strSQL = strSQL & " and ITTDSH.DSH_BJH_KBN = '0' " & vbCrLf
            End If
        End If

        ' DSM_HYM_KBN '0' is required for both picking kinds and for receipts, as in their
        ' selects. Proof and statements stamp headers whatever their detail lines hold.
        If Not Me.rdoZsnPru.Checked And Not Me.rdoNouhin.Checked Then
            strSQL = strSQL & " AND   ITTDSM.DSM_HYM_KBN = '0'" & vbCrLf
        End If

        '更新処理を実行
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then   '更新成功
            ' The result follows the return value of Execute.
            LPblnUpdDSH = True
        Else                                             '更新失敗(DB更新処理エラー)
            LPblnUpdDSH = False
        End If

        Return (LPblnUpdDSH)

    End Function

#End Region

#Region "Cboデータセット"

    ''========================================================================================
    '' 機能：コンボボックスの中身をセットする
    '' 引数：
    '' 戻値：
    '' 備考：
    ''========================================================================================
    Private Sub LPblnSetcboDate()
        ' SQL text of the combo query being built.
        Dim strSql As String
        ' Item buffer reused for every combo. GetCboString fills it, and each AddRange receives a
        ' shallow copy made by Clone.
        Dim objItem() As Object

        '会員生協
        strSql = " SELECT DISTINCT ITTDSH.DSH_HSI_CD AS DSH_HSI_CD " & vbCrLf _
               & " ,ITTDSH.DSH_SEI_NM AS DSH_SEI_NM " & vbCrLf _
               & " FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf _
               & " ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf _
               & " AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf _
               & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf _
               & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf _
               & " ORDER BY DSH_HSI_CD " & vbCrLf

        '-----------------------------
        ITZ99Z.p_ITZ09G.GetCboString(objItem, 1, strSql, True)
        '---------------------------------
        Me.cboSeiKai.Items.Clear()
        ' Co-op list: distinct HSI_CD and SEI_NM pairs for this chain and vendor, sorted by HSI
        ' code. The builders split the chosen text at ':' back into these two values.
        Me.cboSeiKai.Items.AddRange(objItem.Clone())

        '*受信日時**********************************************************
        strSql = " SELECT DISTINCT Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') AS DSH_RCV_DT " & vbCrLf _
               & " FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf _
               & " ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf _
               & " AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf _
               & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf _
               & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf

        '-----------------------------
        ITZ99Z.p_ITZ09G.GetCboString(objItem, 0, strSql, True)
        '---------------------------------
        Me.cboZysnFrom.Items.Clear()
        ' Receive-date From list: distinct values of the same formatted IIF expression the filters
        ' use, so a chosen entry matches the filter text exactly.
        Me.cboZysnFrom.Items.AddRange(objItem.Clone())

        '*受信日時To**********************************************************
        strSql = " SELECT DISTINCT Format(IIF(ITTDSH.DSH_ADD_KBN = '2' , ITTDSH.DSH_RCV_DT , ITTDSH.DSH_TEL_DT  ) ,'yyyyMMdd hh:mm') AS DSH_RCV_DT " & vbCrLf _
               & " FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf _
               & " ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf _
               & " AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf _
               & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf _
               & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf

        ' 最大要素数分を定義
        ReDim objItem(4 - 1)
        ' Fixed start of every To list: a nine-space item that trims to empty, meaning no To
        ' value, then the three keywords the filters read as equal, up to and from.
        objItem(0) = "         "
        objItem(1) = "のみ"
        objItem(2) = "以前"
        objItem(3) = "以降"

        Me.cboZysnTo.Items.Clear()
        ' The fixed items are added before GetCboString refills the buffer, so they stay at
        ' indexes 0 to 3. The clear button's index 0 therefore selects the blank item.
        Me.cboZysnTo.Items.AddRange(objItem.Clone())

        ITZ99Z.p_ITZ09G.GetCboString(objItem, 0, strSql, False)

        '最低結果項目が帰っていた場合...
        If Not objItem(0) = Nothing Then
            ' Query results are added after the fixed items. When the first element compares equal
            ' to Nothing, the list keeps only the four fixed items.
            Me.cboZysnTo.Items.AddRange(objItem.Clone())
        End If


        '*指定納品日From**********************************************************************
        strSql = " SELECT DISTINCT Format(ITTDSH.DSH_NOU_DT, '00000000') AS DSH_NOU_DT" & vbCrLf _
               & " FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf _
               & " ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf _
               & " AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf _
               & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf _
               & " AND ITTDSH.DSH_NOU_DT IS NOT NULL " & vbCrLf _
               & " AND ITTDSH.DSH_NOU_DT <> 0 " & vbCrLf _
               & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf _
               & " ORDER BY Format(ITTDSH.DSH_NOU_DT, '00000000') " & vbCrLf

        '-----------------------------
        ITZ99Z.p_ITZ09G.GetCboString(objItem, 0, strSql, True)
        '---------------------------------
        Me.cboNouFrom.Items.Clear()
        ' Delivery-date From list: distinct eight-digit texts of DSH_NOU_DT, leaving out NULL and
        ' 0, in ascending order. These texts are placed unquoted into the numeric filters.
        Me.cboNouFrom.Items.AddRange(objItem.Clone())

        '*指定納品日To**********************************************************
        strSql = " SELECT DISTINCT Format(ITTDSH.DSH_NOU_DT, '00000000') AS DSH_NOU_DT" & vbCrLf _
               & " FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf _
               & " ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf _
               & " AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf _
               & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf _
               & " AND ITTDSH.DSH_NOU_DT IS NOT NULL " & vbCrLf _
               & " AND ITTDSH.DSH_NOU_DT <> 0 " & vbCrLf _
               & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf _
               & " ORDER BY Format(ITTDSH.DSH_NOU_DT, '00000000') " & vbCrLf

        ReDim objItem(4 - 1)
        objItem(0) = "         "
        objItem(1) = "のみ"
        objItem(2) = "以前"
        objItem(3) = "以降"

        Me.cboNouTo.Items.Clear()
        ' Delivery-date To list, starting with the same four fixed items.
        Me.cboNouTo.Items.AddRange(objItem.Clone())

        ITZ99Z.p_ITZ09G.GetCboString(objItem, 0, strSql, False)
        '最低結果項目が帰っていた場合...
        If Not objItem(0) = Nothing Then
            ' Delivery dates are appended after the fixed items only when the refilled buffer's
            ' first element is not equal to Nothing.
            Me.cboNouTo.Items.AddRange(objItem.Clone())
        End If


        '*出荷日From*******************************************************
        strSql = " SELECT DISTINCT Format(ITTDSH.DSH_SHU_DT, '00000000') AS DSH_SHU_DT " & vbCrLf _
               & " FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf _
               & " ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf _
               & " AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf _
               & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf _
               & " AND ITTDSH.DSH_SHU_DT IS NOT NULL " & vbCrLf _
               & " AND ITTDSH.DSH_SHU_DT <> 0 " & vbCrLf _
               & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf _
               & " ORDER BY Format(ITTDSH.DSH_SHU_DT, '00000000') " & vbCrLf

        '-----------------------------
        ITZ99Z.p_ITZ09G.GetCboString(objItem, 0, strSql, True)
        '---------------------------------
        Me.cboSyuFrom.Items.Clear()
        ' Ship-date From list: distinct eight-digit texts of DSH_SHU_DT, leaving out NULL and 0,
        ' in ascending order.
        Me.cboSyuFrom.Items.AddRange(objItem.Clone())

        '*出荷日To***********************************************************
        strSql = " SELECT DISTINCT Format(ITTDSH.DSH_SHU_DT, '00000000') AS DSH_SHU_DT " & vbCrLf _
               & " FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf _
               & " ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf _
               & " AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf _
               & " AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf _
               & " AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf _
               & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf _
               & " AND ITTDSH.DSH_ADD_DT IS NOT NULL " & vbCrLf _
               & " AND ITTDSH.DSH_SHU_DT IS NOT NULL " & vbCrLf _
               & " AND ITTDSH.DSH_SHU_DT <> 0 " & vbCrLf _
               & " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf _
               & " ORDER BY Format(ITTDSH.DSH_SHU_DT, '00000000') " & vbCrLf

        ReDim objItem(4 - 1)
        objItem(0) = "         "
        objItem(1) = "のみ"
        objItem(2) = "以前"
        objItem(3) = "以降"

        Me.cboSyuTo.Items.Clear()
        ' Ship-date To list, starting with the same four fixed items.
        Me.cboSyuTo.Items.AddRange(objItem.Clone())

        ITZ99Z.p_ITZ09G.GetCboString(objItem, 0, strSql, False)
        '最低結果項目が帰っていた場合...
        If Not objItem(0) = Nothing Then
            ' Ship dates are appended after the fixed items under the same first-element check.
            Me.cboSyuTo.Items.AddRange(objItem.Clone())
        End If

    End Sub

#End Region

#Region "その他模擬関数"

    ''' <summary>
    ''' Null-safe number conversion. DBNull gives 0, and anything else goes through Val, which reads
    ''' leading numeric text: '12.5kg' gives 12.5 and 'abc' gives 0.
    ''' </summary>
    Public Function GetDouble(ByVal objTarget As Object) As Double

        If IsDBNull(objTarget) Then

            GetDouble = 0

        Else

            GetDouble = Val(objTarget)

        End If

    End Function

    ''' <summary>
    ''' Null-safe text conversion. DBNull gives an empty string, and other values are converted with
    ''' trailing spaces removed, so 'AB  ' becomes 'AB'.
    ''' </summary>
    Public Function GetString(ByVal objTarget As Object) As String

        If IsDBNull(objTarget) Then

            GetString = String.Empty

        Else

            GetString = RTrim(objTarget)

        End If

    End Function


#End Region

End Class

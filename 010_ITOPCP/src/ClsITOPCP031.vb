' Prints or previews a report of received slip data for the current vendor, selected by a receive
' date that the user picks from a combo box. OnLoad applies form and control settings from the
' configuration, hides two toolbar buttons and fills the combo with the vendor's distinct receive
' dates, newest first. A print or preview click validates the combo, builds the detail query into
' strSQL, resolves the schema path, and loads dsTemp through LPblnCreateDS. It then resolves the
' report path and hands dsTemp to ITZP.ClsITZ014. The form writes an operation-history entry when
' it opens and another when it closes.
Option Strict Off
Option Explicit On

''' <summary>
''' Each report path below is looked up in the system configuration under the REPORT section and
''' this form's report ID.
''' </summary>
Public Class ClsITOPCP031

    'クラス変数宣言
    Private ITZ99Z As ITZP.ClsITZ99Z				'A0取得
    Private ITO99Z As ITOP.ClsITO99Z				'O0取得

    'レポートパス格納用
    Private strReportPath As String
    ''' <summary>
    ''' Used as the key for both the SCHEMA and REPORT lookups, so changing it switches both the
    ''' layout schema and the report file together.
    ''' </summary>
    Private strReportID As String = "RPTITOPC032"

    'マスタパス格納用
    Private strSchemaPath As String

    ''' <summary>
    ''' LPblnCreateDS replaces this on each run, and PrintReport reuses whatever it last held, so
    ''' PrintReport prints the most recently loaded data.
    ''' </summary>
    Public dsTemp As New DataSet
    Public tempDR As DataRow

    ''' <summary>
    ''' Written by LPstrMakeSQL and read by the button handler, so the query must be built before
    ''' LPblnCreateDS is called.
    ''' </summary>
    Private strSQL As String

    ''' <summary>
    ''' Only ITZ99Z is created here; ITO99Z is assigned only by the two-argument constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加して下さい
        ITZ99Z = New ITZP.ClsITZ99Z(False)
    End Sub

    ''' <summary>
    ''' Both helper objects come from the caller, so their session values (vendor code, paths,
    ''' readers) are shared with the caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加して下さい
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Dim ITZ09E As ITZP.ClsITZ09E

        MyBase.OnLoad(e)

        ' Form setup runs only when GetConfFile reports success; otherwise the buttons stay
        ' visible, the combo stays empty and no start entry is logged.
        ITZ09E = ITZ99Z.p_ITZ09E
        If ITZ09E.GetConfFile("ITOPCP", "ITOPCP03") Then

            Call ITZ09E.SetFrmProp(Me.Name, Me, ITZ09E.p_dsFuncConf.Tables(0))

            Call ITZ09E.SetCtlProp(Me.Name, cboJyusin, ITZ09E.p_dsFuncConf.Tables(0))

            ' Only the local reference is cleared; the object is still reachable through
            ' ITZ99Z.p_ITZ09E, which OnClosed uses.
            ITZ09E = Nothing

            'ボタンを不可視
            tbbHome.Visible = False
            tbbSave.Visible = False

            '初期処理
            Call LP_InitForm()

            Me.Refresh()

            ' Pairs with the code-2 "終了" entry written in OnClosed, and both carry the form name
            ' returned by GetFormName.
            Call ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                                ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                                ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                                ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
        End If
    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    Private Sub LP_InitForm()

        '受信日コンボボックス設定
        Call LPblnSetcboDate()

    End Sub

    '===============================================================================
    '機能      :フォームのクローズイベント
    '引数      :e As System.ComponentModel.CancelEventArgs - イベント・データ
    '戻り値    :なし
    '===============================================================================
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        MyBase.OnClosing(e)

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

        ' Uses the same two keys that OnLoad passed to GetConfFile.
        Call ITZ99Z.p_ITZ09E.DropConfData("ITOPCP", "ITOPCP03")

        'operationログ書込み
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                            ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

        MyBase.OnClosed(e)

    End Sub

    '============================================================================
    'ツールバーボタンクリック処理
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Dim intcurIndex As Integer

        ' Both toolbars share this handler, so the sender's control name decides whether to close
        ' the form or act on a button.
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()

            Case "ctlToolBar"

                '押されたボタンのインデックスを取得 
                intcurIndex = ctlToolBar.Buttons.IndexOf(e.Button)

                Select Case intcurIndex

                    ' Both indexes share the same steps, and the choice between preview and print
                    ' is made only after the report has been prepared.
                    Case 2, 3   '2：印刷　3：印刷プレビュー　PARA

                        'パラメータデータチェック
                        If LPblnDataCheck() = False Then
                            Exit Sub
                        End If

                        'SQL文字列の作成
                        LPstrMakeSQL()

                        '帳票のレイアウトスキーマを取得
                        strSchemaPath = String.Empty
                        Dim dr() As DataRow
                        Dim strPath As String = ""
                        ' The first matching row's VALUE is joined onto the base schema path; a
                        ' missing row or a DBNull value leaves strSchemaPath empty and shows
                        ' message 4.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", _
                                                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr) Then
                            If IsDBNull(dr(0).Item("VALUE")) = False Then
                                strPath = dr(0).Item("VALUE")
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strPath)
                            End If
                        End If
                        If strSchemaPath = String.Empty Then
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                            Exit Sub
                        End If

                        'DataSet作成
                        If LPblnCreateDS(strSQL) = False Then
                            Exit Sub
                        End If

                        '画面を操作不可にする
                        Me.Enabled = False

                        '帳票出力パスを取得
                        strReportPath = String.Empty
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", _
                                                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr) Then
                            If IsDBNull(dr(0).Item("VALUE")) = False Then
                                strPath = dr(0).Item("VALUE")
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strPath)
                            End If
                        End If
                        ' A missing report path shows message 5 but still reaches the re-enable
                        ' line below.
                        If strReportPath = String.Empty Then
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                        Else
                            'レポートプレビュー画面を事前に準備
                            Dim itzReport As New ITZP.ClsITZ014(ITZ99Z)
                            Call itzReport.PrepareReport(strReportPath, strReportID, dsTemp)

                            '印刷処理
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then    '3：印刷プレビュー
                                itzReport.ShowDialog()
                            Else
                                itzReport.PrintReport()
                            End If

                            'resource解放
                            itzReport.Dispose()
                            itzReport = Nothing
                        End If

                End Select

        End Select

        ' Runs after every path that got past the early exits, including the missing-report-path
        ' case.
        Me.Enabled = True

    End Sub
    '============================================================================

    ''' <summary>
    ''' データセットデータ作成
    ''' </summary>
    ''' <param name="strSQL">SQL文</param>
    ''' <returns>True:処理成功/False:処理失敗</returns>
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        ' Counts added rows so that an empty result can be told apart from a successful load.
        Dim lngRECCNT As Integer   'レコード件数

        lngRECCNT = 0

        'DataSet作成
        dsTemp = Nothing
        dsTemp = New DataSet
        ' The schema defines Tables(0) and its RA032_ columns; every assignment below writes into
        ' a column of that table.
        dsTemp.ReadXmlSchema(strSchemaPath)

        '受信データ取得
        With ITO99Z.p_ITZ09D
            ' OpenReader runs strSQL; each reader row turns into one report row, so a slip header
            ' with several detail lines gives several rows.
            If .OpenReader(.p_oleRdr, strSQL) Then
                '読込データがあるかぎり繰り返し
                Do While .p_oleRdr.Read

                    tempDR = dsTemp.Tables(0).NewRow()
                    tempDR("RA032_RCV_DT") = .GetDate(.p_oleRdr, "SKG_JYU_DT")              '  ＳＳ：受信日
                    tempDR("RA032_DAT_KBN") = .GetString(.p_oleRdr, "SKG_DAT_KBN2")         '  ＳＳ：データ区分
                    tempDR("RA032_TRI_CD") = .GetString(.p_oleRdr, "SKG_TRI_CD")            '  ＳＳ：取引先コード
                    tempDR("RA032_TRI_NM") = .GetString(.p_oleRdr, "SKG_TRI_NM")            '  ＳＳ：取引先名称
                    tempDR("RA032_S_SIDE") = .GetString(.p_oleRdr, "SKG_S_SIDE")            '  ＳＳ：サイド
                    tempDR("RA032_KEIJO") = .GetString(.p_oleRdr, "SKG_KEIJO")              '  ＳＳ：慶弔区分
                    tempDR("RA032_BUMON") = .GetString(.p_oleRdr, "SKG_BUMON_CD")           '  ＳＳ：部門

                    'EDIから送信された請求書を元にした伝票の中には、納品日が入っていないものがあるため空欄とする
					If .GetString(.p_oleRdr, "SKG_NOU_DT") <> String.Empty Then
						' Reformats an eight-character value into slash-separated parts, for
						' example "12345678" becomes "1234/56/78"; an empty value is stored as an
						' empty string.
						tempDR("RA032_NOU_DT") = Mid(.GetString(.p_oleRdr, "SKG_NOU_DT"), 1, 4) & "/" & _
						Mid(.GetString(.p_oleRdr, "SKG_NOU_DT"), 5, 2) & "/" & _
						Mid(.GetString(.p_oleRdr, "SKG_NOU_DT"), 7, 2)

					Else
						tempDR("RA032_NOU_DT") = "" '  ＳＳ：納品日
					End If

                    tempDR("RA032_SEI_CD") = .GetString(.p_oleRdr, "SKG_SEI_CD")            '  ＳＳ：請求先コード
                    tempDR("RA032_MSE_CD") = .GetString(.p_oleRdr, "SKG_MSE_CD")            '  ＳＳ：店舗コード
                    tempDR("RA032_DEN_KBN") = .GetString(.p_oleRdr, "SKG_DEN_KBN")          '  ＳＳ：伝票区分
                    tempDR("RA032_TA_KBN") = .GetString(.p_oleRdr, "SKG_TA_KBN")            '  ＳＳ：多種区分
                    tempDR("RA032_DEN_NO") = .GetString(.p_oleRdr, "SKG_DEN_NO")            '  ＳＳ：伝票
                    tempDR("RA032_DEN_KIN") = .GetString(.p_oleRdr, "SKG_DEN_KIN")          '  ＳＳ：伝票金額

                    ' The detail columns come from the left-joined table, so a header with no
                    ' matching detail still produces a row, with these values filled from the
                    ' getters.
                    tempDR("RA032_GYO_NO") = .GetString(.p_oleRdr, "SKM_DEN_GYO")          '  SM：行No
                    tempDR("RA032_JAN_CD") = .GetString(.p_oleRdr, "SKM_JAN_CD")           '  SM：JANコード
                    tempDR("RA032_SHO_CD") = .GetString(.p_oleRdr, "SKM_SHO_CD")           '  SM：商品コード
                    tempDR("RA032_TSHO_CD") = .GetString(.p_oleRdr, "SKM_TSHO_CD")         '  SM：相手商品掲載コード
                    tempDR("RA032_SHO_NM") = .GetString(.p_oleRdr, "SKM_SHO_NM")           '  SM：商品名
                    tempDR("RA032_IRISU") = .GetDouble(.p_oleRdr, "SKM_IRISU")             '  SM：入数
                    tempDR("RA032_SU") = .GetDouble(.p_oleRdr, "SKM_SU")                   '  SM：数量
                    tempDR("RA032_GEN_TAN") = .GetDouble(.p_oleRdr, "SKM_GEN_TAN")         '  SM：原単価
                    tempDR("RA032_GEN_GAK") = .GetDouble(.p_oleRdr, "SKM_GEN_KIN")         '  SM：原価金額
                    ' Incremented before Rows.Add, once per reader row.
                    lngRECCNT = lngRECCNT + 1
                    dsTemp.Tables(0).Rows.Add(tempDR)
                Loop

                ' The shared reader is closed and cleared on the success path so that the next
                ' OpenReader starts fresh.
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                ' Zero rows shows message 10 and returns False, which makes the caller stop before
                ' the screen is disabled.
                If lngRECCNT = 0 Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                    Return False
                Else
                    Return True
                End If

            Else
                ' When OpenReader fails, the reader is closed inside a Try that swallows errors,
                ' and the function ends with no explicit Return, so it yields Boolean's default,
                ' False.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception
                End Try
            End If
        End With
    End Function

    ''' <summary>
    ''' 帳票印刷処理
    ''' </summary>
    Public Function PrintReport() As Boolean
        Dim dr() As DataRow
        Dim strPath As String = ""

        ' Exits with the default False when no data set exists.
        If IsNothing(dsTemp) Then
            Exit Function
        End If

        strReportPath = String.Empty
        ' Same REPORT lookup as in the button handler; only the first matching row is read.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr) Then
            If IsDBNull(dr(0).Item("VALUE")) = False Then
                strPath = dr(0).Item("VALUE")
                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strPath)
            End If
        End If
        If strReportPath = String.Empty Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
            Return False
        End If

        ' Dispose in the Finally block runs whether PrepareReport or PrintReport throws or
        ' returns, so the report object is released on every path.
        Dim ITZ014 As New ITZP.ClsITZ014(ITZ99Z)
        Try
            Call ITZ014.PrepareReport(strReportPath, strReportID, dsTemp)

            ' Passes on the result of ITZP.ClsITZ014.PrintReport unchanged.
            If ITZ014.PrintReport() = False Then
                Return False
            Else
                Return True
            End If
        Finally
            ITZ014.Dispose()
        End Try
    End Function

    '============================================================================
    'データチェック
    Private Function LPblnDataCheck() As Boolean
        ' Gathers the controls that fail validation; SetCtlError receives them, with each message
        ' stored in the control's Tag.
        Dim colErrCtl As Collection

        colErrCtl = New Collection

        'EDI受信日
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJyusin)

        ' Whitespace-only text counts as empty; the text is not checked here to be a valid date.
        If Trim(cboJyusin.Text) = String.Empty Then
            cboJyusin.Tag = "受信日を指定して下さい"
            colErrCtl.Add(cboJyusin)
        End If

        'コントロールに対してのエラー通知
        ITZ99Z.p_ITZ09C.SetCtlError(colErrCtl)

        ' Valid only when no control was added to the collection.
        If colErrCtl.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function
    '============================================================================

    ''' <summary>
    ''' SQL文の作成
    ''' </summary>
    Private Function LPstrMakeSQL()

        '-- SELECT句 --
        strSQL = "select "
        ' Each selected column is read by name in LPblnCreateDS, so renaming one here needs the
        ' matching change there.
        strSQL &= " ITTSKG.SKG_TRI_CD, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_S_SIDE, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_TRI_NM, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_KEIJO, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_DAT_KBN2, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_DEN_NO, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_NOU_DT, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_SEI_CD, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_MSE_CD, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_DEN_KIN, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_BUMON_CD, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_DEN_KBN, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_JYU_DT, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_DEN_KBN, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_TA_KBN, " & ControlChars.CrLf
        strSQL &= " ITTSKG.SKG_JYU_DT, " & ControlChars.CrLf
        strSQL &= " ITTSKM.SKM_DEN_GYO, " & ControlChars.CrLf
        strSQL &= " ITTSKM.SKM_DAT_KBN2, " & ControlChars.CrLf
        strSQL &= " ITTSKM.SKM_SU, " & ControlChars.CrLf
        strSQL &= " ITTSKM.SKM_GEN_TAN, " & ControlChars.CrLf
        strSQL &= " ITTSKM.SKM_GEN_KIN, " & ControlChars.CrLf
        strSQL &= " ITTSKM.SKM_SHO_NM, " & ControlChars.CrLf
        strSQL &= " ITTSKM.SKM_JAN_CD, " & ControlChars.CrLf
        strSQL &= " ITTSKM.SKM_IRISU, " & ControlChars.CrLf
        strSQL &= " ITTSKM.SKM_SHO_CD, " & ControlChars.CrLf
        strSQL &= " ITTSKM.SKM_TSHO_CD, " & ControlChars.CrLf
        strSQL &= " ITTSKM.SKM_SIHARAI " & ControlChars.CrLf

        '-- FROM句 --
        strSQL &= " from ITTSKG left join ITTSKM " & ControlChars.CrLf
        '-- ON句 --
        strSQL &= " on (ITTSKG.SKG_TRI_CD = ITTSKM.SKM_TRI_CD) " & ControlChars.CrLf
        strSQL &= " and (ITTSKG.SKG_KEIJO = ITTSKM.SKM_KEIJO) " & ControlChars.CrLf
        strSQL &= " and (ITTSKG.SKG_SEI_CD = ITTSKM.SKM_SEI_CD) " & ControlChars.CrLf
        strSQL &= " and (ITTSKG.SKG_MSE_CD = ITTSKM.SKM_MSE_CD) " & ControlChars.CrLf
        strSQL &= " and (ITTSKG.SKG_DEN_NO = ITTSKM.SKM_DEN_NO) " & ControlChars.CrLf
        strSQL &= " and (ITTSKG.SKG_NOU_DT = ITTSKM.SKM_NOU_DT) " & ControlChars.CrLf
        strSQL &= " and (ITTSKG.SKG_DAT_KBN2 = ITTSKM.SKM_DAT_KBN2) " & ControlChars.CrLf
        strSQL &= " and (ITTSKG.SKG_JYU_DT = ITTSKM.SKM_JYU_DT) " & ControlChars.CrLf

        '-- WHERE句 --
        strSQL &= " where ITTSKG.SKG_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & ControlChars.CrLf
        ' Both sides are formatted to the same pattern, so the receive date is matched as text
        ' down to the second.
        strSQL &= " AND Format(ITTSKG.SKG_JYU_DT,'yyyy/MM/dd hh:mm:ss') = "
        ' The combo text is converted to Date and then concatenated, so the literal passed to
        ' CDATE is the Date's string form, not the raw combo text.
        strSQL &= "Format(CDATE('" & CType(cboJyusin.Text, Date) & "'),'yyyy/MM/dd hh:mm:ss')" & ControlChars.CrLf

        '-- ORDER BY句 --
        strSQL &= " order by ITTSKG.SKG_TRI_CD,ITTSKG.SKG_S_SIDE,ITTSKG.SKG_KEIJO,ITTSKG.SKG_NOU_DT,ITTSKG.SKG_DEN_NO,ITTSKM.SKM_DEN_GYO " & ControlChars.CrLf

    End Function

    Private Sub LPblnSetcboDate()
        Dim vntbuff() As Object
        Dim strCboSQL As String

        ' DISTINCT gives one combo entry per receive date, and descending order puts the newest
        ' date first.
        strCboSQL = " SELECT DISTINCT ITTSKH.SKH_JYU_DT" & ControlChars.CrLf
        strCboSQL += " FROM ITTSKH " & ControlChars.CrLf
        strCboSQL += " WHERE ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & ControlChars.CrLf
        ' Only rows whose SKH_DEL_F is 0 contribute dates.
        strCboSQL += "  AND ITTSKH.SKH_DEL_F = 0" & ControlChars.CrLf
        strCboSQL += "ORDER BY ITTSKH.SKH_JYU_DT DESC"

        ' The query result is written back into vntbuff through the first argument.
        Call ITO99Z.p_ITZ09G.GetCboString(vntbuff, 0, strCboSQL, True)

        ' When no dates come back, the existing combo items are left as they are rather than
        ' cleared.
        If vntbuff.GetLength(0) = 0 Then
            Exit Sub
        Else
            ' Clearing first keeps dates from being listed twice when this runs again.
            cboJyusin.Items.Clear()
            cboJyusin.Items.AddRange(vntbuff.Clone)
        End If
    End Sub

End Class

' A Windows form that prints or previews a report of the slip header and detail rows (ITTSJH
' joined to ITTSJM) for the current chain and vendor codes held in ITZ99Z. On load it applies form
' settings and fills two date combos from ITTSJH: the received timestamps (SJH_ADD_DT) and the
' inspection dates (SJH_KEN_DT). The two radio buttons choose which combo filters the query. A
' toolbar click validates the choice, has LPstrMakeSQL write the query into the class field
' strSQL, and resolves the schema path that LPblnCreateDS needs before it fills dsTemp. It then
' resolves the report path and passes dsTemp to a ClsITZ014 for preview or printing.
Imports ITOP
Imports ITZP
Imports ITBP
Imports ITYP

Public Class ClsITOPEP041
    '****************************************************************************
    '*                    共通クラス変数定義                                    *
    '****************************************************************************
    Dim ITZ99Z As ITZP.ClsITZ99Z            '共通構造体クラス
    ''' <summary>
    ''' Supplies the readers for LPblnCreateDS and the combo loader; only the overloaded constructor
    ''' assigns it.
    ''' </summary>
    Dim ITO99Z As ITOP.ClsITO99Z            '共通構造体クラス
    '****************************************************************************
    '*                    クラス内変数定義                                      *
    '****************************************************************************
    Dim strReportPath As String             'レポートファイルパス
    ''' <summary>
    ''' Key for both the SCHEMA and the REPORT entries read from the system configuration table.
    ''' </summary>
    Dim strReportID As String = "RPTOPE001" 'レポートID
    ''' <summary>
    ''' Set by the toolbar handler before LPblnCreateDS runs, because that method reads its schema
    ''' from this path.
    ''' </summary>
    Dim strSchemaPath As String             'Schemaファイルパス
    ''' <summary>
    ''' Replaced on every LPblnCreateDS call; PrintReport and the toolbar handler pass it to the
    ''' report object.
    ''' </summary>
    Public dsTemp As New DataSet            'Xml用データセット
    Public tempDR As DataRow                'Xml用データロウ
    ''' <summary>
    ''' Written by LPstrMakeSQL and then passed to LPblnCreateDS, so LPstrMakeSQL must run first.
    ''' </summary>
    Private strSQL As String            'SQL文
#Region " Windows フォーム デザイナで生成されたコード "


    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The parameterless constructor builds its own ITZ99Z instead of taking the caller's.
        ITZ99Z = New ITZP.ClsITZ99Z()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
    'オーバーロードコンストラクタ
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Both structures are kept as references from the caller, so the state they carry (codes,
        ' paths, readers) is shared with the calling code.
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

#End Region

#Region "処理の概要 "
    '/*********************************************************************/
    '/* 概要：　フォームロード処理　                                      */
    '/* 機能：　　                                                        */
    '/*                                                                   */
    '/*                                                                   */
    '/* 　　                                                              */
    '/* 作成：   1999/8/21                                                */
    '/*                                                                   */
    '/*********************************************************************/
#End Region
#Region " Formロードイベント "
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' フォームをコンフィグファイルに沿って設定する
        'デザインの表示位置を初期化
        With ITZ99Z.p_ITZ09E
            ' If the configuration for these keys cannot be read, loading stops here: no toolbar
            ' changes, no combo fill and no start history entry.
            If Not .GetConfFile("ITOPEP", "ITOPEP04") Then
                Exit Sub
            End If
            ' Applies the configured properties to the form and separately to cboJyusin, both from
            ' the first table of the loaded configuration.
            .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))
            .SetCtlProp(Me.Name, Me.cboJyusin, .p_dsFuncConf.Tables(0))
        End With

        ' The Home and Save buttons are hidden because this form only prints or previews.
        tbbHome.Visible = False
        tbbSave.Visible = False
        'フォーム初期処理を行う
        LP_InitForm()

        'フォームを再表示
        Me.Refresh()

        'オペレーション履歴書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, _
                                       ITZ99Z.p_strChainCD, _
                                       ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, _
                                       ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub
    '***************************************************************************
    '*
    '*  機能 :   フォーム初期処理
    '*
    '*  戻値 :
    '*
    '*  備考 :   2002/06/20 add
    '*
    '***************************************************************************
    Private Sub LP_InitForm()

        '処理日付指定コンボセット
        LPblnSetcboDate()

    End Sub

#End Region
    
#Region " Formクロージングイベント "
    ''' <summary>
    ''' Adds nothing to the base closing behaviour; closing is never cancelled here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

    End Sub

#End Region

#Region " Formクローズイベント "
    ''' <summary>
    ''' Drops the configuration loaded under the same keys as OnLoad and writes a history entry
    ''' paired with the one written at load.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)


        'フォームコンフィグデータの破棄
        ITZ99Z.p_ITZ09E.DropConfData("ITOPEP", "ITOPEP04")

        'オペレーション履歴書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                       ITZ99Z.p_strChainCD, _
                                       ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, _
                                       ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region " ツールバークリックイベント "
    ''' <summary>
    ''' Handles both toolbars by control name. After a preview or print the form is re-enabled at
    ''' the end. The Exit path also reaches that line after Me.Close. Early exits (failed check,
    ''' missing schema, no data) leave before the form is disabled, so none of them needs to
    ''' re-enable it.
    ''' </summary>
    Protected Shadows Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                               Handles ctlToolBar.ButtonClick, _
                                       ctlToolBar_Exit.ButtonClick
        Dim rows() As DataRow                           'データロウ
        Dim strDataName As String = ""                  'データ名称


        ' The name of the toolbar that raised the event selects the branch; a click on any other
        ' button of ctlToolBar does nothing.
        Select Case CType(sender, Control).Name

            Case "ctlToolBar_Exit"                                  '終了
                Me.Close()

            Case "ctlToolBar"                                       '

                'ボタンのインデックスをもとに処理をわりふり
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)

                    ' Buttons 2 and 3 share the whole build path and differ only at the end: 3
                    ' opens a preview dialog, 2 prints directly.
                    Case 2, 3
                        ' 印刷
                        ' エラーチェック
                        If Not LPblnDataCheck() Then Exit Sub

                        ' Must run before LPblnCreateDS, which is given the strSQL field that this
                        ' call fills.
                        LPstrMakeSQL()

                        'スキーマファイルの取得
                        strSchemaPath = String.Empty
                        ' GetConfInfo returns the matching configuration rows in rows; only the
                        ' first row's VALUE is used, joined onto the schema directory.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", _
                                                      strReportID, _
                                                      "SCHEMA", _
                                                      ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                                      rows) Then
                            ' A DBNull value leaves strSchemaPath empty, which the check below
                            ' reports like a missing entry.
                            If Not IsDBNull(rows(0)("VALUE")) Then
                                strDataName = rows(0)("VALUE")
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strDataName)
                            End If
                        End If

                        ' Without a schema the dataset cannot be shaped, so the click stops before
                        ' any query runs.
                        If strSchemaPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                            Exit Sub
                        End If


                        'Xml用データ作成

                        If LPblnCreateDS(strSQL) = False Then
                            ' LPblnCreateDS has already shown its own message when no rows were
                            ' found.
                            Exit Sub
                        End If

                        'ビジー状態にする
                        Me.Enabled = False

                        'レポートファイルの存在確認
                        strReportPath = String.Empty
                        ' The same lookup as for the schema, but under REPORT and joined onto the
                        ' report directory.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", _
                                                      strReportID, _
                                                      "REPORT", _
                                                      ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                                      rows) Then
                            If Not IsDBNull(rows(0)("VALUE")) Then
                                strDataName = rows(0)("VALUE")
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strDataName)
                            End If
                        End If

                        ' A missing report path shows message 5 and skips the report, and the form
                        ' is still re-enabled below.
                        If strReportPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                        Else
                            'レポートコントロールへの値設定
                            Dim objReport As ITZP.ClsITZ014
                            ' The report object receives ITZ99Z and is prepared from the report
                            ' file, the report ID and the freshly built dsTemp.
                            objReport = New ITZP.ClsITZ014(ITZ99Z)
                            objReport.PrepareReport(strReportPath, _
                                                    strReportID, _
                                                    dsTemp)

                            ' Index 3 previews in a modal dialog; index 2 prints without showing
                            ' it.
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                objReport.ShowDialog()
                            Else
                                objReport.PrintReport()
                            End If
                            ' Disposed on both paths once the dialog closes or the print call
                            ' returns.
                            objReport.Dispose()
                            objReport = Nothing
                        End If
                End Select
        End Select

        'ビジー状態を解除
        Me.Enabled = True

    End Sub

#End Region
    '***************************************************************************
    '*  機能 : レポート作成用DataSet作成処理
    '*  戻値 : 正常終了:  True     異常終了:    False                    */
    '*                                                                   */
    '*  備考 : 2004/04/06 add 採番不要
    '***************************************************************************
    Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        Dim i As Integer = 0
        ' Starts from a new empty DataSet each time, so rows from an earlier click never carry
        ' over.
        dsTemp = Nothing
        dsTemp = New DataSet
        ' The first table defined by the schema receives every row; its column names must match
        ' the RA032_ names set below.
        dsTemp.ReadXmlSchema(strSchemaPath)

        With ITO99Z.p_ITZ09D
            ' OpenReader runs the query on ITO99Z's shared reader; when it fails, the method tries
            ' to close that reader, ignores any error and returns False.
            If .OpenReader(.p_oleRdr, strSQL) Then
                ' The Finally closes and clears the shared reader even if mapping a row throws, so
                ' later queries can reopen it.
                Try
                While .p_oleRdr.Read
                    tempDR = dsTemp.Tables(0).NewRow
                    ' Each query row becomes one report row. Source columns are mapped by name and
                    ' are not always the same field: RA032_SYA_CD is filled from SJH_SHIKI_KBN.
                    tempDR.Item("RA032_RCV_DT") = .GetString(.p_oleRdr, "SJH_ADD_DT")
                    tempDR.Item("RA032_TRI_CD") = .GetString(.p_oleRdr, "SJH_TRI_CD")
                    tempDR.Item("RA032_SYA_CD") = .GetString(.p_oleRdr, "SJH_SHIKI_KBN")
                    tempDR.Item("RA032_MSE_CD") = .GetString(.p_oleRdr, "SJH_MSE_CD")
                    tempDR.Item("RA032_DEN_NO") = .GetString(.p_oleRdr, "SJH_DEN_NO")

                    ' SJH_KEN_DT is reformatted by position: an eight-character value ABCDEFGH
                    ' becomes ABCD/EF/GH. An empty value stays empty rather than becoming "//".
                    If Not .GetString(.p_oleRdr, "SJH_KEN_DT") = String.Empty Then
                        tempDR.Item("RA032_KEN_DT") = Mid(.GetString(.p_oleRdr, "SJH_KEN_DT"), 1, 4) & "/" & Mid(.GetString(.p_oleRdr, "SJH_KEN_DT"), _
                                              5, 2) & "/" & Mid(.GetString(.p_oleRdr, "SJH_KEN_DT"), 7, 2)
                    Else
                        tempDR.Item("RA032_KEN_DT") = ""
                    End If

                    tempDR.Item("RA032_BUMON_CD") = .GetString(.p_oleRdr, "SJH_BUMON_CD")
                    tempDR.Item("RA032_URI_KBN") = .GetString(.p_oleRdr, "SJH_URI_KBN")
                    tempDR.Item("RA032_MSE_NM") = .GetString(.p_oleRdr, "SJH_MSE_NM")
                    tempDR.Item("RA032_KOU_CD") = .GetString(.p_oleRdr, "SJH_KOU_CD")
                    tempDR.Item("RA032_FIL_CHR1") = .GetString(.p_oleRdr, "SJH_FIL_CHR1")
                    ' Amounts and quantities are read with GetDouble, and every other column is
                    ' read as a string.
                    tempDR.Item("RA032_SJH_GEN_KEI") = .GetDouble(.p_oleRdr, "SJH_GEN_KEI")
                    tempDR.Item("RA032_TEI_FLG") = .GetString(.p_oleRdr, "SJH_TEI_FLG")
                    tempDR.Item("RA032_GYO_NO") = .GetString(.p_oleRdr, "SJM_GYO_NO")
                    tempDR.Item("RA032_JAN_CD") = .GetString(.p_oleRdr, "SJM_JAN_CD")
                    tempDR.Item("RA032_SHO_KBN") = .GetString(.p_oleRdr, "SJM_SHO_KBN")
                    tempDR.Item("RA032_SHO_NM") = .GetString(.p_oleRdr, "SJM_SHO_NM")
                    tempDR.Item("RA032_SJM_SU") = .GetDouble(.p_oleRdr, "SJM_SU")
                    tempDR.Item("RA032_SJM_GEN_TAN") = .GetDouble(.p_oleRdr, "SJM_GEN_TAN")
                    ' This column has no source in the query and is always blank.
                    tempDR.Item("RA032_NYH_DEN_NO") = ""
                    ' GET_TRI_NM runs a separate query for each row. Appending "" turns a Nothing
                    ' result (no match) into an empty string.
                    tempDR.Item("RA032_TRI_NM") = GET_TRI_NM() & "" '取引先名
                    i = i + 1
                    dsTemp.Tables(0).Rows.Add(tempDR)
                End While

                Finally
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
                End Try

                '対象データがなかった場合のエラーチェック
                If i = 0 Then
                    ' The counter i is raised once per added row, so zero means the query returned
                    ' nothing; message 10 is shown and False stops the print.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                    Return False
                End If

            Else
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
    ''' Returns the name from ITMTRI for the current chain and vendor codes, using ITZ99Z's reader
    ''' rather than the one LPblnCreateDS has open.
    ''' </summary>
    Function GET_TRI_NM() As String

        Dim strSQL As String
        Dim WK_TRI_NM As String
        Dim CRLF As String = Chr(13) & Chr(10)

        strSQL = ""
        strSQL = "SELECT"
        strSQL = strSQL & CRLF & "TRI_TRI_NM "
        strSQL = strSQL & CRLF & "FROM ITMTRI"
        ' Single quotes in the codes are doubled so that the values stay inside the SQL string
        ' literals.
        strSQL = strSQL & CRLF & " WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
        strSQL = strSQL & CRLF & " AND   TRI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                ' If several rows match, the last one read wins. If none match, WK_TRI_NM is never
                ' assigned and Nothing is returned.
                While .p_oleRdr.Read
                    'データが存在すれば検索成功
                    WK_TRI_NM = .GetString(.p_oleRdr, "TRI_TRI_NM")
                End While

                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            Else
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            End If
        End With

        ' A failed open also returns Nothing, after any error from closing the reader is shown in
        ' a message box.
        Return WK_TRI_NM

    End Function
    '***************************************************************************
    '*  機能 : クリスタルレポートでの印刷処理
    '*  戻値 : 正常終了:  True     異常終了:    False                    */
    '*                                                                   */
    '*  備考 :                                                           */
    '*                                                                   */
    '***************************************************************************
    Function PrintReport() As Boolean
        Dim rows() As DataRow                       'データロウ
        Dim strDataName As String = ""              'データ名称
        Dim objReport As ITZP.ClsITZ014             'クリスタルレポート
        ' Prints dsTemp as it was last built, without querying again. It returns False when dsTemp
        ' is Nothing, when the report path cannot be resolved or when the report object's
        ' PrintReport returns False.
        If Not IsNothing(dsTemp) Then

            'レポートファイルの存在確認
            strReportPath = String.Empty
            ' Resolves the report path in the same way as the toolbar handler, from the REPORT
            ' entry under strReportID.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rows) Then
                If Not IsDBNull(rows(0)("VALUE")) Then
                    strDataName = rows(0)("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strDataName)
                End If
            End If

            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False
            End If

            'レポートコントロールへの値設定
            objReport = New ITZP.ClsITZ014(ITZ99Z)
            objReport.PrepareReport(strReportPath, strReportID, dsTemp)
            If Not objReport.PrintReport() Then
                Return False
            End If
            Return True
        End If
        Return False
    End Function

    '***************************************************************************
    '*  機能 :   エラーチェック処理                                     */
    '*                                                                   */
    '*  引数 :                                                           */
    '*  戻値 :
    '***************************************************************************
    Private Function LPblnDataCheck() As Boolean


        ' Collects the controls that fail the check; SetCtlError is called with it even when it is
        ' empty.
        Dim colError As New Collection              'コントロールコレクション

        '前回のエラー解除
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouhin)
        ' Earlier error marks are cleared on both combos, because the radio choice may have
        ' changed since the last check.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJyusin)


        ' Only the combo for the selected radio button is checked, and only for non-blank text;
        ' whether the text is a valid date is not checked here.
        If rdoNouhin.Checked Then
            If Trim(cboNouhin.Text) = String.Empty Then
                ' The message for the error is stored in Tag, from which SetCtlError is handed the
                ' controls.
                cboNouhin.Tag = "検収日を指定してください"
                colError.Add(Item:=cboNouhin)
            End If
        Else
            If Trim(cboJyusin.Text) = String.Empty Then
                cboJyusin.Tag = "受信日を指定してください"
                colError.Add(Item:=cboJyusin)
            End If

        End If

        ITZ99Z.p_ITZ09C.SetCtlError(colError)

        ' True only when neither checked combo was blank.
        If colError.Count = 0 Then
            Return True
        Else
            Return False
        End If


    End Function
    '/*********************************************************************/
    '/* 概要：　データ抽出SQL文作成処理                                   */
    '/* 機能：　                                              */
    '/*                                                                   */
    '/* 　　                                                              */
    '/* 作成：   1999/8/23                                                */
    '/*********************************************************************/
    Private Function LPstrMakeSQL()
        'SJH_SYA_CD =車種コード
        'SJH_MSE_CD =一作区分
        'SJH_TRI_CD =取引先コード
        'SJH_KEN_DT =検収日
        'SJH_DEN_NO =伝票番号
        'SJH_GEN_KEI =原価計
        'SJH_MSE_NM =一作用名称
        'SJH_TEI_FLG = 手入力区分
        'SJH_FIL_CHR1 = 得意先コードの最後１桁
        'SJH_BUMON_CD = 部門コード
        'SJH_KOU_CD = 工場コード
        'SJH_URI_KBN = 売上区分
        'SJH_ADD_DT = 追加日付
        'SJH_SHIKI_KBN = 式別コード
        'SJM_SU = 数量
        'SJM_GEN_TAN = 原単価
        'SJM_GYO_NO = 行番号
        'SJM_JAN_CD = ＪＡＮコード
        'SJM_SHO_KBN = 商品区分
        'SJM_SHO_NM = 商品名

        strSQL = "SELECT "
        ' Builds the query into the class field strSQL. The selected combo's text must parse with
        ' CDate, otherwise the conversion fails while the query is being built.
        strSQL += "  ITTSJH.SJH_SYA_CD  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_MSE_CD  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_TRI_CD  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_KEN_DT  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_DEN_NO  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_GEN_KEI " & vbCrLf
        strSQL += " ,ITTSJH.SJH_MSE_NM  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_TEI_FLG  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_FIL_CHR1  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_BUMON_CD  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_KOU_CD  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_URI_KBN  " & vbCrLf

        strSQL += " ,ITTSJH.SJH_ADD_DT  " & vbCrLf
        strSQL += " ,ITTSJH.SJH_SHIKI_KBN  " & vbCrLf
        strSQL += " ,ITTSJM.SJM_SU      " & vbCrLf
        strSQL += " ,ITTSJM.SJM_GEN_TAN " & vbCrLf
        strSQL += " ,ITTSJM.SJM_GYO_NO  " & vbCrLf
        strSQL += " ,ITTSJM.SJM_JAN_CD " & vbCrLf
        strSQL += " ,ITTSJM.SJM_SHO_KBN " & vbCrLf
        strSQL += " ,ITTSJM.SJM_SHO_NM " & vbCrLf
        ' A LEFT JOIN keeps headers that have no detail lines: they produce one row with null SJM
        ' columns. A header with n lines produces n rows.
        strSQL += "FROM ITTSJH LEFT JOIN ITTSJM" & vbCrLf
        strSQL += "ON  ITTSJM.SJM_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
        strSQL += "AND ITTSJM.SJM_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
        strSQL += "AND ITTSJM.SJM_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
        strSQL += "AND ITTSJM.SJM_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
        strSQL += "AND ITTSJM.SJM_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1" & vbCrLf


        ' Only slips for the current vendor and chain codes are selected, with quotes doubled as
        ' in the other queries.
        strSQL += " where ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL += " AND ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf

        If rdoJyusin.Checked Then
            ' Received-date mode matches SJH_ADD_DT to the second against the combo value, by
            ' formatting both sides with the same pattern inside the SQL.
            strSQL += " AND Format(ITTSJH.SJH_ADD_DT,'yyyy/MM/dd hh:mm:ss') = "

            strSQL += "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" _
            & vbCrLf

        Else
            ' Inspection-date mode turns the combo text into yyyyMMdd and compares it with
            ' SJH_KEN_DT, which LPblnCreateDS reads in the same eight-character layout.
            strSQL += " AND ITTSJH.SJH_KEN_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
        End If

        ' Sorting by header keys and then SJM_GYO_NO keeps each slip's lines together and in line
        ' order for the report.
        strSQL += " ORDER BY ITTSJH.SJH_TRI_CD ASC " & vbCrLf
        strSQL += "         ,ITTSJH.SJH_SYA_CD ASC " & vbCrLf
        strSQL += "         ,ITTSJH.SJH_MSE_CD ASC " & vbCrLf
        strSQL += "         ,ITTSJH.SJH_DEN_NO ASC " & vbCrLf
        strSQL += "         ,ITTSJM.SJM_GYO_NO ASC " & vbCrLf

    End Function

    '/*********************************************************************/
    '/* 概要：処理日付指定コンボセット処理                                */
    '/* 機能：データテーブルからコンボデータをセットする                  */
    '/*                                                                   */
    '/* 備考：2000/06/15                                                  */
    '/*       ITT処理日付                                                 */
    '/*********************************************************************/
    Private Sub LPblnSetcboDate()

        Dim wvar() As Object
        ' Fills both combos with distinct dates from non-deleted ITTSJH rows for the current
        ' vendor and chain, newest first. The same array wvar is reused for both queries.
        Dim sql As String = " SELECT DISTINCT ITTSJH.SJH_ADD_DT" & vbCrLf
        sql = sql & " FROM ITTSJH " & vbCrLf
        sql = sql & " WHERE ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        sql = sql & " AND ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        sql = sql & "  AND ITTSJH.SJH_DEL_F = 0" & vbCrLf
        sql = sql & "ORDER BY ITTSJH.SJH_ADD_DT DESC"
        ' GetCboString fills wvar from column 0 of the query result.
        ITO99Z.p_ITZ09G.GetCboString(wvar, 0, sql, True)

        ' If there are no received dates, neither combo is refilled, so cboNouhin keeps whatever
        ' items it had.
        If wvar.GetLength(0) <> 0 Then

            cboJyusin.Items.Clear()
            ' A clone of the array is added, so the reuse of wvar by the next query does not
            ' affect these items.
            cboJyusin.Items.AddRange(wvar.Clone)

            '検収日
            sql = ""
            ' The inspection date is reformatted in the SQL itself into the same ABCD/EF/GH layout
            ' that LPblnCreateDS builds, so the items read as dates.
            sql = " SELECT DISTINCT Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbCrLf
            sql = sql & " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbCrLf
            sql = sql & " Mid(ITTSJH.SJH_KEN_DT,7,2) AS KEN_DT " & vbCrLf
            sql = sql & " FROM ITTSJH " & vbCrLf
            sql = sql & " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            sql = sql & " AND ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            sql = sql & " AND ITTSJH.SJH_DEL_F = 0 " & vbCrLf
            ' Rows with a null received or inspection date are excluded, so blank entries do not
            ' appear in the list.
            sql = sql & " AND ITTSJH.SJH_ADD_DT IS NOT NULL " & vbCrLf
            sql = sql & " AND ITTSJH.SJH_KEN_DT IS NOT NULL " & vbCrLf

            sql = sql & " ORDER BY Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbCrLf
            sql = sql & " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbCrLf
            sql = sql & " Mid(ITTSJH.SJH_KEN_DT,7,2) DESC"
            ITO99Z.p_ITZ09G.GetCboString(wvar, 0, sql, True)

            ' cboNouhin is replaced only when the second query returns rows.
            If wvar.GetLength(0) <> 0 Then

                cboNouhin.Items.Clear()
                cboNouhin.Items.AddRange(wvar.Clone)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, and it enables exactly one combo so that only the
    ''' active filter can be edited.
    ''' </summary>
    Private Sub rdioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles rdoNouhin.CheckedChanged, _
                        rdoJyusin.CheckedChanged

        ' The branch is chosen by the sender's name, not by its Checked state, so each event sets
        ' the pair according to which button raised it.
        Select Case CType(sender, RadioButton).Name
            Case "rdoJyusin"
                cboNouhin.Enabled = False
                cboJyusin.Enabled = True
            Case "rdoNouhin"
                cboNouhin.Enabled = True
                cboJyusin.Enabled = False
        End Select

    End Sub

End Class

''' <summary>
''' Lets the user pick either a telephone order-receipt day or a delivery date, then prints or
''' previews the matching undelivered order header and detail lines through a report object. The
''' ITZ99Z helper supplies config lookups, the shared database reader, message boxes and
''' operation-history logging. The parameterless constructor builds its own helper with fixed chain
''' and vendor codes, while the other constructor takes the caller's helper as it is. OnLoad reads
''' the form config and fills both date combos from the database. Toolbar buttons 2 and 3 then run
''' one sequence: LPblnDataCheck, LPstrMakeSQL writing strSQL, resolving strSchemaPath,
''' LPblnCreateDS filling dsTemp from strSQL with that schema, and finally resolving strReportPath
''' and handing dsTemp to the report.
''' </summary>
Public Class ClsITA038
    Inherits ITZP.ClsITZ013
#Region "内部変数定義"

    ''' <summary>
    ''' Shared helper for config, database, messages and history; every query filter and log entry
    ''' takes its chain and vendor codes from here.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITA099 As ClsITA099

    ''' <summary>
    ''' Resolved on each print request by joining the helper's base report folder with the
    ''' configured file name; empty means no usable entry was found.
    ''' </summary>
    Private strReportPath As String
    ''' <summary>
    ''' Key under the REPORT config section for both the SCHEMA and REPORT entries, and also the
    ''' report ID passed to PrepareReport.
    ''' </summary>
    Private strReportID As String = "RPTITA038"
    ''' <summary>
    ''' Must be set before LPblnCreateDS runs, because that method loads the DataSet schema from
    ''' this path.
    ''' </summary>
    Private strSchemaPath As String
    ''' <summary>
    ''' Replaced on every LPblnCreateDS call, so it only ever holds the rows of the latest query;
    ''' both print paths pass it to the report object.
    ''' </summary>
    Public dsTemp As New DataSet
    ''' <summary>
    ''' Row currently being filled in LPblnCreateDS; once the loop ends it still refers to the last
    ''' row added.
    ''' </summary>
    Public tempDR As DataRow
    ''' <summary>
    ''' Written by LPstrMakeSQL and read by the toolbar handler, which passes it to LPblnCreateDS.
    ''' </summary>
    Private strSQL As String
#End Region
#Region "初期処理(コンストラクタ)"
    ''' <summary>
    ''' 初期処理(コンストラクタ)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' The base form is initialised before InitializeComponent creates this form's controls.
        MyBase.New()

        '変数の宣言
        Dim blnDebugMode As Boolean                             'ITZ99Zに引き渡す値を格納

        InitializeComponent()

        'コンストラクト   
        blnDebugMode = False
        ' The helper has to exist before LPsubSetDebugInfo, which writes the chain and vendor
        ' codes into it and its ITZ09E part.
        ITZ99Z = New ITZP.ClsITZ99Z(blnDebugMode)
        'デバッグ情報取得
        LPsubSetDebugInfo()
        ITA099 = New ClsITA099()


    End Sub
#End Region

#Region "初期処理（他のフォームから呼ばれた時）"
    ''' <summary>
    '''  初期処理(コンストラクタ)
    ''' </summary>
    ''' <param name="paraITZ99Z">ITZ99Z</param>
    ''' <remarks></remarks>
    ''' <since></since>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)

        ' No stub codes are applied here, so chain, vendor and config state come entirely from the
        ' caller's helper.
        MyBase.New()
        InitializeComponent()

        'コンストラクト   
        ITZ99Z = paraITZ99Z
        ' The passed ITA099 instance is stored in place of creating a new one.
        ITA099 = paraITA099

    End Sub
#End Region

#Region "デバッグ情報設定処理"
    ''' <summary>
    ''' [デバッグ情報設定処理]
    ''' </summary>
    ''' <remarks>デバッグ情報をセットする</remarks>
    ''' <since>1.0.0</since>
    Private Sub LPsubSetDebugInfo()

        Const ciFncName As String = "[LPsubSetDebugInfo]"

        '-------------------------------------------------
        'スタブ
        '-------------------------------------------------

        ITZ99Z.p_strChainCD = "53854455"         '[ビリングシステム]
        ' These fixed values replace the chain and vendor codes, so every WHERE clause and history
        ' entry built later uses them.
        ITZ99Z.p_strVenderCD = "111111"         '[取引先コード]
        ' The chain ID on the ITZ09E part is set to the same value as the chain code above.
        ITZ99Z.p_ITZ09E.p_strChainID = "53854455" 'indexに変更する    '[チェイン]

    End Sub
#End Region

#Region "フォームロード"
    ''' <summary>
    ''' [フォームロード]
    ''' </summary>
    ''' <remarks></remarks>
    ''' <since>1.0.0</since>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        Const ciFncName As String = "[OnLoad]"

        ' Base load handling runs before the config-driven properties are applied.
        Call MyBase.OnLoad(e)

        ' The ITA038 table read from the ITAP config supplies the form and control properties
        ' applied below.
        With ITZ99Z.p_ITZ09E

            'コンフィグファイル読込
            If .GetConfFile("ITAP", "ITA038") Then

                'フォームのプロパティを読込
                Call .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables("ITA038"))

                'コントロールのプロパティを読込
                Call .SetCtlProp(Me.Name, Me.grpCriteria, .p_dsFuncConf.Tables("ITA038"))
                ' Each selection control takes its properties from the same ITA038 table as the
                ' criteria group.
                Call .SetCtlProp(Me.Name, Me.rdoJyusin, .p_dsFuncConf.Tables("ITA038"))
                Call .SetCtlProp(Me.Name, Me.rdoNouhin, .p_dsFuncConf.Tables("ITA038"))
                Call .SetCtlProp(Me.Name, Me.cboJyusin, .p_dsFuncConf.Tables("ITA038"))
                Call .SetCtlProp(Me.Name, Me.cboNouhin, .p_dsFuncConf.Tables("ITA038"))

            Else
                ' When the config file cannot be read, loading stops here: toolbar buttons stay
                ' visible, the combos stay empty and no start entry is logged.
                Exit Sub
            End If

        End With

        'ツールバー
        tbbHome.Visible = False         'ホームへ戻る
        tbbSave.Visible = False         '登録処理

        'フォームの初期化
        Call LP_InitForm()
        ' Repaints after the combos are filled; then the start-of-use history entry is written
        ' with type 3 and the form name plus "開始".
        Me.Refresh()

        '操作履歴の終了をDB登録
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, _
                                        ITZ99Z.p_strChainCD, _
                                        ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, _
                                        ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub
#End Region

    ''' <summary>
    ''' Fills both combos, then selects receipt-day mode. Disabling cboNouhin directly covers the
    ''' case where rdoJyusin is already checked, since setting Checked to its current value raises
    ''' no CheckedChanged.
    ''' </summary>
    Private Sub LP_InitForm()
        '納品日コンボボックスデータセット
        Call LPblnSetcboDate()
        rdoJyusin.Checked = True
        cboNouhin.Enabled = False
    End Sub
#Region "フォームクローズ"
    ''' <summary>
    ''' [フォームクローズ]
    ''' </summary>
    ''' <remarks></remarks>
    ''' <since>1.0.0</since>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

        ' Drops the config loaded in OnLoad and logs an end entry with type 2, pairing with the
        ' type 3 start entry.
        Const ciFncName As String = "[OnClosed]"

        'コンフィグ情報を解放
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA038")

        'フォームクローズ操作履歴の終了をDB登録
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                        ITZ99Z.p_strChainCD, _
                                        ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, _
                                        ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub
#End Region

#Region "ツールバーボタン押下時"
    ''' <summary>
    ''' [ツールバーボタン押下時]
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>ツールバーボタン押下部分処理を記述する</remarks>
    ''' <since>1.0.0</since>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        ' Filled by GetConfInfo; the same array is reused for the schema lookup and then the
        ' report lookup.
        Dim Rows() As DataRow
        Const ciFncName As String = "[OnTollBarButtonClick]"
        Dim strPath As String = ""

        ' Both toolbars are handled here and are told apart by control name; the exit toolbar
        ' closes the form whichever button was pressed.
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"      '終了
                Call Me.Close()
            Case "ctlToolBar"

                ' Index of the pressed button within ctlToolBar.Buttons; the report path below
                ' tests this index again.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)   'どのボタンが押されたかを判定するインデックス

                    ' These buttons do nothing, but still reach the END label, which re-enables
                    ' the form.
                    Case 0, 1, 4 To 8

                    Case 2, 3           'プレビュー,印刷

                        '入力チェック
                        If LPblnDataCheck() = False Then                                '（失敗）
                            ' A failed check skips all query and report work; the error marks set
                            ' in LPblnDataCheck tell the user which combo is missing.
                            GoTo ctlToolBar_ButtonClick_END
                        End If

                        'SQL作成処理
                        Call LPstrMakeSQL()

                        'スキーマファイル取得処理
                        strSchemaPath = String.Empty
                        ' On a successful lookup Rows(0) is the SCHEMA entry for this report; a
                        ' DBNull value leaves strSchemaPath empty.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", Me.ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), Rows) Then
                            If Not IsDBNull(Rows(0).Item("VALUE")) Then
                                strPath = Rows(0).Item("VALUE")
                                ' The config value is relative to the helper's schema folder.
                                strSchemaPath = Me.ITZ99Z.Combine(Me.ITZ99Z.p_strSchemaPath, strPath)
                            End If
                        End If

                        ' Exit Sub here bypasses the END label, which is harmless because the form
                        ' has not been disabled yet at this point.
                        If strSchemaPath = String.Empty Then
                            Call Me.ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                            Exit Sub
                        End If

                        'データセット作成
                        If LPblnCreateDS(strSQL) = False Then                           '（失敗）
                            ' LPblnCreateDS has already shown its own message when the query
                            ' returned no rows.
                            GoTo ctlToolBar_ButtonClick_END
                        End If
                        ' The form stays disabled while the report is prepared and shown or
                        ' printed, and is re-enabled at the END label.
                        Me.Enabled = False
                        strReportPath = String.Empty
                        ' Same lookup as for the schema, but for the REPORT entry, resolved
                        ' against the helper's report folder.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", Me.ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), Rows) Then
                            If Not IsDBNull(Rows(0).Item("VALUE")) Then
                                strPath = Rows(0).Item("VALUE")
                                strReportPath = Me.ITZ99Z.Combine(Me.ITZ99Z.p_strReportPath, strPath)
                            End If
                        End If

                        'レポートファイルPATH取得処理
                        If strReportPath = String.Empty Then
                            ' Message 5 means the report file could not be resolved; the form is
                            ' still re-enabled at the END label.
                            Call Me.ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                        Else
                            '印刷処理
                            Dim objITZ014 As Object
                            ' Declared as Object, so PrepareReport, ShowDialog and PrintReport are
                            ' bound late at run time.
                            objITZ014 = New ITZP.ClsITZ014(ITZ99Z)
                            objITZ014.PrepareReport(strReportPath, strReportID, dsTemp)
                            '印刷ボタンと要求ボタンの区別
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                objITZ014.ShowDialog()  '要求のとき
                            Else
                                objITZ014.PrintReport() '印刷のとき
                            End If
                            objITZ014 = Nothing
                        End If
                End Select

            Case Else

        End Select

' Reached from every path except the close-only exit and the missing-schema exit, so the form is
' re-enabled after each report attempt.
ctlToolBar_ButtonClick_END:
        '使用可にする
        Me.Enabled = True

    End Sub
#End Region

#Region "テンポラリテーブル作成処理"
    ''' <summary>
    ''' テーブル作成処理
    ''' </summary>
    ''' <param name="strSQL">Select文格納</param>
    ''' <returns>True:作成完了 False：作成失敗</returns>
    ''' <remarks></remarks>
    ''' <since></since>
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        ' Counts rows added; a count of zero is reported to the user and treated as failure.
        Dim intCnt As Integer = 0                                       '件数取得用変数

        'テンポラリを削除し、スキーマを読み込む
        dsTemp = Nothing
        ' A fresh DataSet each call keeps rows from an earlier query out of the report; the schema
        ' file must define table 0 with the RA038_ columns written below.
        dsTemp = New DataSet
        dsTemp.ReadXmlSchema(strSchemaPath)

        With ITZ99Z.p_ITZ09D

            ' OpenReader runs the query into the helper's shared p_oleRdr; a False result goes to
            ' the Else branch, which tries to close that reader.
            If .OpenReader(.p_oleRdr, strSQL) Then

                While (.p_oleRdr.Read() = True)
                    ' Each reader row becomes one report row; header fields repeat for every
                    ' detail line of the same slip.
                    tempDR = dsTemp.Tables(0).NewRow
                    'データを変数に詰め込む
                    tempDR("RA038_RCV_DT") = .GetDate(.p_oleRdr, "DNH_RCV_DT")          '作成日時
                    tempDR("RA038_TEL_DT") = .GetDate(.p_oleRdr, "DNH_TEL_DT")          '電通受信時刻
                    tempDR("RA038_TRI_CD") = .GetString(.p_oleRdr, "DNH_TRI_CD")        '取引先コード
                    tempDR("RA038_TRI_NM") = .GetString(.p_oleRdr, "DNH_TRI_NM")        '取引先名称
                    tempDR("RA038_SYA_CD") = .GetString(.p_oleRdr, "DNH_SYA_CD")        '社コード（チェーンコード）
                    tempDR("RA038_SYA_NM") = .GetString(.p_oleRdr, "DNH_SYA_NM")        '社名
                    ' The delivery date is held as an eight-digit yyyyMMdd number, the same form
                    ' LPstrMakeSQL compares against; DBNull or 0 becomes an empty string, and any
                    ' other value is passed to EditDateSrash as its string form.
                    If IsDBNull(.p_oleRdr("DNH_TNH_DT")) OrElse .p_oleRdr("DNH_TNH_DT") = 0 Then
                        tempDR("RA038_NOU_DT") = ""                                     '納品日
                    Else
                        tempDR("RA038_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CType(.p_oleRdr("DNH_TNH_DT"), String))       '納品日
                    End If
                    ' The order date is handled the same way as the delivery date: DBNull or 0
                    ' gives an empty string.
                    If IsDBNull(.p_oleRdr("DNH_HAT_DT")) OrElse .p_oleRdr("DNH_HAT_DT") = 0 Then
                        tempDR("RA038_HAT_DT") = ""                                     '発注年月日
                    Else
                        tempDR("RA038_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CType(.p_oleRdr("DNH_HAT_DT"), String))       '発注年月日
                    End If
                    tempDR("RA038_MSE_CD") = .GetString(.p_oleRdr, "DNH_MSE_CD")        '店舗コード
                    tempDR("RA038_BIN") = .GetString(.p_oleRdr, "DNH_BIN")              '便
                    tempDR("RA038_MSE_NM") = .GetString(.p_oleRdr, "DNH_MSE_NM")        '店舗名
                    tempDR("RA038_DEN_KBN") = .GetString(.p_oleRdr, "DNH_DEN_KBN")      '伝票区分
                    tempDR("RA038_BUN_CD") = .GetString(.p_oleRdr, "DNH_BUN_CD")        '分類コード
                    tempDR("RA038_DEN_NO") = .GetString(.p_oleRdr, "DNH_DEN_NO")        '伝票番号
                    tempDR("RA038_DAT_KBN") = .GetString(.p_oleRdr, "DNH_DAT_KBN")      '伝票区分
                    tempDR("RA038_URI_KBN") = .GetString(.p_oleRdr, "DNH_URI_KBN")      '売上区分
                    tempDR("RA038_H_FIL_CHR1") = .GetString(.p_oleRdr, "DNH_FIL_CHR1")  '汎用項目(ヘッダ1)
                    tempDR("RA038_H_FIL_CHR2") = .GetString(.p_oleRdr, "DNH_FIL_CHR2")  '汎用項目(ヘッダ2)
                    tempDR("RA038_H_FIL_CHR3") = .GetString(.p_oleRdr, "DNH_FIL_CHR3")  '汎用項目(ヘッダ3)
                    tempDR("RA038_H_FIL_CHR4") = .GetString(.p_oleRdr, "DNH_FIL_CHR4")  '汎用項目(ヘッダ4)
                    tempDR("RA038_H_FIL_CHR5") = .GetString(.p_oleRdr, "DNH_FIL_CHR5")  '汎用項目(ヘッダ5)
                    tempDR("RA038_H_FIL_NUM1") = .GetDouble(.p_oleRdr, "DNH_FIL_NUM1")  '汎用項目(ヘッダ1)
                    tempDR("RA038_H_FIL_NUM2") = .GetDouble(.p_oleRdr, "DNH_FIL_NUM2")  '汎用項目(ヘッダ2)
                    tempDR("RA038_H_FIL_NUM3") = .GetDouble(.p_oleRdr, "DNH_FIL_NUM3")  '汎用項目(ヘッダ3)
                    tempDR("RA038_H_FIL_NUM4") = .GetDouble(.p_oleRdr, "DNH_FIL_NUM4")  '汎用項目(ヘッダ4)
                    tempDR("RA038_H_FIL_NUM5") = .GetDouble(.p_oleRdr, "DNH_FIL_NUM5")  '汎用項目(ヘッダ5)
                    ' DNM_ columns come from the left-joined detail table; a header with no
                    ' matching detail still yields one row, with these columns null.
                    tempDR("RA038_GYO_NO") = .GetString(.p_oleRdr, "DNM_GYO_NO")    '業番
                    tempDR("RA038_JAN_CD") = .GetString(.p_oleRdr, "DNM_JAN_CD")    'JANコード
                    tempDR("RA038_SHO_CD") = .GetString(.p_oleRdr, "DNM_SHO_CD")    '商品コード
                    tempDR("RA038_HSH_CD") = .GetString(.p_oleRdr, "DNM_HSH_CD")    '配送コード
                    tempDR("RA038_SHO_NM") = .GetString(.p_oleRdr, "DNM_SHO_NM")    '商品名
                    tempDR("RA038_SHO_KKK") = .GetString(.p_oleRdr, "DNM_SHO_KKK")  '商品規格
                    tempDR("RA038_SHO_IRO") = .GetString(.p_oleRdr, "DNM_SHO_IRO")  '色
                    tempDR("RA038_SHO_SIZ") = .GetString(.p_oleRdr, "DNM_SHO_SIZ")  'サイズ
                    tempDR("RA038_IRISU") = .GetDouble(.p_oleRdr, "DNM_IRISU")      '入数
                    tempDR("RA038_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_HTN_SU")    '発注数
                    tempDR("RA038_TANI") = .GetString(.p_oleRdr, "DNM_TANI")        '単位
                    tempDR("RA038_SU") = .GetDouble(.p_oleRdr, "DNM_SU")            '数量
                    tempDR("RA038_GEN_TAN") = .GetDouble(.p_oleRdr, "DNM_GEN_TAN")  '原単価
                    tempDR("RA038_GEN_GAK") = .GetDouble(.p_oleRdr, "DNM_GEN_GAK")  '原価金額
                    tempDR("RA038_BAI_TAN") = .GetDouble(.p_oleRdr, "DNM_BAI_TAN")  '売単価
                    tempDR("RA038_BAI_GAK") = .GetDouble(.p_oleRdr, "DNM_BAI_GAK")  '売価金額
                    tempDR("RA038_OPT_TAN") = .GetDouble(.p_oleRdr, "DNM_OPT_TAN")  'OP単価
                    tempDR("RA038_M_FIL_CHR1") = .GetString(.p_oleRdr, "DNM_FIL_CHR1")  '汎用項目(明細1)
                    tempDR("RA038_M_FIL_CHR2") = .GetString(.p_oleRdr, "DNM_FIL_CHR2")  '汎用項目(明細2)
                    tempDR("RA038_M_FIL_CHR3") = .GetString(.p_oleRdr, "DNM_FIL_CHR3")  '汎用項目(明細3)
                    tempDR("RA038_M_FIL_CHR4") = .GetString(.p_oleRdr, "DNM_FIL_CHR4")  '汎用項目(明細4)
                    tempDR("RA038_M_FIL_CHR5") = .GetString(.p_oleRdr, "DNM_FIL_CHR5")  '汎用項目(明細5)
                    tempDR("RA038_M_FIL_NUM1") = .GetDouble(.p_oleRdr, "DNM_FIL_NUM1")  '汎用項目(明細1)
                    tempDR("RA038_M_FIL_NUM2") = .GetDouble(.p_oleRdr, "DNM_FIL_NUM2")  '汎用項目(明細2)
                    tempDR("RA038_M_FIL_NUM3") = .GetDouble(.p_oleRdr, "DNM_FIL_NUM3")  '汎用項目(明細3)
                    tempDR("RA038_M_FIL_NUM4") = .GetDouble(.p_oleRdr, "DNM_FIL_NUM4")  '汎用項目(明細4)
                    tempDR("RA038_M_FIL_NUM5") = .GetDouble(.p_oleRdr, "DNM_FIL_NUM5")  '汎用項目(明細5)
                    ' Records which criterion chose the rows: 0 for receipt-day mode and 1 for
                    ' delivery-date mode.
                    If rdoJyusin.Checked = True Then                    '出力順区分（なし）
                        tempDR("RA038_SHU_KBN") = 0
                    Else
                        tempDR("RA038_SHU_KBN") = 1
                    End If
                    ' Every row is written with error flag 0.
                    tempDR("RA038_ERR_KBN") = 0

                    intCnt = intCnt + 1
                    ' The row is added only after all of its columns are set.
                    dsTemp.Tables(0).Rows.Add(tempDR)

                End While

                ' Closing and clearing the shared reader lets the next OpenReader on the helper
                ' start fresh.
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                ' An empty result shows message 10 and returns False, so the caller skips the
                ' report.
                If intCnt = 0 Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                    Return False
                Else
                    Return True
                End If

            Else
                ' The reader may never have been opened, so any error from closing it is
                ' swallowed; the method then returns False.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch
                End Try
            End If

        End With

        Return False

    End Function
#End Region

#Region "プレビュー・印刷処理"
    ''' <summary>
    ''' [プレビュー・印刷処理]
    ''' </summary>
    ''' <remarks>プレビュー・印刷処理を記述する</remarks>
    ''' <since>1.0.0</since>
    Public Function PrintReport() As Boolean

        ' Filled by GetConfInfo with the REPORT config entry.
        Dim rows() As DataRow
        Dim strPath As String = ""

        ' With no DataSet the function exits and returns its default value, False.
        If IsNothing(dsTemp) Then
            Exit Function
        Else
            'レポートファイルPATH取得処理
            strReportPath = String.Empty
            ' Same report-path lookup as the toolbar handler, resolved against the helper's report
            ' folder.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", Me.ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rows) Then
                If Not IsDBNull(rows(0).Item("VALUE")) Then
                    strPath = rows(0).Item("VALUE")
                    strReportPath = Me.ITZ99Z.Combine(Me.ITZ99Z.p_strReportPath, strPath)
                End If
            End If

            If strReportPath = String.Empty Then
                Call Me.ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False
            Else
                '印刷処理
                Dim objITZ014 As Object
                objITZ014 = New ITZP.ClsITZ014(ITZ99Z)
                objITZ014.PrepareReport(strReportPath, strReportID, dsTemp)
                ' Unlike the toolbar path, this neither disables the form nor offers a preview;
                ' the report object's PrintReport result is returned directly.
                If objITZ014.PrintReport Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If

    End Function
#End Region

#Region "データチェック処理"
    ''' <summary>
    ''' [データチェック処理]
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <since>1.0.0</since>
    Private Function LPblnDataCheck() As Boolean

        ' Controls that fail the check are collected here, each carrying its message in Tag for
        ' SetCtlError.
        Dim clsErr As New Collection                                                       'コントロールのエラー格納用変数

        'エラー解除
        With ITZ99Z.p_ITZ09C
            ' Marks from an earlier check are cleared first, so only the current failure stays
            ' marked.
            .ReleaseCtlError(cboNouhin)
            .ReleaseCtlError(cboJyusin)
        End With

        ' Only the combo for the selected mode is checked; text made only of spaces counts as
        ' empty after Trim.
        If rdoNouhin.Checked = True Then
            If Trim(cboNouhin.Text) = String.Empty Then
                cboNouhin.Tag = "納品日を指定して下さい"
                clsErr.Add(cboNouhin)
            End If
        Else
            If Trim(cboJyusin.Text) = String.Empty Then
                cboJyusin.Tag = "電話受注日を指定して下さい"
                clsErr.Add(cboJyusin)
            End If

        End If
        'チェック処理
        ITZ99Z.p_ITZ09C.SetCtlError(clsErr)
        ' Passes only when no control was added to the error collection.
        If clsErr.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function
#End Region

#Region "SQL作成処理"
    ''' <summary>
    ''' [SQL作成処理]
    ''' </summary>
    ''' <remarks></remarks>
    ''' <since>1.0.0</since>
    Private Function LPstrMakeSQL()

        ' Builds the full statement into the strSQL field, which the toolbar handler passes to
        ' LPblnCreateDS.
        strSQL = "select "
        strSQL += " ITTDNH.DNH_RCV_DT, " & vbCrLf
        '2005.07.28 UPDATE START
        strSQL += " Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd') as DNH_TEL_DT, " & vbCrLf
        '2005.07.28 UPDATE END
        strSQL += " ITTDNH.DNH_TRI_CD, " & vbCrLf
        ' The three name parts are joined with spaces into the DNH_TRI_NM alias that LPblnCreateDS
        ' reads.
        strSQL += " ITTDNH.DNH_TRI_NM1 & ' ' & ITTDNH.DNH_TRI_NM2 & ' ' & ITTDNH.DNH_TRI_NM3 as DNH_TRI_NM, " & vbCrLf
        strSQL += " ITTDNH.DNH_SYA_CD, " & vbCrLf
        strSQL += " ITTDNH.DNH_SYA_NM, " & vbCrLf
        strSQL += " ITTDNH.DNH_HAT_DT, " & vbCrLf
        strSQL += " ITTDNH.DNH_MSE_CD, " & vbCrLf
        strSQL += " ITTDNH.DNH_MSE_NM, " & vbCrLf
        strSQL += " ITTDNH.DNH_DEN_KBN, " & vbCrLf
        strSQL += " ITTDNH.DNH_DEN_NO, " & vbCrLf
        strSQL += " ITTDNH.DNH_TNH_DT, " & vbCrLf
        strSQL += " ITTDNH.DNH_DAT_KBN, " & vbCrLf
        strSQL += " ITTDNH.DNH_BUN_CD, " & vbCrLf
        strSQL += " ITTDNH.DNH_BIN, " & vbCrLf
        strSQL += " ITTDNH.DNH_URI_KBN, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_CHR1, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_CHR2, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_CHR3, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_CHR4, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_CHR5, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_NUM1, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_NUM2, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_NUM3, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_NUM4, " & vbCrLf
        strSQL += " ITTDNH.DNH_FIL_NUM5, " & vbCrLf
        strSQL += " ITTDNM.DNM_GYO_NO, " & vbCrLf
        strSQL += " ITTDNM.DNM_JAN_CD, " & vbCrLf
        strSQL += " ITTDNM.DNM_SHO_CD, " & vbCrLf
        strSQL += " ITTDNM.DNM_HSH_CD, " & vbCrLf
        strSQL += " ITTDNM.DNM_SHO_NM, " & vbCrLf
        strSQL += " ITTDNM.DNM_SHO_KKK, " & vbCrLf
        strSQL += " ITTDNM.DNM_SHO_IRO, " & vbCrLf
        strSQL += " ITTDNM.DNM_SHO_SIZ, " & vbCrLf
        strSQL += " ITTDNM.DNM_IRISU, " & vbCrLf
        strSQL += " ITTDNM.DNM_HTN_SU, " & vbCrLf
        strSQL += " ITTDNM.DNM_TANI, " & vbCrLf
        strSQL += " ITTDNM.DNM_SU, " & vbCrLf
        strSQL += " ITTDNM.DNM_OPT_TAN, " & vbCrLf
        strSQL += " ITTDNM.DNM_BAI_TAN, " & vbCrLf
        strSQL += " ITTDNM.DNM_BAI_GAK, " & vbCrLf
        strSQL += " ITTDNM.DNM_GEN_TAN, " & vbCrLf
        strSQL += " ITTDNM.DNM_GEN_GAK, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_CHR1, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_CHR2, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_CHR3, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_CHR4, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_CHR5, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_NUM1, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_NUM2, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_NUM3, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_NUM4, " & vbCrLf
        strSQL += " ITTDNM.DNM_FIL_NUM5 " & vbCrLf

        ' The left join matches detail to header on seven keys: company, group, vendor, store,
        ' slip number, slip branch and delivery date.
        strSQL += " from ITTDNH left join ITTDNM " & vbCrLf
        strSQL += " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        ' Single quotes in the codes are doubled so the values stay inside their quoted literals.
        strSQL += " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL += " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        '2005.07.28 UPDATE START
        If rdoJyusin.Checked = True Then
            ' Receipt-day mode compares only the day part of DNH_TEL_DT, so any time of day is
            ' ignored; the combo text is parsed with CDate and formatted to a day again in SQL.
            strSQL += " AND Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd') = "
            strSQL += "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd')" & vbCrLf
        Else
            ' Delivery-date mode turns the combo text into an unquoted eight-digit number, so text
            ' in yyyy/MM/dd form matches a DNH_TNH_DT stored as yyyyMMdd.
            strSQL += " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
        End If

        ' These filters match the ones LPblnSetcboDate uses, so every day offered in the combos
        ' can select rows.
        strSQL += " AND ITTDNH.DNH_SHS_DT IS NULL "
        strSQL += " and ITTDNH.DNH_TEL_DT IS NOT NULL " & vbCrLf
        strSQL += " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        '2005.07.28 UPDATE END
        strSQL += ""

        ' The first key is DNH_TEL_DT formatted as a day, so orders are sorted by day and then by delivery
        ' date, store, slip and line.
        strSQL += " order by Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd'),ITTDNH.DNH_TNH_DT,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_GYO_NO " & vbCrLf

    End Function
#End Region

#Region "納品日、電話受注日コンボボックスデータセット"
    ''' <summary>
    ''' [納品日、電話受注日コンボボックスデータセット]
    ''' </summary>
    ''' <remarks>納品日をコンボボックスにデータセットする</remarks>
    ''' <since>1.0.0</since>
    Private Sub LPblnSetcboDate()

        '電話受注日
        Dim strsqlstr As String = ""
        ' Lists each distinct receipt day once, newest first, for the same chain and vendor and
        ' under the same filters as the report query.
        strsqlstr &= " SELECT DISTINCT Format(ITTDNH.DNH_TEL_DT,'yyyy/mm/dd') " & vbCrLf
        strsqlstr &= " FROM ITTDNH " & vbCrLf
        strsqlstr &= " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strsqlstr &= "  AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strsqlstr &= "  AND ITTDNH.DNH_TEL_DT IS NOT NULL " & vbCrLf
        strsqlstr &= "  AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
        strsqlstr &= "  AND ITTDNH.DNH_DEL_F = 0" & vbCrLf
        strsqlstr &= " ORDER BY Format(ITTDNH.DNH_TEL_DT,'yyyy/mm/dd') DESC "

        ' GetCboString fills this array, and it is filled again for the delivery-date query.
        Dim str() As Object = {}

        Call ITZ99Z.p_ITZ09G.GetCboString(str, 0, strsqlstr, True)
        ' When there are no receipt days the method returns here, so the delivery-date combo is
        ' not filled either.
        If str.GetLength(0) = 0 Then
            Exit Sub
        End If
        cboJyusin.Items.Clear()
        ' The combo gets a copy of the array, so refilling str for the second query does not
        ' affect these items.
        cboJyusin.Items.AddRange(CType(str.Clone, Object()))
        '納品日
        strsqlstr = ""
        ' DNH_TNH_DT is stored as yyyyMMdd digits; Mid takes characters 1-4, 5-6 and 7-8 and joins
        ' them with slashes, and that fixed-width text sorts in true date order.
        strsqlstr &= " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
        strsqlstr &= " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
        strsqlstr &= " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
        strsqlstr &= " FROM ITTDNH " & vbCrLf
        strsqlstr &= " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strsqlstr &= " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strsqlstr &= " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        strsqlstr &= " AND ITTDNH.DNH_TEL_DT IS NOT NULL " & vbCrLf
        strsqlstr &= " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
        ' Unlike the receipt query, rows without a delivery date are also excluded here.
        strsqlstr &= " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        strsqlstr &= " ORDER BY Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
        strsqlstr &= " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
        strsqlstr &= " Mid(ITTDNH.DNH_TNH_DT,7,2) DESC"

        ' Reuses str for the delivery-date list; an empty result leaves the current cboNouhin
        ' items unchanged.
        Call ITZ99Z.p_ITZ09G.GetCboString(str, 0, strsqlstr, True)
        If str.GetLength(0) = 0 Then
            Exit Sub
        End If
        cboNouhin.Items.Clear()
        cboNouhin.Items.AddRange(CType(str.Clone, Object()))

    End Sub
#End Region

#Region "OptionCheckedChanged"
    ''' <summary>
    ''' [OptionButtonチェック時]
    ''' </summary>
    ''' <param name="sender">OptionButton</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub rdioButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoJyusin.CheckedChanged, rdoNouhin.CheckedChanged
        ' Enables only the combo belonging to the radio named by sender; LPblnDataCheck and
        ' LPstrMakeSQL read the same radio state to choose which combo's text to use.
        Select Case CType(sender, RadioButton).Name
            Case "rdoJyusin"
                cboNouhin.Enabled = False
                cboJyusin.Enabled = True
            Case "rdoNouhin"
                cboNouhin.Enabled = True
                cboJyusin.Enabled = False
        End Select
    End Sub

#End Region


End Class

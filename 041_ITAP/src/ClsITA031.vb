' Shows a form where the user picks a received timestamp or a delivery date, then previews or
' prints a report. The report's rows come from the header table ITTDNH left-joined to the detail
' table ITTDNM. OnLoad loads configuration, styles the controls and fills both date combo boxes. A
' click on toolbar button 2 or 3 runs these steps in order: it validates the input, builds the
' query into the shared field strSQL, resolves the schema path, rebuilds dsTemp from that schema
' and the query, resolves the report file, and hands dsTemp to ClsITZ014. ITZ99Z.p_intChainMod
' picks the variant: modes 1 and 7 use the _V2 query and mapping, and every other mode uses the
' original pair with further per-mode columns.
Imports ITZP
Imports ITBP
Imports ITYP
Imports ITEP
Public Class ClsITA031

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' The default constructor creates its own ClsITZ99Z and ClsITA099. It then writes fixed chain
    ''' and vendor codes through LPsubSetDebugInfo, and every query in this form filters by those
    ''' codes.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ClsITZ99Z(False)
        ' This must run after ITZ99Z is assigned, because it writes straight into that object's
        ' properties.
        LPsubSetDebugInfo()
        ITA099 = New ClsITA099

    End Sub

    ' ITZ99Zを他のフォームと共用する場合に使用するコンストラクタ
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        'Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ' The caller's instances are kept as given, so the chain code, vendor code and
        ' configuration this form uses come from the caller. LPsubSetDebugInfo is not called on
        ' this path.
        ITA099 = paraITA099
    End Sub

#End Region

#Region " プロパティ・変数プロシージャ "

    ''' <summary>
    ''' Its sub-objects do the shared work. p_ITZ09E supplies configuration, p_ITZ09C shows
    ''' messages, marks control errors and gets form names, p_ITZ09D opens and reads the database
    ''' reader, p_ITZ09F writes history, p_ITZ09G loads combo lists and p_ITZ09B formats dates.
    ''' </summary>
    Private ITZ99Z As ClsITZ99Z
    Private ITA099 As ClsITA099
    Private strReportPath As String
    ''' <summary>
    ''' This is the key of the REPORT entries in the system configuration. It is used to look up
    ''' both the schema file and the report file, and it is also the report ID passed to
    ''' PrepareReport.
    ''' </summary>
    Private strReportID As String = "RPTITA032"
    Private strSchemaPath As String
    ''' <summary>
    ''' Each CreateDS call replaces this DataSet. Both PrintReport overloads print whatever it holds
    ''' from the last run, so they need a prior toolbar run to have real rows.
    ''' </summary>
    Public dsTemp As New DataSet
    ''' <summary>
    ''' Holds the row currently being built inside the CreateDS read loops. Each row is added to
    ''' dsTemp before the next one is created.
    ''' </summary>
    Public tempDR As DataRow
    ''' <summary>
    ''' LPstrMakeSQL or LPstrMakeSQL_V2 writes this, and the click handler then passes it to the
    ''' matching CreateDS function.
    ''' </summary>
    Private strSQL As String

#End Region

#Region " 初期処理 "

    '-------------------------------------------------------------------------------
    ' *  処理内容　：デバッグ用データセット
    ' *　備考　　：
    ' ****************************************************************************
    Private Sub LPsubSetDebugInfo()

        ' The chain code and vendor code set here become the SYA_CD and TRI_CD filters of every
        ' query in this form.
        ITZ99Z.p_strChainCD = "53854455"
        ITZ99Z.p_strVenderCD = "111111"
        ITZ99Z.p_ITZ09E.p_strChainID = "53854455"
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        With ITZ99Z.p_ITZ09E
            ' If the ITAP/ITA03 configuration cannot be loaded, loading stops here. The form stays
            ' open without styling, with empty date combo boxes and with no start history written.
            If .GetConfFile("ITAP", "ITA03") = False Then
                Exit Sub
            End If
            ' Applies the first table of the loaded function configuration, keyed by form name, to
            ' the form and then to each criteria control.
            .SetFrmProp(MyBase.Name, Me,
                .p_dsFuncConf.Tables(0))
            .SetCtlProp(MyBase.Name, grpCriteria,
                .p_dsFuncConf.Tables(0))
            .SetCtlProp(MyBase.Name, rdoJyusin,
                .p_dsFuncConf.Tables(0))
            .SetCtlProp(MyBase.Name, rdoNouhin,
                .p_dsFuncConf.Tables(0))
            .SetCtlProp(MyBase.Name, cboJyusin,
                .p_dsFuncConf.Tables(0))
            .SetCtlProp(MyBase.Name, cboNouhin,
                .p_dsFuncConf.Tables(0))
        End With

        ' Home and Save are hidden; the click handler only acts on button indexes 2 and 3.
        tbbHome.Visible = False
        tbbSave.Visible = False

        '画面初期化
        LP_InitForm()
        ' Repaints after the combo boxes are filled, before the start entry is written to the
        ' operation history.
        Me.Refresh()

        ' Writes the start entry with code 3. OnClosed writes the matching end entry with code 2,
        ' using the same chain, vendor and form-name arguments.
        ITZ99Z.p_ITZ09F.WriteOPHistory(3,
            ITZ99Z.p_strChainCD,
            ITZ99Z.p_strChainNM,
            ITZ99Z.p_strVenderCD,
            ITZ99Z.p_strVenderNM,
            ITZ99Z.p_ITZ09C.GetFormName(Me),
            ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    ''' <summary>
    ''' Fills both combo boxes first, then selects received-date mode. If rdoJyusin was already
    ''' checked, no CheckedChanged event fires, so cboNouhin is disabled explicitly.
    ''' </summary>
    Private Sub LP_InitForm()
        Call LPblnSetcboDate()
        rdoJyusin.Checked = True
        cboNouhin.Enabled = False
    End Sub

#End Region

#Region " 終了処理 "

    '-------------------------------------------------------------------------------
    ' *  処理内容　：各画面の終了処理を行う
    ' *　備考　　：
    ' ****************************************************************************
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Only the base behaviour runs here, so closing is never cancelled by this form.
        MyBase.OnClosing(e)

    End Sub

    '-------------------------------------------------------------------------------
    ' *  処理内容　：CONFファイルをクリアする
    ' *　備考　　：
    ' ****************************************************************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        'ConfファイルをDropする
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA03")
        'Operation History
        ITZ99Z.p_ITZ09F.WriteOPHistory(
                        2,
                        ITZ99Z.p_strChainCD,
                        ITZ99Z.p_strChainNM,
                        ITZ99Z.p_strVenderCD,
                        ITZ99Z.p_strVenderNM,
                        ITZ99Z.p_ITZ09C.GetFormName(Me),
                        ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region " ToolBarクリックイベント "

    ''' <summary>
    ''' Handles both toolbars and tells them apart by the sender's control name. On the main
    ''' toolbar, index 2 prints directly and index 3 opens a preview; both share validation, query
    ''' building and DataSet filling.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Dim tmpDR() As DataRow
        Dim RPTITA032 As Object
        Dim CheckStr As String = ""

        ' The sender is cast to Control and matched by Name, so renaming either toolbar control
        ' breaks this dispatch without any error.
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                '閉じるボタン押下時
                Me.Close()
            Case "ctlToolBar"
                ' Clicks on any other button index fall through and only re-enable the form at the
                ' end.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 2, 3
                        ' The query builders convert the combo text with CType(..., Date), so an
                        ' empty selection is stopped here before any SQL is built.
                        If LPblnDataCheck() = False Then
                            Exit Sub
                        End If

                        ' Modes 1 and 7 use the _V2 query and every other value uses LPstrMakeSQL.
                        ' The same split is repeated below for the DataSet fill, and the two must
                        ' stay in step because each CreateDS reads only columns its own query
                        ' selects.
                        Select Case ITZ99Z.p_intChainMod
                            Case 1, 7
                                Call LPstrMakeSQL_V2()
                            Case Else
                                Call LPstrMakeSQL()
                        End Select
                        ' Clearing the path first keeps a value from an earlier click from passing
                        ' the empty check. The VALUE of the REPORT/strReportID/SCHEMA entry is
                        ' combined with p_strSchemaPath.
                        strSchemaPath = String.Empty
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR) = True Then
                            If IsDBNull(tmpDR(0)("VALUE")) = False Then
                                CheckStr = CType(tmpDR(0)("VALUE"), String)
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, CheckStr)
                            End If
                        End If
                        ' With no schema configured, message 4 is shown and the click ends before
                        ' dsTemp is touched.
                        If strSchemaPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4,
                                Nothing, Me.Text)
                            Exit Sub
                        End If

                        Select Case ITZ99Z.p_intChainMod
                            Case 1, 7
                                ' CreateDS returns False when the reader fails to open or returns
                                ' no rows. The click then ends while the form is still enabled.
                                If LPblnCreateDS_V2(strSQL) = False Then
                                    Exit Sub
                                End If
                            Case Else
                                If LPblnCreateDS(strSQL) = False Then
                                    Exit Sub
                                End If
                        End Select

                        ' The form is disabled only after every early exit above, so no early exit
                        ' leaves it disabled. The final line of the handler re-enables it.
                        MyBase.Enabled = False
                        'Report出力
                        strReportPath = String.Empty
                        ' Looks up the report file with the same steps as the schema, but under
                        ' the REPORT key and combined with p_strReportPath.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR) = True Then
                            If IsDBNull(tmpDR(0)("VALUE")) = False Then
                                CheckStr = CType(tmpDR(0)("VALUE"), String)
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, CheckStr)
                            End If
                        End If

                        ' A missing report path shows message 5 but still reaches the final
                        ' re-enable.
                        If strReportPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(5,
                                Nothing, Me.Text)
                        Else
                            ' Each click builds a fresh ClsITZ014 on the current dsTemp. Index 3
                            ' shows a preview dialog and index 2 prints without one; the reference
                            ' is then dropped.
                            RPTITA032 = New ClsITZ014(ITZ99Z)
                            CType(RPTITA032, ClsITZ014).PrepareReport(strReportPath, strReportID, dsTemp)
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                CType(RPTITA032, ClsITZ014).ShowDialog()
                            Else
                                CType(RPTITA032, ClsITZ014).PrintReport()
                            End If
                            RPTITA032 = Nothing
                        End If
                End Select
        End Select

        ' Reached by every path that does not exit early, including the Exit toolbar after Close
        ' and clicks on unused buttons.
        MyBase.Enabled = True

    End Sub

    ''' <summary>
    ''' Rebuilds dsTemp from the schema file, then turns each reader record into one row of
    ''' Tables(0). RA032_* columns are filled from DNH_/DNM_ columns, with choices that depend on
    ''' p_intChainMod. It returns True only if at least one row was added. The query must come from
    ''' LPstrMakeSQL.
    ''' </summary>
    Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        Dim i As Integer = 0

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'import schema from XML file to dataset.
        dsTemp = Nothing
        dsTemp = New DataSet
        ' The schema defines Tables(0) and its columns. Every RA032_ name assigned below must
        ' exist in that schema, or the assignment throws.
        dsTemp.ReadXmlSchema(strSchemaPath)
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        With ITZ99Z.p_ITZ09D
            ' OpenReader stores the reader in p_ITZ09D.p_oleRdr, which is shared with other
            ' callers of that object. That is why it is closed and cleared after use.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    tempDR = dsTemp.Tables(0).NewRow
                    '受信日付
                    tempDR("RA032_RCV_DT") = .GetDate(.p_oleRdr, "DNH_RCV_DT")
                    '取引先コード
                    tempDR("RA032_TRI_CD") = .GetString(.p_oleRdr, "DNH_TRI_CD")
                    '取引先名称
                    Select Case ITZ99Z.p_intChainMod
                        Case 6
                            ' Mode 6 uses the raw DNH_TRI_NM1. Other modes use the DNH_TRI_NM
                            ' alias that LPstrMakeSQL builds by joining NM1 to NM3 with spaces.
                            tempDR("RA032_TRI_NM") = .GetString(.p_oleRdr, "DNH_TRI_NM1")
                        Case Else
                            tempDR("RA032_TRI_NM") = .GetString(.p_oleRdr, "DNH_TRI_NM")
                    End Select
                    '社コード
                    tempDR("RA032_SYA_CD") = .GetString(.p_oleRdr, "DNH_SYA_CD")
                    '社名
                    tempDR("RA032_SYA_NM") = .GetString(.p_oleRdr, "DNH_SYA_NM")
                    '伝票発行日
                    tempDR("RA032_DEN_JH") = ""
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            ' Mode 2 takes the delivery date from DNH_NOU_DT, which only its query
                            ' selects; other modes use DNH_TNH_DT. Null or 0 becomes an empty
                            ' string. Any other value is passed as text to EditDateSrash, which
                            ' receives the stored eight-digit yyyyMMdd form.
                            If IsDBNull(.p_oleRdr("DNH_NOU_DT")) OrElse .p_oleRdr("DNH_NOU_DT") = 0 Then
                                tempDR("RA032_NOU_DT") = ""
                            Else
                                tempDR("RA032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CType(.p_oleRdr("DNH_NOU_DT"), String))
                            End If
                        Case Else
                            If IsDBNull(.p_oleRdr("DNH_TNH_DT")) OrElse .p_oleRdr("DNH_TNH_DT") = 0 Then
                                tempDR("RA032_NOU_DT") = ""
                            Else
                                tempDR("RA032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CType(.p_oleRdr("DNH_TNH_DT"), String))
                            End If
                    End Select
                    '発注日付
                    If IsDBNull(.p_oleRdr("DNH_HAT_DT")) OrElse .p_oleRdr("DNH_HAT_DT") = 0 Then
                        ' The order date follows the same rule: null or 0 gives "", and anything
                        ' else goes through EditDateSrash.
                        tempDR("RA032_HAT_DT") = ""
                    Else
                        tempDR("RA032_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CType(.p_oleRdr("DNH_HAT_DT"), String))
                    End If
                    'ＭＳＥコード
                    tempDR("RA032_MSE_CD") = .GetString(.p_oleRdr, "DNH_MSE_CD")
                    'ＢＩＮ
                    tempDR("RA032_BIN") = ""
                    'ＭＳＥ名称
                    tempDR("RA032_MSE_NM") = .GetString(.p_oleRdr, "DNH_MSE_NM")
                    '伝票区分
                    tempDR("RA032_DEN_KBN") = .GetString(.p_oleRdr, "DNH_DEN_KBN")
                    ''文房具コード
                    tempDR("RA032_BUN_CD") = ""
                    '伝票番号
                    tempDR("RA032_DEN_NO") = .GetString(.p_oleRdr, "DNH_DEN_NO")
                    '行Ｎｏ
                    tempDR("RA032_GYO_NO") = .GetString(.p_oleRdr, "DNM_GYO_NO")
                    'ＪＡＮコード
                    tempDR("RA032_JAN_CD") = .GetString(.p_oleRdr, "DNM_JAN_CD")
                    '商品コード
                    tempDR("RA032_SHO_CD") = .GetString(.p_oleRdr, "DNM_SHO_CD")
                    ''商品名
                    tempDR("RA032_SHO_NM") = .GetString(.p_oleRdr, "DNM_SHO_NM")
                    '商品規格
                    tempDR("RA032_SHO_KKK") = .GetString(.p_oleRdr, "DNM_SHO_KKK")
                    '商品色
                    tempDR("RA032_SHO_IRO") = .GetString(.p_oleRdr, "DNM_SHO_IRO")
                    ''商品サイズ
                    tempDR("RA032_SHO_SIZ") = .GetString(.p_oleRdr, "DNM_SHO_SIZ")
                    ''入数
                    tempDR("RA032_IRISU") = .GetDouble(.p_oleRdr, "DNM_IRISU")
                    ''単位
                    tempDR("RA032_TANI") = .GetString(.p_oleRdr, "DNM_TANI")
                    ''数量
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            ' Mode 2 takes the quantity from DNM_TEI_SU instead of DNM_SU. The
                            ' cost amount below switches the same way, to DNM_TEI_GNK.
                            tempDR("RA032_SU") = .GetDouble(.p_oleRdr, "DNM_TEI_SU")
                        Case Else
                            tempDR("RA032_SU") = .GetDouble(.p_oleRdr, "DNM_SU")
                    End Select
                    ''原単価
                    tempDR("RA032_GEN_TAN") = .GetDouble(.p_oleRdr, "DNM_GEN_TAN")
                    ''原価額
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            tempDR("RA032_GEN_GAK") = .GetDouble(.p_oleRdr, "DNM_TEI_GNK")
                        Case Else
                            tempDR("RA032_GEN_GAK") = .GetDouble(.p_oleRdr, "DNM_GEN_GAK")
                    End Select
                    ' These are extra per-mode fields, and each column read here must be in that
                    ' mode's extra SELECT block in LPstrMakeSQL. Fields a mode does not assign
                    ' stay at the new row's default value.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            ''ＨＳＨコード
                            tempDR("RA032_HSH_CD") = .GetString(.p_oleRdr, "DNM_HSH_CD")
                            ''商品コード
                            tempDR("RA032_SHO_HIN") = .GetInt(.p_oleRdr, "DNM_FIL_NUM1")
                            ''予備１
                            tempDR("RA032_YOBI1") = .GetString(.p_oleRdr, "DNH_GRP_CD")
                            ''予備2
                            tempDR("RA032_YOBI2") = .GetString(.p_oleRdr, "DNH_FIL_CHR1")
                            ''予備3
                            tempDR("RA032_YOBI3") = .GetDouble(.p_oleRdr, "DNM_TEI_HTN")

                        ' Mode 3 reads only the two columns its SELECT block adds: DNH_FIL_CHR4
                        ' and DNM_HTN_SU.
                        Case 3
                            ''T/A区分
                            tempDR("RA032_TA_KBN") = .GetString(.p_oleRdr, "DNH_FIL_CHR4")
                            ''個数
                            tempDR("RA032_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_HTN_SU")
                        ' Mode 6 maps DNM_OPT_TAN and DNM_FIL_NUM1 into the numeric FIL_NUM1 and
                        ' FIL_NUM2 columns. The header texts DNH_TRI_NM3 and DNH_GRP_NM go into
                        ' YOBI1 and YOBI2.
                        Case 6
                            ''予備１
                            tempDR("RA032_YOBI1") = .GetString(.p_oleRdr, "DNH_TRI_NM3")
                            ''予備2
                            tempDR("RA032_YOBI2") = .GetString(.p_oleRdr, "DNH_GRP_NM")
                            ''個数
                            tempDR("RA032_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_HTN_SU")
                            ''小口
                            tempDR("RA032_FIL_NUM1") = .GetDouble(.p_oleRdr, "DNM_OPT_TAN")
                            ''代理店数量
                            tempDR("RA032_FIL_NUM2") = .GetDouble(.p_oleRdr, "DNM_FIL_NUM1")
                        ' Mode 9 reads its three extra columns. DNH_FIL_NUM5 is read with
                        ' GetString into YOBI1.
                        Case 9
                            ''HSHコード
                            tempDR("RA032_HSH_CD") = .GetString(.p_oleRdr, "DNM_HSH_CD")
                            ''個数  
                            tempDR("RA032_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_HTN_SU")
                            ''共通ヘッダー２
                            tempDR("RA032_YOBI1") = .GetString(.p_oleRdr, "DNH_FIL_NUM5")
                        ' Modes 4 and 5, and any mode not listed, add no columns to the query, so
                        ' these fields are set to blank strings.
                        Case Else
                            ''HSHコード
                            tempDR("RA032_HSH_CD") = ""
                            ''商品コード
                            tempDR("RA032_SHO_HIN") = ""
                            ''予備1
                            tempDR("RA032_YOBI1") = ""
                            ''予備2
                            tempDR("RA032_YOBI2") = ""
                            ''予備3
                            tempDR("RA032_YOBI3") = ""
                    End Select
                    ' The shipping kind records the search mode: 0 for a received-timestamp search
                    ' and 1 for a delivery-date search. The error kind is always 0.
                    If rdoJyusin.Checked = True Then
                        '出荷区分
                        tempDR("RA032_SHU_KBN") = 0
                    Else
                        '出荷区分
                        tempDR("RA032_SHU_KBN") = 1
                    End If
                    ''エラー区分
                    tempDR("RA032_ERR_KBN") = 0
                    ' i counts the added rows and is used only for the zero-row check after the
                    ' loop.
                    i += 1
                    dsTemp.Tables(0).Rows.Add(tempDR)
                Loop

                ' The shared reader is closed and set to Nothing so the next OpenReader call on
                ' p_ITZ09D starts fresh.
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                ' With zero rows, message 10 is shown and False is returned. dsTemp has already
                ' been replaced, so it now holds an empty table.
                If i = 0 Then
                    'メッセージを表示する
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(10,
                    Nothing, Me.Text)
                    LPblnCreateDS = False
                Else
                    LPblnCreateDS = True
                End If
            Else
                ' When OpenReader fails, the shared reader is closed inside a Try and any
                ' exception is ignored. The function result stays at its default, False.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception
                    '何もしない
                End Try
            End If
        End With

        ' Returns the value assigned to the function name on the paths above.
        Return LPblnCreateDS
    End Function

    ''' <summary>
    ''' Fills dsTemp for modes 1 and 7, with the same flow and return rules as LPblnCreateDS. The
    ''' column mapping is fixed: NM1 and NM3 go into separate name columns, the delivery date always
    ''' comes from DNH_TNH_DT, and BIN, URI_KBN, HAT_KBN and DAT_KBN are filled. The query must come
    ''' from LPstrMakeSQL_V2.
    ''' </summary>
    Function LPblnCreateDS_V2(ByVal strSQL As String) As Boolean
        Dim i As Integer = 0


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'import schema from XML file to dataset.
        dsTemp = Nothing
        dsTemp = New DataSet
        dsTemp.ReadXmlSchema(strSchemaPath)
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    tempDR = dsTemp.Tables(0).NewRow
                    '受信日付
                    tempDR("RA032_RCV_DT") = .GetDate(.p_oleRdr, "DNH_RCV_DT")
                    '取引先コード
                    tempDR("RA032_TRI_CD") = .GetString(.p_oleRdr, "DNH_TRI_CD")
                    '取引先名称
                    tempDR("RA032_TRI_NM") = .GetString(.p_oleRdr, "DNH_TRI_NM1")
                    '取引先名称２
                    tempDR("RA032_TRI_NM2") = .GetString(.p_oleRdr, "DNH_TRI_NM3")

                    '社コード
                    tempDR("RA032_SYA_CD") = .GetString(.p_oleRdr, "DNH_SYA_CD")
                    '社名
                    Select Case ITZ99Z.p_intChainMod
                        ' Mode 7 reads the company name from the record. Mode 1, the only other
                        ' mode the click handler sends here, uses the chain name held in ITZ99Z.
                        Case 7
                            tempDR("RA032_SYA_NM") = .GetString(.p_oleRdr, "DNH_SYA_NM")
                        Case Else
                            tempDR("RA032_SYA_NM") = ITZ99Z.p_strChainNM
                    End Select
                    '伝票発行日
                    tempDR("RA032_DEN_JH") = ""
                    ' Null or 0 gives "", and any other value goes through EditDateSrash as above.
                    ' No DNH_NOU_DT branch exists here because the _V2 query does not select that
                    ' column.
                    If IsDBNull(.p_oleRdr("DNH_TNH_DT")) OrElse .p_oleRdr("DNH_TNH_DT") = 0 Then
                        tempDR("RA032_NOU_DT") = ""
                    Else
                        tempDR("RA032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CType(.p_oleRdr("DNH_TNH_DT"), String))
                    End If
                    '発注日付
                    If IsDBNull(.p_oleRdr("DNH_HAT_DT")) OrElse .p_oleRdr("DNH_HAT_DT") = 0 Then
                        tempDR("RA032_HAT_DT") = ""
                    Else
                        tempDR("RA032_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CType(.p_oleRdr("DNH_HAT_DT"), String))
                    End If
                    'ＭＳＥコード
                    tempDR("RA032_MSE_CD") = .GetString(.p_oleRdr, "DNH_MSE_CD")
                    'ＢＩＮ
                    tempDR("RA032_BIN") = .GetString(.p_oleRdr, "DNH_BIN")
                    'ＭＳＥ名称
                    tempDR("RA032_MSE_NM") = .GetString(.p_oleRdr, "DNH_MSE_NM")
                    '伝票区分
                    tempDR("RA032_DEN_KBN") = .GetString(.p_oleRdr, "DNH_DEN_KBN")
                    ''文房具コード
                    tempDR("RA032_BUN_CD") = ""
                    '伝票番号
                    tempDR("RA032_DEN_NO") = .GetString(.p_oleRdr, "DNH_DEN_NO")
                    '行Ｎｏ
                    tempDR("RA032_GYO_NO") = .GetString(.p_oleRdr, "DNM_GYO_NO")
                    'ＪＡＮコード
                    tempDR("RA032_JAN_CD") = .GetString(.p_oleRdr, "DNM_JAN_CD")
                    '商品コード
                    tempDR("RA032_SHO_CD") = .GetString(.p_oleRdr, "DNM_SHO_CD")
                    'ＨＳＨコード
                    tempDR("RA032_HSH_CD") = .GetString(.p_oleRdr, "DNM_HSH_CD")
                    ''商品名
                    tempDR("RA032_SHO_NM") = .GetString(.p_oleRdr, "DNM_SHO_NM")
                    ''商品規格
                    tempDR("RA032_SHO_HIN") = ""
                    ''入数
                    tempDR("RA032_IRISU") = .GetDouble(.p_oleRdr, "DNM_IRISU")
                    ''単位
                    tempDR("RA032_TANI") = .GetString(.p_oleRdr, "DNM_TANI")
                    ''数量
                    tempDR("RA032_SU") = .GetDouble(.p_oleRdr, "DNM_SU")

                    ''原単価
                    tempDR("RA032_GEN_TAN") = .GetDouble(.p_oleRdr, "DNM_GEN_TAN")
                    ''原価額
                    tempDR("RA032_GEN_GAK") = .GetDouble(.p_oleRdr, "DNM_GEN_GAK")
                    ''売上区分
                    Select Case ITZ99Z.p_intChainMod
                        ' Mode 7 takes the sales kind from DNH_FIL_CHR1 and mode 1 takes it from
                        ' DNH_URI_KBN. LPstrMakeSQL_V2 selects both columns so either branch can
                        ' read them.
                        Case 7
                            tempDR("RA032_URI_KBN") = .GetString(.p_oleRdr, "DNH_FIL_CHR1")
                        Case Else
                            tempDR("RA032_URI_KBN") = .GetString(.p_oleRdr, "DNH_URI_KBN")
                    End Select
                    ''発注区分
                    tempDR("RA032_HAT_KBN") = .GetString(.p_oleRdr, "DNH_FIL_NUM1")
                    ''商品規格
                    tempDR("RA032_SHO_KIKAKU") = .GetString(.p_oleRdr, "DNM_FIL_CHR1")
                    '日付区分
                    tempDR("RA032_DAT_KBN") = .GetString(.p_oleRdr, "DNH_DAT_KBN")

                    '予備１
                    tempDR("RA032_YOBI1") = ""
                    ''予備2
                    tempDR("RA032_YOBI2") = ""
                    ''予備3
                    tempDR("RA032_YOBI3") = ""
                    ' The same search-mode flag as in LPblnCreateDS: 0 for received timestamp, 1
                    ' for delivery date.
                    If rdoJyusin.Checked = True Then
                        '出荷区分
                        tempDR("RA032_SHU_KBN") = 0
                    Else
                        '出荷区分
                        tempDR("RA032_SHU_KBN") = 1
                    End If
                    ''エラー区分
                    tempDR("RA032_ERR_KBN") = 0
                    i += 1
                    dsTemp.Tables(0).Rows.Add(tempDR)
                Loop

                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                ' Zero rows give message 10 and False, as in LPblnCreateDS.
                If i = 0 Then
                    'メッセージを表示する
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(10,
                    Nothing, Me.Text)
                    LPblnCreateDS_V2 = False
                Else
                    LPblnCreateDS_V2 = True
                End If
            Else
                ' Cleanup after a failed open. Exceptions are ignored and the result stays False.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception
                    '何もしない
                End Try
            End If
        End With

        Return LPblnCreateDS_V2
    End Function

    ''' <summary>
    ''' Prints the current dsTemp without building it again or previewing. The report file is
    ''' resolved from strReportID, and the result of ClsITZ014.PrintReport is returned. If dsTemp is
    ''' Nothing, the function returns its default, False.
    ''' </summary>
    Public Function PrintReport() As Boolean

        Dim tmpDR() As DataRow
        Dim CheckStr As String = ""


        'import schema from Report to dataset.
        If IsNothing(dsTemp) = False Then
            'Report出力
            strReportPath = String.Empty
            ' Same REPORT/strReportID/REPORT lookup as in the click handler, combined with
            ' p_strReportPath.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR) = True Then
                If IsDBNull(tmpDR(0)("VALUE")) = False Then
                    CheckStr = CType(tmpDR(0)("VALUE"), String)
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, CheckStr)
                End If
            End If

            ' With no report file configured, message 5 is shown and False is returned.
            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5,
                    Nothing, Me.Text)
                Return False
            Else
                ' A fresh ClsITZ014 is built on every call, and its PrintReport result decides the
                ' return value.
                Dim objrptITA032 As New ClsITZ014(ITZ99Z)
                objrptITA032.PrepareReport(strReportPath, strReportID, dsTemp)

                If objrptITA032.PrintReport() = False Then
                    Return False
                Else
                    Return True
                End If

            End If
        End If

    End Function

    ''' <summary>
    ''' Works like PrintReport(), except the configuration lookup for the file path uses strRPID.
    ''' The ID passed to PrepareReport is still strReportID.
    ''' </summary>
    Public Function PrintReport(ByVal strRPID As String) As Boolean

        Dim tmpDR() As DataRow
        Dim CheckStr As String = ""


        'import schema from Report to dataset.
        If IsNothing(dsTemp) = False Then
            'Report出力
            strReportPath = String.Empty
            ' The conf entry named by strRPID supplies the report file. A missing or null VALUE
            ' leads to message 5 and False.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strRPID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), tmpDR) = True Then
                If IsDBNull(tmpDR(0)("VALUE")) = False Then
                    CheckStr = CType(tmpDR(0)("VALUE"), String)
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, CheckStr)
                End If
            End If

            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5,
                    Nothing, Me.Text)
                Return False
            Else
                Dim objrptITA032 As New ClsITZ014(ITZ99Z)
                objrptITA032.PrepareReport(strReportPath, strReportID, dsTemp)

                If objrptITA032.PrintReport() = False Then
                    Return False
                Else
                    Return True
                End If

            End If
        End If

    End Function

#End Region

#Region "  入力チェック  "

    '-------------------------------------------------------------------------------
    ' *  処理内容　：入力チェック
    ' *　備考　　：
    ' ****************************************************************************
    Private Function LPblnDataCheck() As Boolean

        ' Collects the controls that fail validation. Each control's Tag carries the message that
        ' SetCtlError presents.
        Dim cltCriteria As New Collection

        'エラークリア
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouhin)
        ' Both combo boxes are cleared first, so a mark left from the other mode does not remain
        ' after the user switches radio buttons.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJyusin)


        ' Only the combo box of the active mode is checked. Trim makes whitespace-only text count
        ' as empty.
        If rdoNouhin.Checked = True Then
            '納品日
            If Trim(cboNouhin.Text) = String.Empty Then
                cboNouhin.Tag = "納品日を指定して下さい"
                cltCriteria.Add(cboNouhin)
            End If
        Else
            '受信日
            If Trim(cboJyusin.Text) = String.Empty Then
                cboJyusin.Tag = "受信日を指定して下さい"
                cltCriteria.Add(cboJyusin)
            End If
        End If

        ' Called even with an empty collection. Then no control is marked, since both were cleared
        ' above.
        ITZ99Z.p_ITZ09C.SetCtlError(cltCriteria)

        ' True only when no control was added, for example when the active combo box holds any
        ' non-blank text.
        If cltCriteria.Count = 0 Then
            LPblnDataCheck = True
        Else
            LPblnDataCheck = False
        End If

    End Function
#End Region

#Region "日付取得"

    '-------------------------------------------------------------------------------
    ' *  処理内容　：SQL文字列値のエスケープ
    ' *　備考　　：
    ' ****************************************************************************
    Private Function LPstrEscSQL(ByVal strValue As String) As String
        ' Doubles each single quote so a value can sit inside a quoted SQL literal. For example,
        ' O'K becomes O''K, which the database reads back as O'K.
        Return Replace(strValue, "'", "''")
    End Function

    '-------------------------------------------------------------------------------
    ' *  処理内容　：ＳＱＬ文生成
    ' *　備考　　：
    ' ****************************************************************************
    Private Function LPstrMakeSQL()
        ' Builds the query for every mode other than 1 and 7 into strSQL; callers ignore the
        ' return value. The selected columns, the delivery-date column and the ordering all depend
        ' on p_intChainMod, and LPblnCreateDS reads exactly these columns.
        Dim iChainMod As Integer
        Dim iChainMod2 As Integer

        strSQL = "select "
        strSQL &= " ITTDNH.DNH_RCV_DT, " & vbCrLf
        strSQL &= " ITTDNH.DNH_TRI_CD, " & vbCrLf
        ' Joins the three name parts with spaces into the alias DNH_TRI_NM. For example, parts
        ' "A", "B" and "C" give "A B C". Non-6 modes in LPblnCreateDS read this alias.
        strSQL &= " ITTDNH.DNH_TRI_NM1 & ' ' & ITTDNH.DNH_TRI_NM2 & ' ' & ITTDNH.DNH_TRI_NM3 " & "as DNH_TRI_NM, " & vbCrLf
        strSQL &= " ITTDNH.DNH_SYA_CD, " & vbCrLf
        strSQL &= " ITTDNH.DNH_SYA_NM, " & vbCrLf
        strSQL &= " ITTDNH.DNH_HAT_DT, " & vbCrLf
        strSQL &= " ITTDNH.DNH_MSE_CD, " & vbCrLf
        strSQL &= " ITTDNH.DNH_MSE_NM, " & vbCrLf
        strSQL &= " ITTDNH.DNH_DEN_KBN, " & vbCrLf
        strSQL &= " ITTDNH.DNH_DEN_NO, " & vbCrLf
        strSQL &= " ITTDNH.DNH_TNH_DT, " & vbCrLf
        strSQL &= " ITTDNM.DNM_GYO_NO, " & vbCrLf
        strSQL &= " ITTDNM.DNM_JAN_CD, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SHO_CD, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SHO_NM, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SHO_KKK, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SHO_IRO, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SHO_SIZ, " & vbCrLf
        strSQL &= " ITTDNM.DNM_IRISU, " & vbCrLf
        strSQL &= " ITTDNM.DNM_TANI, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SU, " & vbCrLf
        strSQL &= " ITTDNM.DNM_GEN_TAN, " & vbCrLf
        ' The base list ends without a comma. Each mode block that follows starts with " , ", so
        ' the list stays valid whether or not columns are added.
        strSQL &= " ITTDNM.DNM_GEN_GAK " & vbCrLf
        '---↓ 12/14 新型 ↓---
        '2015.10.07
        iChainMod2 = ITZ99Z.p_intChainMod
        ' Each extra block must list exactly the columns that LPblnCreateDS reads for the same
        ' mode value.
        Select Case iChainMod2
            Case 2
                strSQL &= " , " & vbCrLf
                strSQL &= " ITTDNH.DNH_GRP_CD, " & vbCrLf
                strSQL &= " ITTDNM.DNM_TEI_SU, " & vbCrLf
                strSQL &= " ITTDNM.DNM_TEI_GNK, " & vbCrLf
                strSQL &= " ITTDNH.DNH_FIL_CHR1, " & vbCrLf
                strSQL &= " ITTDNM.DNM_TEI_HTN, " & vbCrLf
                strSQL &= " ITTDNM.DNM_FIL_NUM1, " & vbCrLf
                strSQL &= " ITTDNM.DNM_HSH_CD, " & vbCrLf
                strSQL &= " ITTDNH.DNH_NOU_DT " & vbCrLf
            Case 3
                strSQL &= " , " & vbCrLf
                strSQL &= " ITTDNH.DNH_FIL_CHR4, " & vbCrLf
                strSQL &= " ITTDNM.DNM_HTN_SU " & vbCrLf
            Case 6
                strSQL &= " , " & vbCrLf
                strSQL &= " ITTDNH.DNH_GRP_NM, " & vbCrLf
                strSQL &= " ITTDNH.DNH_TRI_NM1, " & vbCrLf
                strSQL &= " ITTDNH.DNH_TRI_NM3, " & vbCrLf
                strSQL &= " ITTDNM.DNM_OPT_TAN, " & vbCrLf
                strSQL &= " ITTDNM.DNM_FIL_NUM1, " & vbCrLf
                strSQL &= " ITTDNM.DNM_HTN_SU " & vbCrLf
            Case 9
                strSQL &= " , " & vbCrLf
                strSQL &= " ITTDNH.DNH_FIL_NUM5, " & vbCrLf
                strSQL &= " ITTDNM.DNM_HTN_SU, " & vbCrLf
                strSQL &= " ITTDNM.DNM_HSH_CD " & vbCrLf
            ' Modes 4 and 5 add nothing, the same as any mode not listed.
            Case 4
            Case 5
        End Select

        ' The left join attaches detail lines to the header on seven key columns. A header with no
        ' matching details still gives one row, with null DNM_ columns.
        strSQL &= " from ITTDNH left join ITTDNM " & vbCrLf
        strSQL &= " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL &= " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL &= " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL &= " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL &= " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL &= " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL &= " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        ' Rows are limited to the chain code and vendor code held in ITZ99Z. Both values are
        ' escaped because they sit inside quotes.
        strSQL &= " where ITTDNH.DNH_SYA_CD = '" & LPstrEscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL &= " and ITTDNH.DNH_TRI_CD = '" & LPstrEscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        '出荷日時条件追加 2010/05/12
        If rdoJyusin.Checked Then
            ' Received mode turns the combo text into a Date, embeds it in CDATE and compares both
            ' sides as text in the same format. The combo items come from DNH_RCV_DT, so choosing
            ' one matches the records with that exact timestamp, down to the second.
            strSQL &= " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
            strSQL &= "Format(CDATE('" & CType(cboJyusin.Text, Date) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
        Else
            iChainMod = ITZ99Z.p_intChainMod
            If iChainMod = 2 Then
                ' Delivery mode reformats the combo date as yyyyMMdd and embeds it unquoted. For
                ' example, an item in yyyy/MM/dd form becomes eight digits, which are compared
                ' with DNH_NOU_DT in mode 2 and with DNH_TNH_DT otherwise.
                strSQL &= " AND ITTDNH.DNH_NOU_DT = " & Format(CType(cboNouhin.Text, Date), "yyyyMMdd") & vbCrLf
            Else
                strSQL &= " AND ITTDNH.DNH_TNH_DT = " & Format(CType(cboNouhin.Text, Date), "yyyyMMdd") & vbCrLf
            End If
        End If

        '※※※ 配達完了は指示済を抽出 2010/05/12
        iChainMod = ITZ99Z.p_intChainMod
        ' Mode 6 excludes records whose DNH_SHS_DT is set. LPblnSetcboDate applies the same
        ' filter, so the offered dates and the report rows agree.
        If iChainMod = 6 Then
            strSQL += " AND ITTDNH.DNH_SHS_DT IS NULL "
        End If
        ' Records with no received timestamp, and records flagged deleted (DEL_F other than 0),
        ' are never reported; the date lists use the same two filters.
        strSQL &= " and ITTDNH.DNH_RCV_DT is not null " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        strSQL &= ""

        ' Mode 3 orders by vendor, delivery date, store, slip and JAN. Mode 6 orders by vendor,
        ' NM3, delivery date, order date, store, slip and line. All other modes order by store,
        ' slip, slip branch and product code.
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL &= " order by ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_JAN_CD " & vbCrLf
            Case 6
                strSQL &= " order by ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TRI_NM3,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_HAT_DT,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_GYO_NO " & vbCrLf
            Case Else
                '2008/06/13 並替項目にITTDNH.DNH_DEN_EDA追加
                strSQL &= " order by ITTDNH.DNH_MSE_CD,ITTDNH.DNH_DEN_NO,ITTDNH.DNH_DEN_EDA,ITTDNM.DNM_SHO_CD " & vbCrLf
        End Select

    End Function

    ''' <summary>
    ''' Builds the modes 1 and 7 query into strSQL with one fixed column list and no per-mode
    ''' columns. It always filters delivery dates on DNH_TNH_DT and adds no DNH_SHS_DT condition.
    ''' LPblnCreateDS_V2 reads these columns, including both DNH_FIL_CHR1 and DNH_URI_KBN.
    ''' </summary>
    Private Function LPstrMakeSQL_V2()

        strSQL = "select "
        strSQL &= " ITTDNH.DNH_RCV_DT, " & vbCrLf
        strSQL &= " ITTDNH.DNH_TRI_CD, " & vbCrLf
        strSQL &= " ITTDNH.DNH_TRI_NM1, " & vbCrLf
        strSQL &= " ITTDNH.DNH_TRI_NM2, " & vbCrLf
        strSQL &= " ITTDNH.DNH_TRI_NM3, " & vbCrLf
        strSQL &= " ITTDNH.DNH_SYA_CD, " & vbCrLf
        strSQL &= " ITTDNH.DNH_SYA_NM, " & vbCrLf
        strSQL &= " ITTDNH.DNH_HAT_DT, " & vbCrLf
        strSQL &= " ITTDNH.DNH_MSE_CD, " & vbCrLf
        strSQL &= " ITTDNH.DNH_MSE_NM, " & vbCrLf
        strSQL &= " ITTDNH.DNH_DEN_KBN, " & vbCrLf
        strSQL &= " ITTDNH.DNH_DEN_NO, " & vbCrLf
        strSQL &= " ITTDNH.DNH_TNH_DT, " & vbCrLf
        strSQL &= " ITTDNH.DNH_BIN, " & vbCrLf
        strSQL &= " ITTDNH.DNH_URI_KBN, " & vbCrLf
        strSQL &= " ITTDNH.DNH_FIL_NUM1, " & vbCrLf
        strSQL &= " ITTDNH.DNH_DAT_KBN, " & vbCrLf
        strSQL &= " ITTDNH.DNH_FIL_CHR1, " & vbCrLf
        strSQL &= " ITTDNM.DNM_GYO_NO, " & vbCrLf
        strSQL &= " ITTDNM.DNM_JAN_CD, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SHO_CD, " & vbCrLf
        strSQL &= " ITTDNM.DNM_HSH_CD, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SHO_NM, " & vbCrLf
        strSQL &= " ITTDNM.DNM_FIL_CHR1, " & vbCrLf
        strSQL &= " ITTDNM.DNM_IRISU, " & vbCrLf
        strSQL &= " ITTDNM.DNM_TANI, " & vbCrLf
        strSQL &= " ITTDNM.DNM_SU , " & vbCrLf
        strSQL &= " ITTDNM.DNM_GEN_TAN, " & vbCrLf
        strSQL &= " ITTDNM.DNM_GEN_GAK " & vbCrLf

        strSQL &= " from ITTDNH left join ITTDNM " & vbCrLf
        strSQL &= " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL &= " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL &= " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL &= " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL &= " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL &= " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL &= " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        strSQL &= " where ITTDNH.DNH_SYA_CD = '" & LPstrEscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL &= " and ITTDNH.DNH_TRI_CD = '" & LPstrEscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        '出荷日時条件追加 2010/09/27
        If rdoJyusin.Checked Then
            ' Compares the received timestamp as formatted text, the same way as in LPstrMakeSQL.
            strSQL &= " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
            strSQL &= "Format(CDATE('" & CType(cboJyusin.Text, Date) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
        Else
            ' The chosen delivery date becomes an unquoted yyyyMMdd number compared with
            ' DNH_TNH_DT, in both mode 1 and mode 7.
            strSQL &= " AND ITTDNH.DNH_TNH_DT = " & Format(CType(cboNouhin.Text, Date), "yyyyMMdd") & vbCrLf
        End If

        strSQL &= " and ITTDNH.DNH_RCV_DT is not null " & vbCrLf
        strSQL &= " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        strSQL &= ""

        '2010/01/19 並替変更
        strSQL &= " order by " &
        "ITTDNH.DNH_DAT_KBN,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_HAT_DT,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_GYO_NO " & vbCrLf

    End Function

#End Region

    ''' <summary>
    ''' Loads the two date lists. First come the distinct received timestamps, newest first.
    ''' Delivery dates are loaded only when at least one received timestamp exists; otherwise
    ''' neither combo box is cleared or refilled. Each filter matches the report queries, so every
    ''' listed date can return rows.
    ''' </summary>
    Private Sub LPblnSetcboDate()
        Dim strarySource() As Object
        Dim strDateSql As String

        strDateSql = " SELECT DISTINCT ITTDNH.DNH_RCV_DT" & vbCrLf
        strDateSql += " FROM ITTDNH " & vbCrLf
        strDateSql += " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrEscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strDateSql += "  AND ITTDNH.DNH_TRI_CD = '" & LPstrEscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strDateSql += "  AND ITTDNH.DNH_RCV_DT IS NOT NULL " & vbCrLf
        strDateSql += "  AND ITTDNH.DNH_DEL_F = 0" & vbCrLf
        '2010/05/12 配達完了は指示済日付NULL抽出
        Select Case ITZ99Z.p_intChainMod
            Case 6
                strDateSql += " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
        End Select
        strDateSql += "ORDER BY ITTDNH.DNH_RCV_DT DESC"

        ' Fills strarySource from column 0 of the query result. A length of 0 means no rows, and
        ' then the delivery-date query below is skipped.
        ITZ99Z.p_ITZ09G.GetCboString(strarySource, 0, strDateSql, True)
        If strarySource.GetLength(0) = 0 Then
        Else
            '受信日セット
            cboJyusin.Items.Clear()
            ' The combo box is given a clone of the array, so strarySource can be refilled by the
            ' second lookup.
            cboJyusin.Items.AddRange(strarySource.Clone)

            Select Case ITZ99Z.p_intChainMod
                ' Mode 2 lists delivery dates from DNH_NOU_DT and the other modes use DNH_TNH_DT,
                ' matching the WHERE column in LPstrMakeSQL. Mid splits the stored eight digits
                ' into yyyy/MM/dd text, which the query builders turn back into a Date.
                Case 2

                    strDateSql = ""
                    strDateSql += " SELECT DISTINCT Mid(ITTDNH.DNH_NOU_DT,1,4) & '/' &" & vbCrLf
                    strDateSql += " Mid(ITTDNH.DNH_NOU_DT,5,2) & '/' &" & vbCrLf
                    strDateSql += " Mid(ITTDNH.DNH_NOU_DT,7,2) as NOU_DT " & vbCrLf
                    strDateSql += " FROM ITTDNH " & vbCrLf
                    strDateSql += " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrEscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
                    strDateSql += " And ITTDNH.DNH_TRI_CD = '" & LPstrEscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
                    strDateSql += " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
                    strDateSql += " AND ITTDNH.DNH_RCV_DT IS NOT NULL " & vbCrLf
                    strDateSql += " AND ITTDNH.DNH_NOU_DT IS NOT NULL " & vbCrLf
                    strDateSql += " ORDER BY Mid(ITTDNH.DNH_NOU_DT,1,4) & '/' &" & vbCrLf
                    strDateSql += " Mid(ITTDNH.DNH_NOU_DT,5,2) & '/' &" & vbCrLf
                    strDateSql += " Mid(ITTDNH.DNH_NOU_DT,7,2) DESC"

                ' Mode 6 also drops records with DNH_SHS_DT set, matching the extra condition in
                ' LPstrMakeSQL.
                Case 6
                    strDateSql = ""
                    strDateSql += " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
                    strDateSql += " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
                    strDateSql += " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
                    strDateSql += " FROM ITTDNH " & vbCrLf
                    strDateSql += " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrEscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
                    strDateSql += " And ITTDNH.DNH_TRI_CD = '" & LPstrEscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
                    strDateSql += " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
                    strDateSql += " AND ITTDNH.DNH_RCV_DT IS NOT NULL " & vbCrLf
                    strDateSql += " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
                    '2010/05/12 配達完了は指示済日付NULL抽出
                    strDateSql += " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
                    strDateSql += " ORDER BY Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
                    strDateSql += " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
                    strDateSql += " Mid(ITTDNH.DNH_TNH_DT,7,2) DESC"

                Case Else
                    strDateSql = ""
                    strDateSql += " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
                    strDateSql += " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
                    strDateSql += " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
                    strDateSql += " FROM ITTDNH " & vbCrLf
                    strDateSql += " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrEscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
                    strDateSql += " And ITTDNH.DNH_TRI_CD = '" & LPstrEscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
                    strDateSql += " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
                    strDateSql += " AND ITTDNH.DNH_RCV_DT IS NOT NULL " & vbCrLf
                    strDateSql += " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
                    strDateSql += " ORDER BY Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
                    strDateSql += " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
                    strDateSql += " Mid(ITTDNH.DNH_TNH_DT,7,2) DESC"
            End Select

            ' The same array is reused for the delivery-date list.
            ITZ99Z.p_ITZ09G.GetCboString(strarySource, 0, strDateSql, True)
            ' When no delivery dates are found, cboNouhin keeps whatever items it already had.
            If strarySource.GetLength(0) = 0 Then
            Else
                '納品日セット
                cboNouhin.Items.Clear()
                cboNouhin.Items.AddRange(strarySource.Clone)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables the combo box that belongs to the sender's radio button. Only the sender's name is
    ''' used, not its Checked value, so the final state follows whichever radio's event is raised
    ''' last.
    ''' </summary>
    Private Sub rdioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoNouhin.CheckedChanged, rdoJyusin.CheckedChanged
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

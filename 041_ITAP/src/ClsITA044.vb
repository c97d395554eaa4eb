' Builds and prints order-slip reports for the current chain and vendor from the ITTDNH header and
' ITTDNM detail tables, and stamps the printed slips as issued. On load the form reads its config
' and fills the date and maker combos. A toolbar click validates the dates and builds a SELECT
' from the radio buttons and combos. It loads the result into dsTemp under an XML schema found
' through the system config, then hands dsTemp and a report path to ClsITZ014 for preview or
' direct print. Rows are either one per detail line or horizontal, packing several store
' quantities per product into one row.
Imports ITBP
Imports ITZP


''' <summary>
''' Every service is reached through ITZ99Z: p_ITZ09E for config lookups, p_ITZ09D for queries and
''' updates, p_ITZ09C for messages, control errors and form names, p_ITZ09B for date text and
''' p_ITZ09G for combo lists. ITZ99Z also holds the chain and vendor codes that limit every query in
''' this class, and p_intChainMod, which switches columns, keys and layouts in the query and row
''' builders. Those builders must therefore be changed together for any chain mode.
''' </summary>
Public Class ClsITA044
    Inherits ClsITZ013

#Region "インスタンス化"

    '基底クラスのインスタンス化
    Private ITZ99Z As ClsITZ99Z
    Private ITA099 As ClsITA099

#End Region   'Endregion "インスタンス化"

#Region "変数宣言"

    '帳票パス
    Private strReportPath As String
    '帳票種類ID1
    Private strReportID1 As String = "RptITA042"
    '帳票種類ID2
    Private strReportID2 As String = "RptITA043"
    ''' <summary>
    ''' Report IDs key the REPORT entries in the system config. RptITA044 chooses both the schema
    ''' and the report for the horizontal layout. It is also the fallback report when neither
    ''' rdoMise nor rdoShohin is checked.
    ''' </summary>
    Private strReportID3 As String = "RptITA044"
    '帳票用スキーマパス
    Private strSchemaPath As String
    ''' <summary>
    ''' Replaced with a fresh DataSet by each CreateDS call and handed to ClsITZ014.PrepareReport.
    ''' PrintReport also reads it, so it holds whatever the most recent load put into it, including
    ''' rows added before a failure.
    ''' </summary>
    Public dsTemp As DataSet = New DataSet
    ''' <summary>
    ''' Row under construction. In the horizontal builder it stays open across loop iterations and
    ''' is added to the table only when the next output row starts or the loop ends.
    ''' </summary>
    Public tempDR As DataRow
    ''' <summary>
    ''' Timestamp text taken when a print button is clicked. LPblnUpdDNH writes it into DNH_PCK_DT,
    ''' so the stamp is the click time, not the time of the update.
    ''' </summary>
    Dim strNow As String

#End Region   'Endregion "変数宣言"

#Region "コンストラクタ"

    ''' <summary>
    ''' Standalone use: creates its own ClsITZ99Z and ClsITA099, so no state is shared with another
    ''' form.
    ''' </summary>
    Public Sub New()

        '基底クラスへのコンストラクタ

        MyBase.New()

        'windows フォーム デザイナ サポートのコール
        InitializeComponent()

        ITZ99Z = New ClsITZ99Z(False)
        ITA099 = New ClsITA099

    End Sub

    ''' <summary>
    ''' Keeps the caller's ITZ99Z, so the chain and vendor codes, loaded config and shared database
    ''' reader all come from that caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITA099 As ClsITA099)

        '基底クラスへのコンストラクタ
        MyBase.New()

        'windows フォーム デザイナ サポートのコール
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099

    End Sub

#End Region     'Endregion "コンストラクタ"

#Region "フォームロード時"

    ''' <summary>
    ''' Everything after the base load depends on GetConfFile returning True. Otherwise the form
    ''' still opens, but its controls are not positioned, its combos stay empty and no start entry
    ''' is written to the operation history.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim ITZ09E As ClsITZ09E

        'ベース クラスを呼び出す
        MyBase.OnLoad(e)

        'ツールバーのセットアップ
        tbbHome.Enabled = False                 'ホーム
        tbbHome.ToolTipText = ""
        ' The home button is disabled here and hidden after a successful config load. The save
        ' button plays no part in this form's flow.
        tbbSave.Visible = False                 'データ保存

        'コンフィグファイルの読込処理
        ITZ09E = ITZ99Z.p_ITZ09E

        ' The program ID and function name given here must match those passed to DropConfData in
        ' OnClosed. The option lookups elsewhere read the ITA04 table of p_dsFuncConf, which this
        ' load provides.
        If (ITZ09E.GetConfFile("ITAP", "ITA04") = True) Then  '引数：(1)起動元プログラムID　(2)読込を希望する機能名

            'フォームのプロパティをセットする
            '（注）プログラムから変更を加えたいプロパティはコンフィグファイル上には記述しない。
            ITZ09E.SetFrmProp(Me.Name, Me, ITZ09E.p_dsFuncConf.Tables(0))
            '基底クラスの各コントロール配置メソッドにてコントロール配置をする
            ITZ09E.SetCtlProp(Me.Name, grpCriteria, ITZ09E.p_dsFuncConf.Tables(0))
            ' Each group box and radio button is placed from the same function config table,
            ' matched by this form's Name. A control missing from that table keeps its designer
            ' settings.
            ITZ09E.SetCtlProp(Me.Name, grpSyubetsu, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, grpReissue, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, rdoJyusin, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, rdoNouhin, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, rdoMise, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, rdoShohin, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, rdoUnissue, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, rdoReissue, ITZ09E.p_dsFuncConf.Tables(0))
            ' rdoMseyoko is the switch for the horizontal layout throughout the print path: schema
            ' choice, query builder, row builder and the update slice.
            ITZ09E.SetCtlProp(Me.Name, rdoMseyoko, ITZ09E.p_dsFuncConf.Tables(0))

            'ITZ09Eをクリア
            ITZ09E = Nothing


            ' Setting index 0 requires both option combos to already hold items before LP_InitForm
            ' appends date entries to them. Index 0 means an exact single-date match in
            ' LPstrMakeSQL.
            cbo_Jusin_OP.SelectedIndex = 0
            cbo_Nouhinbi_OP.SelectedIndex = 0

            'ツールバー非表示
            tbbHome.Visible = False

            ' Fills the combo lists from the database, so it runs only after the config is loaded:
            ' it reads the ITA04 TARGET option.
            Call LP_InitForm()

            ' The repaint happens before the start entry is written to the operation history, with
            ' the form name and a start suffix.
            Me.Refresh()

            '操作履歴
            ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                     ITZ99Z.p_strChainCD, _
                     ITZ99Z.p_strChainNM, _
                     ITZ99Z.p_strVenderCD, _
                     ITZ99Z.p_strVenderNM, _
                     ITZ99Z.p_ITZ09C.GetFormName(Me), _
                     ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

        End If

    End Sub

#End Region   'Endregion "フォームロード時"

#Region "画面表示時処理"
    ''' <summary>
    ''' Screen initialisation amounts to loading the receipt-date, delivery-date and maker combos.
    ''' </summary>
    Private Sub LP_InitForm()
        Call LPblnSetcboDate()
    End Sub
#End Region   'Endregion "画面表示時処理"

#Region "フォームクローズ時処理"

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        MyBase.OnClosing(e)

    End Sub

    ''' <summary>
    ''' Releases the config loaded in OnLoad under the same program ID and function name and writes
    ''' the end entry to the history. This runs on every close, even when the load-time config read
    ''' failed.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'コンフィグファイルの破棄処理
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA04")

        '操作履歴
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                ITZ99Z.p_strChainCD, _
                ITZ99Z.p_strChainNM, _
                ITZ99Z.p_strVenderCD, _
                ITZ99Z.p_strVenderNM, _
                ITZ99Z.p_ITZ09C.GetFormName(Me), _
                ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region   'Endregion "フォームクローズ時処理"

#Region "ツールバークリック時"

    ''' <summary>
    ''' One handler serves both toolbars, told apart by the sender's Name. The exit toolbar only
    ''' closes the form. On the main toolbar only indexes 2 and 3 do work: index 2 prints directly
    ''' and index 3 opens the report window. Both share the same validation, data load and optional
    ''' stamping of the printed slips.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' GetConfInfo fills this with matching config rows; only the VALUE column of the first row
        ' is read.
        Dim ValueReDR() As DataRow
        Dim strOutCsvFileID As String
        Dim strFileName As String = ""

        '呼出元の判別
        Select Case CType(sender, System.Windows.Forms.ToolBar).Name

            Case "ctlToolBar_Exit"
                '終了ボタン押下時

                Me.Close()

            Case "ctlToolBar"
                'その他ボタン押下時

                Select Case ctlToolBar.Buttons.IndexOf(e.Button)

                    Case 0, 1
                        '先頭頁・前頁
                        'なにもしません

                    Case 2, 3
                        '次頁・最終頁

                        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
                            ' Taken when the current year, formatted as yyyy, gives fewer than
                            ' four characters. The six-character yyMMdd date goes through
                            ' GetSeireki with the iTeran config table. Characters 3 to 8 of that
                            ' result go to EditDateSrash, and the clock time is appended after a
                            ' space.
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")
                        Else
                            ' Normal case: a four-digit year gives text in yyyy/MM/dd HH:mm:ss
                            ' form, which LPblnUpdDNH embeds unchanged as the DNH_PCK_DT value.
                            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
                        End If

                        '（１）データチェック処理
                        If LPblnDataCheck() = False Then
                            ' A validation failure returns before the form is disabled, so nothing
                            ' needs restoring. LPblnDataCheck has already marked the faulty combo.
                            Exit Sub
                        End If

                        '帳票処理
                        '※帳票作成前処理
                        If Me.rdoMseyoko.Checked = True Then
                            ' The schema is chosen by layout alone: the horizontal schema when
                            ' rdoMseyoko is checked, otherwise the RptITA042 schema, whichever of
                            ' rdoMise or rdoShohin is selected.
                            strOutCsvFileID = Me.strReportID3
                        Else
                            strOutCsvFileID = Me.strReportID1
                        End If

                        '帳票用スキーマファイルの存在チェック
                        strSchemaPath = String.Empty
                        ' Looks up the SCHEMA entry for the chosen ID in the system config and
                        ' joins it onto p_strSchemaPath. A failed lookup or a null VALUE leaves
                        ' strSchemaPath empty, which stops with message 4 before any query runs.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strOutCsvFileID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), ValueReDR) = True Then
                            If Not IsDBNull(ValueReDR(0)("VALUE")) Then
                                strFileName = ValueReDR(0)("VALUE")
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strFileName)
                            End If
                        End If

                        If strSchemaPath = String.Empty Then
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)  '帳票用スキーマファイルが存在しません
                            Exit Sub
                        End If

                        'データセットを作成
                        '('第２引数にSQL文を明示的に記載すること')

                        If rdoMseyoko.Checked = True Then

                            ' strSchemaPath must be set first because both CreateDS methods load
                            ' it into the new dsTemp before adding rows. Either one returns False
                            ' after showing its own message, so the handler just returns.
                            If LPblnCreateDS_YOKO(LPstrMakeSQL_YOKO()) = False Then
                                Exit Sub
                            End If

                        Else

                            If LPblnCreateDS(LPstrMakeSQL()) = False Then
                                Exit Sub
                            End If
                        End If

                        'ボタンを押下不可
                        Me.Enabled = False

                        ' From here the form stays disabled until the Enabled = True at the end of
                        ' the handler, since no Exit Sub follows. The report ID is chosen again,
                        ' separately from the schema: rdoMise gives RptITA042, rdoShohin gives
                        ' RptITA043, and anything else gives RptITA044. For example, rdoShohin
                        ' without the horizontal layout loads data with the RptITA042 schema but
                        ' prints with the RptITA043 report.
                        If Me.rdoMise.Checked = True Then
                            strOutCsvFileID = Me.strReportID1
                        ElseIf Me.rdoShohin.Checked = True Then
                            strOutCsvFileID = Me.strReportID2
                        Else
                            strOutCsvFileID = Me.strReportID3
                        End If

                        '帳票印刷
                        '（■■重要■■）
                        '第２引数に印刷処理メソッドにて使用する帳票用スキーマVIEW名、
                        'VIEW名と帳票パス定義ファイルの記載名を一致させること。

                        '(1)指定の帳票パスを取得する
                        '(2)ドリルダウン画面側から印刷処理をする場合は、帳票パスの取得を  
                        '　 ドリルダウン画面側にて実施してください。
                        strReportPath = String.Empty
                        ' Same lookup as for the schema but under the REPORT key, joined onto
                        ' p_strReportPath. An empty result shows message 5 and skips printing; the
                        ' form is still re-enabled at the end.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strOutCsvFileID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), ValueReDR) = True Then
                            '取得出来た場合は、帳票パスにファイル名をセットする
                            If Not IsDBNull(ValueReDR(0)("VALUE")) Then
                                strFileName = ValueReDR(0)("VALUE")
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strFileName)
                            End If
                        End If

                        If strReportPath = String.Empty Then
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)  '帳票パス定義ファイルにエラーが発生しました
                        Else

                            '３）上記（２）の取得ファイルパス及び当処理済データセット
                            '　 を引数に帳票作成画面（ドリルダウン画面）の呼出処理を実施
                            Dim ItaDd As New ClsITZ014(ITZ99Z)
                            ' PrepareReport receives the report path, the report ID and dsTemp,
                            ' which holds only the rows loaded by this click.
                            ItaDd.PrepareReport(strReportPath, strOutCsvFileID, dsTemp)

                            ' Index 3 opens the report window modally; index 2 prints without it.
                            ' In both branches the slips are stamped only if p_ITZ014_IsPrinted is
                            ' True afterwards and rdoUnissue is checked. Printing with rdoReissue
                            ' therefore leaves DNH_PCK_DT as it was.
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                ItaDd.ShowDialog()
                                If ITZ99Z.p_ITZ014_IsPrinted And Me.rdoUnissue.Checked = True Then
                                    ' LPblnUpdDNH rebuilds its WHERE clause from the controls. The
                                    ' form is disabled and the report window is modal, so these
                                    ' are still the criteria used for the print. A failed update
                                    ' only shows message 91; the printout already happened.
                                    If LPblnUpdDNH() = False Then
                                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                                    End If
                                End If
                            Else
                                ItaDd.PrintReport()
                                If ITZ99Z.p_ITZ014_IsPrinted And Me.rdoUnissue.Checked = True Then
                                    If LPblnUpdDNH() = False Then
                                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                                    End If
                                End If
                            End If

                        End If

                    ' Indexes 4 to 7, like 0 and 1, are accepted but do nothing; the form is still
                    ' re-enabled below.
                    Case 4
                        '検索

                        'なにもしません

                    Case 5
                        '追加

                        'なにもしません

                    Case 6
                        '更新

                        'なにもしません

                    Case 7
                        '削除

                        'なにもしません

                    Case Else

                End Select

        End Select

        'ボタンを押下可
        Me.Enabled = True

    End Sub

    '--------------------------------------------------------------------------------
    '機　能：データセットにデータを取得する
    '引　数：p_strSql : 取得データ用ＳＱＬ文
    '戻り値：True:取得成功、False:取得失敗
    '--------------------------------------------------------------------------------
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean

        ' Counts the rows read, so that an empty result can be reported as no data rather than as
        ' success.
        Dim intI As Integer = 0
        dsTemp = Nothing
        ' A new DataSet is made on each call, so rows from an earlier click never mix into this
        ' report.
        dsTemp = New DataSet
        Dim ITZ09D As ClsITZ09D

        ' Loads the table structure from the schema chosen by the caller. Tables(0) must define
        ' every RA042_ column set below; otherwise the assignment throws inside the Try and the
        ' method returns False.
        dsTemp.ReadXmlSchema(strSchemaPath)

        'データ取得（ ITZ09D.OpenDataSetを使用する場合、直接DS.Tablesを指定できない）
        ITZ09D = ITZ99Z.p_ITZ09D

        Try
            ' OpenReader stores the reader on the shared ITZ09D object. It is closed and set to
            ' Nothing on each path below so the next OpenReader, for example in LPblnSetcboDate,
            ' finds the slot free.
            If ITZ09D.OpenReader(ITZ09D.p_oleRdr, strSQL) Then
                While (ITZ09D.p_oleRdr.Read)

                    tempDR = dsTemp.Tables(0).NewRow()

                    tempDR("RA042_RCV_DT") = ITZ09D.GetDate(ITZ09D.p_oleRdr, "DNH_RCV_DT")
                    tempDR("RA042_TRI_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_TRI_CD")

                    ' Chain mode 6 shows only DNH_TRI_NM1. Other modes use DNH_TRI_NM, the three
                    ' name parts joined with spaces in LPstrMakeSQL.
                    Select Case ITZ99Z.p_intChainMod

                        Case 6
                            tempDR("RA042_TRI_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_TRI_NM1")
                        Case Else
                            tempDR("RA042_TRI_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_TRI_NM")
                    End Select

                    tempDR("RA042_SYA_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_SYA_CD")
                    tempDR("RA042_SYA_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_SYA_NM")

                    ' The delivery date comes from DNH_NOU_DT in chain mode 2 and from DNH_TNH_DT
                    ' otherwise, the same column each mode filters on. Null or 0 prints blank; any
                    ' other value is formatted by EditDateSrash.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            If IsDBNull(ITZ09D.p_oleRdr("DNH_NOU_DT")) OrElse ITZ09D.p_oleRdr("DNH_NOU_DT") = 0 Then
                                tempDR("RA042_NOU_DT") = ""
                            Else
                                tempDR("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ09D.p_oleRdr("DNH_NOU_DT"))
                            End If
                        Case Else
                            If IsDBNull(ITZ09D.p_oleRdr("DNH_TNH_DT")) OrElse ITZ09D.p_oleRdr("DNH_TNH_DT") = 0 Then
                                tempDR("RA042_NOU_DT") = ""
                            Else
                                tempDR("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ09D.p_oleRdr("DNH_TNH_DT"))
                            End If
                    End Select

                    ' The order date follows the same rule: null or 0 gives a blank, anything else
                    ' goes through EditDateSrash.
                    If IsDBNull(ITZ09D.p_oleRdr("DNH_HAT_DT")) OrElse ITZ09D.p_oleRdr("DNH_HAT_DT") = 0 Then
                        tempDR("RA042_HAT_DT") = ""
                    Else
                        tempDR("RA042_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ09D.p_oleRdr("DNH_HAT_DT"))
                    End If

                    tempDR("RA042_MSE_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_MSE_CD")
                    tempDR("RA042_MSE_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_MSE_NM")
                    tempDR("RA042_DEN_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_DEN_KBN")
                    tempDR("RA042_BUN_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_BUN_CD")
                    tempDR("RA042_DEN_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_DEN_NO")
                    tempDR("RA042_BIN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_BIN")
                    tempDR("RA042_DAT_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_DAT_KBN")
                    tempDR("RA042_URI_KBN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_URI_KBN")
                    tempDR("RA042_BIKO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_BIKO")
                    tempDR("RA042_GYO_NO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_GYO_NO")
                    tempDR("RA042_JAN_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_JAN_CD")
                    tempDR("RA042_SHO_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_SHO_CD")
                    tempDR("RA042_SHO_NM") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_SHO_NM")
                    tempDR("RA042_SHO_KKK") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_SHO_KKK")
                    ' SHO_HIN has no source column in the query and is always written blank.
                    tempDR("RA042_SHO_HIN") = ""
                    tempDR("RA042_SHO_IRO") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_SHO_IRO")
                    tempDR("RA042_SHO_SIZ") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_SHO_SIZ")
                    ' Reader values are converted by ITZ09D's GetDouble and GetString, not by the
                    ' DataRow helpers at the end of this class.
                    tempDR("RA042_DBL_IRISU") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNM_IRISU")
                    tempDR("RA042_TANI") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_TANI")
                    tempDR("RA042_SU") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNM_SU")
                    tempDR("RA042_GEN_TAN") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNM_GEN_TAN")
                    tempDR("RA042_GEN_GAK") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNM_GEN_GAK")
                    tempDR("RA042_BAI_TAN") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNM_BAI_TAN")
                    tempDR("RA042_BAI_GAK") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNM_BAI_GAK")
                    tempDR("RA042_HTN_SU") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNM_HTN_SU")
                    tempDR("RA042_HSH_CD") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_HSH_CD")
                    tempDR("RA042_OPT_TAN") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_OPT_TAN")
                    ' The five header spare text and number fields map to RA042_HD_ columns; the
                    ' detail spare fields below map to RA042_MEI_ columns.
                    tempDR("RA042_HD_CHR1") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_FIL_CHR1")
                    tempDR("RA042_HD_CHR2") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_FIL_CHR2")
                    tempDR("RA042_HD_CHR3") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_FIL_CHR3")
                    tempDR("RA042_HD_CHR4") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_FIL_CHR4")
                    tempDR("RA042_HD_CHR5") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNH_FIL_CHR5")
                    tempDR("RA042_HD_NUM1") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNH_FIL_NUM1")
                    tempDR("RA042_HD_NUM2") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNH_FIL_NUM2")
                    tempDR("RA042_HD_NUM3") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNH_FIL_NUM3")
                    tempDR("RA042_HD_NUM4") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNH_FIL_NUM4")
                    tempDR("RA042_HD_NUM5") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNH_FIL_NUM5")
                    tempDR("RA042_MEI_CHR1") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_FIL_CHR1")
                    tempDR("RA042_MEI_CHR2") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_FIL_CHR2")
                    tempDR("RA042_MEI_CHR3") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_FIL_CHR3")
                    tempDR("RA042_MEI_CHR4") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_FIL_CHR4")
                    tempDR("RA042_MEI_CHR5") = ITZ09D.GetString(ITZ09D.p_oleRdr, "DNM_FIL_CHR5")
                    tempDR("RA042_MEI_NUM1") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNM_FIL_NUM1")
                    tempDR("RA042_MEI_NUM2") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNM_FIL_NUM2")
                    tempDR("RA042_MEI_NUM3") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNM_FIL_NUM3")
                    tempDR("RA042_MEI_NUM4") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNM_FIL_NUM4")
                    tempDR("RA042_MEI_NUM5") = ITZ09D.GetDouble(ITZ09D.p_oleRdr, "DNM_FIL_NUM5")

                    intI += 1

                    ' The row is added only after every column is set. An exception in the middle
                    ' of a row leaves earlier complete rows in dsTemp but not this one.
                    dsTemp.Tables(0).Rows.Add(tempDR)

                End While

                ITZ09D.p_oleRdr.Close()
                ITZ09D.p_oleRdr = Nothing

                ' Zero rows counts as failure and shows message 10. The handler then returns
                ' before disabling the form or opening a report.
                If intI = 0 Then
                    '該当するデータはありません。
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                    Return False
                End If

            Else
                ITZ09D.p_oleRdr.Close()
                ITZ09D.p_oleRdr = Nothing
            End If

        Catch exp As Exception
            ' The reader can be Nothing if the exception came before or during opening, hence the
            ' check before closing. The full exception text is shown to the user, and its message
            ' is logged under this method's name.
            If Not ITZ09D.p_oleRdr Is Nothing Then ITZ09D.p_oleRdr.Close()
            ITZ09D.p_oleRdr = Nothing
            MsgBox(exp.ToString)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", exp.Message)
            Return False
        End Try

        ITZ09D = Nothing

        Return True

    End Function

    '--------------------------------------------------------------------------------
    '機　能：データセットにデータを取得する
    '引　数：p_strSql : 取得データ用ＳＱＬ文
    '戻り値：True:取得成功、False:取得失敗
    '--------------------------------------------------------------------------------
    Public Function LPblnCreateDS_YOKO(ByVal strSQL As String) As Boolean

        ' Packs the grouped query rows into horizontal report rows. Consecutive input rows with
        ' the same product key share an output row, each taking the next numbered slot
        ' (RA044_MSE_CDn, RA044_MSE_NMn, RA044_SUn). A row is closed when the key changes or its
        ' slots are full. intI counts output rows; intL is the slot within the current row.
        Dim intI As Integer = 0
        Dim intL As Integer = 0
        Dim strTmp As String = String.Empty
        Dim strTmpCD As String = String.Empty

        Dim strMSE_CD As String
        Dim strMSE_NM As String
        Dim strSU As String

        Dim dsData As New DataSet
        Dim intcnt As Integer
        Dim dtTemp As New DataTable
        Dim dr() As DataRow

        Dim strDenNo As String
        Dim strTeiHtn As String
        Dim strHtnSu As String

        ' Slots per output row. It is set again inside the loop: 4 for chain modes 2, 3 and 6, and
        ' 16 for the others.
        Dim intMSGYONO As Integer = 16

        Dim dtSUM_SU As DataTable
        Dim drSUM_SU() As DataRow

        ' Per-key totals are fetched first. If that query throws, LPdtSUM_SU returns Nothing and
        ' rows are built without RA044_SUM_SU.
        dtSUM_SU = LPdtSUM_SU()

        dsTemp = Nothing
        dsTemp = New DataSet
        Dim ITZ09D As ClsITZ09D

        dsTemp.ReadXmlSchema(strSchemaPath)

        ' Unlike the reader path of LPblnCreateDS, OpenDataSet fills a whole DataTable named
        ' DENPYO. A copy of it is then walked by index.
        ITZ99Z.p_ITZ09D.OpenDataSet(dsData, "DENPYO", strSQL)
        dtTemp = dsData.Tables("DENPYO").Copy

        'データ取得（ ITZ09D.OpenDataSetを使用する場合、直接DS.Tablesを指定できない）
        ITZ09D = ITZ99Z.p_ITZ09D

        Try
            ' Select with no arguments returns every row of the copy; the key-change test below
            ' needs rows with equal keys to sit together, as the ORDER BY of LPstrMakeSQL_YOKO
            ' arranges.
            dr = dtTemp.Select
            For intcnt = 0 To dr.GetUpperBound(0)

                intL += 1

                ' strTmp keeps the previous row's key. On the first row it is empty, and the first
                ' row starts an output row anyway because intL is 1 and 1 Mod n = 1.
                strTmp = strTmpCD

                ' Keys are built from right-trimmed text, so padding differences do not split a
                ' group. Chain mode 2 keys on group, date, name and HSH_CD. Mode 3 keys on date,
                ' JAN code, spec and name. Mode 6 keys on group, date, product code, spec and
                ' name. Other modes key on date, product code, spec and name.
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                        '背番号
                        strTmpCD = GetString(dr(intcnt)("GRP_CD")) & GetString(dr(intcnt)("NOU_DT")) & GetString(dr(intcnt)("SHO_NM")) & GetString(dr(intcnt)("HSH_CD"))
                    Case 3
                        '品目名
                        strTmpCD = GetString(dr(intcnt)("NOU_DT")) & GetString(dr(intcnt)("JAN_CD")) & GetString(dr(intcnt)("SHO_KKK")) & GetString(dr(intcnt)("SHO_NM"))
                    Case 6
                        strTmpCD = GetString(dr(intcnt)("GRP_CD")) & GetString(dr(intcnt)("NOU_DT")) & GetString(dr(intcnt)("NOU_DT")) & GetString(dr(intcnt)("SHO_CD")) & GetString(dr(intcnt)("SHO_KKK")) & GetString(dr(intcnt)("SHO_NM"))

                    Case Else
                        '商品コード
                        strTmpCD = GetString(dr(intcnt)("NOU_DT")) & GetString(dr(intcnt)("SHO_CD")) & GetString(dr(intcnt)("SHO_KKK")) & GetString(dr(intcnt)("SHO_NM"))
                End Select


                '明細が15行は印字されたら強制改行
                Select Case ITZ99Z.p_intChainMod
                    Case 2

                        intMSGYONO = 4
                    Case 3

                        intMSGYONO = 4
                    Case 6

                        intMSGYONO = 4
                    Case Else

                        intMSGYONO = 16
                End Select

                ' A new output row starts when the slot counter wraps or the key changes. With 4
                ' slots, entries 1 to 4 of a key fill slots 1 to 4. Entry 5 gives intL 5, and 5
                ' Mod 4 = 1, so a continuation row starts and intL goes back to 1. With 16 slots
                ' the 17th entry wraps. A key change resets intL even if slots remain.
                If intL Mod intMSGYONO = 1 Or _
                                strTmpCD <> strTmp Then

                    '改行文字が現れたら、レコード追加・新規レコード作成
                    If intI > 0 Then
                        ' The previous row is added only now, when the next one begins. intI > 0
                        ' skips this on the first row, and the last open row is added after the
                        ' loop.
                        dsTemp.Tables(0).Rows.Add(tempDR)
                    End If

                    intI += 1

                    intL = 1

                    tempDR = dsTemp.Tables(0).NewRow()

                    ' Header fields are written on every output row, including continuation rows
                    ' of the same key.
                    tempDR("RA044_SYA_CD") = GetString(dr(intcnt)("SYA_CD"))
                    tempDR("RA044_TRI_CD") = GetString(dr(intcnt)("TRI_CD"))

                    Select Case ITZ99Z.p_intChainMod
                        ' Mode 6 takes TRI_NM1 for the name and puts TRI_NM3 into RA044_YOBI2;
                        ' other modes use the joined TRI_NM.
                        Case 6
                            tempDR("RA044_TRI_NM") = GetString(dr(intcnt)("TRI_NM1"))
                            tempDR("RA044_YOBI2") = GetString(dr(intcnt)("TRI_NM3"))
                        Case Else
                            tempDR("RA044_TRI_NM") = GetString(dr(intcnt)("TRI_NM"))
                    End Select

                    ' NOU_DT carries DNH_NOU_DT in chain mode 2 and DNH_TNH_DT otherwise, per the
                    ' query alias. Null or 0 prints blank.
                    If IsDBNull(dr(intcnt)("NOU_DT")) OrElse dr(intcnt)("NOU_DT") = 0 Then
                        tempDR("RA044_NOU_DT") = String.Empty
                    Else
                        tempDR("RA044_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(dr(intcnt)("NOU_DT"))
                    End If

                    ' Modes 2 and 6 show the group code in YOBI1. In mode 6 that code is the first
                    ' four characters of the store code, produced by the query.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            tempDR("RA044_YOBI1") = GetString(dr(intcnt)("GRP_CD"))
                        Case 6
                            tempDR("RA044_YOBI1") = GetString(dr(intcnt)("GRP_CD"))
                    End Select


                    '----2009/4/23 追加
                    If strTmpCD <> strTmp Then
                        ' Product details and the total are written only when the key changed. The
                        ' total is looked up by the same key parts, with single quotes doubled in
                        ' the text values. The first match is used; no match, or no totals table,
                        ' leaves RA044_SUM_SU unset.
                        If Not dtSUM_SU Is Nothing Then

                            Select Case ITZ99Z.p_intChainMod
                                Case 2
                                    drSUM_SU = dtSUM_SU.Select("NOU_DT_SUM = " & dr(intcnt)("NOU_DT") & "AND GRP_CD_SUM = '" & Replace(GetString(dr(intcnt)("GRP_CD")), "'", "''") & _
                                                                "' AND SHO_NM_SUM = '" & Replace(GetString(dr(intcnt)("SHO_NM")), "'", "''") & "' AND HSH_CD_SUM = '" & Replace(GetString(dr(intcnt)("HSH_CD")), "'", "''") & "'")

                                Case 3
                                    ' Mode 3 compares SHO_CD_SUM with JAN_CD because LPdtSUM_SU
                                    ' exposes DNM_JAN_CD under the SHO_CD_SUM name in that mode.
                                    drSUM_SU = dtSUM_SU.Select("NOU_DT_SUM = " & dr(intcnt)("NOU_DT") & "AND SHO_CD_SUM = '" & Replace(GetString(dr(intcnt)("JAN_CD")), "'", "''") & _
                                                                "' AND SHO_KKK_SUM = '" & Replace(GetString(dr(intcnt)("SHO_KKK")), "'", "''") & "' AND SHO_NM_SUM = '" & Replace(GetString(dr(intcnt)("SHO_NM")), "'", "''") & "'")
                                Case 6
                                    ' Mode 6 matches group, name and product code. Both queries
                                    ' derive the group as the four-character store-code prefix, so
                                    ' the values line up.
                                    drSUM_SU = dtSUM_SU.Select("NOU_DT_SUM = " & dr(intcnt)("NOU_DT") & "AND GRP_CD_SUM = '" & Replace(GetString(dr(intcnt)("GRP_CD")), "'", "''") & _
                                                                "' AND SHO_NM_SUM = '" & Replace(GetString(dr(intcnt)("SHO_NM")), "'", "''") & "' AND SHO_CD_SUM = '" & Replace(GetString(dr(intcnt)("SHO_CD")), "'", "''") & "'")

                                Case Else
                                    drSUM_SU = dtSUM_SU.Select("NOU_DT_SUM = " & dr(intcnt)("NOU_DT") & "AND SHO_CD_SUM = '" & Replace(GetString(dr(intcnt)("SHO_CD")), "'", "''") & _
                                                                "' AND SHO_KKK_SUM = '" & Replace(GetString(dr(intcnt)("SHO_KKK")), "'", "''") & "' AND SHO_NM_SUM = '" & Replace(GetString(dr(intcnt)("SHO_NM")), "'", "''") & "'")
                            End Select


                            If drSUM_SU.GetLength(0) <> 0 Then

                                Select Case ITZ99Z.p_intChainMod
                                    Case 2
                                        ' Mode 2 shows the summed DNM_TEI_SU and other modes the
                                        ' summed DNM_SU, the same quantity each slot shows below.
                                        tempDR("RA044_SUM_SU") = drSUM_SU(0)("DNM_TEI_SU")
                                    Case Else
                                        tempDR("RA044_SUM_SU") = drSUM_SU(0)("DNM_SU")
                                End Select

                            End If
                        End If

                        ' Product text and price columns are taken from the first input row of the
                        ' key; later rows of the same key do not change them.
                        tempDR("RA044_JAN_CD") = GetString(dr(intcnt)("JAN_CD"))
                        tempDR("RA044_SHO_CD") = GetString(dr(intcnt)("SHO_CD"))
                        tempDR("RA044_SHO_NM") = GetString(dr(intcnt)("SHO_NM"))
                        tempDR("RA044_SHO_KKK") = GetString(dr(intcnt)("SHO_KKK"))
                        tempDR("RA044_SHO_IRO") = GetString(dr(intcnt)("SHO_IRO"))
                        tempDR("RA044_SHO_SIZ") = GetString(dr(intcnt)("SHO_SIZ"))
                        tempDR("RA044_GEN_TAN") = GetDouble(dr(intcnt)("GEN_TAN"))
                        tempDR("RA044_GEN_GAK") = GetDouble(dr(intcnt)("GEN_GAK"))
                        tempDR("RA044_BAI_TAN") = GetDouble(dr(intcnt)("BAI_TAN"))
                        tempDR("RA044_BAI_GAK") = GetDouble(dr(intcnt)("BAI_GAK"))
                        ' YOBI3 defaults to FIL_CHR3, but mode 6 overwrites it with IRISU just
                        ' below.
                        tempDR("RA044_YOBI3") = GetString(dr(intcnt)("FIL_CHR3"))

                        ' Per-mode extras. Modes 2 and 3 put IRISU in YOBI2, and mode 2 also fills
                        ' HSH_CD. Mode 6 puts IRISU in YOBI3. Other modes copy FIL_CHR1 and
                        ' FIL_CHR2 into YOBI1 and YOBI2.
                        Select Case ITZ99Z.p_intChainMod
                            Case 2
                                tempDR("RA044_YOBI2") = GetDouble(dr(intcnt)("IRISU"))
                                tempDR("RA044_HSH_CD") = GetString(dr(intcnt)("HSH_CD"))
                            Case 3
                                tempDR("RA044_YOBI2") = GetDouble(dr(intcnt)("IRISU"))
                            Case 6
                                tempDR("RA044_YOBI3") = GetDouble(dr(intcnt)("IRISU"))
                            Case Else
                                tempDR("RA044_YOBI1") = GetString(dr(intcnt)("FIL_CHR1"))
                                tempDR("RA044_YOBI2") = GetString(dr(intcnt)("FIL_CHR2"))

                        End Select
                    Else
                        ' Continuation row for the same key, started because the slots ran out.
                        ' Product text is blanked and the four price columns are set to 0, so they
                        ' print once per key.
                        tempDR("RA044_JAN_CD") = String.Empty
                        tempDR("RA044_SHO_CD") = String.Empty
                        tempDR("RA044_HSH_CD") = String.Empty
                        tempDR("RA044_SHO_NM") = String.Empty
                        tempDR("RA044_SHO_KKK") = String.Empty
                        tempDR("RA044_SHO_IRO") = String.Empty
                        tempDR("RA044_SHO_SIZ") = String.Empty

                        Select Case ITZ99Z.p_intChainMod
                            ' In mode 2, YOBI1 keeps the group code set above; every other mode
                            ' clears it here, including mode 6.
                            Case 2

                            Case Else
                                tempDR("RA044_YOBI1") = String.Empty
                        End Select

                        tempDR("RA044_YOBI2") = String.Empty
                        tempDR("RA044_YOBI3") = String.Empty

                        tempDR("RA044_GEN_TAN") = 0.0#
                        tempDR("RA044_GEN_GAK") = 0.0#
                        tempDR("RA044_BAI_TAN") = 0.0#
                        tempDR("RA044_BAI_GAK") = 0.0#
                    End If

                End If

                ' Slot columns are addressed by name with intL appended. The schema must therefore
                ' define columns numbered from 1 up to the slot count, for example RA044_SU1 to
                ' RA044_SU4 for 4 slots; a missing column throws and ends the method through the
                ' Catch.
                strMSE_CD = "RA044_MSE_CD" & intL
                strMSE_NM = "RA044_MSE_NM" & intL
                strSU = "RA044_SU" & intL

                Select Case ITZ99Z.p_intChainMod
                    Case 6
                        ' Mode 6 drops the four-character group prefix and keeps the store code
                        ' from position 5. For example, ABCD123 shows as 123.
                        tempDR(strMSE_CD) = Mid(GetString(dr(intcnt)("MSE_CD")), 5)
                    Case Else
                        tempDR(strMSE_CD) = GetString(dr(intcnt)("MSE_CD"))
                End Select
                tempDR(strMSE_NM) = GetString(dr(intcnt)("MSE_NM"))

                Select Case ITZ99Z.p_intChainMod
                    Case 2
                        ' Mode 2 fills the slot from DNM_TEI_SU and other modes from DNM_SU, both
                        ' summed per group by the query.
                        tempDR(strSU) = GetDouble(dr(intcnt)("DNM_TEI_SU"))
                    Case Else
                        tempDR(strSU) = GetDouble(dr(intcnt)("DNM_SU"))

                End Select

                ' Modes 2, 3 and 6 also fill a slip number and a second quantity per slot. Mode 2
                ' puts TEI_HTN into RA044_TEI_HTNn, mode 3 puts HTN_SU into RA044_HTN_SUn, and
                ' mode 6 puts HTN_SU into RA044_TEI_HTNn. The query groups by slip number in these
                ' modes, so one store with two slips takes two slots.
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                        strDenNo = "RA044_DEN_NO" & intL
                        strTeiHtn = "RA044_TEI_HTN" & intL
                        tempDR(strDenNo) = GetString(dr(intcnt)("DEN_NO"))
                        tempDR(strTeiHtn) = GetDouble(dr(intcnt)("TEI_HTN"))
                    Case 3
                        strDenNo = "RA044_DEN_NO" & intL
                        strHtnSu = "RA044_HTN_SU" & intL
                        tempDR(strDenNo) = GetString(dr(intcnt)("DEN_NO"))
                        tempDR(strHtnSu) = GetDouble(dr(intcnt)("HTN_SU"))
                    Case 6
                        strDenNo = "RA044_DEN_NO" & intL
                        strHtnSu = "RA044_TEI_HTN" & intL
                        tempDR(strDenNo) = GetString(dr(intcnt)("DEN_NO"))
                        tempDR(strHtnSu) = GetDouble(dr(intcnt)("HTN_SU"))
                End Select


            Next

            dtTemp = Nothing

            ' With no input rows, intI stays 0 and message 10 is shown. Otherwise the last open
            ' row, not yet added by the loop, is added here.
            If intI = 0 Then
                '該当するデータはありません。
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                Return False

            Else
                dsTemp.Tables(0).Rows.Add(tempDR)
            End If

        Catch exp As Exception
            ' Any failure while building rows shows the exception, logs its message under this
            ' method's name and returns False. Rows already added stay in dsTemp.
            MsgBox(exp.ToString)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS_YOKO", exp.Message)
            Return False
        End Try

        Return True

    End Function

    '--------------------------------------------------------------------------------
    '機　能：帳票印刷処理（ドリルダウン画面の呼出）
    '引　数：intSyubetsu - 帳票種別
    '戻り値：True:印刷成功、False:印刷失敗
    '--------------------------------------------------------------------------------
    Public Function PrintReport(ByVal intSyubetsu As Integer) As Boolean

        ' Prints the rows already in dsTemp without the report window. intSyubetsu 1 selects
        ' RptITA042, 2 selects RptITA043, and any other value RptITA044. dsTemp must have been
        ' loaded with a matching schema by an earlier CreateDS call. This also overwrites
        ' strReportPath.
        Dim strOutCsvFileID As String

        Dim ItaDd As ClsITZ014

        Dim strFileName As String = ""
        Dim ValueReDR() As DataRow

        ' When dsTemp is Nothing no branch returns, so the function yields False, the Boolean
        ' default.
        If Not IsNothing(dsTemp) Then

            If intSyubetsu = 1 Then
                strOutCsvFileID = Me.strReportID1
            ElseIf intSyubetsu = 2 Then
                strOutCsvFileID = Me.strReportID2
            Else
                strOutCsvFileID = Me.strReportID3
            End If

            '(1)指定の帳票パスを取得する
            '(2)ドリルダウン帳票側から印刷処理をする場合は、帳票パスの取得を　
            '　 遠隔地ドリルダウン画面側にて実施してください。
            strReportPath = String.Empty
            ' Resolves the report file through the REPORT entry of the chosen ID, as the toolbar
            ' handler does. A failed lookup or a null VALUE leaves the path empty.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strOutCsvFileID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), ValueReDR) = True Then
                '取得出来た場合は、帳票パスにファイル名をセットする
                If Not IsDBNull(ValueReDR(0)("VALUE")) Then
                    strFileName = ValueReDR(0)("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strFileName)
                End If
            End If
            If strReportPath = String.Empty Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)  '帳票パス定義ファイルにエラーが発生しました
                ' A missing report path shows message 5 and returns False before ClsITZ014 is
                ' created.
                Return False
            End If

            '３）上記（２）の取得ファイルパス及び当処理済データセット
            '　 を引数に帳票作成画面（ドリルダウン画面）の呼出処理を実施
            ItaDd = New ClsITZ014(ITZ99Z)
            ' The result is whatever ClsITZ014.PrintReport returns; no stamping of DNH_PCK_DT
            ' happens on this path.
            ItaDd.PrepareReport(strReportPath, strOutCsvFileID, dsTemp)

            'ローカル印刷処理　開始
            If ItaDd.PrintReport = False Then
                Return False

                'ローカル印刷処理　終了
            Else
                Return True

            End If

        End If

    End Function


    '--------------------------------------------------------------------------------
    '機　能：入力チェック処理
    '引　数：なし
    '戻り値：True:エラー無し、False:エラー有り
    '--------------------------------------------------------------------------------
    Private Function LPblnDataCheck() As Boolean

        ' Controls with errors are gathered here. Each gets its message in Tag before it is added,
        ' and SetCtlError marks them all at once.
        Dim colErrCtl As New Collection

        'エラーコントロールクリア
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouhin)
        ' Earlier error marks are removed from both date combos first, so a mark does not linger
        ' after the user switches date type.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJyusin)

        ' Only the combo for the selected date type is checked; the other one may be blank.
        If rdoNouhin.Checked = True Then
            If Trim(cboNouhin.Text) = String.Empty Then
                cboNouhin.Tag = "納品日を指定して下さい"
                colErrCtl.Add(cboNouhin)
            Else
                ' Option indexes 0 to 3 are single-date modes with no end date, so no order check
                ' is needed. A later index means the option combo holds an end date. The start is
                ' then rejected when its text sorts after the end text, compared as strings.
                If cbo_Nouhinbi_OP.SelectedIndex = 0 Or cbo_Nouhinbi_OP.SelectedIndex = 1 Or cbo_Nouhinbi_OP.SelectedIndex = 2 Or cbo_Nouhinbi_OP.SelectedIndex = 3 Then
                    '期間指定がない場合、大小チェックをする必要はない
                ElseIf cboNouhin.Text > cbo_Nouhinbi_OP.Text Then
                    cboNouhin.Tag = "納品日は、開始日 <= 終了日で設定下さい"
                    colErrCtl.Add(cboNouhin)
                End If
            End If
        Else
            If Trim(cboJyusin.Text) = String.Empty Then
                cboJyusin.Tag = "受信日を指定して下さい"
                colErrCtl.Add(cboJyusin)
            Else
                ' Receipt dates follow the same rules as delivery dates: required start, and a
                ' string order check only when the option index is past 3.
                If cbo_Jusin_OP.SelectedIndex = 0 Or cbo_Jusin_OP.SelectedIndex = 1 Or cbo_Jusin_OP.SelectedIndex = 2 Or cbo_Jusin_OP.SelectedIndex = 3 Then
                    '期間指定がない場合、大小チェックをする必要はない
                ElseIf cboJyusin.Text > cbo_Jusin_OP.Text Then
                    cboJyusin.Tag = "受信日は、開始日 <= 終了日で設定下さい"
                    colErrCtl.Add(cboJyusin)
                End If
            End If

        End If

        Call ITZ99Z.p_ITZ09C.SetCtlError(colErrCtl)

        '不整合がある場合は終了
        If colErrCtl.Count = 0 Then
            ' True only when no control was collected; the caller then goes on to the schema
            ' lookup.
            Return True
        Else
            Return False
        End If

    End Function

#End Region   'Endregion "ツールバークリック時"

#Region "ＳＱＬ文作成"

    '--------------------------------------------------------------------------------
    '機　能：読込処理用のＳＱＬ文を作成する
    '引　数：なし
    '戻り値：作成したＳＱＬ文
    '--------------------------------------------------------------------------------
    Private Function LPstrMakeSQL() As String

        ' Builds the detail query: each matching header joined to its detail lines on seven key
        ' columns, filtered by chain, vendor, issue state, date and maker, and sorted per chain
        ' mode. LPblnUpdDNH reuses the slice from ' where ' to ' order by ', so those lowercase
        ' markers must stay as written. Every condition in that slice must reference ITTDNH only.
        Dim strSQL As String

        strSQL = "select "
        strSQL = strSQL & " ITTDNH.DNH_RCV_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TEL_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD, " & vbCrLf
        ' The three name parts are joined with spaces in SQL and read back as DNH_TRI_NM by
        ' LPblnCreateDS.
        strSQL = strSQL & " ITTDNH.DNH_TRI_NM1 & ' ' & ITTDNH.DNH_TRI_NM2 & ' ' & ITTDNH.DNH_TRI_NM3 as DNH_TRI_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SYA_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SYA_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_HAT_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BUN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BIKO, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BIN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_URI_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DAT_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR3, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR4, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR5, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM1, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM2, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM3, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM4, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM5, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_GRP_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_GRP_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_NOU_DT, " & vbCrLf

        strSQL = strSQL & " ITTDNM.DNM_GYO_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HSH_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_IRO, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_SIZ, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_IRISU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HTN_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TANI, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SU , " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GEN_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GEN_GAK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_BAI_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_BAI_GAK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_OPT_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR3, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR4, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR5, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM1, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM2, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM3, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM4, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM5, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HSH_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_HTN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_GEN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_BAI, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_OPT, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_GNK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_BIK " & vbCrLf

        ' The left join keeps headers with no detail lines; their detail columns come back null.
        strSQL = strSQL & " from ITTDNH left join ITTDNM " & vbCrLf
        strSQL = strSQL & " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        ' Chain and vendor codes come from ITZ99Z, with single quotes doubled before they are
        ' embedded.
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        ' Reissue selects slips that already have a DNH_PCK_DT, and unissued ones those without.
        ' LPblnUpdDNH fills that column after a print, so a stamped slip moves from the unissued
        ' set to the reissue set.
        If rdoReissue.Checked = True Then
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NOT NULL " & vbCrLf
        Else
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NULL " & vbCrLf
        End If

        '出荷日が入っている場合は、納品日になってもデータ作成しない
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf

        Dim resultDR() As DataRow

        ' Receipt-date mode. When the ITA04 option TARGET is 1, each condition matches DNH_RCV_DT
        ' or DNH_TEL_DT; any other value matches DNH_RCV_DT only. If GetConfInfo finds no option
        ' row, no date condition is added.
        If rdoJyusin.Checked = True Then
            '受信日(のみ）

            '-電話・ＦＡＸ受信フラグ参照によりSQL再構成
            If ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "ClsITA044", "TARGET", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA04"), resultDR) = True Then
                If CStr(resultDR(0)("Value")) = 1 Then
                    '-電話・ＦＡＸ受信日でも検索を行う場合
                    If cbo_Jusin_OP.SelectedIndex = 0 Then
                        '期間設定の未設定をチェック
                        strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                        ' Both sides are formatted to the same text pattern in SQL, so the
                        ' comparison is on text. The combo text goes through CDate first, and an
                        ' entry that does not parse as a date throws before the SQL is finished.
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                        strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf
                    ElseIf cbo_Jusin_OP.SelectedIndex = 1 Then
                        '終端のみが設定された場合
                        strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') <= "
                        ' Option 1 keeps dates up to the chosen one; options 2 and 3 both keep
                        ' dates from the chosen one onward and produce the same condition.
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                        strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') <= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf
                    ElseIf cbo_Jusin_OP.SelectedIndex = 2 Then
                        '開始のみが設定された場合
                        strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') >= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                        strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') >= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf
                    ElseIf cbo_Jusin_OP.SelectedIndex = 3 Then
                        '日付に対し、以降を設定された場合
                        strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') >= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                        strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') >= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf
                    Else
                        '期間設定
                        strSQL = strSQL & " and ((Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') >= "
                        ' Range mode: start from cboJyusin, end from cbo_Jusin_OP. By AND/OR
                        ' precedence the condition reads (receipt date in range) OR (telephone
                        ' date in range).
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                        strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') <= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cbo_Jusin_OP.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf
                        strSQL = strSQL & " or (Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') >= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf
                        strSQL = strSQL & " and Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') <= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cbo_Jusin_OP.Text) & "'),'yyyy/MM/dd hh:mm:ss')))" & vbCrLf
                    End If

                Else
                    '-電話・ＦＡＸ日付参照を行なわない場合
                    If cbo_Jusin_OP.SelectedIndex = 0 Then
                        '期間設定の未設定をチェック
                        strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                    ElseIf cbo_Jusin_OP.SelectedIndex = 1 Then
                        strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') <= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                    ElseIf cbo_Jusin_OP.SelectedIndex = 2 Then
                        strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') >= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                    ElseIf cbo_Jusin_OP.SelectedIndex = 3 Then
                        strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') >= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                    Else
                        ' Range without telephone dates: both start and end apply to DNH_RCV_DT
                        ' alone.
                        strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') >= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                        strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') <= "
                        strSQL = strSQL & "Format(CDATE('" & CDate(cbo_Jusin_OP.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                    End If
                End If
            End If

        Else
            '納品日(のみ）
            '2007/02/08 仕様変更
            Select Case ITZ99Z.p_intChainMod
                ' Delivery-date mode. Chain mode 2 always matches DNH_NOU_DT exactly, whatever the
                ' option. Other modes apply the option to DNH_TNH_DT. The combo text becomes an
                ' eight-digit yyyyMMdd number, compared numerically.
                Case 2
                    strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
                Case Else
                    '探査社のみが設定された場合
                    If cbo_Nouhinbi_OP.SelectedIndex = 0 Then
                        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
                        '終端のみが設定された場合
                    ElseIf cbo_Nouhinbi_OP.SelectedIndex = 1 Then
                        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT <= " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
                        '開始のみが設定された場合
                    ElseIf cbo_Nouhinbi_OP.SelectedIndex = 2 Then
                        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT >= " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
                        '日付に対し、以降を設定された場合
                    ElseIf cbo_Nouhinbi_OP.SelectedIndex = 3 Then
                        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT >= " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
                        '期間設定
                    Else
                        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT >= " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
                        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT <= " & Format(CDate(cbo_Nouhinbi_OP.Text), "yyyyMMdd") & vbCrLf
                    End If
            End Select

        End If

        ' Slips flagged in DNH_DEL_F are excluded here, as in the horizontal, total and list
        ' queries.
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        '第4引数指定の場合、相手系はすべてを検索
        If cboMakerCD.Text = "指定なし" Then
            ' Maker filter. The fixed '指定なし' item selects slips with an empty or null
            ' DNH_FIL_CHR2; a blank selection adds no filter; any other text must match exactly.
            ' LPblnSetcboDate puts the blank and '指定なし' items at the top of that combo.
            strSQL = strSQL & " AND (ITTDNH.DNH_FIL_CHR2 = '' OR ITTDNH.DNH_FIL_CHR2 IS NULL)" & vbCrLf
        ElseIf cboMakerCD.Text <> String.Empty Then
            strSQL = strSQL & " AND ITTDNH.DNH_FIL_CHR2 = '" & Replace(cboMakerCD.Text, "'", "''") & "'" & vbCrLf
        End If

        ' Sort order per chain mode. Mode 8 has an order of its own here, while the horizontal and
        ' total queries handle only modes 2, 3 and 6 separately.
        Select Case ITZ99Z.p_intChainMod

            Case 2
                strSQL = strSQL & " order by ITTDNH.DNH_NOU_DT,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_HSH_CD" & vbCrLf

            Case 3
                strSQL = strSQL & " order by ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_JAN_CD,ITTDNH.DNH_DEN_NO " & vbCrLf

            Case 6

                strSQL = strSQL & " order by ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TRI_NM3,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_DEN_NO " & vbCrLf

            Case 8
                strSQL = strSQL & " order by ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_JAN_CD,ITTDNH.DNH_FIL_CHR1 " & vbCrLf

            Case Else
                strSQL = strSQL & " order by ITTDNH.DNH_MSE_CD,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_DEN_NO " & vbCrLf

        End Select

        Return strSQL

    End Function

    '--------------------------------------------------------------------------------
    '機　能：　ＳＱＬ文を作成する（横持ち）
    '引　数：　なし
    '戻り値：　作成したＳＱＬ文
    '--------------------------------------------------------------------------------
    Private Function LPstrMakeSQL_YOKO() As String

        ' Builds the grouped query for the horizontal layout. Rows are grouped by date, spec,
        ' name, product code, store and DNH_FIL_NUM2, plus the per-mode columns, with quantities
        ' summed. LPblnUpdDNH cuts out the slice from ' WHERE ' to ' GROUP BY ', so those
        ' uppercase markers must stay, and every condition in it must reference ITTDNH only.
        Dim strSQL As String


        strSQL = "select "
        strSQL = strSQL & " MAX(ITTDNH.DNH_SYA_CD) AS SYA_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_CD) AS TRI_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM1) & ' ' & MAX(ITTDNH.DNH_TRI_NM2) & ' ' & MAX(ITTDNH.DNH_TRI_NM3)as TRI_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD AS MSE_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_MSE_NM) AS MSE_NM, " & vbCrLf
        ' Both date columns are exposed as NOU_DT, so the row builder reads one name: DNH_NOU_DT
        ' for chain mode 2, DNH_TNH_DT otherwise.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " ITTDNH.DNH_NOU_DT AS NOU_DT, " & vbCrLf
            Case Else
                strSQL = strSQL & " ITTDNH.DNH_TNH_DT AS NOU_DT, " & vbCrLf
        End Select
        strSQL = strSQL & " MAX(ITTDNM.DNM_JAN_CD) AS JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD AS SHO_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM AS SHO_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK AS SHO_KKK, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_IRO) AS SHO_IRO, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_SIZ) AS SHO_SIZ, " & vbCrLf
        ' SUM merges detail lines that fall into one group. For example, two lines of 3 and 5 for
        ' the same store and product give DNM_SU 8 in that slot.
        strSQL = strSQL & " SUM(ITTDNM.DNM_SU) AS DNM_SU , " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_GEN_TAN) AS GEN_TAN, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_GEN_GAK) AS GEN_GAK, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_BAI_TAN) AS BAI_TAN, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_BAI_GAK) AS BAI_GAK," & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR1) AS FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR2) AS FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR3) AS FIL_CHR3 " & vbCrLf

        ' Each per-mode block starts with a comma because the common list ends without one. Mode 6
        ' derives GRP_CD from the first four characters of the store code.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " , " & vbCrLf
                strSQL = strSQL & " SUM(ITTDNM.DNM_TEI_SU) AS DNM_TEI_SU , " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNH.DNH_GRP_CD) AS GRP_CD, " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNM.DNM_HSH_CD) AS HSH_CD, " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbCrLf
                strSQL = strSQL & " SUM(ITTDNM.DNM_TEI_HTN) AS TEI_HTN, " & vbCrLf
                strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DEN_NO " & vbCrLf
            Case 3
                strSQL = strSQL & " , " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNM.DNM_HTN_SU) AS HTN_SU, " & vbCrLf
                strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DEN_NO " & vbCrLf
            Case 6
                strSQL = strSQL & " , " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM1) AS TRI_NM1, " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM3) AS TRI_NM3, " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbCrLf
                strSQL = strSQL & " MAX(mid(ITTDNH.DNH_MSE_CD,1,4)) AS GRP_CD, " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNM.DNM_HTN_SU) AS HTN_SU, " & vbCrLf
                strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DEN_NO " & vbCrLf
        End Select

        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM " & vbCrLf
        strSQL = strSQL & " ON  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        If rdoReissue.Checked = True Then
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NOT NULL " & vbCrLf
        Else
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NULL " & vbCrLf
        End If

        '出荷日が入っている場合は、納品日になってもデータ作成しない
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf

        ' Unlike the detail query, only an exact receipt date or delivery date is applied here.
        ' The option combos and the maker combo have no effect on the horizontal layout.
        If rdoJyusin.Checked = True Then
            Dim ITZ09E As ClsITZ09E
            Dim resultDR() As DataRow

            ITZ09E = ITZ99Z.p_ITZ09E

            '-電話・ＦＡＸ受信フラグ参照によりSQL再構成
            If ITZ09E.GetConfInfo("OPTION", "ClsITA044", "TARGET", ITZ09E.p_dsFuncConf.Tables("ITA04"), resultDR) = True Then
                If CStr(resultDR(0)("Value")) = 1 Then
                    '-電話・ＦＡＸ受信日でも検索を行う場合
                    strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                    strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf
                Else
                    '-電話・ＦＡＸ日付参照を行なわない場合
                    strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                End If
            End If

        Else
            '納品日(のみ）
            '2007/02/08 仕様変更
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
                Case Else
                    strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
            End Select

        End If

        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        ' Every non-aggregated select column has to appear in GROUP BY. The slip number is
        ' included for modes 2, 3 and 6, which is why one store can fill several slots.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_NOU_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbCrLf
                strSQL = strSQL & " ,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_TEI_HTN,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD " & vbCrLf
            Case 3
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_JAN_CD,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbCrLf
                strSQL = strSQL & " ,ITTDNH.DNH_DEN_NO " & vbCrLf
            Case 6
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,mid(ITTDNH.DNH_MSE_CD,1,4),ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbCrLf
                strSQL = strSQL & " ,ITTDNH.DNH_DEN_NO " & vbCrLf
            Case Else
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbCrLf
        End Select

        ' The ORDER BY keeps each product key together, as the key test in LPblnCreateDS_YOKO
        ' requires, and puts the store code last, so slots fill in store order.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_NOU_DT,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD,ITTDNM.DNM_SHO_NM,ITTDNH.DNH_MSE_CD " & vbCrLf
            Case 3
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_JAN_CD,ITTDNM.DNM_SHO_CD,DNH_FIL_NUM2,ITTDNH.DNH_MSE_CD " & vbCrLf
            Case 6
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_TNH_DT,mid(ITTDNH.DNH_MSE_CD,1,4),ITTDNM.DNM_SHO_CD,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,DNH_FIL_NUM2,ITTDNH.DNH_MSE_CD " & vbCrLf
            Case Else
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,DNH_FIL_NUM2,ITTDNH.DNH_MSE_CD " & vbCrLf
        End Select

        Return strSQL

    End Function

    ''' <summary>
    ''' Returns per-key quantity totals without the store split. It uses the same issue-state,
    ''' shipped, date and deleted filters as LPstrMakeSQL_YOKO, so each total covers the stores
    ''' spread over that product's slots.
    ''' </summary>
    Private Function LPdtSUM_SU() As DataTable
        'ヘッダーキー内での発注数の合計を出す

        Dim dsDendataSUM As New DataSet
        Dim dtTemp As DataTable
        Dim strSQL As String
        Dim ITZ09E As ClsITZ09E

        strSQL = "SELECT "
        strSQL = strSQL & " SUM(ITTDNM.DNM_SU) AS DNM_SU, " & vbCrLf
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " ITTDNH.DNH_NOU_DT AS NOU_DT_SUM, " & vbCrLf
            Case Else
                strSQL = strSQL & " ITTDNH.DNH_TNH_DT AS NOU_DT_SUM, " & vbCrLf
        End Select

        ' Mode 3 totals by JAN code, exposed under the SHO_CD_SUM name that the lookup in
        ' LPblnCreateDS_YOKO compares with JAN_CD.
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & " ITTDNM.DNM_JAN_CD AS SHO_CD_SUM, " & vbCrLf
            Case Else
                strSQL = strSQL & " ITTDNM.DNM_SHO_CD AS SHO_CD_SUM, " & vbCrLf
        End Select

        strSQL = strSQL & " ITTDNM.DNM_SHO_NM AS SHO_NM_SUM, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK AS SHO_KKK_SUM " & vbCrLf

        ' Mode 2 adds group and HSH_CD keys plus a DNM_TEI_SU total. Mode 6 adds the
        ' four-character store prefix as GRP_CD_SUM.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " , " & vbCrLf
                strSQL = strSQL & " ITTDNH.DNH_GRP_CD AS GRP_CD_SUM, " & vbCrLf
                strSQL = strSQL & " ITTDNM.DNM_HSH_CD AS HSH_CD_SUM, " & vbCrLf
                strSQL = strSQL & " SUM(ITTDNM.DNM_TEI_SU) AS DNM_TEI_SU " & vbCrLf
            Case 6
                strSQL = strSQL & " , mid(ITTDNH.DNH_MSE_CD,1,4) AS GRP_CD_SUM " & vbCrLf
        End Select

        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM " & vbCrLf
        strSQL = strSQL & " ON  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        If rdoReissue.Checked = True Then
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NOT NULL " & vbCrLf
        Else
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NULL " & vbCrLf
        End If
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf

        If rdoJyusin.Checked = True Then
            '-電話・ＦＡＸ受信フラグ参照によりSQL再構成
            Dim resultDR() As DataRow
            ITZ09E = ITZ99Z.p_ITZ09E
            If ITZ09E.GetConfInfo("OPTION", "ClsITA044", "TARGET", ITZ09E.p_dsFuncConf.Tables("ITA04"), resultDR) = True Then
                If CStr(resultDR(0)("Value")) = 1 Then
                    '-電話・ＦＡＸ受信日でも検索を行う場合
                    strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                    strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf
                Else
                    '-電話・ＦＡＸ日付参照を行なわない場合
                    strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                End If
            End If

        Else
            '納品日(のみ）
            '2007/02/08 仕様変更
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
                Case Else
                    strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
            End Select

        End If

        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_NOU_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD " & vbCrLf
                strSQL = strSQL & " ,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD " & vbCrLf
            Case 3
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_JAN_CD " & vbCrLf
            Case 6
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD " & vbCrLf
                strSQL = strSQL & " ,mid(ITTDNH.DNH_MSE_CD,1,4) " & vbCrLf
            Case Else
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD " & vbCrLf
        End Select

        Try
            ' On an exception, message 91 is shown, the error is logged, and Nothing is returned.
            ' The caller carries on and leaves the totals blank.
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDendataSUM, "DEN_SUM", strSQL)
        Catch ex As Exception
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "発注数合計の算出取得に失敗しました。", Me.Text)
            ITZ99Z.WriteLog(Me.Text, "LPdtSUM_SU", ex.Message)
            Return Nothing
        End Try

        ' A copy of the DEN_SUM table is returned, detached from the local DataSet.
        dtTemp = dsDendataSUM.Tables("DEN_SUM").Copy

        Return dtTemp

    End Function

    ''' <summary>
    ''' Stamps DNH_PCK_DT with strNow on every header matching the print criteria, using the WHERE
    ''' part of whichever query the chosen layout used.
    ''' </summary>
    Private Function LPblnUpdDNH() As Boolean

        Dim strUpdDNH As String
        strUpdDNH = "update ITTDNH set "
        strUpdDNH = strUpdDNH & "DNH_PCK_DT = '" & strNow & "'"

        ' The WHERE part of the print query is used, so only the printed slips are stamped.
        Dim strSel As String
        If rdoMseyoko.Checked = True Then
            strSel = LPstrMakeSQL_YOKO()
            ' Mid starts at the position of ' WHERE ' and takes (position of ' GROUP BY ' minus
            ' that position) characters, so the slice stops just before GROUP BY. For example,
            ' with WHERE at 900 and GROUP BY at 1500, the 600 characters from 900 onward are
            ' appended.
            strUpdDNH = strUpdDNH & Mid(strSel, InStr(strSel, " WHERE "), InStr(strSel, " GROUP BY ") - InStr(strSel, " WHERE ")) & vbCrLf
        Else
            strSel = LPstrMakeSQL()
            ' Detail layout: the slice from ' where ' up to ' order by ', which includes the
            ' option range and maker conditions.
            strUpdDNH = strUpdDNH & Mid(strSel, InStr(strSel, " where "), InStr(strSel, " order by ") - InStr(strSel, " where ")) & vbCrLf
        End If

        ' Returns Execute's result; on False the toolbar handler shows message 91.
        If ITZ99Z.p_ITZ09D.Execute(strUpdDNH) = True Then
            Return True
        Else
            Return False

        End If
    End Function
    '--------------------------------------------------------------------------------
    '機能：該当チェーン・該当ベンダの受信日をHPに設定する
    '　　　第一コンボボックスには、受信日のみを
    '　　　第二コンボボックスには、受信日とオプショナル指定日を設定する
    '　　　第一・二コンボボックスは比較コンボで種類は同じではない
    '引数：なし
    '戻り値：なし
    '--------------------------------------------------------------------------------
    Private Sub LPblnSetcboDate()
        '■第一コンボ: cboJyusin　設定箇所
        Dim strSQL As String
        ' Distinct receipt dates of live, unshipped slips for this chain and vendor.
        strSQL = " SELECT DISTINCT ITTDNH.DNH_RCV_DT as RCV_DT " & vbCrLf
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_RCV_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        'オブジェクトの定義と初期化
        Dim strSetArray() As Object = {New Object}
        ' Index 0 is a blank entry of spaces, so the list always offers an empty choice, and dates
        ' start at index 1.
        strSetArray(0) = "         "

        Dim rsDendata As ITZP.ClsITZ09D

        Dim lngcnt As Integer = 0
        Dim i As Integer

        rsDendata = ITZ99Z.p_ITZ09D
        ' Each date grows the array by one slot, so lngcnt is both the last index and the number
        ' of dates loaded.
        If rsDendata.OpenReader(rsDendata.p_oleRdr, strSQL) Then
            '読込データ内容の表示
            While (rsDendata.p_oleRdr.Read)
                lngcnt = lngcnt + 1
                ReDim Preserve strSetArray(lngcnt)
                strSetArray(lngcnt) = New Object
                strSetArray(lngcnt) = rsDendata.GetString(rsDendata.p_oleRdr, "RCV_DT")
            End While
        End If

        ' The reader is closed outside the If, so the shared slot is free before the next
        ' OpenReader below.
        rsDendata.p_oleRdr.Close()
        rsDendata = Nothing

        Dim resulrDR() As DataRow
        Dim ITZ09E As ClsITZ09E
        ITZ09E = ITZ99Z.p_ITZ09E

        If ITZ09E.GetConfInfo("OPTION", "ClsITA044", "TARGET", ITZ09E.p_dsFuncConf.Tables("ITA04"), resulrDR) = True Then

            ' When the ITA04 option TARGET is 1, telephone dates are merged in, matching the
            ' receipt-or-telephone conditions in the query builders.
            If CStr(resulrDR(0)("Value")) = 1 Then
                strSQL = " SELECT DISTINCT ITTDNH.DNH_TEL_DT as TEL_DT " & vbCrLf
                strSQL = strSQL & " FROM ITTDNH " & vbCrLf
                strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & " and ITTDNH.DNH_TEL_DT IS NOT NULL " & vbCrLf
                strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
                strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & vbCrLf

                Dim ds2 As ITZP.ClsITZ09D
                ds2 = ITZ99Z.p_ITZ09D
                If ds2.OpenReader(ds2.p_oleRdr, strSQL) Then
                    '読込データ内容の表示
                    While (ds2.p_oleRdr.Read)

                        ' Linear duplicate check against every entry added so far; a match jumps
                        ' to NEXTLOOP and skips the add. For example, with blank, A and B in the
                        ' list, a telephone date B is skipped and C is appended at index 3.
                        For i = 1 To lngcnt
                            If strSetArray(i) = ds2.GetString(ds2.p_oleRdr, "TEL_DT") Then

                                GoTo NEXTLOOP

                            End If
                        Next

                        lngcnt = lngcnt + 1
                        ReDim Preserve strSetArray(lngcnt)
                        strSetArray(lngcnt) = New Object
                        strSetArray(lngcnt) = ds2.GetString(ds2.p_oleRdr, "TEL_DT")

NEXTLOOP:
                    End While

                End If

                ds2.p_oleRdr.Close()
                ds2 = Nothing

            End If


        End If

        ' cboJyusin is cleared before filling, but cbo_Jusin_OP is not, so any items it already
        ' holds stay ahead of the dates. Each combo gets its own copy of the array.
        cboJyusin.Items.Clear()
        cboJyusin.Items.AddRange(strSetArray.Clone)
        cbo_Jusin_OP.Items.AddRange(strSetArray.Clone)

        '■第二コンボボックス: cboNouhin　への要素設定
        '2007/02/11　納品日も納品日は開始・終端・期間設定ができる
        '第二コンボ: cboNouhin　設定（納品日うち、最も古い納品日）
        If ITZ99Z.p_intChainMod = 2 Then
            ' Delivery dates are built in SQL as yyyy/MM/dd from the eight-digit date column:
            ' DNH_NOU_DT in chain mode 2, DNH_TNH_DT otherwise. These are the same columns the
            ' query builders filter on.
            strSQL = ""
            strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_NOU_DT,1,4) & '/' &" & vbCrLf
            strSQL = strSQL & " Mid(ITTDNH.DNH_NOU_DT,5,2) & '/' &" & vbCrLf
            strSQL = strSQL & " Mid(ITTDNH.DNH_NOU_DT,7,2) as NOU_DT " & vbCrLf
            strSQL = strSQL & " FROM ITTDNH " & vbCrLf
            strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
            strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        Else
            strSQL = ""
            strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
            strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
            strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
            strSQL = strSQL & " FROM ITTDNH " & vbCrLf
            strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
            strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        End If
        ITZ99Z.p_ITZ09G.GetCboString(strSetArray, 0, strSQL, True)
        ' When strSetArray comes back with no elements the method ends here, so neither the
        ' delivery-date combos nor the maker combo are filled.
        If strSetArray.GetLength(0) = 0 Then
            Exit Sub
        Else
            cboNouhin.Items.Clear()
            cboNouhin.Items.AddRange(strSetArray.Clone)
            cbo_Nouhinbi_OP.Items.AddRange(strSetArray.Clone)
        End If


        strSQL = ""
        strSQL = strSQL & " SELECT DISTINCT ITTDNH.DNH_FIL_CHR2" & vbCrLf
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' Distinct non-empty maker values from live, unshipped slips; the array is set to Nothing
        ' before it is reused for this list.
        strSQL = strSQL & " and ITTDNH.DNH_FIL_CHR2 <> ''"

        strSetArray = Nothing
        ITZ99Z.p_ITZ09G.GetCboString(strSetArray, 0, strSQL, False)
        ' An empty result leaves the maker combo as it was. A single empty value gives only the
        ' blank and '指定なし' items. Otherwise the values follow those two fixed items, which
        ' LPstrMakeSQL treats as no filter and as empty-maker.
        If strSetArray.GetLength(0) = 0 Then
        Else
            If strSetArray.GetLength(0) = 1 AndAlso strSetArray.GetValue(0) = "" Then
                cboMakerCD.Items.Clear()
                cboMakerCD.Items.Add("")
                cboMakerCD.Items.Add("指定なし")

            Else
                cboMakerCD.Items.Clear()
                cboMakerCD.Items.Add("")
                cboMakerCD.Items.Add("指定なし")
                cboMakerCD.Items.AddRange(strSetArray.Clone)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Converts a DataRow value for the horizontal builder. DBNull gives 0; anything else goes
    ''' through Val, which reads the leading numeric part, so '12 ' gives 12 and 'abc' gives 0.
    ''' </summary>
    Public Function GetDouble(ByVal objTarget As Object) As Double

        If IsDBNull(objTarget) = True Then

            Return 0.0#

        Else

            Return Val(objTarget)

        End If

    End Function

    ''' <summary>
    ''' DBNull gives an empty string, and other values lose trailing spaces, so 'AB  ' becomes 'AB'.
    ''' This lets keys built from padded columns compare equal.
    ''' </summary>
    Public Function GetString(ByVal objTarget As Object) As String

        If IsDBNull(objTarget) = True Then

            Return String.Empty

        Else

            Return RTrim(objTarget)

        End If

    End Function


#End Region   'Endregion "ＳＱＬ文作成"

End Class

''' <summary>
''' Windows form that prints pick lists of order slips, meaning ITTDNH headers left-joined to ITTDNM
''' lines, for the chain and vendor codes held in ITZ99Z. Slips are filtered by a receive or
''' delivery date picked from two combo boxes, and by whether they already carry a pick timestamp.
''' On load it fills the date combos from the database. A toolbar click then validates the input and
''' looks up a schema and a report file in the system configuration. It builds dsTemp with one of
''' the LPstrMakeSQL* queries through LPblnCreateDS or LPblnCreateDS_YOKO, and hands dsTemp to
''' ClsITZ014 for preview or printing. After a confirmed print of unissued slips, LPblnUpdDNH writes
''' strNow into DNH_PCK_DT, so those slips move to the reissue set; p_intChainMod switches columns,
''' sort orders, row keys and row widths throughout.
''' </summary>
Public Class ClsITA041
    Inherits ITZP.ClsITZ013

#Region "定数と変数"

    '--クラス間渡し情報
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITA099 As ClsITA099

    '--レポート格納パス
    Private strReportPath As String

    '--レポートＩＤ
    Private strReportID1 As String = "RptITA042"
    ''' <summary>
    ''' RptITA042 (ID1) is the by-store report and RptITA043 the by-product report. The by-product
    ''' report has no schema lookup of its own: its dataset is always built with RptITA042's schema.
    ''' </summary>
    Private strReportID2 As String = "RptITA043"
    ''' <summary>
    ''' RptITA044 serves the store-across layout (rdoMseyoko) for both schema and report file, and
    ''' is also the report used when neither rdoMise nor rdoShohin is checked.
    ''' </summary>
    Private strReportID3 As String = "RptITA044"

    '--レポートスキーマ
    Private strSchemaPath As String

    '--印刷用データセット
    Public dsTemp As New DataSet

    '--印刷データテーブルのデータ行
    Public tempDR As DataRow

    '--現在日時
    Private strNow As String

    ''' <summary>
    ''' Path appended to the application folder found in checkCenterCorrespond; whether this file
    ''' exists is all that switches the mode 3 URI_KBN handling in every query and builder.
    ''' </summary>
    Private Const strCheckCenter As String = "\conf\CenterCorrespond.xml"

#End Region


#Region "Sub&Function"

    '********************************************************************
    '機能：コンストラクタ
    '引数：なし
    '戻値：なし
    '機能説明：
    '備考：
    '********************************************************************
    Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        '空のコンストラクタのため、クラス間渡し情報領域を作成する
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITA099 = New ClsITA099
    End Sub

    ''' <summary>
    ''' Used when another screen opens this form: the passed ITZ99Z supplies the chain code, vendor
    ''' code, chain mode, paths and configuration data that every query and lookup below reads.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)

        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        '引数ありのコンストラクタのため、クラス間渡し情報を引き継ぐ
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
    End Sub

    '********************************************************************
    '機能:フォームロードイベント
    '引数:e（イベントクラス）
    '戻値:なし
    '機能説明：
    '技術参照：
    '備考：
    '********************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Call MyBase.OnLoad(e)

        '戻るボタンは不要
        Me.tbbHome.Enabled = False
        Me.tbbHome.ToolTipText = ""
        Me.tbbSave.Visible = False

        '初期処理
        With ITZ99Z.p_ITZ09E
            ' GetConfFile loads the ITAP/ITA04 settings. On failure the form still opens, but the
            ' date combos are never filled and no start entry is written to the operation history.
            If .GetConfFile("ITAP", "ITA04") Then
                'システム情報を各コントロールにセットする
                Call .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))
                Call .SetCtlProp(Me.Name, Me.grpCriteria, .p_dsFuncConf.Tables(0))
                Call .SetCtlProp(Me.Name, Me.grpSyubetsu, .p_dsFuncConf.Tables(0))
                Call .SetCtlProp(Me.Name, Me.grpReissue, .p_dsFuncConf.Tables(0))
                Call .SetCtlProp(Me.Name, Me.rdoJyusin, .p_dsFuncConf.Tables(0))
                Call .SetCtlProp(Me.Name, Me.rdoNouhin, .p_dsFuncConf.Tables(0))
                Call .SetCtlProp(Me.Name, Me.rdoMise, .p_dsFuncConf.Tables(0))
                Call .SetCtlProp(Me.Name, Me.rdoShohin, .p_dsFuncConf.Tables(0))
                Call .SetCtlProp(Me.Name, Me.rdoUnissue, .p_dsFuncConf.Tables(0))
                Call .SetCtlProp(Me.Name, Me.rdoReissue, .p_dsFuncConf.Tables(0))
                Call .SetCtlProp(Me.Name, Me.rdoMseyoko, .p_dsFuncConf.Tables(0))
            Else
                Exit Sub
            End If
        End With

        'ログイン画面を非表示にする
        Me.tbbHome.Visible = False

        'フォームの初期化処理
        Call LP_InitForm()

        '表示を更新
        Me.Refresh()

        ' Pairs with the end entry written in OnClosed; both use the form name from GetFormName
        ' followed by a start or end suffix.
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) + "開始")

    End Sub

    '********************************************************************
    '機能:画面表示の初期処理を行う
    '引数:なし
    '戻値:なし
    '機能説明:
    '技術参照：
    '備考：
    '********************************************************************
    Private Sub LP_InitForm()

        'カレンダーをセット
        Call LPblnSetcboDate()

    End Sub

    '********************************************************************
    '機能：フォームクロースイベント
    '引数：なし
    '戻値：なし
    '機能説明：
    '技術参照：
    '備考：
    '********************************************************************
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
    End Sub

    '********************************************************************
    '機能：フォームクロースドイベント
    '引数：なし
    '戻値：なし
    '機能説明：
    '技術参照：
    '備考：
    '********************************************************************
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

        ' Releases the ITA04 settings loaded in OnLoad, before the closing entry is written to the
        ' operation history.
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA04")
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                               ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                               ITZ99Z.p_ITZ09C.GetFormName(Me), _
                               ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")

    End Sub


    '********************************************************************
    '機能:ツールバーボタンイベント
    '引数:sender（イベント発生元）、e（イベントクラス）
    '戻値:なし
    '機能説明：
    '技術参照：
    '備考：
    '********************************************************************
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        Dim strRptID As String
        Dim objReport As ITZP.ClsITZ014
        Dim dr() As DataRow
        Dim strFieldKey As String = ""

        ' Both toolbars raise this handler, so the sender's control name decides whether the form
        ' closes or a print starts.
        With CType(sender, Control)
            '終了ボタンが押された場合
            Select Case .Name
                Case "ctlToolBar_Exit"
                    ' After Close, control still falls through to the Me.Enabled = True line at
                    ' the end of the handler.
                    Me.Close()
                Case "ctlToolBar"
                    With e
                        ' Only buttons at index 2 and 3 act. Index 3 opens a preview dialog and
                        ' index 2 prints straight away; both first go through the same build
                        ' steps.
                        Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                            Case 2, 3
                                ' strNow is captured before any check, so LPblnUpdDNH later stamps
                                ' the time of this click. When the formatted year is shorter than
                                ' four characters, the date part is rebuilt through GetSeireki
                                ' with the p_dsiTeranConf table and EditDateSrash, and the time is
                                ' appended after a space.
                                If CStr(Format(System.DateTime.Now, "yyyy")).Length < 4 Then
                                    strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")
                                Else
                                    strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
                                End If
                                'データチェック
                                If LPblnDataCheck() = False Then Exit Sub

                                ' The schema follows the layout. Store-across uses RptITA044's
                                ' schema; every other choice uses RptITA042's schema, including
                                ' the by-product report picked further down.
                                Select Case rdoMseyoko.Checked = True
                                    Case True
                                        strRptID = strReportID3
                                    Case False
                                        strRptID = strReportID1
                                End Select

                                '印刷用スキーマパス取得
                                strSchemaPath = String.Empty
                                ' GetConfInfo looks up REPORT/<id>/SCHEMA in the system
                                ' configuration and returns matching rows in dr. Only the first
                                ' row's VALUE is used, joined onto p_strSchemaPath.
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strRptID, "SCHEMA", _
                                                               ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                                               dr) Then
                                    If Not IsDBNull(dr(0).Item("VALUE")) Then
                                        strFieldKey = CStr(dr(0).Item("VALUE"))
                                        strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strFieldKey)
                                    End If
                                End If

                                ' A missing entry or a DBNull VALUE both leave the path empty. The
                                ' handler then stops with message 4 before any query runs or the
                                ' form is disabled.
                                If strSchemaPath = String.Empty Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                                    Exit Sub
                                End If

                                '印刷用データセット生成処理
                                Select Case rdoMseyoko.Checked = True
                                    Case True
                                        ' The store-across layout uses the grouped query and the
                                        ' slot-filling builder. Both builders read strSchemaPath,
                                        ' so the schema lookup above must run first.
                                        If LPblnCreateDS_YOKO(LPstrMakeSQL_YOKO) = False Then
                                            Exit Sub
                                        End If
                                    Case False
                                        'チェーン区分3は請求日、それ以外は納品日で絞込み
                                        Select Case ITZ99Z.p_intChainMod
                                            ' Mode 3 must use LPstrMakeSQL_Summit. For that mode
                                            ' LPblnCreateDS reads MSE_FIL_CHR1, MSE_FIL_CHR2 and
                                            ' DNH_URI_KBN, and only that query selects them.
                                            Case 3
                                                '手動対応（表示は納品日だがこのプログラムは請求日）
                                                If LPblnCreateDS(LPstrMakeSQL_Summit) = False Then
                                                    Exit Sub
                                                End If
                                            Case Else
                                                If LPblnCreateDS(LPstrMakeSQL) = False Then
                                                    Exit Sub
                                                End If
                                        End Select
                                End Select

                                ' The form stays disabled while the report is prepared and shown.
                                ' No path between here and the last line of the handler exits
                                ' early, so the form is always re-enabled there.
                                Me.Enabled = False

                                '印刷用レポートファイル取得
                                Select Case rdoMise.Checked = True
                                    Case True
                                        strRptID = strReportID1
                                    Case False
                                        Select Case rdoShohin.Checked = True
                                            Case True
                                                strRptID = strReportID2
                                            Case False
                                                strRptID = strReportID3
                                        End Select
                                End Select
                                strReportPath = String.Empty

                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strRptID, "REPORT", _
                                                               ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                                               dr) Then
                                    If Not IsDBNull(dr(0).Item("VALUE")) Then
                                        strFieldKey = CStr(dr(0).Item("VALUE"))
                                        strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strFieldKey)
                                    End If
                                End If

                                ' Without a report path the handler shows message 5 and prints
                                ' nothing; dsTemp keeps the data just built.
                                If strReportPath = String.Empty Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                                Else

                                    '印刷処理
                                    objReport = _
                                        New ITZP.ClsITZ014(Me.ITZ99Z)

                                    ' The report path, report id and dsTemp go to a new ClsITZ014
                                    ' built on this form's ITZ99Z. The same object then either
                                    ' previews or prints.
                                    objReport.PrepareReport(strReportPath, strRptID, _
                                                    dsTemp)
                                    If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                        objReport.ShowDialog()

                                        '最終出力日時が更新されていない場合、更新を行う
                                        If ITZ99Z.p_ITZ014_IsPrinted And rdoUnissue.Checked Then
                                            ' A failed update only shows message 91 with its own
                                            ' text; the printout already made is not affected.
                                            If LPblnUpdDNH() = False Then
                                                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                                            End If
                                        End If

                                    Else
                                        objReport.PrintReport()

                                        '最終出力日時が更新されていない場合、更新を行う
                                        If ITZ99Z.p_ITZ014_IsPrinted And rdoUnissue.Checked Then
                                            If LPblnUpdDNH() = False Then
                                                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                                            End If
                                        End If

                                    End If

                                End If
                        End Select
                    End With
            End Select

        End With
        ' Every path that passes the disable step reaches this line, as do the Exit button and
        ' clicks on other buttons, so the form is never left disabled after printing.
        Me.Enabled = True

    End Sub

    '********************************************************************
    '機能：印刷用データセット生成
    'メイン帳票（商品別または、店別）
    '引数：strSQL（抽出SQL文字列）
    '戻値：True（作成成功）、False（作成失敗）
    '機能説明：
    '技術参照：
    '備考：
    '********************************************************************
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean

        ' Counts the rows added, so that an empty result can be reported. Each reader row becomes
        ' exactly one row of the report table.
        Dim intCnt As Integer = 0

        ' dsTemp is replaced on every build, and its table layout comes only from the XML schema
        ' at strSchemaPath. Every RA042_* name written below must therefore exist in that schema.
        dsTemp = Nothing
        dsTemp = New DataSet

        'スキーマ定義
        dsTemp.ReadXmlSchema(strSchemaPath)

        With ITZ99Z.p_ITZ09D

            Try

                ' The query runs through ITZ09D's shared reader p_oleRdr. The reader is closed and
                ' set to Nothing on the success path, on the failed-open path and in the Catch
                ' block.
                If .OpenReader(.p_oleRdr, strSQL) = True Then

                    While .p_oleRdr.Read() = True

                        tempDR = dsTemp.Tables(0).NewRow()

                        tempDR("RA042_RCV_DT") = .GetDate(.p_oleRdr, "DNH_RCV_DT")
                        tempDR("RA042_TRI_CD") = .GetString(.p_oleRdr, "DNH_TRI_CD")
                        '切売りの場合（チェーン区分6）は関係会社名を見る
                        '通常は取引先名１を見る
                        Select Case ITZ99Z.p_intChainMod
                            ' Mode 6 shows only DNH_TRI_NM1, which LPstrMakeSQL selects for mode 6
                            ' only. Other modes show the DNH_TRI_NM alias, which is the three name
                            ' parts joined with spaces.
                            Case 6
                                tempDR("RA042_TRI_NM") = .GetString(.p_oleRdr, "DNH_TRI_NM1")
                            Case Else
                                tempDR("RA042_TRI_NM") = .GetString(.p_oleRdr, "DNH_TRI_NM")
                        End Select

                        tempDR("RA042_SYA_CD") = .GetString(.p_oleRdr, "DNH_SYA_CD")
                        tempDR("RA042_SYA_NM") = .GetString(.p_oleRdr, "DNH_SYA_NM")

                        ' Mode 2 prints DNH_NOU_DT and other modes DNH_TNH_DT, the same column
                        ' each mode filters on in the queries. A DBNull or 0 prints blank; any
                        ' other stored number goes through EditDateSrash.
                        If ITZ99Z.p_intChainMod = 2 Then
                            If IsDBNull(.p_oleRdr("DNH_NOU_DT")) OrElse .p_oleRdr("DNH_NOU_DT") = 0 Then
                                tempDR("RA042_NOU_DT") = ""
                            Else
                                tempDR("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.p_oleRdr("DNH_NOU_DT"))
                            End If
                        Else
                            If IsDBNull(.p_oleRdr("DNH_TNH_DT")) OrElse .p_oleRdr("DNH_TNH_DT") = 0 Then
                                tempDR("RA042_NOU_DT") = ""
                            Else
                                tempDR("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.p_oleRdr("DNH_TNH_DT"))
                            End If
                        End If
                        tempDR("RA042_HAT_DT") = .GetDate(.p_oleRdr, "DNH_HAT_DT")
                        tempDR("RA042_MSE_CD") = .GetString(.p_oleRdr, "DNH_MSE_CD")
                        tempDR("RA042_MSE_NM") = .GetString(.p_oleRdr, "DNH_MSE_NM")
                        tempDR("RA042_DEN_KBN") = .GetString(.p_oleRdr, "DNH_DEN_KBN")
                        tempDR("RA042_BUN_CD") = .GetString(.p_oleRdr, "DNH_BUN_CD")
                        tempDR("RA042_DEN_NO") = .GetString(.p_oleRdr, "DNH_DEN_NO")
                        tempDR("RA042_GYO_NO") = .GetString(.p_oleRdr, "DNM_GYO_NO")
                        tempDR("RA042_JAN_CD") = .GetString(.p_oleRdr, "DNM_JAN_CD")
                        tempDR("RA042_SHO_CD") = .GetString(.p_oleRdr, "DNM_SHO_CD")
                        tempDR("RA042_SHO_NM") = .GetString(.p_oleRdr, "DNM_SHO_NM")
                        tempDR("RA042_SHO_KKK") = .GetString(.p_oleRdr, "DNM_SHO_KKK")
                        ' SHO_HIN is always blank in this report.
                        tempDR("RA042_SHO_HIN") = ""
                        tempDR("RA042_SHO_IRO") = .GetString(.p_oleRdr, "DNM_SHO_IRO")
                        tempDR("RA042_SHO_SIZ") = .GetString(.p_oleRdr, "DNM_SHO_SIZ")
                        tempDR("RA042_IRISU") = .GetDouble(.p_oleRdr, "DNM_IRISU")
                        tempDR("RA042_TANI") = .GetString(.p_oleRdr, "DNM_TANI")
                        tempDR("RA042_SU") = .GetDouble(.p_oleRdr, "DNM_SU")
                        tempDR("RA042_GEN_TAN") = .GetDouble(.p_oleRdr, "DNM_GEN_TAN")
                        tempDR("RA042_GEN_GAK") = .GetDouble(.p_oleRdr, "DNM_GEN_GAK")
                        tempDR("RA042_BAI_TAN") = .GetDouble(.p_oleRdr, "DNM_BAI_TAN")
                        tempDR("RA042_BAI_GAK") = .GetDouble(.p_oleRdr, "DNM_BAI_GAK")
                        ' YOBI2 and YOBI3 default to the line's filler fields 2 and 3; mode 6
                        ' overwrites both below.
                        tempDR("RA042_YOBI3") = .GetString(.p_oleRdr, "DNM_FIL_CHR3")
                        tempDR("RA042_YOBI2") = .GetString(.p_oleRdr, "DNM_FIL_CHR2")

                        ' Mode 2 adds HSH_CD, DNH_GRP_CD, DNM_TEI_HTN and DNM_TEI_SU. Mode 6 puts
                        ' the store code, DNH_TRI_NM3 and DNH_GRP_NM in the spare fields. Mode 9
                        ' adds HSH_CD and DNH_FIL_NUM5. Other modes put DNM_HTN_SU and
                        ' DNM_FIL_CHR1 there and blank HSH_CD.
                        Select Case ITZ99Z.p_intChainMod
                            Case 2
                                'fil2に包装コード追加
                                tempDR("RA042_HSH_CD") = .GetString(.p_oleRdr, "DNM_HSH_CD")
                                'グループコードを表示
                                tempDR("RA042_YOBI1") = .GetString(.p_oleRdr, "DNH_GRP_CD")
                                'Fil2に定番発注数をセット
                                tempDR("RA042_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_TEI_HTN")
                                '定数をセット
                                tempDR("RA042_TEI_SU") = .GetDouble(.p_oleRdr, "DNM_TEI_SU")
                            Case 6
                                tempDR("RA042_YOBI1") = .GetString(.p_oleRdr, "DNH_MSE_CD")
                                .GetString(.p_oleRdr, "DNH_MSE_CD")
                                tempDR("RA042_YOBI2") = .GetString(.p_oleRdr, "DNH_TRI_NM3")
                                tempDR("RA042_YOBI3") = .GetString(.p_oleRdr, "DNH_GRP_NM")
                                tempDR("RA042_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_HTN_SU")
                            Case 9
                                tempDR("RA042_HSH_CD") = .GetString(.p_oleRdr, "DNM_HSH_CD")
                                tempDR("RA042_YOBI1") = .GetString(.p_oleRdr, "DNH_FIL_NUM5")
                                'Fil2発注数をセット
                                tempDR("RA042_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_HTN_SU")
                            Case Else
                                'Fil1に発注数をセット
                                tempDR("RA042_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_HTN_SU")
                                'fil2に包装コード追加
                                tempDR("RA042_HSH_CD") = ""
                                tempDR("RA042_YOBI1") = .GetString(.p_oleRdr, "DNM_FIL_CHR1")
                        End Select

                        'fil1に店名追加
                        'fil2に納品ｾﾝﾀｰコード追加
                        If ITZ99Z.p_intChainMod = 3 Then
                            tempDR("RA042_GRP_NM") = .GetString(.p_oleRdr, "MSE_FIL_CHR1")
                            tempDR("RA042_GRP_CD") = .GetString(.p_oleRdr, "MSE_FIL_CHR2")
                            ' checkCenterCorrespond checks the file system again for every row, so
                            ' the file should not be added or removed while a report is being
                            ' built.
                            If checkCenterCorrespond() = True Then
                                If .GetString(.p_oleRdr, "DNH_URI_KBN") Is DBNull.Value _
                                Or .GetString(.p_oleRdr, "DNH_URI_KBN") = String.Empty Then
                                    tempDR("RA042_URI_KBN") = "@"
                                Else
                                    tempDR("RA042_URI_KBN") = .GetString(.p_oleRdr, "DNH_URI_KBN")
                                End If
                            Else
                                tempDR("RA042_URI_KBN") = "#"
                            End If
                        End If

                        intCnt = intCnt + 1

                        dsTemp.Tables(0).Rows.Add(tempDR)
                    End While

                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                    ' An empty result shows message 10 and returns False, so the caller stops
                    ' before disabling the form or printing.
                    If intCnt = 0 Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                        Return False
                    End If

                Else

                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If

            Catch ex As Exception

                ' On any exception the full text is shown, an open reader is closed, a log entry
                ' is written under this method's name, and False is returned.
                MsgBox(ex.ToString)

                If Not .p_oleRdr Is Nothing Then
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If

                Call ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", ex.Message)

                Return False

            End Try

        End With

        Return True

    End Function
    '********************************************************************
    '機能：印刷用データセット生成
    'サブ帳票（商品別店横）
    '引数：strSQL（抽出SQL文字列）
    '戻値：True（作成成功）、False（作成失敗）
    '機能説明：
    '技術参照：
    '備考：
    '********************************************************************
    Public Function LPblnCreateDS_YOKO(ByVal strSQL As String) As Boolean

        ' intCnt counts the report rows started. A row is added to dsTemp only when the next row
        ' starts, or after the loop for the last one.
        Dim intCnt As Integer = 0

        Dim intRecCnt As Integer
        ' strKey holds the key of the current record and strOldKey that of the previous one. Both
        ' start empty; the first record opens a row anyway, because i Mod MAX_CNTMEI is then 1.
        Dim strOldKey As String = String.Empty
        Dim strKey As String = String.Empty

        Dim strMseCD As String
        Dim strMseNM As String
        Dim strSu As String

        ' i is the 1-based store slot within the report row being filled.
        Dim i As Integer = 0
        Dim dsTempSUM_SU As New DataSet
        Dim dtDENPYO As New DataTable
        Dim dtSUM_SU As DataTable

        ' Number of store slots per report row. It is reset for every record below from the chain
        ' mode.
        Dim MAX_CNTMEI As Integer = 16
        Dim strDenNo As String
        Dim strTeiHtn As String
        Dim strHtnSu As String
        Dim strMeiMseCd As String
        Dim drSUM_SU() As DataRow

        ' Totals across all stores are fetched first. If that query fails the result is Nothing
        ' and no SUM_SU column is filled.
        dtSUM_SU = LPdtSUM_SU()

        dsTemp = Nothing
        dsTemp = New DataSet

        'スキーマ定義
        dsTemp.ReadXmlSchema(strSchemaPath)

        'データ取得
        'ITTDNM,ITTDNMで印刷
        ITZ99Z.p_ITZ09D.OpenDataSet(dsTempSUM_SU, "DENPYO", strSQL)
        ' OpenDataSet fills a DENPYO table with the grouped rows of the query passed in. A copy is
        ' taken, and the loop walks that copy.
        dtDENPYO = dsTempSUM_SU.Tables("DENPYO").Copy

        With ITZ99Z.p_ITZ09D

            Try

                ' Select with no filter returns every row in table order, which is the query's
                ' ORDER BY. The row breaks below depend on that order keeping equal keys together.
                Dim dr() As DataRow = dtDENPYO.Select()

                For intRecCnt = 0 To dr.GetUpperBound(0)

                    ' i advances before the break test, so the record that overflows a full row
                    ' sees i = MAX_CNTMEI + 1.
                    i = i + 1
                    strOldKey = strKey

                    ' strKey identifies one product line of the report for each mode. Mode 2 uses
                    ' GRP_CD, NOU_DT, SHO_NM and HSH_CD. Mode 3 uses NOU_DT, JAN_CD, SHO_KKK and
                    ' SHO_NM, plus URI_KBN with the marker file. Mode 9 uses NOU_DT, HSH_CD and
                    ' SHO_NM; other modes use NOU_DT, SHO_CD, SHO_KKK and SHO_NM.
                    Select Case ITZ99Z.p_intChainMod

                        Case 2
                            strKey = GetString(dr(intRecCnt).Item("GRP_CD")) _
                                        & GetString(dr(intRecCnt).Item("NOU_DT")) _
                                        & GetString(dr(intRecCnt).Item("SHO_NM")) _
                                        & GetString(dr(intRecCnt).Item("HSH_CD"))

                        Case 3
                            strKey = GetString(dr(intRecCnt).Item("NOU_DT")) _
                                        & GetString(dr(intRecCnt).Item("JAN_CD")) _
                                        & GetString(dr(intRecCnt).Item("SHO_KKK")) _
                                        & GetString(dr(intRecCnt).Item("SHO_NM")) _
                                        & IIf(checkCenterCorrespond(), GetString(dr(intRecCnt).Item("URI_KBN")), "")

                        Case 6
                            strKey = GetString(dr(intRecCnt).Item("GRP_CD")) _
                                        & GetString(dr(intRecCnt).Item("NOU_DT")) _
                                        & GetString(dr(intRecCnt).Item("NOU_DT")) _
                                        & GetString(dr(intRecCnt).Item("SHO_CD")) _
                                        & GetString(dr(intRecCnt).Item("SHO_KKK")) _
                                        & GetString(dr(intRecCnt).Item("SHO_NM"))

                        Case 9
                            strKey = GetString(dr(intRecCnt).Item("NOU_DT")) _
                                        & GetString(dr(intRecCnt).Item("HSH_CD")) _
                                        & GetString(dr(intRecCnt).Item("SHO_NM"))

                        Case Else
                            strKey = GetString(dr(intRecCnt).Item("NOU_DT")) _
                                        & GetString(dr(intRecCnt).Item("SHO_CD")) _
                                        & GetString(dr(intRecCnt).Item("SHO_KKK")) _
                                        & GetString(dr(intRecCnt).Item("SHO_NM"))
                    End Select

                    ' Modes 2, 3, 6 and 9 put 4 stores on a row and every other mode 16. The RA044
                    ' schema needs slot columns numbered up to this width.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            MAX_CNTMEI = 4
                        Case 3
                            MAX_CNTMEI = 4
                        Case 6
                            MAX_CNTMEI = 4
                        Case 9
                            MAX_CNTMEI = 4
                        Case Else
                            MAX_CNTMEI = 16
                    End Select

                    '行数をクリアした場合
                    If i Mod MAX_CNTMEI = 1 Or strKey <> strOldKey Then

                        ' 出力フォルダに最後のデータを出力する
                        ' ただし、最初の時やクリア後の一発目は行わない
                        If intCnt > 0 Then
                            dsTemp.Tables(0).Rows.Add(tempDR)
                        End If

                        intCnt = intCnt + 1
                        ' Resetting i to 1 puts the current record into slot 1 of the new row.
                        i = 1

                        tempDR = dsTemp.Tables(0).NewRow()

                        tempDR("RA044_SYA_CD") = GetString(dr(intRecCnt).Item("SYA_CD"))
                        tempDR("RA044_TRI_CD") = GetString(dr(intRecCnt).Item("TRI_CD"))

                        Select Case ITZ99Z.p_intChainMod

                            Case 6
                                tempDR("RA044_TRI_NM") = _
                                        GetString(dr(intRecCnt).Item("TRI_NM1"))
                                tempDR("RA044_YOBI2") = _
                                        GetString(dr(intRecCnt).Item("TRI_NM3"))
                            Case Else
                                tempDR("RA044_TRI_NM") = _
                                        GetString(dr(intRecCnt).Item("TRI_NM"))
                        End Select

                        ' A NOU_DT of 0 prints blank; any other value goes through EditDateSrash.
                        If dr(intRecCnt).Item("NOU_DT") = 0 Then
                            tempDR("RA044_NOU_DT") = String.Empty
                        Else
                            tempDR("RA044_NOU_DT") = _
                                ITZ99Z.p_ITZ09B.EditDateSrash(dr(intRecCnt).Item("NOU_DT"))
                        End If

                        ' YOBI1 is set on every new row. Modes 2 and 6 take it from GRP_CD, and
                        ' mode 3 takes it from URI_KBN with the same '@' and '#' rule as the main
                        ' report.
                        Select Case ITZ99Z.p_intChainMod
                            Case 2
                                tempDR("RA044_YOBI1") = GetString(dr(intRecCnt).Item("GRP_CD"))
                            Case 3
                                If checkCenterCorrespond() = True Then
                                    If GetString(dr(intRecCnt).Item("URI_KBN")) Is DBNull.Value _
                                    Or GetString(dr(intRecCnt).Item("URI_KBN")) = String.Empty Then
                                        tempDR("RA044_YOBI1") = "@"
                                    Else
                                        tempDR("RA044_YOBI1") = GetString(dr(intRecCnt).Item("URI_KBN"))
                                    End If
                                Else
                                    tempDR("RA044_YOBI1") = "#"
                                End If
                            Case 6
                                tempDR("RA044_YOBI1") = GetString(dr(intRecCnt).Item("GRP_CD"))
                        End Select

                        '合計データ読み込み
                        If strKey <> strOldKey Then

                            ' When the totals table could not be read, the lookup is skipped and
                            ' SUM_SU stays unset.
                            If dtSUM_SU Is Nothing _
                                = False Then
                                Dim obj As ITZP.ClsITZ09A = ITZ99Z.p_ITZ09A

                                '(日付・コード・商品区分・商品名) が同じものが複数ある項目を取得し、
                                'SUM_SUに対し合計値をセットする
                                '他システムでは SUMは商品だが、ITA044では、日付・コード・商品区分・商品名 である

                                Select Case ITZ99Z.p_intChainMod

                                    ' The filter repeats this mode's key columns against the *_SUM
                                    ' columns of LPdtSUM_SU. String values pass through obj.ReSNGL
                                    ' before being quoted, while NOU_DT is inserted unquoted as a
                                    ' number.
                                    Case 2
                                        drSUM_SU = dtSUM_SU.Select("NOU_DT_SUM = " & dr(intRecCnt).Item("NOU_DT") & _
                                                                    "AND GRP_CD_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("GRP_CD"))) & _
                                                                    "' AND SHO_NM_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("SHO_NM"))) & _
                                                                    "' AND HSH_CD_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("HSH_CD"))) & "'")

                                    ' With the marker file, mode 3 also matches on the row's
                                    ' URI_KBN, or on a total whose URI_KBN_SUM is null.
                                    Case 3
                                        drSUM_SU = dtSUM_SU.Select("NOU_DT_SUM = " & dr(intRecCnt).Item("NOU_DT") & _
                                                                    " AND SHO_CD_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("JAN_CD"))) & _
                                                                    "' AND SHO_KKK_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("SHO_KKK"))) & _
                                                                    "' AND SHO_NM_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("SHO_NM"))) & "'" & _
                                                                    IIf(checkCenterCorrespond(), " AND (URI_KBN_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("URI_KBN"))) & "' OR URI_KBN_SUM IS NULL ) ", ""))

                                    Case 6
                                        drSUM_SU = dtSUM_SU.Select("NOU_DT_SUM = " & dr(intRecCnt).Item("NOU_DT") & _
                                                                    "AND GRP_CD_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("GRP_CD"))) & _
                                                                    "' AND SHO_NM_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("SHO_NM"))) & _
                                                                    "' AND SHO_CD_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("SHO_CD"))) & "'")
                                    Case 9
                                        drSUM_SU = dtSUM_SU.Select("NOU_DT_SUM = " & dr(intRecCnt).Item("NOU_DT") & _
                                                                    "AND SHO_NM_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("SHO_NM"))) & _
                                                                    "' AND HSH_CD_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("HSH_CD"))) & "'")
                                    Case Else
                                        drSUM_SU = dtSUM_SU.Select("NOU_DT_SUM = " & dr(intRecCnt).Item("NOU_DT") & _
                                                                    "AND SHO_CD_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("SHO_CD"))) & _
                                                                    "' AND SHO_KKK_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("SHO_KKK"))) & _
                                                                    "' AND SHO_NM_SUM = '" & obj.ReSNGL(GetString(dr(intRecCnt).Item("SHO_NM"))) & "'")
                                End Select

                                obj = Nothing

                                ' Only the first matching total is used, and with no match SUM_SU
                                ' stays unset. Mode 2 reads the summed DNM_TEI_SU; other modes
                                ' read DNM_SU.
                                If drSUM_SU.GetLength(0) _
                                    <> 0 Then
                                    Select Case ITZ99Z.p_intChainMod
                                        Case 2
                                            tempDR("RA044_SUM_SU") = drSUM_SU(0).Item("DNM_TEI_SU")
                                        Case Else
                                            tempDR("RA044_SUM_SU") = drSUM_SU(0).Item("DNM_SU")
                                    End Select
                                End If
                            End If

                            tempDR("RA044_JAN_CD") = GetString(dr(intRecCnt).Item("JAN_CD"))
                            tempDR("RA044_SHO_CD") = GetString(dr(intRecCnt).Item("SHO_CD"))
                            tempDR("RA044_SHO_NM") = GetString(dr(intRecCnt).Item("SHO_NM"))
                            tempDR("RA044_SHO_KKK") = GetString(dr(intRecCnt).Item("SHO_KKK"))
                            tempDR("RA044_SHO_IRO") = GetString(dr(intRecCnt).Item("SHO_IRO"))
                            tempDR("RA044_SHO_SIZ") = GetString(dr(intRecCnt).Item("SHO_SIZ"))
                            tempDR("RA044_GEN_TAN") = GetDouble(dr(intRecCnt).Item("GEN_TAN"))
                            tempDR("RA044_GEN_GAK") = GetDouble(dr(intRecCnt).Item("GEN_GAK"))
                            tempDR("RA044_BAI_TAN") = GetDouble(dr(intRecCnt).Item("BAI_TAN"))
                            tempDR("RA044_BAI_GAK") = GetDouble(dr(intRecCnt).Item("BAI_GAK"))
                            tempDR("RA044_YOBI3") = GetString(dr(intRecCnt).Item("FIL_CHR3"))

                            ' Extra fields on a key's first row: modes 2 and 9 put IRISU in YOBI2
                            ' and set HSH_CD, and mode 3 puts IRISU in YOBI2. Mode 6 puts IRISU in
                            ' YOBI3, replacing FIL_CHR3. Other modes take filler fields 1 and 2.
                            Select Case ITZ99Z.p_intChainMod
                                Case 2
                                    tempDR("RA044_YOBI2") = GetDouble(dr(intRecCnt).Item("IRISU"))
                                    tempDR("RA044_HSH_CD") = GetString(dr(intRecCnt).Item("HSH_CD"))
                                Case 3
                                    'Fil2に入数をセットする
                                    tempDR("RA044_YOBI2") = GetDouble(dr(intRecCnt).Item("IRISU"))
                                Case 6
                                    tempDR("RA044_YOBI3") = GetDouble(dr(intRecCnt).Item("IRISU"))
                                Case 9
                                    tempDR("RA044_YOBI2") = GetDouble(dr(intRecCnt).Item("IRISU"))
                                    tempDR("RA044_HSH_CD") = GetString(dr(intRecCnt).Item("HSH_CD"))
                                Case Else
                                    tempDR("RA044_YOBI1") = GetString(dr(intRecCnt).Item("FIL_CHR1"))
                                    tempDR("RA044_YOBI2") = GetString(dr(intRecCnt).Item("FIL_CHR2"))
                            End Select
                        Else
                            tempDR("RA044_JAN_CD") = String.Empty
                            tempDR("RA044_SHO_CD") = String.Empty
                            tempDR("RA044_HSH_CD") = String.Empty
                            tempDR("RA044_SHO_NM") = String.Empty
                            tempDR("RA044_SHO_KKK") = String.Empty
                            tempDR("RA044_SHO_IRO") = String.Empty
                            tempDR("RA044_SHO_SIZ") = String.Empty

                            ' Modes 2 and 3 keep the YOBI1 value set above on overflow rows. Every
                            ' other mode blanks it, mode 6 included.
                            Select Case ITZ99Z.p_intChainMod
                                Case 2, 3
                                Case Else
                                    tempDR("RA044_YOBI1") = String.Empty
                            End Select

                            tempDR("RA044_YOBI2") = String.Empty
                            tempDR("RA044_YOBI3") = String.Empty
                            tempDR("RA044_GEN_TAN") = 0.0
                            tempDR("RA044_GEN_GAK") = 0.0
                            tempDR("RA044_BAI_TAN") = 0.0
                            tempDR("RA044_BAI_GAK") = 0.0
                        End If
                    End If

                    ' Slot column names end in i, so slot 3 writes RA044_MSE_CD3, RA044_MSE_NM3
                    ' and RA044_SU3.
                    strMseCD = "RA044_MSE_CD" & i
                    strMseNM = "RA044_MSE_NM" & i
                    strSu = "RA044_SU" & i

                    Select Case ITZ99Z.p_intChainMod
                        Case 6
                            ' Mode 6 drops the first four characters of the store code, the part
                            ' the YOKO query returns as GRP_CD. A code of 00120345 therefore
                            ' prints as 0345.
                            tempDR(strMseCD) = _
                                Mid(GetString(dr(intRecCnt).Item("MSE_CD")), 5)
                        Case Else
                            tempDR(strMseCD) = GetString(dr(intRecCnt).Item("MSE_CD"))
                    End Select

                    tempDR(strMseNM) = GetString(dr(intRecCnt).Item("MSE_NM"))

                    Select Case ITZ99Z.p_intChainMod

                        Case 2
                            ' Mode 2 shows each store's summed DNM_TEI_SU; other modes show the
                            ' summed DNM_SU.
                            tempDR(strSu) = GetDouble(dr(intRecCnt).Item("DNM_TEI_SU"))
                        Case Else
                            tempDR(strSu) = GetDouble(dr(intRecCnt).Item("DNM_SU"))
                    End Select

                    ' Modes 4 and 5 add nothing per slot. Modes 2, 3, 6 and 9 add the slip number
                    ' and an order count per slot; mode 6 writes HTN_SU into the TEI_HTN column.
                    Select Case ITZ99Z.p_intChainMod
                        Case 4, 5
                        Case 2
                            strDenNo = "RA044_DEN_NO" & i
                            strTeiHtn = "RA044_TEI_HTN" & i
                            tempDR(strDenNo) = GetString(dr(intRecCnt).Item("DEN_NO"))
                            tempDR(strTeiHtn) = GetDouble(dr(intRecCnt).Item("TEI_HTN"))
                        Case 3
                            strDenNo = "RA044_DEN_NO" & i
                            strHtnSu = "RA044_HTN_SU" & i
                            tempDR(strDenNo) = GetString(dr(intRecCnt).Item("DEN_NO"))
                            tempDR(strHtnSu) = GetDouble(dr(intRecCnt).Item("HTN_SU"))
                        Case 6
                            strDenNo = "RA044_DEN_NO" & i
                            strHtnSu = "RA044_TEI_HTN" & i
                            tempDR(strDenNo) = GetString(dr(intRecCnt).Item("DEN_NO"))
                            tempDR(strHtnSu) = GetDouble(dr(intRecCnt).Item("HTN_SU"))
                        Case 9
                            strDenNo = "RA044_DEN_NO" & i
                            strHtnSu = "RA044_HTN_SU" & i
                            tempDR(strDenNo) = GetString(dr(intRecCnt).Item("DEN_NO"))
                            tempDR(strHtnSu) = GetDouble(dr(intRecCnt).Item("HTN_SU"))

                            ' & binds more loosely than +, so i + 4 is computed first. Slot 1
                            ' writes FIL_NUM5 into RA044_MSE_CD5 and slot 4 into RA044_MSE_CD8, a
                            ' second band after the four store slots.
                            strMeiMseCd = "RA044_MSE_CD" & i + 4
                            tempDR(strMeiMseCd) = GetString(dr(intRecCnt).Item("FIL_NUM5"))
                    End Select

                Next

                dtDENPYO = Nothing

                If intCnt = 0 Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                    Return False
                End If

                ' The last row under construction is added here, because inside the loop a row is
                ' only added when the next one starts.
                dsTemp.Tables(0).Rows.Add(tempDR)


            Catch ex As Exception

                ' Errors show the full text, are logged under this method's name and return False;
                ' rows already added stay in dsTemp.
                MsgBox(ex.ToString)

                Call ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS_YOKO", ex.Message)

                Return False

            End Try

        End With

        Return True

    End Function
    '********************************************************************
    '機能：印刷処理
    '引数：なし
    '戻値：True（作成成功）、False（作成失敗）
    '機能説明：
    '技術参照：
    '備考：
    '********************************************************************
    Public Function PrintReport(ByVal intSyubetsu As Integer) As Boolean

        ' Prints the current dsTemp with the report chosen by intSyubetsu: 1 gives RptITA042, 2
        ' gives RptITA043, any other value gives RptITA044.
        Dim objReport As ITZP.ClsITZ014

        Dim strRptID As String
        Dim dr() As DataRow
        Dim strFieldKey As String = ""

        ' 印刷用データセットが生成されている場合のみ印刷する
        If IsNothing(dsTemp) = False Then
            Select Case intSyubetsu
                Case 1 : strRptID = strReportID1
                Case 2 : strRptID = strReportID2
                Case Else : strRptID = strReportID3
            End Select
            '印刷用レポートファイル取得
            strReportPath = String.Empty
            ' Same REPORT lookup as in the click handler: a missing entry or a DBNull VALUE gives
            ' message 5 and False.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strRptID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                         dr) Then
                If Not IsDBNull(dr(0).Item("VALUE")) Then
                    strFieldKey = CStr(dr(0).Item("VALUE"))
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strFieldKey)
                End If
            End If

            If strReportPath = String.Empty Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                Return False
            Else

                '印刷処理
                objReport = _
                    New ITZP.ClsITZ014(Me.ITZ99Z)

                objReport.PrepareReport(strReportPath, strRptID, _
                                        dsTemp)
                ' ClsITZ014's PrintReport result is passed through unchanged. This path never
                ' writes DNH_PCK_DT.
                If objReport.PrintReport() = False Then
                    Return False
                Else
                    Return True
                End If

            End If
        End If

    End Function

    '********************************************************************
    '機能：データ入力チェック
    '引数：なし
    '戻値：True（正常）、False（異常）
    '機能説明：
    '技術参照：
    '備考：
    '********************************************************************
    Private Function LPblnDataCheck() As Boolean

        ' Controls that fail the check are gathered here and passed to SetCtlError together.
        Dim colCtlError As New Collection

        'コントロールのエラー解除
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouhin)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJyusin)

        ' Only the combo for the chosen criterion, delivery or receive, must be non-blank after
        ' Trim. Its Tag carries the message text that SetCtlError shows.
        If rdoNouhin.Checked = True Then
            If Trim(Me.cboNouhin.Text) = String.Empty Then
                Me.cboNouhin.Tag = "納品日を指定して下さい"
                colCtlError.Add(Me.cboNouhin)
            End If
        Else
            If Trim(Me.cboJyusin.Text) = String.Empty Then
                Me.cboJyusin.Tag = "受信日を指定して下さい"
                colCtlError.Add(Me.cboJyusin)
            End If
        End If

        ITZ99Z.p_ITZ09C.SetCtlError(colCtlError)

        If colCtlError.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    '********************************************************************
    '機能：ＳＱＬ文作成処理　ITA044
    '引数：なし
    '戻値：なし
    '機能説明：抽出条件としてＳＱＬ文を生成
    '技術参照：
    '備考：
    ' メイン帳票（商品別または、店別） 
    '********************************************************************
    Private Function LPstrMakeSQL() As String

        ' Returns one row per slip line for LPblnCreateDS, with header columns from ITTDNH and
        ' line columns from ITTDNM. The SQL joins strings with & and uses the database's Format
        ' and CDATE functions.
        Dim strSQL As String
        Dim dr() As DataRow

        strSQL = "select "
        strSQL = strSQL & " ITTDNH.DNH_RCV_DT, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_TEL_DT, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD, " & vbNewLine
        ' The three trade-name parts are joined with single spaces into DNH_TRI_NM.
        strSQL = strSQL & " ITTDNH.DNH_TRI_NM1 & ' ' & ITTDNH.DNH_TRI_NM2 & ' ' & ITTDNH.DNH_TRI_NM3 as DNH_TRI_NM, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_SYA_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_SYA_NM, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_HAT_DT, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_MSE_NM, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_DEN_KBN, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_BUN_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_GYO_NO, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_JAN_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_IRO, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_SIZ, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_IRISU, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_HTN_SU, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_TANI, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SU , " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_GEN_TAN, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_GEN_GAK, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_BAI_TAN, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_BAI_GAK, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR1, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR2, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR3 " & vbNewLine
        strSQL = strSQL & " , " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_GRP_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_HSH_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_TEI_SU, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_TEI_HTN, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_NOU_DT, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_GRP_NM " & vbNewLine
        '取引先名がとんでいるため項目を追加
        Select Case ITZ99Z.p_intChainMod
            Case 6
                strSQL = strSQL & " ,ITTDNH.DNH_TRI_NM1 " & vbNewLine
                strSQL = strSQL & " ,ITTDNH.DNH_TRI_NM3 " & vbNewLine
            Case 9
                strSQL = strSQL & " ,ITTDNH.DNH_FIL_NUM5 " & vbNewLine
        End Select
        ' The left join on all seven key columns keeps headers that have no lines; their line
        ' columns come back as DBNull.
        strSQL = strSQL & " from ITTDNH left join ITTDNM " & vbNewLine
        strSQL = strSQL & " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbNewLine

        ' Chain and vendor codes are quoted with any single quote doubled, so a code containing '
        ' stays one literal.
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

        ' Reissue selects slips that already have a pick timestamp, and unissued selects those
        ' without one. Slips with a DNH_SHK_DT are never included.
        If rdoReissue.Checked = True Then
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NOT NULL " & vbNewLine
        Else
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NULL " & vbNewLine
        End If
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbNewLine

        ' With the TARGET option set to 1, a slip matches on either DNH_RCV_DT or DNH_TEL_DT; with
        ' any other value it matches only on DNH_RCV_DT. Both sides are formatted to the same text
        ' pattern and compared as strings. Without a TARGET entry no receive-date condition is
        ' appended.
        If rdoJyusin.Checked = True Then
            Select Case ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "ClsITA041", "TARGET", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA04"), dr)
                Case True
                    Select Case CStr(dr(0).Item("Value"))
                        Case 1
                            strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                            strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbNewLine
                        Case Else
                            strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                    End Select
            End Select
        Else
            ' The chosen delivery date becomes an unquoted eight-digit yyyyMMdd number. It is
            ' compared with DNH_NOU_DT in mode 2 and with DNH_TNH_DT in other modes.
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbNewLine
                Case Else
                    strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbNewLine
            End Select
        End If
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine
        ' The row order for each mode is the order in which lines appear on the report.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " order by ITTDNH.DNH_NOU_DT,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_HSH_CD" & vbNewLine
            Case 3
                strSQL = strSQL & " order by ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_JAN_CD,ITTDNH.DNH_DEN_NO " & vbNewLine
            Case 6
                strSQL = strSQL & " order by ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TRI_NM3,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_DEN_NO " & vbNewLine
            Case Else
                strSQL = strSQL & " order by ITTDNH.DNH_MSE_CD,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_DEN_NO " & vbNewLine
        End Select

        Return strSQL

    End Function

    '********************************************************************
    '機能：ＳＱＬ文作成処理　ITA044
    '引数：なし
    '戻値：なし
    '機能説明：抽出条件としてＳＱＬ文を生成（チェーン区分3用）
    '技術参照：
    '備考：
    ' メイン帳票（商品別または、店別） 
    '********************************************************************
    Private Function LPstrMakeSQL_Summit() As String

        Dim strSQL As String

        ' Same columns and conditions as LPstrMakeSQL, plus the store master filler fields and
        ' DNH_URI_KBN that LPblnCreateDS reads for mode 3.
        strSQL = "select "
        strSQL = strSQL & " ITTDNH.DNH_RCV_DT, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_TEL_DT, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_TRI_NM1 & ' ' & ITTDNH.DNH_TRI_NM2 & ' ' & ITTDNH.DNH_TRI_NM3 as DNH_TRI_NM, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_SYA_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_SYA_NM, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_HAT_DT, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_MSE_NM, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_DEN_KBN, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_BUN_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_GYO_NO, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_JAN_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_IRO, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_SIZ, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_IRISU, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_HTN_SU, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_TANI, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SU , " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_GEN_TAN, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_GEN_GAK, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_BAI_TAN, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_BAI_GAK, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR1, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR2, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR3 " & vbNewLine
        strSQL = strSQL & " , " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_GRP_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_HSH_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_TEI_SU, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_TEI_HTN, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_NOU_DT, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_GRP_NM, " & vbNewLine
        strSQL = strSQL & " ITMMSE.MSE_FIL_CHR1, " & vbNewLine
        strSQL = strSQL & " ITMMSE.MSE_FIL_CHR2 " & vbNewLine
        strSQL = strSQL & " , " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_URI_KBN " & vbNewLine

        ' The first join is wrapped in parentheses so that a second LEFT JOIN can follow. ITMMSE
        ' rows match on chain, vendor and store code; slips without a master row get DBNull in
        ' those columns.
        strSQL = strSQL & " from (ITTDNH left join ITTDNM " & vbNewLine
        strSQL = strSQL & " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbNewLine
        strSQL = strSQL & " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT)) " & vbNewLine
        strSQL = strSQL & " left join ITMMSE on ITTDNH.DNH_SYA_CD = ITMMSE.MSE_SYA_CD " & vbNewLine
        strSQL = strSQL & " And (ITTDNH.DNH_TRI_CD = ITMMSE.MSE_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITMMSE.MSE_MSE_CD) " & vbNewLine

        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

        If rdoReissue.Checked = True Then

            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NOT NULL " & vbNewLine
        Else
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NULL " & vbNewLine

        End If
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbNewLine

        Dim dr() As DataRow

        ' These date conditions must stay identical to those of LPstrMakeSQL and LPblnUpdDNH, so
        ' the slips printed are the slips stamped.
        If rdoJyusin.Checked = True Then
            Select Case ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "ClsITA041", "TARGET", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA04"), dr)
                Case True
                    Select Case CStr(dr(0).Item("Value"))
                        Case 1
                            strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                            strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbNewLine
                        Case Else
                            strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                    End Select
            End Select
        Else
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbNewLine
                Case Else
                    strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbNewLine
            End Select
        End If
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine

        ' Sorting by DNH_URI_KBN right after the date keeps the slips of each URI_KBN value
        ' together on the report.
        strSQL = strSQL & " order by ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_URI_KBN,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_JAN_CD,ITTDNH.DNH_DEN_NO " & vbNewLine

        Return strSQL

    End Function

    '********************************************************************
    '機能：ＳＱＬ文作成処理　ITA044
    '引数：なし
    '戻値：なし
    '機能説明：抽出条件としてＳＱＬ文を生成
    '技術参照：
    '備考：
    ' サブ帳票（商品別店横） 
    '********************************************************************
    Private Function LPstrMakeSQL_YOKO() As String

        Dim strSQL As String
        Dim dr() As DataRow

        ' Returns one row per store for each product line, with DNM_SU summed and the other line
        ' fields reduced by MAX. The store-across builder spreads these rows across slots.
        strSQL = "select "
        strSQL = strSQL & " MAX(ITTDNH.DNH_SYA_CD) AS SYA_CD, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_CD) AS TRI_CD, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM1) & ' ' & MAX(ITTDNH.DNH_TRI_NM2) & ' ' & MAX(ITTDNH.DNH_TRI_NM3)as TRI_NM, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD AS MSE_CD, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNH.DNH_MSE_NM) AS MSE_NM, " & vbNewLine
        ' NOU_DT, used both in the key and as the printed date, is DNH_NOU_DT in mode 2 and
        ' DNH_TNH_DT in other modes, matching NOU_DT_SUM in LPdtSUM_SU.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " ITTDNH.DNH_NOU_DT AS NOU_DT, " & vbNewLine
            Case Else
                strSQL = strSQL & " ITTDNH.DNH_TNH_DT AS NOU_DT, " & vbNewLine
        End Select
        strSQL = strSQL & " MAX(ITTDNM.DNM_JAN_CD) AS JAN_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD AS SHO_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM AS SHO_NM, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK AS SHO_KKK, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_IRO) AS SHO_IRO, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_SIZ) AS SHO_SIZ, " & vbNewLine
        strSQL = strSQL & " SUM(ITTDNM.DNM_SU) AS DNM_SU , " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_GEN_TAN) AS GEN_TAN, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_GEN_GAK) AS GEN_GAK, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_BAI_TAN) AS BAI_TAN, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_BAI_GAK) AS BAI_GAK," & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR1) AS FIL_CHR1, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR2) AS FIL_CHR2, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR3) AS FIL_CHR3 " & vbNewLine

        ' Each mode adds the aliased columns that LPblnCreateDS_YOKO reads for it. Modes 2, 3, 6
        ' and 9 also return DEN_NO, so their rows split further by slip number.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " , " & vbNewLine
                strSQL = strSQL & " SUM(ITTDNM.DNM_TEI_SU) AS DNM_TEI_SU , " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNH.DNH_GRP_CD) AS GRP_CD, " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNM.DNM_HSH_CD) AS HSH_CD, " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbNewLine
                strSQL = strSQL & " SUM(ITTDNM.DNM_TEI_HTN) AS TEI_HTN, " & vbNewLine
                strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DEN_NO " & vbNewLine
            Case 3
                strSQL = strSQL & " , " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNM.DNM_HTN_SU) AS HTN_SU, " & vbNewLine
                strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DEN_NO " & vbNewLine
                strSQL = strSQL & " , " & vbNewLine
                ' With the marker file URI_KBN is a plain column that is also grouped on, so it
                ' splits rows; without the file MAX collapses it.
                strSQL = strSQL & IIf(checkCenterCorrespond(), " ITTDNH.DNH_URI_KBN AS URI_KBN ", " MAX(ITTDNH.DNH_URI_KBN) AS URI_KBN ") & vbNewLine
            Case 6
                strSQL = strSQL & " , " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM1) AS TRI_NM1, " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM3) AS TRI_NM3, " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbNewLine
                ' Mode 6's GRP_CD is the first four characters of the store code; the builder
                ' strips the same four characters from the printed store code.
                strSQL = strSQL & " MAX(mid(ITTDNH.DNH_MSE_CD,1,4)) AS GRP_CD, " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNM.DNM_HTN_SU) AS HTN_SU, " & vbNewLine
                strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DEN_NO " & vbNewLine
            Case 9
                strSQL = strSQL & " , " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNM.DNM_HSH_CD) AS HSH_CD, " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbNewLine
                strSQL = strSQL & " SUM(ITTDNM.DNM_HTN_SU) AS HTN_SU, " & vbNewLine
                strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DEN_NO, " & vbNewLine
                strSQL = strSQL & " ITTDNH.DNH_FIL_NUM5 AS FIL_NUM5 " & vbNewLine
            Case 4, 5
        End Select
        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM " & vbNewLine
        strSQL = strSQL & " ON  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbNewLine
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

        If rdoReissue.Checked = True Then
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NOT NULL " & vbNewLine
        Else
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NULL " & vbNewLine
        End If
        '出荷されていないもの
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbNewLine

        If rdoJyusin.Checked = True Then
            Select Case ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "ClsITA041", "TARGET", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA04"), dr)
                Case True
                    Select Case CStr(dr(0).Item("Value"))
                        Case 1
                            strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                            strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbNewLine
                        Case Else
                            strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                    End Select
            End Select
        Else
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbNewLine
                Case Else
                    strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbNewLine
            End Select
        End If
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine
        ' GROUP BY decides how many rows feed the store slots. For each mode it includes every
        ' column selected without an aggregate: store, date, product code and name, and DEN_NO
        ' where it is selected.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_NOU_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbNewLine
                strSQL = strSQL & " ,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_TEI_HTN,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD " & vbNewLine
            Case 3
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_JAN_CD,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbNewLine
                strSQL = strSQL & " ,ITTDNH.DNH_DEN_NO " & vbNewLine
                strSQL = strSQL & IIf(checkCenterCorrespond(), " ,ITTDNH.DNH_URI_KBN ", "") & vbNewLine
            Case 6
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,mid(ITTDNH.DNH_MSE_CD,1,4),ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbNewLine
                strSQL = strSQL & " ,ITTDNH.DNH_DEN_NO " & vbNewLine
            Case 9
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_NM,ITTDNH.DNH_DEN_NO,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_HSH_CD,ITTDNM.DNM_SHO_CD,ITTDNM.DNM_SHO_KKK " & vbNewLine
                strSQL = strSQL & " ,ITTDNH.DNH_FIL_NUM5,ITTDNH.DNH_NOU_DT " & vbNewLine
            Case Else
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbNewLine
        End Select

        ' ORDER BY must keep rows with the same strKey next to each other, in the order the store
        ' slots should take. The builder starts a new report row at every key change, so an
        ' interleaved order would split one product across rows.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_NOU_DT,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD,ITTDNM.DNM_SHO_NM,ITTDNH.DNH_MSE_CD " & vbNewLine
            Case 3
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_TNH_DT," & IIf(checkCenterCorrespond(), "ITTDNH.DNH_URI_KBN,", "") & "ITTDNM.DNM_JAN_CD,ITTDNM.DNM_SHO_KKK,ITTDNH.DNH_MSE_CD " & vbNewLine
            Case 6
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_TNH_DT,mid(ITTDNH.DNH_MSE_CD,1,4),ITTDNM.DNM_SHO_CD,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,DNH_FIL_NUM2,ITTDNH.DNH_MSE_CD " & vbNewLine
            Case 9
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_NOU_DT,ITTDNM.DNM_HSH_CD,ITTDNH.DNH_MSE_CD" & vbNewLine
            Case Else
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,DNH_FIL_NUM2,ITTDNH.DNH_MSE_CD " & vbNewLine
        End Select

        Return strSQL

    End Function

    '********************************************************************
    '機能：ＳＱＬ文作成処理　ITA042
    '引数：なし
    '戻値：なし
    '機能説明：抽出条件としてＳＱＬ文を生成
    '技術参照：
    '備考：
    '********************************************************************
    Private Function LPdtSUM_SU() As DataTable

        ' The GROUP BY has no store column, so each total spans all stores. Its filters repeat
        ' those of LPstrMakeSQL_YOKO, so the totals cover the same slips as the printed slots.
        Dim strSQL As String
        Dim dr() As DataRow
        Dim dsTempSUM_SU As New DataSet

        ' One total per date and product across all stores, grouped by the same columns the YOKO
        ' loop filters on. Mode 3 uses JAN_CD as the product code and adds the sales class (marker
        ' file only), and mode 9 has no product code or standard.
        strSQL = "SELECT "
        strSQL = strSQL & " SUM(ITTDNM.DNM_SU) AS DNM_SU, " & vbNewLine
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " ITTDNH.DNH_NOU_DT AS NOU_DT_SUM, " & vbNewLine
            Case Else
                strSQL = strSQL & " ITTDNH.DNH_TNH_DT AS NOU_DT_SUM, " & vbNewLine
        End Select
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & " ITTDNM.DNM_JAN_CD AS SHO_CD_SUM, " & vbNewLine
            Case 9
            Case Else
                strSQL = strSQL & " ITTDNM.DNM_SHO_CD AS SHO_CD_SUM, " & vbNewLine
        End Select
        ' Mode 9 leaves SHO_KKK out of both the select and the grouping; its YOKO filter does not
        ' use SHO_KKK_SUM either.
        If ITZ99Z.p_intChainMod = 9 Then    'チェーン区分9ならば品区は集約なし
            strSQL = strSQL & " ITTDNM.DNM_SHO_NM AS SHO_NM_SUM " & vbNewLine
        Else
            strSQL = strSQL & " ITTDNM.DNM_SHO_NM AS SHO_NM_SUM, " & vbNewLine
            strSQL = strSQL & " ITTDNM.DNM_SHO_KKK AS SHO_KKK_SUM " & vbNewLine
        End If
        If ITZ99Z.p_intChainMod = 3 Then
            strSQL = strSQL & " , " & vbNewLine
            strSQL = strSQL & IIf(checkCenterCorrespond(), " ITTDNH.DNH_URI_KBN AS URI_KBN_SUM ", " MAX(ITTDNH.DNH_URI_KBN) AS URI_KBN_SUM ") & vbNewLine
        End If
        ' Mode 2 adds GRP_CD, HSH_CD and its own DNM_TEI_SU total. Mode 6 adds the four-character
        ' store prefix as GRP_CD_SUM, and mode 9 adds HSH_CD.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " , " & vbNewLine
                strSQL = strSQL & " ITTDNH.DNH_GRP_CD AS GRP_CD_SUM, " & vbNewLine
                strSQL = strSQL & " ITTDNM.DNM_HSH_CD AS HSH_CD_SUM, " & vbNewLine
                strSQL = strSQL & " SUM(ITTDNM.DNM_TEI_SU) AS DNM_TEI_SU " & vbNewLine
            Case 6
                strSQL = strSQL & " , mid(ITTDNH.DNH_MSE_CD,1,4) AS GRP_CD_SUM " & vbNewLine
            Case 9
                strSQL = strSQL & " , " & vbNewLine
                strSQL = strSQL & " ITTDNM.DNM_HSH_CD AS HSH_CD_SUM " & vbNewLine
        End Select
        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM " & vbNewLine
        strSQL = strSQL & " ON  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbNewLine
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

        ' The issued, unshipped, date and DNH_DEL_F conditions repeat those of the print queries.
        ' If they differ, SUM_SU no longer matches the printed quantities.
        If rdoReissue.Checked = True Then
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NOT NULL " & vbNewLine
        Else
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NULL " & vbNewLine
        End If
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbNewLine

        If rdoJyusin.Checked = True Then
            Select Case ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "ClsITA041", "TARGET", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA04"), dr)
                Case True
                    Select Case CStr(dr(0).Item("Value"))
                        Case 1
                            strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                            strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbNewLine
                        Case Else
                            strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                    End Select
            End Select
        Else
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbNewLine
                Case Else
                    strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbNewLine
            End Select
        End If
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_NOU_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD " & vbNewLine
                strSQL = strSQL & " ,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD " & vbNewLine
            Case 3
                'チェーン区分3とそれ以外は集約単位が異なる。
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_JAN_CD" & IIf(checkCenterCorrespond(), ",ITTDNH.DNH_URI_KBN", "") & " " & vbNewLine
            Case 6
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD " & vbNewLine
                strSQL = strSQL & " ,mid(ITTDNH.DNH_MSE_CD,1,4) " & vbNewLine
            Case 9
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_HSH_CD " & vbNewLine
            Case Else
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD " & vbNewLine
        End Select

        ' A failed query shows message 91 with its own text, is logged, and returns Nothing;
        ' LPblnCreateDS_YOKO then prints without totals.
        Try
            ITZ99Z.p_ITZ09D.OpenDataSet(dsTempSUM_SU, "DEN_SUM", strSQL)

        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "発注数合計の算出取得に失敗しました。", Me.Text)
            Call ITZ99Z.WriteLog(Me.Text, "LPdtSUM_SU", ex.Message)
            Return Nothing
        End Try

        'DataTableにコピー設定
        LPdtSUM_SU = dsTempSUM_SU.Tables("DEN_SUM").Copy

    End Function

    '********************************************************************
    '機能：ＳＱＬデータ更新()
    '引数：なし
    '戻値：True（更新成功）、False（更新失敗）
    '機能説明：抽出条件としてＳＱＬ文を生成
    '技術参照：
    '備考：
    '********************************************************************
    Private Function LPblnUpdDNH() As Boolean

        ' Writes strNow into DNH_PCK_DT for every slip that matches the conditions of the print
        ' just made; strNow was set by the click that printed.
        Dim strSQL As String
        Dim dr() As DataRow

        'データを更新する()
        strSQL = "update ITTDNH set "
        ' strNow goes in as a quoted literal, in the yyyy/MM/dd HH:mm:ss form or the GetSeireki
        ' form chosen at the click.
        strSQL = strSQL & "DNH_PCK_DT = '" & strNow & "'"
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

        ' The click handler calls this only when rdoUnissue is checked, so there the IS NULL
        ' branch applies and only slips without a pick timestamp are stamped.
        If rdoReissue.Checked = True Then
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NOT NULL " & vbNewLine
        Else
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NULL " & vbNewLine
        End If
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbNewLine

        ' Here the receive date is compared by the full timestamp, the same as the print queries,
        ' so this update covers the selected timestamp and not the whole day.
        If rdoJyusin.Checked = True Then
            Select Case ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "ClsITA041", "TARGET", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA04"), dr)
                Case True
                    Select Case CStr(dr(0).Item("Value"))
                        Case 1
                            strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                            strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbNewLine
                        Case Else
                            strSQL = strSQL & " and Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                            strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                    End Select
            End Select
        Else
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbNewLine
                Case Else
                    strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbNewLine
            End Select
        End If
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine
        ' Execute's Boolean result becomes this function's result; the caller shows message 91 on
        ' False.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            Return True
        Else
            Return False
        End If

    End Function

    '********************************************************************
    '機能：データベースコントロールにデータをセットする
    '引数：なし
    '戻値：なし
    '機能説明：
    '技術参照：
    '備考：
    '********************************************************************
    Private Sub LPblnSetcboDate()

        ' Fills both date combos from this chain's and vendor's slips that have no DNH_SHK_DT and
        ' a DNH_DEL_F of 0.
        Dim strSQL As String
        Dim ArrDate() As Object
        Dim dr() As DataRow

        'データを取得する(受信)
        strSQL = " SELECT DISTINCT ITTDNH.DNH_RCV_DT as RCV_DT " & vbNewLine
        strSQL = strSQL & " FROM ITTDNH " & vbNewLine
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_RCV_DT IS NOT NULL " & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbNewLine
        strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & vbNewLine


        ' Index 0 is a placeholder of spaces placed ahead of the receive dates, so the receive
        ' list always holds at least that item.
        ReDim ArrDate(0)
        ArrDate(0) = New Object
        'VBは初期化が必要
        ArrDate(0) = "         "
        Dim kensuR As Integer = 0

        With ITZ99Z.p_ITZ09D

            If .OpenReader(.p_oleRdr, strSQL) = True Then
                ' Each distinct DNH_RCV_DT is appended as text through GetString, growing the
                ' array by one element per row.
                While .p_oleRdr.Read()
                    kensuR = kensuR + 1
                    ReDim Preserve ArrDate(kensuR)
                    'VBは初期化が必要
                    ArrDate(kensuR) = New Object
                    ArrDate(kensuR) = .GetString(.p_oleRdr, "RCV_DT")
                End While
            End If

            .p_oleRdr.Close()

        End With
        ' With TARGET set to 1 the receive list also offers DNH_TEL_DT values, because the queries
        ' then match on either column.
        Select Case  _
            ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "ClsITA041", "TARGET", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA04"), dr)
            Case True
                Dim intCnt As Integer

                Select Case CStr(dr(0).Item("Value"))
                    Case 1

                        'データを取得する(電話)
                        strSQL = " SELECT DISTINCT ITTDNH.DNH_TEL_DT as TEL_DT " & vbNewLine
                        strSQL = strSQL & " FROM ITTDNH " & vbNewLine
                        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
                        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
                        strSQL = strSQL & " and ITTDNH.DNH_TEL_DT IS NOT NULL " & vbNewLine
                        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbNewLine
                        strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & vbNewLine

                        With ITZ99Z.p_ITZ09D

                            If .OpenReader(.p_oleRdr, strSQL) = True Then
                                While .p_oleRdr.Read()
                                    ' Each phone date is compared with entries 1 to kensuR. A
                                    ' match jumps to CONTINUE_NEXT, so text already in the list is
                                    ' not added again; entry 0 is never compared.
                                    For intCnt = 1 To kensuR
                                        If ArrDate(intCnt) = .GetString(.p_oleRdr, "TEL_DT") Then
                                            GoTo CONTINUE_NEXT
                                        End If
                                    Next intCnt

                                    kensuR = kensuR + 1
                                    ReDim Preserve ArrDate(kensuR)
                                    'VBは初期化が必要
                                    ArrDate(kensuR) = New Object
                                    ArrDate(kensuR) = .GetString(.p_oleRdr, "TEL_DT")
CONTINUE_NEXT:
                                End While
                            End If

                            .p_oleRdr.Close()

                        End With
                End Select
        End Select

        cboJyusin.Items.Clear()
        ' The receive combo is cleared and refilled from a copy of the array.
        cboJyusin.Items.AddRange(DirectCast(ArrDate.Clone, Object()))

        'データを取得する(納品)
        Select Case ITZ99Z.p_intChainMod
            ' Delivery dates come back already formatted: Mid splits the eight-digit number into
            ' 4, 2 and 2 characters joined by '/', giving text of the form yyyy/MM/dd.
            Case 2
                strSQL = ""
                strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_NOU_DT,1,4) & '/' &" & vbNewLine
                strSQL = strSQL & " Mid(ITTDNH.DNH_NOU_DT,5,2) & '/' &" & vbNewLine
                strSQL = strSQL & " Mid(ITTDNH.DNH_NOU_DT,7,2) as NOU_DT " & vbNewLine
                strSQL = strSQL & " FROM ITTDNH " & vbNewLine
                strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
                strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
                strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbNewLine
                strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT IS NOT NULL " & vbNewLine
                strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine
            Case Else
                strSQL = ""
                strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbNewLine
                strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbNewLine
                strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbNewLine
                strSQL = strSQL & " FROM ITTDNH " & vbNewLine
                strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
                strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
                strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbNewLine
                strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbNewLine
                strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine
        End Select
        ' GetCboString runs the query with ArrDate passed in. The delivery combo is refilled only
        ' when ArrDate holds at least one element afterwards; otherwise it keeps its earlier
        ' items.
        Call ITZ99Z.p_ITZ09G.GetCboString(ArrDate, 0, strSQL, True)
        If ArrDate.GetLength(0) <> 0 Then
            cboNouhin.Items.Clear()
            cboNouhin.Items.AddRange(DirectCast(ArrDate.Clone, Object()))
        End If

    End Sub

    '********************************************************************
    '機能：ＤＢ数値変換処理
    '引数：objTarget(変換するデータ）
    '戻値：変換後のデータ
    '機能説明：
    '技術参照：
    '備考：
    '********************************************************************
    Public Function GetDouble(ByVal objTarget As Object) As Double

        ' DBNull gives 0. Anything else goes through Val, which reads only the leading numeric
        ' part, so "12.5kg" gives 12.5 and "abc" gives 0.
        If IsDBNull(objTarget) Then
            Return 0

        Else
            Return CDbl(Val(objTarget))
        End If

    End Function

    '********************************************************************
    '機能：ＤＢ文字列変換
    '引数：objTarget(変換するデータ）
    '戻値：変換後のデータ
    '機能説明：
    '技術参照：
    '備考：
    '********************************************************************
    Public Function GetString(ByVal objTarget As Object) As String

        ' DBNull gives an empty string. Other values lose only trailing spaces, so "AB  " becomes
        ' "AB" while leading spaces stay; the YOKO keys and filters compare these trimmed values.
        If IsDBNull(objTarget) Then
            Return String.Empty
        Else
            Return RTrim(objTarget)
        End If

    End Function

    '********************************************************************
    '機能：フォルダおよびファイルをチェック
    '引数：なし
    '戻値：Booelan
    '機能説明：
    '備考：
    '********************************************************************
    Private Function checkCenterCorrespond() As Boolean

        ' The file system is checked again on every call. This method runs for each row in both
        ' builders and several times while the SQL is built, and all those calls must agree for
        ' the keys, filters and columns to match.
        Try

            ' The folder checked comes from the calling assembly's location: everything before the
            ' last "bin" and the separator in front of it. X:\app\bin gives X:\app, so the file
            ' tested is X:\app\conf\CenterCorrespond.xml.
            Dim dname As String = System.IO.Directory.GetParent( _
                          System.Reflection.Assembly.GetCallingAssembly.Location).FullName
            ' A path with no "bin", or with "bin" only at position 0, makes the check return
            ' False.
            If dname.LastIndexOf("bin") > 0 Then
                dname = dname.Substring(0, dname.LastIndexOf("bin") - 1)

                If System.IO.File.Exists(dname + strCheckCenter) Then

                    Return True
                End If
            End If

            Return False

        Catch ex As Exception
            ' Any exception is shown in a message box and treated as if the file were absent.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "納品センターコード追加個別対応")
            Return False
        End Try

    End Function

#End Region


End Class

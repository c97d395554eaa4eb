' Lets the user pick a receive date from the cboJyusin combo, then builds a payment-list report
' for the session vendor code and either prints it or shows it in a dialog. On load the form reads
' its screen settings, hides the home and save buttons, fills the combo with distinct
' TWL_RECV_DATE values and writes a start entry to the operation history; on close it drops those
' settings and writes an end entry. Toolbar buttons 2 and 3 validate the combo, build the UNION
' query into the strSQL field, resolve the schema path into strSchemaPath, and rebuild dsTemp row
' by row in LPblnCreateDS. That method calls GET_TEN_NM for store names and GET_SIIRE_INFO for
' supplier details. The handler then resolves the report file and hands dsTemp to ITZP.ClsITZ014,
' while PrintReport prints whatever dsTemp already holds without rebuilding it.
Option Strict Off
Option Explicit On 

Imports System.Data.OleDb
Imports System.Data
Imports System.Math
Imports ITZP.ClsSpread
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09G

Public Class ClsITOPKP021
    Inherits ITZP.ClsITZ013

    ''' <summary>
    ''' Shared session and helper object: configuration (p_ITZ09E), messages and control errors
    ''' (p_ITZ09C), history (p_ITZ09F), readers (p_ITZ09D), plus the chain and vendor codes that
    ''' every query here filters on.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Set only by the two-argument constructor. LPblnCreateDS and LPblnSetcboDate cast it to
    ''' ITZP.ClsITZ99Z to reach its reader and combo helpers, so the main report query and the date
    ''' list run through this object, while the store and supplier lookups go through ITZ99Z.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    ''' <summary>
    ''' Full report file path, cleared and rebuilt on every print request; it stays empty when the
    ''' REPORT entry is missing or DBNull, which triggers message 5.
    ''' </summary>
    Dim strReportPath As String

    'レポートID
    Dim strReportID As String = "RPTOPK001"
    ''' <summary>
    ''' Must be set before LPblnCreateDS runs, because that method reads this field, not a
    ''' parameter, to load the XML schema.
    ''' </summary>
    Dim strSchemaPath As String

    'レポートデータ（ラベルURIチェック用）
    Public dsTemp As New DataSet
    ''' <summary>
    ''' Row currently being filled in LPblnCreateDS; after the loop it still refers to the last row
    ''' added.
    ''' </summary>
    Public tempDR As DataRow

    ''' <summary>
    ''' Written by LPstrMakeSQL and passed to LPblnCreateDS. GET_TEN_NM and GET_SIIRE_INFO declare
    ''' their own local strSQL, which hides this field inside them.
    ''' </summary>
    Private strSQL As String

    ''' <summary>
    ''' Creates its own ITZ99Z but leaves ITO99Z unset.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期値を設定します。
        ITZ99Z = New ITZP.ClsITZ99Z

    End Sub

    ''' <summary>
    ''' The parameters are only assigned, so the form works on the caller's two instances rather
    ''' than on copies.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z

    End Sub


    ''' <summary>
    ''' When GetConfFile fails, the method leaves before the buttons are hidden, the combo is filled
    ''' or the start history is written.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyBase.OnLoad(e)

        'ITZ09E ConfLoad
        With ITZ99Z.p_ITZ09E
            ' Program id and form id; OnClosed drops the configuration under the same pair.
            If Not .GetConfFile("ITOPKP", "ITOPKP021") Then
                Exit Sub
            End If
            '画面項目プロパティセット
            .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))
            ' Only cboJyusin gets control-level properties from the function configuration table.
            .SetCtlProp(Me.Name, Me.cboJyusin, .p_dsFuncConf.Tables(0))
        End With

        ' Only the print and preview buttons (indexes 2 and 3) and the exit toolbar act in this
        ' form.
        tbbHome.Visible = False
        tbbSave.Visible = False

        ' Fills the receive-date combo, so dates are in place before the repaint below.
        Call LP_InitForm()

        ' The history call that follows writes kind 3 with the form name plus 開始; OnClosed writes
        ' kind 2 with 終了.
        Me.Refresh()

        'ＯＰ稼動状況SET
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(CType(Me, System.Windows.Forms.Form)), ITZ99Z.p_ITZ09C.GetFormName(CType(Me, System.Windows.Forms.Form)) & "開始")

    End Sub

    ''' <summary>
    ''' Only delegates to LPblnSetcboDate.
    ''' </summary>
    Private Sub LP_InitForm()


        Call LPblnSetcboDate()

    End Sub

    ''' <summary>
    ''' Adds nothing to the base closing behavior.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        MyBase.OnClosing(e)

    End Sub

    ''' <summary>
    ''' Runs even when OnLoad left early, so the drop and the end history entry happen regardless of
    ''' whether configuration loading succeeded.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' DataSet破棄
        ITZ99Z.p_ITZ09E.DropConfData("ITOPKP", "ITOPKP021")

        'ＯＰ稼動状況SET
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(CType(Me, System.Windows.Forms.Form)), ITZ99Z.p_ITZ09C.GetFormName(CType(Me, System.Windows.Forms.Form)) & "終了")

        MyBase.OnClosed(e)
    End Sub


    ''' <summary>
    ''' One handler for both toolbars. It dispatches on the sender control's name, then on the
    ''' clicked button's index inside ctlToolBar.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        '-----------------------------------------------------------------------
        '　機能：ToolBar Clickイベント
        '　引数：sender（呼び出し元コントロール）, e（イベントオブジェクト）
        '　戻値：なし
        '-----------------------------------------------------------------------

        Dim intButtonIndex As Integer   'ツールバーインデックス番号
        ' Receives the matching configuration rows from GetConfInfo; it is reused for the SCHEMA
        ' and then the REPORT lookup, and only row 0 is read.
        Dim drSyaSet() As DataRow
        Dim strValue As String = ""

        'ボタン押下処理
        Select Case CType(sender, System.Windows.Forms.Control).Name

            ' Any button on the exit toolbar closes the form.
            Case "ctlToolBar_Exit"
                Me.Close()

            Case "ctlToolBar"
                ' Index 2 prints directly and index 3 opens the preview dialog; any other index
                ' falls through to re-enabling the form.
                intButtonIndex = ctlToolBar.Buttons.IndexOf(e.Button)

                If intButtonIndex = 2 OrElse intButtonIndex = 3 Then
                    'IF不正
                    If Not LPblnDataCheck() Then
                        ' Leaves before the form is disabled, so no re-enable is needed on this
                        ' path.
                        Exit Sub
                    End If

                    'ラベルスキーマタイプ取得
                    LPstrMakeSQL()
                    ' Cleared first so that a path from an earlier click cannot pass the empty
                    ' check below.
                    strSchemaPath = String.Empty

                    ' Looks up REPORT / strReportID / SCHEMA in the system configuration table. A
                    ' missing entry or a DBNull VALUE leaves the path empty.
                    If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSyaSet) Then

                        If Not IsDBNull(drSyaSet(0)("VALUE")) Then
                            strValue = CStr(drSyaSet(0)("VALUE"))
                            'スキーマファイルパス生成
                            strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)
                        End If
                    End If

                    'スキーマファイルパスが取得できない場合、エラー
                    If strSchemaPath = String.Empty Then
                        ' Message 4 means the schema path could not be resolved; the method exits
                        ' before the form is disabled.
                        ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                        Exit Sub
                    End If

                    '②-1-3.スキーマ定義に基づくDataset作成
                    If Not LPblnCreateDS(strSQL) Then
                        Exit Sub
                    End If

                    ' From here on no Exit Sub remains, so every path reaches the re-enable at the
                    ' end of the handler.
                    Me.Enabled = False

                    'レポートパス取得
                    strReportPath = String.Empty

                    ' Same lookup as the schema, but for the REPORT key, joined onto the
                    ' configured report folder.
                    If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSyaSet) Then

                        If Not IsDBNull(drSyaSet(0)("VALUE")) Then
                            strValue = CStr(drSyaSet(0)("VALUE"))
                            'レポートファイル（帳票本紙）パス生成
                            strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)
                        End If
                    End If

                    If strReportPath = String.Empty Then
                        ' Message 5 means the report path could not be resolved; dsTemp stays
                        ' filled for a later PrintReport call.
                        ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    Else
                        ' A new print object per click; PrepareReport binds the report file, the
                        ' report id and the freshly built dsTemp.
                        Dim ClsPrint As New ITZP.ClsITZ014(ITZ99Z)

                        Call ClsPrint.PrepareReport(strReportPath, strReportID, Me.dsTemp)

                        ' The index is re-read from the button: 3 opens the dialog, and anything
                        ' else reaching here (only 2) prints straight away.
                        If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                            ClsPrint.ShowDialog()
                        Else
                            ClsPrint.PrintReport()
                        End If

                        ClsPrint = Nothing
                    End If

                End If
        End Select

        ' Also runs for the exit toolbar and for ignored buttons, where the form was never
        ' disabled.
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Rebuilds dsTemp from the schema file and copies each reader row into a new row of its first
    ''' table, returning True only when at least one row was added. Signed amounts arrive as a
    ''' magnitude plus a matching _MK column, and a "-" mark negates the value. For example,
    ''' TWL_PAY_SUM 1500 with mark "-" is stored as -1500, while any other mark, including an empty
    ''' one, keeps 1500.
    ''' </summary>
    Function LPblnCreateDS(ByVal strSQL As String) As Boolean

        Dim blnRtn As Boolean               '戻り値
        ' Counts rows added; zero yields message 10 and a False result.
        Dim intCnt As Integer               'レコードカウンタ
        ' Supplier name, postal code, address and phone cached for the last TWL_TRI_CD seen, so
        ' GET_SIIRE_INFO is queried again only when that code changes between consecutive rows.
        Dim oldTriCD As String
        Dim oldTriNM As String
        Dim oldtriPost As String
        Dim oldTriAddress As String
        Dim oldTriTEL As String

        intCnt = 0

        ' The new DataSet gets its columns from the schema read below; every PK001_ column written
        ' in the loop must exist in its first table.
        Me.dsTemp = Nothing

        '空のデータセット作成
        Me.dsTemp = New DataSet

        Me.dsTemp.ReadXmlSchema(strSchemaPath)


        ' The main query runs on ITO99Z's reader helper, and its p_oleRdr field holds the open
        ' reader for the whole loop.
        With CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D

            If .OpenReader(.p_oleRdr, strSQL) Then

                'リーダー１回読込
                While .p_oleRdr.Read

                    ' The row is added to the table only after every column has been set, at the
                    ' end of the loop body.
                    Me.tempDR = Me.dsTemp.Tables(0).NewRow

                    Me.tempDR("PK001_TWL_RCD_KBN") = .GetString(.p_oleRdr, "TWL_RCD_KBN")

                    Me.tempDR("PK001_TWL_DATA_KBN") = .GetString(.p_oleRdr, "TWL_DATA_KBN")

                    Me.tempDR("PK001_TWL_HOUJIN_KBN") = .GetString(.p_oleRdr, "TWL_HOUJIN_KBN")

                    Me.tempDR("PK001_TWL_TRI_CD") = .GetString(.p_oleRdr, "TWL_TRI_CD")

                    Me.tempDR("PK001_TWL_REC_AREA_CD") = .GetString(.p_oleRdr, "TWL_REC_AREA_CD")

                    Me.tempDR("PK001_TWL_YOBI_TXT") = .GetString(.p_oleRdr, "TWL_YOBI_TXT")

                    Me.tempDR("PK001_TWL_PAY_BEGI_DATE") = .GetString(.p_oleRdr, "TWL_PAY_BEGI_DATE")

                    Me.tempDR("PK001_TWL_PAY_END_DATE") = .GetString(.p_oleRdr, "TWL_PAY_END_DATE")

                    ' The next fourteen amount pairs follow the same mark rule; nothing else is
                    ' adjusted, so values are stored as the reader returns them.
                    If .GetString(.p_oleRdr, "TWL_PRE_PAY_ZAN_MK") = "-" Then
                        Me.tempDR("PK001_TWL_PRE_PAY_ZAN") = 0 - .GetDouble(.p_oleRdr, "TWL_PRE_PAY_ZAN")
                    Else
                        Me.tempDR("PK001_TWL_PRE_PAY_ZAN") = .GetDouble(.p_oleRdr, "TWL_PRE_PAY_ZAN")
                    End If

                    If .GetString(.p_oleRdr, "TWL_PRE_PAY_AMT_MK") = "-" Then
                        Me.tempDR("PK001_TWL_PRE_PAY_AMT") = 0 - .GetDouble(.p_oleRdr, "TWL_PRE_PAY_AMT")
                    Else
                        Me.tempDR("PK001_TWL_PRE_PAY_AMT") = .GetDouble(.p_oleRdr, "TWL_PRE_PAY_AMT")
                    End If

                    If .GetString(.p_oleRdr, "TWL_CUR_SIIRE_AMT_MK") = "-" Then
                        Me.tempDR("PK001_TWL_CUR_SIIRE_AMT") = 0 - .GetDouble(.p_oleRdr, "TWL_CUR_SIIRE_AMT")
                    Else
                        Me.tempDR("PK001_TWL_CUR_SIIRE_AMT") = .GetDouble(.p_oleRdr, "TWL_CUR_SIIRE_AMT")
                    End If

                    If .GetString(.p_oleRdr, "TWL_CUR_PAY_ZAN_MK") = "-" Then
                        Me.tempDR("PK001_TWL_CUR_PAY_ZAN") = 0 - .GetDouble(.p_oleRdr, "TWL_CUR_PAY_ZAN")
                    Else
                        Me.tempDR("PK001_TWL_CUR_PAY_ZAN") = .GetDouble(.p_oleRdr, "TWL_CUR_PAY_ZAN")
                    End If

                    If .GetString(.p_oleRdr, "TWL_NEX_OVER_AMT_MK") = "-" Then
                        Me.tempDR("PK001_TWL_NEX_OVER_AMT") = 0 - .GetDouble(.p_oleRdr, "TWL_NEX_OVER_AMT")
                    Else
                        Me.tempDR("PK001_TWL_NEX_OVER_AMT") = .GetDouble(.p_oleRdr, "TWL_NEX_OVER_AMT")
                    End If

                    If .GetString(.p_oleRdr, "TWL_CUR_PAY_YOTEI_AMT_MK") = "-" Then
                        Me.tempDR("PK001_TWL_CUR_PAY_YOTEI_AMT") = 0 - .GetDouble(.p_oleRdr, "TWL_CUR_PAY_YOTEI_AMT")
                    Else
                        Me.tempDR("PK001_TWL_CUR_PAY_YOTEI_AMT") = .GetDouble(.p_oleRdr, "TWL_CUR_PAY_YOTEI_AMT")
                    End If

                    If .GetString(.p_oleRdr, "TWL_STOP_AMT_MK") = "-" Then
                        Me.tempDR("PK001_TWL_STOP_AMT") = 0 - .GetDouble(.p_oleRdr, "TWL_STOP_AMT")
                    Else
                        Me.tempDR("PK001_TWL_STOP_AMT") = .GetDouble(.p_oleRdr, "TWL_STOP_AMT")
                    End If

                    If .GetString(.p_oleRdr, "TWL_CUR_PAY_FIX_AMT_MK") = "-" Then
                        Me.tempDR("PK001_TWL_CUR_PAY_FIX_AMT") = 0 - .GetDouble(.p_oleRdr, "TWL_CUR_PAY_FIX_AMT")
                    Else
                        Me.tempDR("PK001_TWL_CUR_PAY_FIX_AMT") = .GetDouble(.p_oleRdr, "TWL_CUR_PAY_FIX_AMT")
                    End If

                    If .GetString(.p_oleRdr, "TWL_TMP_PAY_TAX_MK") = "-" Then
                        Me.tempDR("PK001_TWL_TMP_PAY_TAX") = 0 - .GetDouble(.p_oleRdr, "TWL_TMP_PAY_TAX")
                    Else
                        Me.tempDR("PK001_TWL_TMP_PAY_TAX") = .GetDouble(.p_oleRdr, "TWL_TMP_PAY_TAX")
                    End If

                    If .GetString(.p_oleRdr, "TWL_PAY_SUM_MK") = "-" Then
                        Me.tempDR("PK001_TWL_PAY_SUM") = 0 - .GetDouble(.p_oleRdr, "TWL_PAY_SUM")
                    Else
                        Me.tempDR("PK001_TWL_PAY_SUM") = .GetDouble(.p_oleRdr, "TWL_PAY_SUM")
                    End If

                    If .GetString(.p_oleRdr, "TWL_EXTRA_SOUSAI_AMT_MK") = "-" Then
                        Me.tempDR("PK001_TWL_EXTRA_SOUSAI_AMT") = 0 - .GetDouble(.p_oleRdr, "TWL_EXTRA_SOUSAI_AMT")
                    Else
                        Me.tempDR("PK001_TWL_EXTRA_SOUSAI_AMT") = .GetDouble(.p_oleRdr, "TWL_EXTRA_SOUSAI_AMT")
                    End If

                    If .GetString(.p_oleRdr, "TWL_CENTER_USEAGE_MK") = "-" Then
                        Me.tempDR("PK001_TWL_CENTER_USEAGE") = 0 - .GetDouble(.p_oleRdr, "TWL_CENTER_USEAGE")
                    Else
                        Me.tempDR("PK001_TWL_CENTER_USEAGE") = .GetDouble(.p_oleRdr, "TWL_CENTER_USEAGE")
                    End If

                    If .GetString(.p_oleRdr, "TWL_TA_AMT_MK") = "-" Then
                        Me.tempDR("PK001_TWL_TA_AMT") = 0 - .GetDouble(.p_oleRdr, "TWL_TA_AMT")
                    Else
                        Me.tempDR("PK001_TWL_TA_AMT") = .GetDouble(.p_oleRdr, "TWL_TA_AMT")
                    End If

                    If .GetString(.p_oleRdr, "TWL_TAG_AMT_MK") = "-" Then
                        Me.tempDR("PK001_TWL_TAG_AMT") = 0 - .GetDouble(.p_oleRdr, "TWL_TAG_AMT")
                    Else
                        Me.tempDR("PK001_TWL_TAG_AMT") = .GetDouble(.p_oleRdr, "TWL_TAG_AMT")
                    End If

                    If .GetString(.p_oleRdr, "TWL_MAIL_AMT_MK") = "-" Then
                        Me.tempDR("PK001_TWL_MAIL_AMT") = 0 - .GetDouble(.p_oleRdr, "TWL_MAIL_AMT")
                    Else
                        Me.tempDR("PK001_TWL_MAIL_AMT") = .GetDouble(.p_oleRdr, "TWL_MAIL_AMT")
                    End If

                    If .GetString(.p_oleRdr, "TWL_TMP_REC_TAX_MK") = "-" Then
                        Me.tempDR("PK001_TWL_TMP_REC_TAX") = 0 - .GetDouble(.p_oleRdr, "TWL_TMP_REC_TAX")
                    Else
                        Me.tempDR("PK001_TWL_TMP_REC_TAX") = .GetDouble(.p_oleRdr, "TWL_TMP_REC_TAX")
                    End If

                    If .GetString(.p_oleRdr, "TWL_NITTSU_ADV_MK") = "-" Then
                        Me.tempDR("PK001_TWL_NITTSU_ADV") = 0 - .GetDouble(.p_oleRdr, "TWL_NITTSU_ADV")
                    Else
                        Me.tempDR("PK001_TWL_NITTSU_ADV") = .GetDouble(.p_oleRdr, "TWL_NITTSU_ADV")
                    End If

                    If .GetString(.p_oleRdr, "TWL_TRANSFER_FEE_MK") = "-" Then
                        Me.tempDR("PK001_TWL_TRANSFER_FEE") = 0 - .GetDouble(.p_oleRdr, "TWL_TRANSFER_FEE")
                    Else
                        Me.tempDR("PK001_TWL_TRANSFER_FEE") = .GetDouble(.p_oleRdr, "TWL_TRANSFER_FEE")
                    End If

                    If .GetString(.p_oleRdr, "TWL_SOUSAI_SUM_MK") = "-" Then
                        Me.tempDR("PK001_TWL_SOUSAI_SUM") = 0 - .GetDouble(.p_oleRdr, "TWL_SOUSAI_SUM")
                    Else
                        Me.tempDR("PK001_TWL_SOUSAI_SUM") = .GetDouble(.p_oleRdr, "TWL_SOUSAI_SUM")
                    End If

                    If .GetString(.p_oleRdr, "TWL_TRANSFER_AMT_MK") = "-" Then
                        Me.tempDR("PK001_TWL_TRANSFER_AMT") = 0 - .GetDouble(.p_oleRdr, "TWL_TRANSFER_AMT")
                    Else
                        Me.tempDR("PK001_TWL_TRANSFER_AMT") = .GetDouble(.p_oleRdr, "TWL_TRANSFER_AMT")
                    End If

                    Me.tempDR("PK001_TWL_EXTRA_TEXT1") = .GetString(.p_oleRdr, "TWL_EXTRA_TEXT1")

                    Me.tempDR("PK001_TWL_EXTRA_TEXT2") = .GetString(.p_oleRdr, "TWL_EXTRA_TEXT2")

                    Me.tempDR("PK001_TWL_EXTRA_TEXT3") = .GetString(.p_oleRdr, "TWL_EXTRA_TEXT3")

                    Me.tempDR("PK001_TWL_EXTRA_TEXT4") = .GetString(.p_oleRdr, "TWL_EXTRA_TEXT4")

                    Me.tempDR("PK001_TWL_EXTRA_TEXT5") = .GetString(.p_oleRdr, "TWL_EXTRA_TEXT5")

                    ' The extra numeric fields carry no mark column and are copied unsigned.
                    Me.tempDR("PK001_TWL_EXTRA_NUM1") = .GetDouble(.p_oleRdr, "TWL_EXTRA_NUM1")

                    Me.tempDR("PK001_TWL_EXTRA_NUM2") = .GetDouble(.p_oleRdr, "TWL_EXTRA_NUM2")

                    Me.tempDR("PK001_TWL_EXTRA_NUM3") = .GetDouble(.p_oleRdr, "TWL_EXTRA_NUM3")

                    Me.tempDR("PK001_TWL_EXTRA_NUM4") = .GetDouble(.p_oleRdr, "TWL_EXTRA_NUM4")

                    Me.tempDR("PK001_TWL_EXTRA_NUM5") = .GetDouble(.p_oleRdr, "TWL_EXTRA_NUM5")

                    Me.tempDR("PK001_TWL_EXTRA_DATE1") = .GetDate(.p_oleRdr, "TWL_EXTRA_DATE1")

                    Me.tempDR("PK001_TWL_EXTRA_DATE2") = .GetDate(.p_oleRdr, "TWL_EXTRA_DATE2")

                    Me.tempDR("PK001_TWL_RECV_DATE") = .GetDate(.p_oleRdr, "TWL_RECV_DATE")


                    ' When both the slip number and the store code from DETAILS1 are non-empty,
                    ' the DETAILS1 keys are used. Otherwise the DETAILS2 values fill the same
                    ' PK001_TWD1_ columns, which covers rows from the second UNION half that have
                    ' no DETAILS1 match.
                    If .GetString(.p_oleRdr, "TWD1_DEN_NO") <> String.Empty And _
                       .GetString(.p_oleRdr, "TWD1_TENPO_CD") <> String.Empty Then

                        Me.tempDR("PK001_TWD1_RCD_KBN") = .GetString(.p_oleRdr, "TWD1_RCD_KBN")

                        Me.tempDR("PK001_TWD1_DATA_KBN") = .GetString(.p_oleRdr, "TWD1_DATA_KBN")

                        Me.tempDR("PK001_TWD1_REC_AREA_CD") = .GetString(.p_oleRdr, "TWD1_REC_AREA_CD")

                        Me.tempDR("PK001_TWD1_TENPO_CD") = .GetString(.p_oleRdr, "TWD1_TENPO_CD")

                        Me.tempDR("PK001_TWD1_BUMON_CD") = .GetString(.p_oleRdr, "TWD1_BUMON_CD")

                        Me.tempDR("PK001_TWD1_DEN_NO") = .GetString(.p_oleRdr, "TWD1_DEN_NO")

                        Me.tempDR("PK001_TWD1_DEN_DATE") = .GetString(.p_oleRdr, "TWD1_DEN_DATE")

                        Me.tempDR("PK001_TWD1_DELI_DATE") = .GetString(.p_oleRdr, "TWD1_DELI_DATE")

                    Else

                        ' Fallback branch: DETAILS2 columns mapped one-to-one onto the PK001_TWD1_
                        ' key columns.
                        Me.tempDR("PK001_TWD1_RCD_KBN") = .GetString(.p_oleRdr, "TWD2_RCD_KBN")


                        Me.tempDR("PK001_TWD1_DATA_KBN") = .GetString(.p_oleRdr, "TWD2_DATA_KBN")


                        Me.tempDR("PK001_TWD1_REC_AREA_CD") = .GetString(.p_oleRdr, "TWD2_REC_AREA_CD")


                        Me.tempDR("PK001_TWD1_TENPO_CD") = .GetString(.p_oleRdr, "TWD2_TENPO_CD")


                        Me.tempDR("PK001_TWD1_BUMON_CD") = .GetString(.p_oleRdr, "TWD2_BUMON_CD")


                        Me.tempDR("PK001_TWD1_DEN_NO") = .GetString(.p_oleRdr, "TWD2_DEN_NO")


                        Me.tempDR("PK001_TWD1_DEN_DATE") = .GetString(.p_oleRdr, "TWD2_DEN_DATE")


                        Me.tempDR("PK001_TWD1_DELI_DATE") = .GetString(.p_oleRdr, "TWD2_DELI_DATE")

                    End If

                    ' A non-zero DETAILS2 amount takes precedence over the DETAILS1 amount,
                    ' independent of which branch filled the keys. Example: TWD2 amount 0, TWD1
                    ' amount 200 with mark "-", stored as -200.
                    If .GetDouble(.p_oleRdr, "TWD2_SIIRE_AMT") <> 0 Then

                        If .GetString(.p_oleRdr, "TWD2_SIIRE_AMT_MK") = "-" Then
                            Me.tempDR("PK001_TWD1_SIIRE_AMT") = 0 - .GetDouble(.p_oleRdr, "TWD2_SIIRE_AMT")
                        Else

                            Me.tempDR("PK001_TWD1_SIIRE_AMT") = .GetDouble(.p_oleRdr, "TWD2_SIIRE_AMT")
                        End If
                    Else
                        If .GetString(.p_oleRdr, "TWD1_SIIRE_AMT_MK") = "-" Then
                            Me.tempDR("PK001_TWD1_SIIRE_AMT") = 0 - .GetDouble(.p_oleRdr, "TWD1_SIIRE_AMT")
                        Else

                            Me.tempDR("PK001_TWD1_SIIRE_AMT") = .GetDouble(.p_oleRdr, "TWD1_SIIRE_AMT")

                        End If
                    End If


                    ' The extra text, number and date fields always come from DETAILS1, even when
                    ' the keys above came from DETAILS2.
                    Me.tempDR("PK001_TWD1_EXTRA_TEXT1") = .GetString(.p_oleRdr, "TWD1_EXTRA_TEXT1")


                    Me.tempDR("PK001_TWD1_EXTRA_TEXT2") = .GetString(.p_oleRdr, "TWD1_EXTRA_TEXT2")


                    Me.tempDR("PK001_TWD1_EXTRA_TEXT3") = .GetString(.p_oleRdr, "TWD1_EXTRA_TEXT3")


                    Me.tempDR("PK001_TWD1_EXTRA_TEXT4") = .GetString(.p_oleRdr, "TWD1_EXTRA_TEXT4")


                    Me.tempDR("PK001_TWD1_EXTRA_TEXT5") = .GetString(.p_oleRdr, "TWD1_EXTRA_TEXT5")


                    Me.tempDR("PK001_TWD1_EXTRA_NUM1") = .GetDouble(.p_oleRdr, "TWD1_EXTRA_NUM1")


                    Me.tempDR("PK001_TWD1_EXTRA_NUM2") = .GetDouble(.p_oleRdr, "TWD1_EXTRA_NUM2")


                    Me.tempDR("PK001_TWD1_EXTRA_NUM3") = .GetDouble(.p_oleRdr, "TWD1_EXTRA_NUM3")


                    Me.tempDR("PK001_TWD1_EXTRA_NUM4") = .GetDouble(.p_oleRdr, "TWD1_EXTRA_NUM4")


                    Me.tempDR("PK001_TWD1_EXTRA_NUM5") = .GetDouble(.p_oleRdr, "TWD1_EXTRA_NUM5")


                    Me.tempDR("PK001_TWD1_EXTRA_DATE1") = .GetDate(.p_oleRdr, "TWD1_EXTRA_DATE1")


                    Me.tempDR("PK001_TWD1_EXTRA_DATE2") = .GetDate(.p_oleRdr, "TWD1_EXTRA_DATE2")


                    Me.tempDR("PK001_TWD1_RECV_DATE") = .GetDate(.p_oleRdr, "TWD1_RECV_DATE")

                    ' One ITMMSE query per row, keyed by TWD1_TENPO_CD as read, not by the
                    ' DETAILS2 store code that may have been substituted above.
                    Dim StrTenName As String = GET_TEN_NM(.GetString(.p_oleRdr, "TWD1_TENPO_CD"))

                    ' GET_TEN_NM returns Nothing when no row matches, and that is stored as an
                    ' empty name.
                    If (StrTenName = Nothing) Then
                        Me.tempDR("PK001_TWD1_TENPO_NAME") = ""
                    Else
                        Me.tempDR("PK001_TWD1_TENPO_NAME") = StrTenName
                    End If

                    ' Cache hit: the same supplier code as the previous row reuses the stored
                    ' details without a query.
                    If oldTriCD = .GetString(.p_oleRdr, "TWL_TRI_CD") Then
                        Me.tempDR("PK001_TWL_TRI_NM") = oldTriNM
                        Me.tempDR("PK001_TWD1_POST") = oldtriPost
                        Me.tempDR("PK001_TWD1_ADDRESS") = oldTriAddress
                        Me.tempDR("PK001_TWD1_TEL") = oldTriTEL
                    Else
                        ' GET_SIIRE_INFO queries the session vendor code, which the main query
                        ' also requires TWL_TRI_CD to equal, so in practice the lookup runs once
                        ' per call.
                        Dim ArrySIIRE As New ArrayList
                        ArrySIIRE = GET_SIIRE_INFO()
                        ' Nothing (after an exception in GET_SIIRE_INFO) or fewer than four
                        ' entries (no supplier row) both become four empty strings, so the indexes
                        ' below stay in range.
                        If ArrySIIRE Is Nothing OrElse ArrySIIRE.Count < 4 Then
                            ArrySIIRE = New ArrayList(New String() {"", "", "", ""})
                        End If

                        ' Index order matches the order GET_SIIRE_INFO adds them: name, postal
                        ' code, address, phone.
                        Me.tempDR("PK001_TWL_TRI_NM") = ArrySIIRE(0)

                        Me.tempDR("PK001_TWD1_POST") = ArrySIIRE(1)

                        Me.tempDR("PK001_TWD1_ADDRESS") = ArrySIIRE(2)

                        Me.tempDR("PK001_TWD1_TEL") = ArrySIIRE(3)

                        oldTriNM = CStr(ArrySIIRE(0))
                        oldtriPost = CStr(ArrySIIRE(1))
                        oldTriAddress = CStr(ArrySIIRE(2))
                        oldTriTEL = CStr(ArrySIIRE(3))
                        oldTriCD = .GetString(.p_oleRdr, "TWL_TRI_CD")
                    End If


                    intCnt += 1
                    Me.dsTemp.Tables(0).Rows.Add(Me.tempDR)
                End While

                'リーダークローズ
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                '②-x-x.取得判定
                If intCnt = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)  'データがありません。
                    blnRtn = False
                Else
                    blnRtn = True
                End If
            Else
                'リーダークローズ
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                Catch

                End Try

            End If
        End With

        LPblnCreateDS = blnRtn

    End Function


    ''' <summary>
    ''' Returns the ITMMSE name for a store code under the session vendor code. When several rows
    ''' match, the last one read wins; when none match, the result is Nothing.
    ''' </summary>
    Function GET_TEN_NM(ByVal paraTENPO_CD As String) As String

        'SQL文作成
        Dim strSQL, strCrLf, strTEN_CD As String

        ' 変数初期設定
        strCrLf = vbCrLf
        strTEN_CD = paraTENPO_CD
        Dim StrTen_NM As String

        ' SQL文の作成
        strSQL = ""
        strSQL = "SELECT"
        strSQL = strSQL & strCrLf & "MSE_MSE_NM "
        strSQL = strSQL & strCrLf & "FROM ITMMSE"
        ' Single quotes are doubled so the code stays inside the literal; for example O'K becomes
        ' 'O''K'.
        strSQL = strSQL & strCrLf & " WHERE MSE_MSE_CD = '" & Replace(strTEN_CD, "'", "''") & "' " & vbCrLf
        strSQL = strSQL & strCrLf & " AND MSE_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' " & vbCrLf


        With ITZ99Z.p_ITZ09D
            'リーダーオープン判定
            If .OpenReader(.p_oleRdr, strSQL) Then
                'リーダー１回読込
                While .p_oleRdr.Read

                    StrTen_NM = .GetString(.p_oleRdr, "MSE_MSE_NM")

                End While

                'リーダークローズ
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            Else
                'リーダークローズ
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                Catch er As Exception
                    ' A failure while closing after an unsuccessful open is shown to the user as
                    ' the full exception text.
                    MsgBox(er.ToString)

                End Try
            End If
        End With

        GET_TEN_NM = StrTen_NM
        
    End Function

    ''' <summary>
    ''' Adds four strings per ITMTRI row matching the session chain and vendor codes, in the order
    ''' name, postal code, address, phone; callers read only the first four. An exception shows a
    ''' message, and the function then ends without a Return, yielding Nothing.
    ''' </summary>
    Function GET_SIIRE_INFO() As ArrayList

        '============================================================
        '_args 引数 
        '============================================================

        '============================================================
        'Returns 戻り値 
        '   ArrayList - 取得した名称、郵便番号、住所、電話番号
        '============================================================

        Try


            '変数定義
            Dim strSQL, strCrLf As String
            Dim ArrSIIRE_Info As New ArrayList

            '変数初期設定
            strCrLf = vbCrLf

            'SQL文生成
            strSQL = ""
            strSQL = "SELECT"
            ' Columns are read by name below, so the select order does not need to match the order
            ' in which they are added.
            strSQL = strSQL & strCrLf & "TRI_TRI_NM,TRI_ADD,TRI_PST_CD,TRI_TEL "
            strSQL = strSQL & strCrLf & "FROM ITMTRI"
            strSQL = strSQL & strCrLf & " WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
            strSQL = strSQL & strCrLf & " AND TRI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' " & vbCrLf

            'SQL実行
            With CType(ITZ99Z, ITZP.ClsITZ99Z).p_ITZ09D
                If .OpenReader(.p_oleRdr, strSQL) Then

                    While .p_oleRdr.Read
                        'TRI_TRI_NM,TRI_ADD,TRI_PST_CD,TRI_TEL"
                        ArrSIIRE_Info.Add(.GetString(.p_oleRdr, "TRI_TRI_NM"))
                        ArrSIIRE_Info.Add(.GetString(.p_oleRdr, "TRI_PST_CD"))
                        ArrSIIRE_Info.Add(.GetString(.p_oleRdr, "TRI_ADD"))
                        ArrSIIRE_Info.Add(.GetString(.p_oleRdr, "TRI_TEL"))

                    End While

                    'リーダークローズ
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Else
                    'リーダークローズ
                    Try
                        .p_oleRdr.Close()
                        .p_oleRdr = Nothing

                    Catch er As Exception
                        MsgBox(er.ToString)

                    End Try
                End If

            End With

            Return ArrSIIRE_Info

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try


    End Function


    ''' <summary>
    ''' Prints the current dsTemp without re-querying; it needs a prior successful build to have
    ''' meaningful rows. Returns False when the report path cannot be resolved or printing reports
    ''' failure. When dsTemp is Nothing, the function reaches its end and yields the default False.
    ''' </summary>
    Public Function PrintReport() As Boolean

        Dim drSetting() As DataRow

        Dim REPORT As String = ""

        If Not IsNothing(Me.dsTemp) Then
            'レポートパス取得
            strReportPath = String.Empty

            ' Same REPORT-path resolution as the toolbar handler, using its own row array.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSetting) Then

                If Not IsDBNull(drSetting(0)("VALUE")) Then
                    REPORT = CStr(drSetting(0)("VALUE"))
                    'レポートファイル（帳票本紙）パス生成
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, REPORT)
                End If
            End If

            If strReportPath = String.Empty Then
                '取得できません。
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False
            End If

            Dim ClsPrint As New ITZP.ClsITZ014(ITZ99Z)

            Call ClsPrint.PrepareReport(strReportPath, strReportID, Me.dsTemp)

            ' The result of ClsITZ014.PrintReport becomes this method's result.
            If Not ClsPrint.PrintReport() Then

                Return False

            End If

            Return True

        End If

    End Function

    ''' <summary>
    ''' Clears any earlier error mark on the combo, then flags it when its trimmed text is empty;
    ''' for example, "  " trims to empty and is flagged. The Tag carries the message that
    ''' SetCtlError uses, and the result is True only when nothing was collected.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean
        'チェック処理（コントロールに対してのチェック）

        Dim col As New Collection

        '受信日必須チェック
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboJyusin)
        If Trim(Me.cboJyusin.Text) = String.Empty Then
            '必須チェック
            '※必須項目です。
            Me.cboJyusin.Tag = "受信日を指定してください"
            col.Add(Me.cboJyusin)
        End If

        ' Called even with an empty collection, once the error mark has already been released
        ' above.
        ITZ99Z.p_ITZ09C.SetCtlError(col)

        If col.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Writes a two-part UNION into the strSQL field and returns Nothing. The first half starts
    ''' from the list and left-joins DETAILS1, then DETAILS2 on the index plus five key columns,
    ''' filtered by the DETAILS1 receive date. The second half mirrors this starting from DETAILS2
    ''' and filters by the DETAILS2 receive date. UNION drops identical rows produced by both halves
    ''' for matched detail pairs.
    ''' </summary>
    Private Function LPstrMakeSQL()

        'PAYMENT_LIST
        strSQL = "SELECT E.*, " & vbCrLf
        strSQL = strSQL & "A.TWD1_RCD_KBN, " & vbCrLf
        strSQL = strSQL & "A.TWD1_DATA_KBN, " & vbCrLf
        strSQL = strSQL & "A.TWD1_REC_AREA_CD, " & vbCrLf
        strSQL = strSQL & "A.TWD1_TENPO_CD, " & vbCrLf
        strSQL = strSQL & "A.TWD1_BUMON_CD, " & vbCrLf
        strSQL = strSQL & "A.TWD1_DEN_NO, " & vbCrLf
        strSQL = strSQL & "A.TWD1_DEN_DATE, " & vbCrLf
        strSQL = strSQL & "A.TWD1_DELI_DATE, " & vbCrLf
        strSQL = strSQL & "A.TWD1_SIIRE_AMT_MK, " & vbCrLf
        strSQL = strSQL & "A.TWD1_SIIRE_AMT, " & vbCrLf

        strSQL = strSQL & "A.TWD1_EXTRA_TEXT1, " & vbCrLf
        strSQL = strSQL & "A.TWD1_EXTRA_TEXT2, " & vbCrLf
        strSQL = strSQL & "A.TWD1_EXTRA_TEXT3, " & vbCrLf
        strSQL = strSQL & "A.TWD1_EXTRA_TEXT4, " & vbCrLf
        strSQL = strSQL & "A.TWD1_EXTRA_TEXT5, " & vbCrLf
        strSQL = strSQL & "A.TWD1_EXTRA_NUM1, " & vbCrLf
        strSQL = strSQL & "A.TWD1_EXTRA_NUM2, " & vbCrLf
        strSQL = strSQL & "A.TWD1_EXTRA_NUM3, " & vbCrLf
        strSQL = strSQL & "A.TWD1_EXTRA_NUM4, " & vbCrLf
        strSQL = strSQL & "A.TWD1_EXTRA_NUM5, " & vbCrLf
        strSQL = strSQL & "A.TWD1_EXTRA_DATE1, " & vbCrLf
        strSQL = strSQL & "A.TWD1_EXTRA_DATE2, " & vbCrLf
        strSQL = strSQL & "A.TWD1_RECV_DATE, " & vbCrLf
        strSQL = strSQL & "B.TWD2_RCD_KBN, " & vbCrLf
        strSQL = strSQL & "B.TWD2_DATA_KBN, " & vbCrLf
        strSQL = strSQL & "B.TWD2_REC_AREA_CD, " & vbCrLf
        strSQL = strSQL & "B.TWD2_TENPO_CD, " & vbCrLf
        strSQL = strSQL & "B.TWD2_BUMON_CD, " & vbCrLf
        strSQL = strSQL & "B.TWD2_DEN_NO, " & vbCrLf
        strSQL = strSQL & "B.TWD2_DEN_DATE, " & vbCrLf
        strSQL = strSQL & "B.TWD2_DELI_DATE, " & vbCrLf
        strSQL = strSQL & "B.TWD2_SIIRE_AMT_MK, " & vbCrLf
        strSQL = strSQL & "B.TWD2_SIIRE_AMT " & vbCrLf


        ' The parentheses group the first join, the form Access-style SQL uses when chaining more
        ' than one join.
        strSQL = strSQL & "FROM (TALDEBEX_PAYMENT_LIST  E LEFT  JOIN TALDEBEX_PAYMENT_DETAILS1 A " & vbCrLf
        strSQL = strSQL & "ON  E.TWL_INDEX = A.TWD1_INDEX) " & vbCrLf
        strSQL = strSQL & "LEFT JOIN TALDEBEX_PAYMENT_DETAILS2 B " & vbCrLf
        strSQL = strSQL & "ON  A.TWD1_INDEX = B.TWD2_INDEX " & vbCrLf
        strSQL = strSQL & "AND  A.TWD1_TENPO_CD = B.TWD2_TENPO_CD " & vbCrLf
        strSQL = strSQL & "AND  A.TWD1_BUMON_CD = B.TWD2_BUMON_CD " & vbCrLf
        strSQL = strSQL & "AND  A.TWD1_DEN_NO = B.TWD2_DEN_NO " & vbCrLf
        strSQL = strSQL & "AND  A.TWD1_DEN_DATE = B.TWD2_DEN_DATE " & vbCrLf
        strSQL = strSQL & "AND  A.TWD1_DELI_DATE = B.TWD2_DELI_DATE " & vbCrLf

        ' Restricts the list to the session vendor code; LPblnCreateDS's supplier cache relies on
        ' this.
        strSQL = strSQL & "WHERE E.TWL_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' CDate's result is turned back into text by the concatenation, re-parsed by CDATE in SQL,
        ' and both sides are formatted to the same pattern, so the match is to the second.
        strSQL = strSQL & "AND Format(A.TWD1_RECV_DATE,'yyyy/MM/dd hh:mm:ss') = Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf

        ' The second half reaches detail rows that exist in DETAILS2 without a matching DETAILS1
        ' row; these are the rows that take the TWD2 fallback in LPblnCreateDS.
        strSQL = strSQL & "UNION " & vbCrLf

        strSQL = strSQL & "SELECT F.*, " & vbCrLf
        strSQL = strSQL & "C.TWD1_RCD_KBN, " & vbCrLf
        strSQL = strSQL & "C.TWD1_DATA_KBN, " & vbCrLf
        strSQL = strSQL & "C.TWD1_REC_AREA_CD, " & vbCrLf
        strSQL = strSQL & "C.TWD1_TENPO_CD, " & vbCrLf
        strSQL = strSQL & "C.TWD1_BUMON_CD, " & vbCrLf
        strSQL = strSQL & "C.TWD1_DEN_NO, " & vbCrLf
        strSQL = strSQL & "C.TWD1_DEN_DATE, " & vbCrLf
        strSQL = strSQL & "C.TWD1_DELI_DATE, " & vbCrLf
        strSQL = strSQL & "C.TWD1_SIIRE_AMT_MK, " & vbCrLf
        strSQL = strSQL & "C.TWD1_SIIRE_AMT, " & vbCrLf

        strSQL = strSQL & "C.TWD1_EXTRA_TEXT1, " & vbCrLf
        strSQL = strSQL & "C.TWD1_EXTRA_TEXT2, " & vbCrLf
        strSQL = strSQL & "C.TWD1_EXTRA_TEXT3, " & vbCrLf
        strSQL = strSQL & "C.TWD1_EXTRA_TEXT4, " & vbCrLf
        strSQL = strSQL & "C.TWD1_EXTRA_TEXT5, " & vbCrLf
        strSQL = strSQL & "C.TWD1_EXTRA_NUM1, " & vbCrLf
        strSQL = strSQL & "C.TWD1_EXTRA_NUM2, " & vbCrLf
        strSQL = strSQL & "C.TWD1_EXTRA_NUM3, " & vbCrLf
        strSQL = strSQL & "C.TWD1_EXTRA_NUM4, " & vbCrLf
        strSQL = strSQL & "C.TWD1_EXTRA_NUM5, " & vbCrLf
        strSQL = strSQL & "C.TWD1_EXTRA_DATE1, " & vbCrLf
        strSQL = strSQL & "C.TWD1_EXTRA_DATE2, " & vbCrLf
        strSQL = strSQL & "C.TWD1_RECV_DATE, " & vbCrLf
        strSQL = strSQL & "D.TWD2_RCD_KBN, " & vbCrLf
        strSQL = strSQL & "D.TWD2_DATA_KBN, " & vbCrLf
        strSQL = strSQL & "D.TWD2_REC_AREA_CD, " & vbCrLf
        strSQL = strSQL & "D.TWD2_TENPO_CD, " & vbCrLf
        strSQL = strSQL & "D.TWD2_BUMON_CD, " & vbCrLf
        strSQL = strSQL & "D.TWD2_DEN_NO, " & vbCrLf
        strSQL = strSQL & "D.TWD2_DEN_DATE, " & vbCrLf
        strSQL = strSQL & "D.TWD2_DELI_DATE, " & vbCrLf
        strSQL = strSQL & "D.TWD2_SIIRE_AMT_MK, " & vbCrLf
        strSQL = strSQL & "D.TWD2_SIIRE_AMT " & vbCrLf

        ' Same column list as the first half, but driven from DETAILS2 so that its unmatched rows
        ' survive the join.
        strSQL = strSQL & "FROM (TALDEBEX_PAYMENT_LIST F LEFT  JOIN TALDEBEX_PAYMENT_DETAILS2 D " & vbCrLf
        strSQL = strSQL & "ON  F.TWL_INDEX = D.TWD2_INDEX) " & vbCrLf
        strSQL = strSQL & "LEFT JOIN TALDEBEX_PAYMENT_DETAILS1 C " & vbCrLf
        strSQL = strSQL & "ON  C.TWD1_INDEX = D.TWD2_INDEX " & vbCrLf
        strSQL = strSQL & "AND  C.TWD1_TENPO_CD = D.TWD2_TENPO_CD " & vbCrLf
        strSQL = strSQL & "AND  C.TWD1_BUMON_CD = D.TWD2_BUMON_CD " & vbCrLf
        strSQL = strSQL & "AND  C.TWD1_DEN_NO = D.TWD2_DEN_NO " & vbCrLf
        strSQL = strSQL & "AND  C.TWD1_DEN_DATE = D.TWD2_DEN_DATE " & vbCrLf
        strSQL = strSQL & "AND  C.TWD1_DELI_DATE = D.TWD2_DELI_DATE " & vbCrLf

        strSQL = strSQL & "WHERE F.TWL_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        ' Filters on the DETAILS2 receive date with the same formatting as the first half.
        strSQL = strSQL & "AND Format(D.TWD2_RECV_DATE,'yyyy/MM/dd hh:mm:ss') = Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf

        ' Callers ignore this value; the query is passed on only through the strSQL field.
        Return Nothing
    End Function


    ''' <summary>
    '''  受信日コンボボックスセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LPblnSetcboDate()
        '受信日見出し
        Dim strSQL As String = _
                " SELECT DISTINCT" & _
                " TALDEBEX_PAYMENT_LIST.TWL_RECV_DATE" & _
                vbNewLine & " FROM TALDEBEX_PAYMENT_LIST" & _
                vbNewLine & " WHERE TALDEBEX_PAYMENT_LIST.TWL_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine & _
                "ORDER BY TALDEBEX_PAYMENT_LIST.TWL_RECV_DATE DESC"
        ' GetCboString fills this array from column 0 of the DISTINCT query, newest date first
        ' because of the DESC order.
        Dim inArrData() As Object
        With CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09G
            .GetCboString(inArrData, 0, strSQL, True)

            ' With no dates, the combo is left as it was rather than cleared, and the required
            ' check then stops any print request.
            If inArrData.GetLength(0) <> 0 Then
                '初期化
                cboJyusin.Items.Clear()
                ' A copy of the array is added. Each item's text is what LPstrMakeSQL later passes
                ' to CDate.
                cboJyusin.Items.AddRange(inArrData.Clone)
            End If
        End With
    End Sub

End Class

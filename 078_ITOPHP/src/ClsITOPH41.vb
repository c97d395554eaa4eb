' Prints picking lists of delivery slips for the current chain and vendor, for one delivery date
' picked from a combo box that is filled when the form loads. A toolbar click checks the date,
' finds an XML schema and a report file in the system configuration, and fills the public dataset
' dsTemp. It fills it either with one row per slip line (LPblnCreateDS) or with one row per
' product carrying up to ten store quantity columns per store group (LPblnCreateDS_YOKO), then
' hands it to the report class for preview or printing. After a confirmed print, every matching
' slip header is stamped with the time taken at the click. A marker file beside the program folder
' switches how URI_KBN is grouped and filled; it is checked on every call, not cached.
Imports System.io


''' <summary>
'''      ピッキングリスト印刷
''' </summary>
''' <remarks>
''' </remarks>
Public Class ClsITOPH41

#Region " コンポーネント デザイナで生成されたコード "

    ''' <summary>
    ''' Standalone constructor: builds its own ITZ99Z helper object instead of sharing one, so every
    ''' database, message and configuration call in this form goes through that new instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' blnZA is only passed by reference to the ClsITZ99Z constructor; its value is not read
        ' afterwards in this class.
        Dim blnZA As Boolean
        ITZ99Z = New ITZP.ClsITZ99Z(blnZA)

        '初期化を InitializeComponent() 呼び出しの後に追加します。

    End Sub
    ''' <summary>
    ''' Constructor used when a caller already owns an ITZ99Z; the form then shares that caller's
    ''' login values (chain, vendor) and helper objects.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z

    End Sub

#End Region

#Region "Private定数宣言"
#End Region

#Region "Private変数宣言"

    ''' <summary>
    ''' Central helper object; p_ITZ09D (data access), p_ITZ09E (configuration), p_ITZ09C (messages
    ''' and control errors), p_ITZ09B (date editing) and the chain/vendor codes are all reached
    ''' through it.
    ''' </summary>
    Dim ITZ99Z As ITZP.ClsITZ99Z
    Dim strReportPath As String
    ''' <summary>
    ''' Report IDs used as keys into the REPORT section of the system configuration; ID1 is the
    ''' per-line list, ID2 is the per-product variant of it, ID3 is the store-column layout.
    ''' </summary>
    Dim strReportID1 As String = "RptITA042"
    Dim strReportID2 As String = "RptITA043"
    Dim strReportID3 As String = "RptITOPH044"
    ''' <summary>
    ''' Set on each print click from the configured SCHEMA entry and read by both dataset builders,
    ''' so it must be set before LPblnCreateDS or LPblnCreateDS_YOKO runs.
    ''' </summary>
    Dim strSchemaPath As String
    ''' <summary>
    ''' Public and replaced by a fresh DataSet on every build, so PrintReport and any outside reader
    ''' see only the data of the most recent click.
    ''' </summary>
    Public dsTemp As System.Data.DataSet = New System.Data.DataSet()
    ''' <summary>
    ''' Row under construction; in LPblnCreateDS_YOKO it stays open across loop passes until the
    ''' product key changes, which is why it is a field and not a local.
    ''' </summary>
    Public tempDR As System.Data.DataRow
    ''' <summary>
    ''' Timestamp captured at the print click, before the data is read, and later written by
    ''' LPblnUpdDNH as the picking issue time.
    ''' </summary>
    Dim strNow As String
#End Region

#Region "イベント処理"

    ''' <summary>
    ''' Runs the base load first, then configures the form only if its per-form configuration can be
    ''' loaded; if GetConfFile fails, the combo box stays empty and no start history is written.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        Dim objCmnDB As ITZP.ClsITZ09E

        '初期処理
        tbbHome.Enabled = False
        tbbHome.ToolTipText = "" '次期Verでメニューに戻りを実装する場合に使う"メニューに戻ります"
        tbbSave.Visible = False '発注処理は印刷だけを行なう

        '共通コンフィグ情報を取得
        objCmnDB = ITZ99Z.p_ITZ09E
        ' GetConfFile loads this form's settings into p_dsFuncConf, and each SetCtlProp call below
        ' applies the first table of it to one group box or radio button.
        If objCmnDB.GetConfFile("ITOPH", "ITOPH041") = True Then
            '自己テーブルからフォームコントロールへプロパティを設定します
            objCmnDB.SetFrmProp(Me.Name, Me, objCmnDB.p_dsFuncConf.Tables(0))
            objCmnDB.SetCtlProp(Me.Name, Me.grpCriteria, objCmnDB.p_dsFuncConf.Tables(0))
            objCmnDB.SetCtlProp(Me.Name, Me.grpSyubetsu, objCmnDB.p_dsFuncConf.Tables(0))
            objCmnDB.SetCtlProp(Me.Name, Me.rdoMise, objCmnDB.p_dsFuncConf.Tables(0))
            objCmnDB.SetCtlProp(Me.Name, Me.rdoShohin, objCmnDB.p_dsFuncConf.Tables(0))
            objCmnDB.SetCtlProp(Me.Name, Me.rdoMseyoko, objCmnDB.p_dsFuncConf.Tables(0))
            ' The local is cleared only here; the helper itself lives on in ITZ99Z and is fetched
            ' again in OnClosed to drop the same configuration.
            objCmnDB = Nothing
            tbbHome.Visible = False

            'フォームの初期化
            LP_InitForm()

            ' Forces a repaint after the properties and combo items are set, before the history
            ' write.
            Me.Refresh()

            '操作履歴の書き込み(起動)
            ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
        End If
    End Sub

    'フォーム初期処理
    Private Sub LP_InitForm()
        ' The only start-up step: fills the delivery date combo box from the slip headers.
        LPblnSetcboDate()
    End Sub

    ''' <summary>
    ''' Adds nothing to the base closing behaviour; closing is never cancelled here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

    End Sub

    ''' <summary>
    ''' Mirrors OnLoad: removes the per-form configuration loaded there and writes the matching end
    ''' entry to the operation history.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        Dim objCmnDB As ITZP.ClsITZ09E

        objCmnDB = ITZ99Z.p_ITZ09E

        '自己テーブルを削除します
        objCmnDB.DropConfData("ITOPH", "ITOPH041")

        '操作履歴の書き込み(終了)
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    ''' <summary>
    ''' One handler serves two toolbars: the exit toolbar closes the form, and buttons 2 and 3 of
    ''' the main toolbar run print and preview. Both go through the same steps: timestamp, date
    ''' check, schema lookup, dataset build, report lookup, output, then the issue-time update after
    ''' a confirmed print.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Dim objParentReport As Object
        Dim aryConfData() As System.Data.DataRow          'iniファイルデータ、レポート名からパスを取得
        Dim strWorkPath As String = ""                   'iniファイルデータ、レポート名からパスを取得
        Dim strReportID As String
        ' Dispatches on the toolbar's Name, so renaming either toolbar in the designer silently
        ' disables its branch.
        Select Case CType(sender, System.Windows.Forms.ToolBar).Name.ToString
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 2, 3
                        ' A four-digit year takes the direct format branch below, giving a
                        ' 19-character value such as "yyyy/MM/dd HH:mm:ss"; a shorter year goes
                        ' through GetSeireki with the yyMMdd date and the configuration table,
                        ' keeps characters 3 to 8 of its result, and slash-formats them.
                        If String.Format("{0:yyyy}", Date.Now).Length < 4 Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(String.Format("{0:yyMMdd}", Date.Now), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & String.Format("{0:HH:mm:ss}", Date.Now)
                        Else
                            strNow = String.Format("{0:yyyy/MM/dd HH:mm:ss}", Date.Now)
                        End If
                        ' The date check must come before any SQL is built, because the three
                        ' queries call CDate on the combo text.
                        If LPblnDataCheck() = False Then
                            Exit Sub
                        End If
                        ' The schema depends only on the layout: the store-column option uses the
                        ' ID3 schema, while both the per-store and per-product options share the
                        ' ID1 schema.
                        If rdoMseyoko.Checked = True Then
                            strReportID = strReportID3
                        Else
                            strReportID = strReportID1
                        End If
                        'スキーマのパスを取得
                        strSchemaPath = String.Empty
                        ' GetConfInfo returns the matching configuration rows in aryConfData; only
                        ' the first row's VALUE is used, joined to the common schema folder.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryConfData) = True Then
                            strWorkPath = CType(aryConfData(0).Item("VALUE"), String)
                            If Not IsDBNull(strWorkPath) Then
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strWorkPath)
                            End If
                        End If
                        ' Any failure to resolve a schema path ends here with message 5's sibling
                        ' 4, before any data is read or the form is disabled.
                        If strSchemaPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                            Exit Sub
                        End If
                        'データを取得
                        If rdoMseyoko.Checked = True Then
                            ' Each builder shows its own message on no data or on error and
                            ' returns False, so the handler simply stops.
                            If LPblnCreateDS_YOKO(LPstrMakeSQL_YOKO) = False Then Exit Sub
                        Else
                            If LPblnCreateDS(LPstrMakeSQL_Summit) = False Then Exit Sub
                        End If

                        Me.Enabled = False

                        'レポート選択
                        If rdoMise.Checked = True Then
                            ' Unlike the schema choice above, the report choice separates all
                            ' three options, so the per-product report (ID2) is fed data shaped by
                            ' the ID1 schema.
                            strReportID = strReportID1
                        ElseIf rdoShohin.Checked = True Then
                            strReportID = strReportID2
                        Else
                            strReportID = strReportID3
                        End If
                        'レポートのパスを取得
                        strReportPath = String.Empty
                        ' Same lookup as for the schema, but for the REPORT entry and joined to
                        ' the common report folder; aryConfData is reused.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryConfData) = True Then
                            strWorkPath = CType(aryConfData(0).Item("VALUE"), String)
                            If Not IsDBNull(strWorkPath) Then
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strWorkPath)
                            End If
                        End If
                        If strReportPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                        Else

                            ' A new report object is built per click; PrepareReport binds the
                            ' report file and the current dsTemp under the chosen ID.
                            objParentReport = New ITZP.ClsITZ014(ITZ99Z)
                            CType(objParentReport, ITZP.ClsITZ014).PrepareReport(strReportPath, strReportID, dsTemp)

                            ' Button index 3 previews with a dialog; any other index reaching here
                            ' (only 2) prints directly.
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                'プレビュー
                                CType(objParentReport, ITZP.ClsITZ014).ShowDialog()
                                ' p_ITZ014_IsPrinted decides whether the slips count as issued;
                                ' closing a preview without printing leaves the headers unstamped.
                                If ITZ99Z.p_ITZ014_IsPrinted Then
                                    If Not LPblnUpdDNH() Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                                    End If
                                End If

                            Else
                                '印刷
                                CType(objParentReport, ITZP.ClsITZ014).PrintReport()
                                ' Same rule after direct printing: stamp only when the report
                                ' object reports a print, and only warn, never roll back, if the
                                ' stamp fails.
                                If ITZ99Z.p_ITZ014_IsPrinted Then
                                    If Not LPblnUpdDNH() Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                                    End If
                                End If

                            End If
                        End If

                End Select

        End Select

        ' Also reached after the exit branch and after unmatched toolbar buttons, where it has no
        ' effect on an enabled form.
        Me.Enabled = True

    End Sub

#Region " データセット作成 "
    '******************
    ' 個別仕様 要注意
    '******************
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        ' Counts added rows so that an empty result can be told apart from a successful read.
        Dim intRow As Integer = 0

        ' Rebuilds dsTemp from the schema on each call, so its first table defines which RA042
        ' columns exist; a column missing there makes the matching assignment throw and land in
        ' the Catch.
        dsTemp = Nothing
        dsTemp = New System.Data.DataSet()
        dsTemp.ReadXmlSchema(strSchemaPath)

        ' di0901 is the shared data helper; its reader lives in the p_oleRdr property, which is
        ' why it is closed and set to Nothing on both branches.
        Dim di0901 As ITZP.ClsITZ09D
        di0901 = ITZ99Z.p_ITZ09D

        Try
            'データセットの情報を取得
            If di0901.OpenReader(di0901.p_oleRdr, strSQL) = True Then

                ' One output row per reader record, so slips appear in the SQL's order: trade,
                ' date, URI_KBN, store, JAN code, slip number.
                While di0901.p_oleRdr.Read

                    tempDR = dsTemp.Tables(0).NewRow()

                    tempDR("RA042_RCV_DT") = di0901.GetDate(di0901.p_oleRdr, "DNH_RCV_DT")
                    tempDR("RA042_TRI_CD") = di0901.GetString(di0901.p_oleRdr, "DNH_TRI_CD")
                    tempDR("RA042_TRI_NM") = di0901.GetString(di0901.p_oleRdr, "DNH_TRI_NM")
                    tempDR("RA042_SYA_CD") = di0901.GetString(di0901.p_oleRdr, "DNH_SYA_CD")
                    tempDR("RA042_SYA_NM") = di0901.GetString(di0901.p_oleRdr, "DNH_SYA_NM")
                    ' The null test runs first through OrElse, so the numeric comparison with 0 is
                    ' never made on a DBNull; null or 0 both print as an empty delivery date.
                    If IsDBNull(di0901.p_oleRdr("DNH_TNH_DT")) OrElse di0901.p_oleRdr("DNH_TNH_DT") = 0 Then
                        tempDR("RA042_NOU_DT") = ""
                    Else
                        tempDR("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(di0901.p_oleRdr("DNH_TNH_DT"))
                    End If
                    tempDR("RA042_HAT_DT") = di0901.GetDate(di0901.p_oleRdr, "DNH_HAT_DT")
                    tempDR("RA042_MSE_CD") = di0901.GetString(di0901.p_oleRdr, "DNH_MSE_CD")
                    tempDR("RA042_MSE_NM") = di0901.GetString(di0901.p_oleRdr, "DNH_MSE_NM")
                    tempDR("RA042_DEN_KBN") = di0901.GetString(di0901.p_oleRdr, "DNH_DEN_KBN")
                    tempDR("RA042_BUN_CD") = di0901.GetString(di0901.p_oleRdr, "DNH_BUN_CD")
                    tempDR("RA042_DEN_NO") = di0901.GetString(di0901.p_oleRdr, "DNH_DEN_NO")
                    tempDR("RA042_GYO_NO") = di0901.GetString(di0901.p_oleRdr, "DNM_GYO_NO")
                    tempDR("RA042_JAN_CD") = di0901.GetString(di0901.p_oleRdr, "DNM_JAN_CD")
                    tempDR("RA042_SHO_CD") = di0901.GetString(di0901.p_oleRdr, "DNM_SHO_CD")
                    tempDR("RA042_SHO_NM") = di0901.GetString(di0901.p_oleRdr, "DNM_SHO_NM")
                    tempDR("RA042_SHO_KKK") = di0901.GetString(di0901.p_oleRdr, "DNM_SHO_KKK")
                    ' RA042_SHO_HIN and RA042_HSH_CD (below) are always empty; the query does not
                    ' select a product item column, and DNM_HSH_CD is not mapped.
                    tempDR("RA042_SHO_HIN") = ""
                    tempDR("RA042_SHO_IRO") = di0901.GetString(di0901.p_oleRdr, "DNM_SHO_IRO")
                    tempDR("RA042_SHO_SIZ") = di0901.GetString(di0901.p_oleRdr, "DNM_SHO_SIZ")
                    tempDR("RA042_IRISU") = di0901.GetDouble(di0901.p_oleRdr, "DNM_IRISU")
                    tempDR("RA042_TANI") = di0901.GetString(di0901.p_oleRdr, "DNM_TANI")
                    tempDR("RA042_SU") = di0901.GetDouble(di0901.p_oleRdr, "DNM_SU")
                    tempDR("RA042_GEN_TAN") = di0901.GetDouble(di0901.p_oleRdr, "DNM_GEN_TAN")
                    tempDR("RA042_GEN_GAK") = di0901.GetDouble(di0901.p_oleRdr, "DNM_GEN_GAK")
                    tempDR("RA042_BAI_TAN") = di0901.GetDouble(di0901.p_oleRdr, "DNM_BAI_TAN")
                    tempDR("RA042_BAI_GAK") = di0901.GetDouble(di0901.p_oleRdr, "DNM_BAI_GAK")
                    tempDR("RA042_YOBI3") = di0901.GetString(di0901.p_oleRdr, "DNM_FIL_CHR3")
                    tempDR("RA042_YOBI2") = di0901.GetString(di0901.p_oleRdr, "DNM_FIL_CHR2")
                    tempDR("RA042_HTN_SU") = di0901.GetDouble(di0901.p_oleRdr, "DNM_HTN_SU")
                    tempDR("RA042_HSH_CD") = ""
                    tempDR("RA042_YOBI1") = di0901.GetString(di0901.p_oleRdr, "DNM_FIL_CHR1")
                    ' The store master's FIL_CHR1 and FIL_CHR2 carry the group name and group
                    ' code, the same columns the YOKO layout groups by.
                    tempDR("RA042_GRP_NM") = di0901.GetString(di0901.p_oleRdr, "MSE_FIL_CHR1")
                    tempDR("RA042_GRP_CD") = di0901.GetString(di0901.p_oleRdr, "MSE_FIL_CHR2")
                    'センターコードと納品コードを置き換えたい得意先にのみ使用する
                    'それ以外の得意先は納品コードは常に標準＝＠
                    If Me.checkCenterCorrespond Then
                        ' With the marker file present, a blank URI_KBN prints as "@"; without it,
                        ' every row gets "#", so reports can tell the two modes apart.
                        If di0901.GetString(di0901.p_oleRdr, "DNH_URI_KBN") Is DBNull.Value Or di0901.GetString(di0901.p_oleRdr, "DNH_URI_KBN") = String.Empty Then
                            tempDR("RA042_URI_KBN") = "@"
                        Else
                            tempDR("RA042_URI_KBN") = di0901.GetString(di0901.p_oleRdr, "DNH_URI_KBN")
                        End If
                    Else
                        tempDR("RA042_URI_KBN") = "#"
                    End If

                    ' Counted before Rows.Add; a row whose assignment throws is never added and
                    ' the whole build fails through the Catch.
                    intRow = intRow + 1
                    'データセットに追加
                    dsTemp.Tables(0).Rows.Add(tempDR)
                End While

                di0901.p_oleRdr.Close()
                di0901.p_oleRdr = Nothing

                ' An empty result shows message 10 and returns False, so the click handler never
                ' disables the form or opens the report.
                If intRow = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                    Return False
                End If

            Else
                di0901.p_oleRdr.Close()
                di0901.p_oleRdr = Nothing

            End If

        Catch ex As Exception
            ' Shows the full exception text to the user and logs only its message under this
            ' method's name.
            MsgBox(ex.ToString)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", ex.Message)
            Return False

        End Try

        di0901 = Nothing

        Return True

    End Function

    '******************
    ' 通常仕様
    '******************
    Public Function LPblnCreateDS_YOKO(ByVal strSQL As String) As Boolean
        ' Number of product rows started; the last row is added after the loop only when this is
        ' above zero.
        Dim intRow As Integer = 0
        Dim intTmp1 As Integer = 0
        ' strKey and strKeyp hold the current and previous block keys (trade, group, date,
        ' URI_KBN); they start empty, so the first row always counts as a new block.
        Dim strKey As String = String.Empty
        Dim strKeyp As String = String.Empty
        Dim strShoKey As String
        Dim daTemp As System.Data.DataSet = New System.Data.DataSet()
        Dim i As Integer, intCnt As Integer, intTempCnt As Integer
        ' Store codes and kana names of the current group, by position; position k fills the
        ' RA044_MSE_CDk+1 / MSE_NMk+1 columns and the matching SU column.
        Dim strMSE_CD(), strMSE_NM() As String
        Dim strBuf As String
        Dim dtTemp As DataTable = New DataTable
        Dim dtTemp2 As DataTable = New DataTable

        dsTemp = Nothing
        dsTemp = New System.Data.DataSet()
        dsTemp.ReadXmlSchema(strSchemaPath)

        'データの取得
        ITZ99Z.p_ITZ09D.OpenDataSet(daTemp, "DENPYO", strSQL)
        dtTemp = daTemp.Tables("DENPYO").Copy()
        dtTemp2 = daTemp.Tables("DENPYO").Copy()
        Dim di0901 As ITZP.ClsITZ09D
        di0901 = ITZ99Z.p_ITZ09D

        'グループコード有無チェック
        Dim drTemp() As DataRow
        Try
            ' Validation pass: every row must carry a non-empty group code before any output is
            ' built, because the group code decides which store list each row is matched against.
            drTemp = dtTemp.Select
            For i = 0 To drTemp.GetUpperBound(0)
                ' The null test and the blank test after it give the same message; a code made
                ' only of spaces counts as blank, because GetString trims on the right.
                If IsDBNull(drTemp(i).Item("MSE_GRP_CD")) Then
                    MsgBox("店コード [ " & drTemp(i).Item("MSE_CD") & " ] のグループコードが登録されていません" & vbCrLf & _
                        "店マスタメンテナンスより登録を行ってください", MsgBoxStyle.Exclamation, "拡張ピッキング")
                    Return False
                ElseIf GetString(drTemp(i).Item("MSE_GRP_CD")) = String.Empty Then
                    MsgBox("店コード [ " & drTemp(i).Item("MSE_CD") & " ] のグループコードが登録されていません" & vbCrLf & _
                        "店マスタメンテナンスより登録を行ってください", MsgBoxStyle.Exclamation, "拡張ピッキング")
                    Return False
                End If

            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

        'グループコードの数をカウント
        intTempCnt = 1
        di0901 = ITZ99Z.p_ITZ09D
        Try
            drTemp = dtTemp.Select
            For i = 0 To drTemp.GetUpperBound(0)
                intCnt += 1

                strKeyp = strKey

                Dim strUri_Kbn As String
                If Me.checkCenterCorrespond Then
                    ' Same "@" / "#" rule as in LPblnCreateDS, applied to the block key, so with
                    ' the marker file two URI_KBN values in one group start separate blocks.
                    If GetString(drTemp(i).Item("URI_KBN")) Is DBNull.Value Or GetString(drTemp(i).Item("URI_KBN")) = String.Empty Then
                        strUri_Kbn = "@"
                    Else
                        strUri_Kbn = GetString(drTemp(i).Item("URI_KBN"))
                    End If
                Else
                    strUri_Kbn = "#"
                End If

                'グループ化するキー項目の設定
                strKey = GetString(drTemp(i).Item("TRI_CD")) & GetString(drTemp(i).Item("MSE_GRP_CD")) & GetString(drTemp(i).Item("NOU_DT")) & strUri_Kbn

                ' When the trade code, group code, delivery date or URI_KBN key changes, the
                ' group's store list is reloaded and strShoKey is cleared, so the first product of
                ' the new block always opens a new row. This relies on LPstrMakeSQL_YOKO ordering
                ' by the key columns ahead of the product columns (URI_KBN only with the marker
                ' file, since without it every row gets "#").
                If strKey <> strKeyp Then
                    ' ReDim clears the arrays on each new block, so stores of the previous group
                    ' never leak into this one; 11 slots are allocated, but at most 10 are filled.
                    ReDim strMSE_CD(10)
                    ReDim strMSE_NM(10)

                    'グループの店コードを取得する
                    strBuf = " SELECT MSE_MSE_CD, MSE_MSE_NM, MSE_MSE_KANA"
                    strBuf &= " FROM ITMMSE "
                    strBuf = strBuf & " WHERE MSE_SYA_CD = '" & LPstrEscSQL(ITZ99Z.p_strChainCD) & "'"
                    strBuf = strBuf & " AND MSE_TRI_CD = '" & LPstrEscSQL(ITZ99Z.p_strVenderCD) & "'"
                    ' Stores are found by the group code held in MSE_FIL_CHR2, restricted to the
                    ' same chain and vendor and to non-deleted stores, in store code order, which
                    ' fixes the column order on the report.
                    strBuf = strBuf & " AND MSE_FIL_CHR2 = '" & LPstrEscSQL(GetString(drTemp(i).Item("MSE_GRP_CD"))) & "'"
                    strBuf &= " AND MSE_DEL_F = 0"
                    strBuf &= " ORDER BY MSE_MSE_CD "

                    'データの取得
                    If di0901.OpenReader(di0901.p_oleRdr, strBuf) = True Then
                        intTempCnt = 1
                        While di0901.p_oleRdr.Read

                            '店コードが１０を超えた場合
                            If intTempCnt > 10 Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(90, "グループコード [ " & GetString(drTemp(i).Item("MSE_GRP_CD")) & " ] に店コードが１０以上設定されています。" & vbCrLf & _
                                        "グループコードには１０店舗までで登録して下さい。", Me.Text)
                                di0901.p_oleRdr.Close()
                                Return False
                            End If

                            strMSE_CD(intTempCnt - 1) = di0901.GetString(di0901.p_oleRdr, "MSE_MSE_CD")
                            ' The kana name, not MSE_MSE_NM, is what goes into the store name
                            ' columns.
                            strMSE_NM(intTempCnt - 1) = di0901.GetString(di0901.p_oleRdr, "MSE_MSE_KANA")

                            intTempCnt = intTempCnt + 1

                        End While
                        di0901.p_oleRdr.Close()
                    End If
                    ' Cleared here so that a new block never continues the previous block's
                    ' product row, even when the JAN code and spec repeat.
                    strShoKey = ""
                End If

                Dim strShoKeyp As String = strShoKey
                ' Product key: JAN code joined with the spec. Consecutive rows with the same key
                ' share one output row, each filling its own store's quantity column.
                strShoKey = GetString(drTemp(i).Item("JAN_CD")) & GetString(drTemp(i).Item("SHO_KKK"))

                If strShoKeyp <> strShoKey Then
                    If intRow > 0 Then
                        'データセットに追加
                        dsTemp.Tables(0).Rows.Add(tempDR)
                    End If
                    'データセットの取得
                    tempDR = dsTemp.Tables(0).NewRow()

                    intRow = intRow + 1

                    ' All ten store quantities start at 0, so stores without an order line for
                    ' this product print zero rather than empty.
                    tempDR("RA044_SU1") = 0
                    tempDR("RA044_SU2") = 0
                    tempDR("RA044_SU3") = 0
                    tempDR("RA044_SU4") = 0
                    tempDR("RA044_SU5") = 0
                    tempDR("RA044_SU6") = 0
                    tempDR("RA044_SU7") = 0
                    tempDR("RA044_SU8") = 0
                    tempDR("RA044_SU9") = 0
                    tempDR("RA044_SU10") = 0
                End If
                ' Header fields are rewritten from every row of the product; within one block they
                ' are equal, so the last write wins harmlessly.
                tempDR("RA044_TRI_CD") = GetString(drTemp(i).Item("TRI_CD"))
                tempDR("RA044_TRI_NM") = GetString(drTemp(i).Item("TRI_NM"))
                ' Unlike LPblnCreateDS, there is no null test here; the delivery date column is
                ' also a WHERE filter, so rows carry the chosen date.
                If drTemp(i).Item("NOU_DT") = 0 Then
                    tempDR("RA044_NOU_DT") = String.Empty
                Else
                    tempDR("RA044_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CType(drTemp(i).Item("NOU_DT"), String))
                End If

                tempDR("RA044_YOBI1") = GetString(drTemp(i).Item("MSE_GRP_CD"))
                tempDR("RA044_YOBI2") = GetString(drTemp(i).Item("MSE_GRP_NM"))
                'センターコードと納品コードを置き換えたい得意先にのみ使用する
                'それ以外の得意先は納品コードは常に標準＝＠
                If Me.checkCenterCorrespond Then
                    If GetString(drTemp(i).Item("URI_KBN")) Is DBNull.Value Or GetString(drTemp(i).Item("URI_KBN")) = String.Empty Then
                        tempDR("RA044_YOBI3") = "@"
                    Else
                        tempDR("RA044_YOBI3") = GetString(drTemp(i).Item("URI_KBN"))
                    End If
                Else
                    tempDR("RA044_YOBI3") = "#"
                End If

                tempDR("RA044_MSE_CD1") = strMSE_CD(0)
                tempDR("RA044_MSE_NM1") = strMSE_NM(0)
                tempDR("RA044_MSE_CD2") = strMSE_CD(1)
                tempDR("RA044_MSE_NM2") = strMSE_NM(1)
                tempDR("RA044_MSE_CD3") = strMSE_CD(2)
                tempDR("RA044_MSE_NM3") = strMSE_NM(2)
                tempDR("RA044_MSE_CD4") = strMSE_CD(3)
                tempDR("RA044_MSE_NM4") = strMSE_NM(3)
                tempDR("RA044_MSE_CD5") = strMSE_CD(4)
                tempDR("RA044_MSE_NM5") = strMSE_NM(4)
                tempDR("RA044_MSE_CD6") = strMSE_CD(5)
                tempDR("RA044_MSE_NM6") = strMSE_NM(5)
                tempDR("RA044_MSE_CD7") = strMSE_CD(6)
                tempDR("RA044_MSE_NM7") = strMSE_NM(6)
                tempDR("RA044_MSE_CD8") = strMSE_CD(7)
                tempDR("RA044_MSE_NM8") = strMSE_NM(7)
                tempDR("RA044_MSE_CD9") = strMSE_CD(8)
                tempDR("RA044_MSE_NM9") = strMSE_NM(8)
                tempDR("RA044_MSE_CD10") = strMSE_CD(9)
                tempDR("RA044_MSE_NM10") = strMSE_NM(9)
                tempDR("RA044_JAN_CD") = GetString(drTemp(i).Item("JAN_CD"))
                tempDR("RA044_SHO_NM") = GetString(drTemp(i).Item("SHO_NM"))
                tempDR("RA044_SHO_KKK") = GetString(drTemp(i).Item("SHO_KKK"))
                ' HTN_SU1 takes the case quantity (IRISU), which the query reduces to MAX per
                ' store and product.
                tempDR("RA044_HTN_SU1") = GetDouble(drTemp(i).Item("IRISU"))

                ' Matches the row's store code against the group's stores in list order. Example:
                ' list A, B and rows (X, A, 5), (X, B, 3), (Y, A, 2) give product X with SU1=5 and
                ' SU2=3, and product Y with SU1=2. A store outside the list goes to SU11.
                Select Case drTemp(i).Item("MSE_CD")
                    Case strMSE_CD(0)
                        tempDR("RA044_SU1") = GetDouble(drTemp(i).Item("DNM_SU"))
                    Case strMSE_CD(1)
                        tempDR("RA044_SU2") = GetDouble(drTemp(i).Item("DNM_SU"))
                    Case strMSE_CD(2)
                        tempDR("RA044_SU3") = GetDouble(drTemp(i).Item("DNM_SU"))
                    Case strMSE_CD(3)
                        tempDR("RA044_SU4") = GetDouble(drTemp(i).Item("DNM_SU"))
                    Case strMSE_CD(4)
                        tempDR("RA044_SU5") = GetDouble(drTemp(i).Item("DNM_SU"))
                    Case strMSE_CD(5)
                        tempDR("RA044_SU6") = GetDouble(drTemp(i).Item("DNM_SU"))
                    Case strMSE_CD(6)
                        tempDR("RA044_SU7") = GetDouble(drTemp(i).Item("DNM_SU"))
                    Case strMSE_CD(7)
                        tempDR("RA044_SU8") = GetDouble(drTemp(i).Item("DNM_SU"))
                    Case strMSE_CD(8)
                        tempDR("RA044_SU9") = GetDouble(drTemp(i).Item("DNM_SU"))
                    Case strMSE_CD(9)
                        tempDR("RA044_SU10") = GetDouble(drTemp(i).Item("DNM_SU"))
                    Case Else
                        tempDR("RA044_SU11") = GetDouble(drTemp(i).Item("DNM_SU"))
                End Select
            Next

            ' Drops the local reference to the copied table once every row has been turned into
            ' output.
            dtTemp = Nothing

            ' Zero product rows means the query returned nothing; message 10 is shown and False
            ' stops the click handler.
            If intRow = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                Return False
            End If
            'データセットに追加
            dsTemp.Tables(0).Rows.Add(tempDR)

        Catch ex As Exception
            ' Any exception during the build, including a missing schema column, is shown in full
            ' and logged, and the partly filled dsTemp is left in place.
            MsgBox(ex.ToString)
            ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS_YOKO", ex.Message)
            Return False

        End Try

        di0901 = Nothing

        Return True

    End Function
#End Region

    ''' <summary>
    ''' Outside entry point that prints the current dsTemp without preview and without stamping the
    ''' issue time: 1 selects ID1, 2 selects ID2, anything else selects ID3. When dsTemp is Nothing,
    ''' no assignment is made and the function returns False.
    ''' </summary>
    Public Function PrintReport(ByVal intSyubetsu As Integer) As Boolean

        Dim objParentReport As ITZP.ClsITZ014
        Dim aryConfData() As System.Data.DataRow          'iniファイルデータ、レポート名からパスを取得
        Dim strWorkPath As String = ""                   'iniファイルデータ、レポート名からパスを取得
        Dim strReportID As String

        If Not IsNothing(dsTemp) Then
            If intSyubetsu = 1 Then
                strReportID = strReportID1
            ElseIf intSyubetsu = 2 Then
                strReportID = strReportID2
            Else
                strReportID = strReportID3
            End If

            'レポートのパスを取得
            strReportPath = String.Empty
            ' Same report-path lookup as the click handler; a missing entry shows message 5 and
            ' returns False before any report object is created.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryConfData) = True Then
                strWorkPath = CType(aryConfData(0).Item("VALUE"), String)
                If Not IsDBNull(strWorkPath) Then
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strWorkPath)
                End If
            End If

            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                PrintReport = False
                Exit Function
            End If
            objParentReport = New ITZP.ClsITZ014(ITZ99Z)
            objParentReport.PrepareReport(strReportPath, strReportID, dsTemp)
            ' The result comes straight from the report object's PrintReport, whose outcome here
            ' is independent of p_ITZ014_IsPrinted.
            If objParentReport.PrintReport() = False Then
                PrintReport = False
            Else
                PrintReport = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Validates only the delivery date. Errors are collected as controls whose Tag holds the
    ''' message, then handed to SetCtlError in one call after the old error marks are cleared.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean

        'エラーコレクション
        Dim lpErrCollection As New Collection

        '全てのエラーを解除する
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboNouhin)

        '納品日が入力されていなければエラー
        If Trim(cboNouhin.Text) = String.Empty Then
            ' The combo's first item is a run of spaces, so choosing it trims to empty and is
            ' rejected here as well.
            cboNouhin.Tag = "納品日を指定して下さい"
            lpErrCollection.Add(cboNouhin)
        End If

        'エラーターゲットのセット
        ITZ99Z.p_ITZ09C.SetCtlError(lpErrCollection)

        'エラーがあればFalse
        If lpErrCollection.Count = 0 Then
            LPblnDataCheck = True
        Else
            LPblnDataCheck = False
        End If
    End Function

    '印刷ボタンクリックのときのデータセット作成SQL：個別版
    Private Function LPstrMakeSQL_Summit() As String
        ' Query for the per-line list: slip headers left-joined to their lines on the seven shared
        ' key columns and to the store master for group name and code, filtered to the current
        ' chain, vendor and chosen delivery date.
        Dim strSQL As String
        strSQL = "select "
        strSQL = strSQL & " ITTDNH.DNH_RCV_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TEL_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD, " & vbCrLf
        ' The three trade name parts are joined with single spaces using the & string operator of
        ' the database dialect these queries use.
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
        strSQL = strSQL & " ITTDNM.DNM_GYO_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD, " & vbCrLf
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
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR3 " & vbCrLf
        strSQL = strSQL & " , " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_GRP_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HSH_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_HTN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_GRP_NM, " & vbCrLf
        strSQL = strSQL & " ITMMSE.MSE_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITMMSE.MSE_FIL_CHR2 " & vbCrLf
        strSQL = strSQL & " , " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_URI_KBN " & vbCrLf
        strSQL = strSQL & " from (ITTDNH left join ITTDNM " & vbCrLf
        strSQL = strSQL & " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT)) " & vbCrLf
        strSQL = strSQL & " left join ITMMSE on ITTDNH.DNH_SYA_CD = ITMMSE.MSE_SYA_CD " & vbCrLf
        strSQL = strSQL & " And (ITTDNH.DNH_TRI_CD = ITMMSE.MSE_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITMMSE.MSE_MSE_CD) " & vbCrLf
        ' Both login codes pass through LPstrEscSQL so that a quote inside them stays inside the
        ' string literal.
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & LPstrEscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & LPstrEscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        ' The chosen date text is parsed by CDate and compared as an eight-digit number; the combo
        ' shows the date as yyyy/MM/dd, for example "1234/05/06" becomes 12340506.
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & String.Format("{0:yyyyMMdd}", CDate(cboNouhin.Text)) & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' This order groups output rows by trade, date, URI_KBN and store, then lists products by
        ' JAN code, with slip number as the last tie-break.
        strSQL = strSQL & " order by ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_URI_KBN,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_JAN_CD,ITTDNH.DNH_DEN_NO " & vbCrLf
        Return strSQL
    End Function

    '印刷ボタンクリックのときのデータセット作成SQL：通常版
    Private Function LPstrMakeSQL_YOKO() As String
        ' Query for the store-column layout: it sums quantities per trade, group, date, product,
        ' spec and store, and takes MAX of descriptive columns that are not grouped.
        Dim strSQL As String
        strSQL = "select "
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD AS TRI_CD , " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM1) & ' ' & MAX(ITTDNH.DNH_TRI_NM2) & ' ' & MAX(ITTDNH.DNH_TRI_NM3)as TRI_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD AS MSE_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_MSE_NM) AS MSE_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT AS NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_JAN_CD AS JAN_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_NM) AS SHO_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK AS SHO_KKK, " & vbCrLf
        strSQL = strSQL & " SUM(ITTDNM.DNM_SU) AS DNM_SU , " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbCrLf
        strSQL = strSQL & " MAX(ITMMSE.MSE_FIL_CHR1) AS MSE_GRP_NM, " & vbCrLf
        strSQL = strSQL & " ITMMSE.MSE_FIL_CHR2 AS MSE_GRP_CD " & vbCrLf
        strSQL = strSQL & " , " & vbCrLf
        ' With the marker file, URI_KBN is a grouping column, so each value forms its own rows;
        ' without it, MAX collapses it and the builder ignores it anyway, setting "#".
        strSQL = strSQL & IIf(Me.checkCenterCorrespond, " ITTDNH.DNH_URI_KBN AS URI_KBN ", " MAX(ITTDNH.DNH_URI_KBN) AS URI_KBN ") & vbCrLf
        strSQL = strSQL & " from (ITTDNH left join ITTDNM " & vbCrLf
        strSQL = strSQL & " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT)) " & vbCrLf
        strSQL = strSQL & " left join ITMMSE on ITTDNH.DNH_SYA_CD = ITMMSE.MSE_SYA_CD " & vbCrLf
        strSQL = strSQL & " And (ITTDNH.DNH_TRI_CD = ITMMSE.MSE_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITMMSE.MSE_MSE_CD) " & vbCrLf
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrEscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & LPstrEscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & String.Format("{0:yyyyMMdd}", CDate(cboNouhin.Text)) & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' GROUP BY adds up DNM_SU per store, product and group, so each store appears at most once
        ' per product. The ORDER BY must keep the trade, group, URI_KBN (marker file only) and
        ' date columns ahead of JAN_CD and SHO_KKK. LPblnCreateDS_YOKO finds blocks and products
        ' only by comparing each row with the previous one.
        strSQL = strSQL & " GROUP BY ITTDNH.DNH_TRI_CD,ITMMSE.MSE_FIL_CHR2,ITTDNH.DNH_TNH_DT,ITTDNM.DNM_JAN_CD,ITTDNM.DNM_SHO_KKK,ITTDNH.DNH_MSE_CD " & vbCrLf
        strSQL = strSQL & IIf(Me.checkCenterCorrespond, " ,ITTDNH.DNH_URI_KBN ", "") & vbCrLf
        strSQL = strSQL & " ORDER BY ITTDNH.DNH_TRI_CD,ITMMSE.MSE_FIL_CHR2," & IIf(Me.checkCenterCorrespond, "ITTDNH.DNH_URI_KBN,", "") & "ITTDNH.DNH_TNH_DT,ITTDNM.DNM_JAN_CD,ITTDNM.DNM_SHO_KKK,ITTDNH.DNH_MSE_CD " & vbCrLf
        Return strSQL

    End Function

    '印刷ボタンクリックのときの発行日時更新SQL
    Private Function LPblnUpdDNH() As Boolean
        ' Stamps the picking issue time on every non-deleted header of the current chain, vendor
        ' and chosen date, which is the same set the print queries read. The stamp text is strNow,
        ' taken at the click.
        Dim strSQL As String

        strSQL = "update ITTDNH set "
        strSQL = strSQL & "DNH_PCK_DT = '" & strNow & "'"
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & LPstrEscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & LPstrEscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & String.Format("{0:yyyyMMdd}", CDate(cboNouhin.Text)) & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        '実行
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Privateメソッド"

    ''' <summary>
    ''' Fills the delivery date combo box with each distinct date found in the non-deleted headers,
    ''' newest first, turning the eight-digit value into slash form: 12345678 becomes "1234/56/78".
    ''' </summary>
    Private Sub LPblnSetcboDate()
        'マスタ存在チェック
        Dim avntItem() As Object
        ' A one-element array seeded with a blank entry is passed in; GetCboString fills it from
        ' the query and may resize it.
        ReDim avntItem(0)
        avntItem(0) = New Object
        avntItem(0) = "         "

        Dim strSQL As String
        strSQL = ""
        strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & LPstrEscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & LPstrEscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        strSQL = strSQL & " ORDER BY Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' & Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' & Mid(ITTDNH.DNH_TNH_DT,7,2) DESC"

        ITZ99Z.p_ITZ09G.GetCboString(avntItem, 0, strSQL, True)
        ' A nonzero length reads as True, so the list is replaced only when the array has at least
        ' one element; a clone is added, so the combo does not share the array.
        If avntItem.GetLength(0) Then
            cboNouhin.Items.Clear()
            cboNouhin.Items.AddRange(avntItem.Clone)
        End If

    End Sub

    'SQL文字列リテラル用に引用符をエスケープします
    Private Function LPstrEscSQL(ByVal strValue As String) As String
        ' Doubles each single quote so the value can sit inside a quoted SQL literal: a'b becomes
        ' a''b.
        Return Replace(strValue, "'", "''")
    End Function


    '外部DB項目取得処理群
    Public Function GetDouble(ByVal objTarget As Object) As Double
        ' DBNull gives 0; other values go through Val, which reads the leading number of their
        ' text, so "12abc" gives 12 and "abc" gives 0.
        If IsDBNull(objTarget) Then
            Return 0
        Else
            Return Val(objTarget)
        End If
    End Function

    Public Function GetString(ByVal objTarget As Object) As String
        ' DBNull gives an empty string; other values are converted to a string and trailing spaces
        ' removed, so fixed-width codes such as "AB  " compare as "AB".
        If IsDBNull(objTarget) Then
            Return String.Empty
        Else
            Return RTrim(CType(objTarget, String))
        End If
    End Function

    ''' <summary>
    ''' 得意先コードで納品センターコードを置き換える個別対応をするべき得意先かどうかを判断します。
    ''' </summary>
    ''' <returns>True個別対応する/False個別対応しない</returns>
    ''' <remarks>特定の１ディレクトリにファイルの存在でチェック</remarks>
    Const strCheckCenter As String = "\conf\CenterCorrespond.xml"
    ''' <summary>
    ''' Finds the folder of the calling assembly, cuts it at the last "bin" and looks for the marker
    ''' file below that root. For a folder text "x\app\bin", LastIndexOf gives 6 and Mid keeps the
    ''' first 5 characters, "x\app", without the trailing backslash.
    ''' </summary>
    Private Function checkCenterCorrespond() As Boolean
        Try
            Dim strb As String = System.IO.Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly.Location).FullName
            ' Without "bin" after the first character the marker cannot be found, so the result is
            ' False and the standard "#" handling applies.
            If strb.LastIndexOf("bin") > 0 Then
                strb = Mid(strb, 1, strb.LastIndexOf("bin") - 1)
                If System.IO.File.Exists(strb & ClsITOPH41.strCheckCenter) Then
                    Return True
                End If
            End If
            Return False
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, "納品センターコード追加個別対応")
            Return False
        End Try
    End Function
#End Region

End Class

' A form that lists the reports defined in the system configuration dataset and opens a chosen one
' in a report dialog. On load it applies form properties from the ITF03 configuration, builds the
' list and writes an operation-history start record. Closing drops that configuration and writes
' an end record. Double-clicking a row or clicking the preview button works out the report and
' schema paths, loads the schema into an empty DataSet and passes both to a ClsITZ014 dialog shown
' modally.
Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ014
Imports ITZP.ClsITZ09F

Partial Public Class ClsITF031

    '変数宣言
    Public ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' ITZ99Z supplies configuration data, message boxes, history writing, path combining and the
    ''' DenSet_Val settings used throughout this form.
    ''' </summary>
    Public ITF099 As ClsITF099

    '-------------------------------------------------------------------------------
    '　機能：コンストラクタ
    '　引数：なし
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Public Sub New()
        Call InitializeComponent()
        Dim b As Boolean
        ' b is declared but never assigned, so it holds False when passed to the ClsITZ99Z
        ' constructor.
        ITZ99Z = New ITZP.ClsITZ99Z(b)
        ITF099 = New ClsITF099
    End Sub

    ''' <summary>
    ''' Used when the caller shares its own objects; the parameters are only read, so the fields
    ''' point at the caller's instances.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        Call InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
    End Sub

    'ツールバークリック時処理
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        ' Only the first button of ctlToolBar_Exit closes the form; clicks on any other button do
        ' nothing.
        If ctlToolBar_Exit.Buttons.IndexOf(e.Button) = 0 Then   'ytﾎｰﾑ
            Me.Close()
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '　機能：フォームロード時処理　　
    '　引数：e：イベントパラメータ
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' The override does not call MyBase.OnLoad, so Load event handlers are not raised. Only
        ' the exit button is enabled here.
        tbbExit.Enabled = True
        tbbHome.Enabled = False
        tbbSave.Enabled = False
        tbbPrint.Enabled = False
        tbbPreview.Enabled = False

        'フォームプロパティを取得
        If ITZ99Z.p_ITZ09E.GetConfFile("ITFP", "ITF03") = True Then
            ' Form properties are applied only when GetConfFile returns True; otherwise the
            ' designer settings stay in effect.
            With ITZ99Z.p_ITZ09E
                '読み込んだXMLを完成したDatasetに変換後,フォームプロパティセット
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables("ITF03"))
            End With
        End If

        ' The list is built after the properties are applied, so the second column's width uses
        ' the list width in effect after that step.
        Call LP_GetReportList()         ''レポート一覧の取得

        ' Only ctlToolBar is hidden; ctlToolBar_Exit, which closes the form, stays as it is.
        ctlToolBar.Visible = False
        Me.Refresh()

        ' Records history kind 2 with chain and vendor codes and names, the form name, and the
        ' form name plus "開始"; OnClosed writes the matching "終了" record.
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    '-------------------------------------------------------------------------------
    '　機能：帳票一覧の取得
    '　引数：なし
    '　戻値：なし
    '　機能説明：機能定義データベースから帳票一覧を作成してリストボックスに表示
    '-------------------------------------------------------------------------------
    Private Sub LP_GetReportList()

        Dim strSQL As String
        Dim Llvi As ListViewItem

        ' Holds the lower-cased KEY1 of the group being built; it starts empty, so the first row
        ' with a non-empty KEY1 opens a new item.
        Dim strName As String = String.Empty                    'キー１の比較領域

        Dim drFunction() As DataRow
        Dim i As Integer

        'システム情報定義データベースから帳票情報取得
        drFunction = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select("KUBUN='REPORT'", "KEY1 ASC")

        ' With no REPORT rows a message is shown, but processing continues and the list ends up
        ' with headers and no rows.
        If drFunction.Length = 0 Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "印刷のための帳票情報が設定されていません", Me.Text)
        End If

        'クリア
        ctlReportList.Clear()
        ctlReportList.HeaderStyle = ColumnHeaderStyle.Nonclickable
        ctlReportList.Columns.Clear()

        'ListView 見出し
        '第1コラム見出し
        ctlReportList.Columns.Add("帳票ID", 100, HorizontalAlignment.Center)

        '第2コラム見出し
        ctlReportList.Columns.Add("帳票名", ctlReportList.Width - 100, HorizontalAlignment.Left)

        '第3コラム見出し
        ctlReportList.Columns.Add("帳票PATH", 0, HorizontalAlignment.Center)

        '第4コラム見出し
        ctlReportList.Columns.Add("スキーマPATH", 0, HorizontalAlignment.Center)

        'レコード情報を編集してListViewに追加
        Llvi = Nothing
        ' Rows are sorted by KEY1, so rows for one report are adjacent and each group becomes one
        ' item. Example: rows (A,NAME),(A,REPORT),(A,SCHEMA),(B,NAME) give two items; A is added
        ' when B's first row is reached, and B is added after the loop.
        For i = drFunction.GetLowerBound(0) To drFunction.GetUpperBound(0)

            ' KEY1 is compared lower-cased, so keys that differ only in case share one item.
            If strName <> LCase(drFunction(i).Item("KEY1")) Then         'ブレイクキー

                If Not IsNothing(Llvi) Then  'オブジェクトがセットされているか                     
                    ctlReportList.Items.Add(Llvi)                   'ListViewに追加
                End If

                Llvi = Nothing
                Llvi = New ListViewItem

                '「Old_RPT_ID」と等しい場合
                '電損レポートのレポートＩＤを上書きする
                With ITZ99Z
                    ' Uses And, so both conditions are always evaluated. When the ID is shown as
                    ' Rpt_ID here, ReportList_Click later matches Rpt_ID and takes the DenSet
                    ' branch.
                    If drFunction(i).Item("KEY1") = .Old_RPT_ID And (.DenSet_Val("Mode") = .Changed_DenSet_Flg Or .DenSet_Val("Mode") = .Debag_Flg) Then
                        Llvi.Text = .DenSet_Val("Rpt_ID")
                    Else
                        '帳票ID編集
                        Llvi.Text = drFunction(i).Item("KEY1")
                    End If

                    ' In debug mode, each item's displayed ID is shown in a message box.
                    If .DenSet_Val("Mode") = .Debag_Flg Then
                        MsgBox("ClsITF031-1" & vbCrLf & "レポートID：" & Llvi.Text)
                    End If
                End With

                '帳票名
                Llvi.SubItems.Add("帳票名")

                '帳票ﾌｧｲﾙ名
                Llvi.SubItems.Add("帳票ﾌｧｲﾙ名")

                'ｽｷｰﾏﾌｧｲﾙ名
                Llvi.SubItems.Add("ｽｷｰﾏﾌｧｲﾙ名")

                'ブレイクキーをセット
                strName = LCase(drFunction(i).Item("KEY1"))
            End If

            ' Placeholder sub-items were added in column order, so indices 1 to 3 are name, report
            ' file and schema file. A group without one of these KEY2 rows keeps the placeholder
            ' text, and other KEY2 values are ignored.
            Select Case drFunction(i).Item("KEY2")

                Case "NAME"
                    '帳票名編集
                    Llvi.SubItems(1).Text = drFunction(i).Item("VALUE")

                Case "REPORT"
                    '帳票ﾌｧｲﾙ名
                    Llvi.SubItems(2).Text = drFunction(i).Item("VALUE")

                Case "SCHEMA"
                    'ｽｷｰﾏﾌｧｲﾙ名
                    Llvi.SubItems(3).Text = drFunction(i).Item("VALUE")

            End Select

        Next

        'データ追加
        If Not IsNothing(Llvi) Then                                                     'オブジェクトがセットされているか
            ' Adds the last group, which no later key change could flush.
            ctlReportList.Items.Add(Llvi)                                               'ListViewに追加
            Llvi = Nothing
        End If

        ' The list is read-only, single-select with full-row selection, so SelectedItems(0) in
        ' ReportList_Click is the only selected row.
        ctlReportList.View = View.Details
        ctlReportList.LabelEdit = False
        ctlReportList.FullRowSelect = True
        ctlReportList.GridLines = True
        ctlReportList.MultiSelect = False

    End Sub

    '-------------------------------------------------------------------------------
    '　機能：帳票選択時の処理
    '　引数：sender：イベント発生するオブジェクト, e：イベントパラメータ
    '　戻値：なし
    '　機能説明：帳票一覧で選択されたレポートを印刷の準備をする
    '-------------------------------------------------------------------------------
    Private Sub ReportList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlReportList.DoubleClick, cmd_Preview.Click

        Dim strReportPath As String
        Dim strSchemaPath As String
        Dim strReportID As String
        Dim dsRpt As DataSet
        Dim drConfXML() As DataRow

        '何かしら要素が選択されていれば処理を実行
        If ctlReportList.SelectedIndices.Count <> 0 Then

            '１行のみしか選択できない
            strReportID = ctlReportList.SelectedItems(0).Text

            '電損ならXMLからや接続ＤＢが異なったらクロスタブから持ってくる
            With ITZ99Z

                ' If the selected ID equals Rpt_ID, the paths come from the DenSet Rpt and Xsd
                ' values. Otherwise they are looked up in the system configuration by report ID;
                ' the list's hidden path columns are not read.
                If strReportID = .DenSet_Val("Rpt_ID") Then

                    'レポートパス
                    strReportPath = String.Empty

                    Dim strDenRpt As Object = .DenSet_Val("Rpt")

                    ' A DBNull value leaves the path empty, which triggers the message and exit
                    ' below.
                    If Not IsDBNull(strDenRpt) Then
                        strReportPath = .Combine(.p_strReportPath, strDenRpt)
                    End If

                    'スキーマパス
                    strSchemaPath = String.Empty

                    Dim strDenXsd As Object = .DenSet_Val("Xsd")

                    If Not IsDBNull(strDenXsd) Then
                        strSchemaPath = .Combine(.p_strSchemaPath, strDenXsd)
                    End If

                Else

                    'レポートパス
                    strReportPath = String.Empty

                    ' Only the first row returned by GetConfInfo is used for the file name.
                    If .p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", .p_ITZ09E.p_dsSysConf.Tables(0), drConfXML) = True Then
                        Dim strRpt As Object = drConfXML(0).Item("VALUE")

                        If Not IsDBNull(strRpt) Then
                            strReportPath = .Combine(ITZ99Z.p_strReportPath, strRpt)
                        End If
                    End If

                    'スキーマパス
                    strSchemaPath = String.Empty

                    If .p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", .p_ITZ09E.p_dsSysConf.Tables(0), drConfXML) = True Then

                        Dim strSchema As Object = drConfXML(0).Item("VALUE")

                        If Not IsDBNull(strSchema) Then
                            strSchemaPath = .Combine(.p_strSchemaPath, strSchema)
                        End If

                    End If

                End If

                ' In debug mode, the resolved ID and both paths are shown before the paths are
                ' checked.
                If .DenSet_Val("Mode") = .Debag_Flg Then
                    MsgBox("ClsITF031-2" & vbCrLf & "レポートID：" & strReportID _
                     & vbCrLf & "レポートPath：" & strReportPath _
                     & vbCrLf & "スキーマPath：" & strSchemaPath)
                End If

            End With


            'パス
            If strReportPath = String.Empty Then
                ' A missing report path shows message 3 and returns before the schema is checked;
                ' a missing schema path shows message 4.
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(3, Nothing, Me.Text)
                Exit Sub
            End If

            'パス
            If strSchemaPath = String.Empty Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                Exit Sub
            End If

            '帳票は空のＤＳにする
            dsRpt = New DataSet
            ' The DataSet gets only the schema's tables and no rows.
            dsRpt.ReadXmlSchema(strSchemaPath)

            'コントロール不可
            Me.Enabled = False

            'レポート設定
            With New ITZP.ClsITZ014(ITZ99Z)
                ' The dialog is configured with the path, the ID and the empty DataSet, then shown
                ' modally and disposed; this form is disabled around it and re-enabled afterward.
                .ConfigReport(strReportPath, strReportID, dsRpt)
                .ShowDialog()
                .Dispose()
            End With

            'コントロール可
            Me.Enabled = True

            dsRpt = Nothing

        End If

    End Sub

    ''' <summary>
    ''' The empty override does not call MyBase.OnClosing, so Closing event handlers are not raised.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    '-------------------------------------------------------------------------------
    '　機能：フォームクローズ時実行処理
    '　引数：e：イベントパラメータ
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' Releases the ITF03 configuration loaded in OnLoad before the end-of-use history record
        ' is written.
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF03")

        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

End Class

''' <summary>
''' A report-selection form. On load it applies its screen settings and builds a list of reports
''' from the system configuration rows whose KUBUN is 'REPORT'. Double-clicking a row or pressing
''' the preview button works out the report file path and the schema file path for the selected
''' entry. It then reads the schema into a DataSet and passes both to an ITZP.ClsITZ014 dialog,
''' which is shown modally. The ITZ99Z and ITF099 fields hold the shared objects, which are either
''' created by the parameterless constructor or passed in by the caller. After closing, the form
''' drops the ITF03 configuration data and writes an end entry to the operation history.
''' </summary>
Public Class ClsITF031
    Inherits ITZP.ClsITZ013 'ITZP共通モジュールクラスの継承

    ''' <summary>
    ''' Every handler in this class reads configuration, paths, DenSet_Val settings and message
    ''' helpers through this object, so it must be assigned before OnLoad runs.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    Public ITF099 As ITFP.ClsITF099

    '===============================================================
    '   機能：コンストラクタ
    '   引数：なし
    '   戻値：なし
    '   備考：
    '===============================================================
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' bKENGEN starts as False and is passed to the ClsITZ99Z constructor; this class does not
        ' read it afterwards.
        Dim bKENGEN As Boolean
        ITZ99Z = New ITZP.ClsITZ99Z(bKENGEN)

        ITF099 = New ITFP.ClsITF099

    End Sub

    '===============================================================
    '   機能：コンストラクタ
    '   引数：paraITZ99Z：共通モジュール
    '   　　：paraITF099：ITF099
    '   戻値：なし
    '   備考：
    '===============================================================
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Both references are stored as given, so this form works on the caller's shared objects
        ' instead of creating its own.
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099

    End Sub

    '===============================================================
    '   機能：フォームロード時の動作を指定する
    '   引数：なし
    '   戻値：なし
    '   備考：なし
    '===============================================================
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Only the exit button is enabled; the home, save, print and preview buttons stay disabled
        ' on this screen.
        tbbExit.Enabled = True
        tbbHome.Enabled = False
        tbbSave.Enabled = False
        tbbPrint.Enabled = False
        tbbPreview.Enabled = False

        '---------------------------------------------------------------------
        'フォームロード時処理
        '---------------------------------------------------------------------
        If ITZ99Z.p_ITZ09E.GetConfFile("ITFP", "ITF03") = True Then
            ' Form properties are applied only when the ITF03 configuration file is found;
            ' otherwise the designer defaults remain.
            With ITZ99Z.p_ITZ09E
                Call .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables("ITF03"))
            End With
        End If
        Call LP_GetReportList()
        'ビジュアルベーシックの時のみ必要
        Me.ctlToolBar.Visible = False
        Me.Refresh()

        ' Writes history entry type 2 with the form name plus "開始"; OnClosed writes the matching
        ' "終了" entry.
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    '===============================================================
    '   機能：ツールバーのボタンが押されたときの処理を行う
    '   引数：sender：押されたボタン（オブジェクト）
    '   　　：e:ボタンイベント
    '   戻値：なし
    '   備考：なし
    '===============================================================
    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        ' Only the first button of ctlToolBar_Exit closes the form; clicks on any other button in
        ' that toolbar do nothing.
        If (ctlToolBar_Exit.Buttons.IndexOf(e.Button) = 0) Then
            Me.Close()
        End If
    End Sub

    '===============================================================
    '   機能：レポート一覧出力
    '   引数：
    '   戻値：
    '   備考：
    '===============================================================
    Private Sub LP_GetReportList()

        Dim dtRows() As System.Data.DataRow
        Dim lvnCount As Integer
        Dim lvn_reportListItem As System.Windows.Forms.ListViewItem

        'システム設定からレポートの設定情報を取得する
        '(アルファベット順で拾ってくる)
        dtRows = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select("KUBUN='REPORT'", "KEY1 ASC")

        ' An empty result only shows message 91; execution continues, so the list ends up with
        ' columns but no items.
        If dtRows.Length = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "印刷のための帳票情報が設定されていません", Me.Text)
        End If

        'カラムの復元
        Me.ctlReportList.Clear()
        'ソートの無効化
        Me.ctlReportList.HeaderStyle = ColumnHeaderStyle.Nonclickable
        ' Four columns are created; the last two have width 0, so the report and schema file names
        ' are kept in SubItems(2) and SubItems(3) without being visible.
        Me.ctlReportList.Columns.Clear()
        Me.ctlReportList.Columns.Add("帳票ID", 100, HorizontalAlignment.Center)
        ' The name column takes the remaining width; for example, a list 500 wide gives a name
        ' column 400 wide.
        Me.ctlReportList.Columns.Add("帳票名", Me.ctlReportList.Width - 100, HorizontalAlignment.Left)
        Me.ctlReportList.Columns.Add("帳票PATH", 0, HorizontalAlignment.Center)
        Me.ctlReportList.Columns.Add("スキーマPATH", 0, HorizontalAlignment.Center)


        ' bf_KEY1 holds the lowercased KEY1 of the item being built. Because the rows are sorted
        ' by KEY1, rows (A,NAME), (A,REPORT), (A,SCHEMA), (B,NAME) give item A filled from three
        ' rows and item B filled from one.
        Dim bf_KEY1 As String = String.Empty
        lvn_reportListItem = Nothing
        'ConfTable名テーブルを一行ずつ処理し
        'リストアイテムにデータを入れていく
        For lvnCount = dtRows.GetLowerBound(0) To dtRows.GetUpperBound(0)

            ' Both sides are lowercased, so keys that differ only in case are merged into one
            ' item.
            If bf_KEY1 <> LCase(dtRows(lvnCount).Item("KEY1")) Then
                'ListItemがすでに存在するならそのアイテムをListにAddする
                If Not IsNothing(lvn_reportListItem) Then
                    ' A finished item is added only when a new key starts; the last item is added
                    ' after the loop.
                    Me.ctlReportList.Items.Add(lvn_reportListItem)
                End If
                lvn_reportListItem = Nothing
                'ListItemを新しく作成
                lvn_reportListItem = New ListViewItem

                ' When KEY1 equals Old_RPT_ID and Mode is Changed_DenSet_Flg or Debag_Flg, the
                ' item text becomes DenSet_Val("Rpt_ID"). ReportList_Click then takes that item's
                ' paths from DenSet_Val instead of from the configuration.
                With Me.ITZ99Z
                    '前回選択したレポートでOPENする。 
                    If dtRows(lvnCount).Item("KEY1") = .Old_RPT_ID And
                       (.DenSet_Val("Mode") = .Changed_DenSet_Flg Or .DenSet_Val("Mode") = .Debag_Flg) Then
                        lvn_reportListItem.Text = .DenSet_Val("Rpt_ID")
                    Else
                        lvn_reportListItem.Text = dtRows(lvnCount).Item("KEY1")
                    End If

                    ' In Debag_Flg mode a message box shows each item's ID as it is created.
                    If .DenSet_Val("Mode") = .Debag_Flg Then MsgBox("ClsITF031-1" & vbCrLf & "レポートID：" & lvn_reportListItem.Text)
                End With

                'SubItemを追加する
                lvn_reportListItem.SubItems.Add("帳票名")
                ' These placeholder texts stay in place when the key has no NAME, REPORT or SCHEMA
                ' row.
                lvn_reportListItem.SubItems.Add("帳票ﾌｧｲﾙ名")
                lvn_reportListItem.SubItems.Add("ｽｷｰﾏﾌｧｲﾙ名")

                bf_KEY1 = LCase(dtRows(lvnCount).Item("KEY1"))

            End If

            With lvn_reportListItem
                ' KEY2 decides which subitem receives VALUE; rows with any other KEY2 are ignored.
                Select Case dtRows(lvnCount)("KEY2")
                    Case "NAME"
                        .SubItems(1).Text = dtRows(lvnCount)("VALUE")
                    Case "REPORT"
                        .SubItems(2).Text = dtRows(lvnCount)("VALUE")
                    Case "SCHEMA"
                        .SubItems(3).Text = dtRows(lvnCount)("VALUE")
                End Select

            End With

        Next lvnCount

        ' Adds the last item built in the loop, which no later key change flushed.
        If Not IsNothing(lvn_reportListItem) Then
            Me.ctlReportList.Items.Add(lvn_reportListItem)
            lvn_reportListItem = Nothing
        End If

        'リストの表示形式をフルRowSelectをtrueにする
        Me.ctlReportList.View = View.Details
        Me.ctlReportList.LabelEdit = False
        Me.ctlReportList.FullRowSelect = True
        Me.ctlReportList.GridLines = True
        ' Single selection means ReportList_Click only ever needs SelectedItems(0).
        Me.ctlReportList.MultiSelect = False


    End Sub

    '===============================================================
    '   機能：ListItemがダブルクリック、ボタンクリック時の処理
    '   引数：
    '   戻値：
    '   備考：
    '===============================================================
    Private Sub ReportList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlReportList.DoubleClick, cmd_Preview.Click
        ' Nothing happens when no row is selected, for example after a double-click on empty
        ' space.
        If Me.ctlReportList.SelectedIndices.Count = 0 Then Exit Sub

        Dim SelectName As String
        Dim PFName As String
        Dim XFName As String
        Dim selectItem As ListViewItem

        selectItem = Me.ctlReportList.SelectedItems(0)
        SelectName = selectItem.Text

        With Me.ITZ99Z
            ' For the DenSet report ID, the file names come from DenSet_Val("Rpt") and ("Xsd")
            ' joined to the report and schema base paths; a DBNull value leaves the path empty.
            If SelectName = .DenSet_Val("Rpt_ID") Then
                PFName = String.Empty
                Dim vnt_val As Object = .DenSet_Val("Rpt")
                If Not IsDBNull(vnt_val) Then PFName = .Combine(.p_strReportPath, vnt_val)

                XFName = String.Empty
                vnt_val = .DenSet_Val("Xsd")
                If Not IsDBNull(vnt_val) Then XFName = .Combine(.p_strSchemaPath, vnt_val)
            Else
                ' Otherwise the REPORT and SCHEMA rows for the ID are looked up in the system
                ' configuration; rows is reused for both lookups.
                Dim rows() As DataRow = Nothing
                'ファイル名を取得する
                PFName = String.Empty
                If .p_ITZ09E.GetConfInfo("REPORT", SelectName, "REPORT", _
                                         .p_ITZ09E.p_dsSysConf.Tables(0), rows) Then
                    Dim vnt_val As Object = rows(0).Item("VALUE")
                    If Not IsDBNull(vnt_val) Then PFName = .Combine(ITZ99Z.p_strReportPath, vnt_val)
                End If

                XFName = String.Empty
                If .p_ITZ09E.GetConfInfo("REPORT", SelectName, "SCHEMA", _
                                         .p_ITZ09E.p_dsSysConf.Tables(0), rows) Then
                    Dim vnt_val As Object = rows(0).Item("VALUE")
                    If Not IsDBNull(vnt_val) Then XFName = .Combine(.p_strSchemaPath, vnt_val)
                End If
            End If

            ' In Debag_Flg mode a message box shows the resolved ID and both paths.
            If .DenSet_Val("Mode") = .Debag_Flg Then MsgBox("ClsITF031-2" & vbCrLf & "レポートID：" & SelectName & _
                                                            vbCrLf & "レポートPath：" & PFName & vbCrLf & "スキーマPath：" & XFName)
        End With

        '帳票ファイル名が存在していない場合
        If PFName = String.Empty Then
            ' A missing report path shows message 3 and stops before the schema is checked; a
            ' missing schema path shows message 4.
            ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
            Exit Sub
        End If

        'スキーマ名が取得できていない場合
        If XFName = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            Exit Sub
        End If

        Dim roReportSchema As New DataSet
        ' The schema is read only after both paths have been confirmed non-empty.
        roReportSchema.ReadXmlSchema(XFName)

        ' The form stays disabled while the modal report dialog is open and is re-enabled after
        ' Dispose.
        Me.Enabled = False
        'ITZへ帳票起動依頼
        Dim dlgParam_Sansyo As New ITZP.ClsITZ014(ITZ99Z)
        dlgParam_Sansyo.ConfigReport(PFName, SelectName, roReportSchema)
        dlgParam_Sansyo.ShowDialog()
        dlgParam_Sansyo.Dispose()

        Me.Enabled = True

        roReportSchema = Nothing

    End Sub

    '===============================================================
    '   機能：フォームのclose処理を制御する
    '   引数：eに     false フォームのクローズ
    '　　                    true  フォームのクローズをキャンセル
    '           eに値を設定する
    '   戻値：なし
    '   備考：なし
    '===============================================================
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    '===============================================================
    '   機能：閉じられた後の処理を指定する
    '   引数：なし
    '   戻値：なし
    '   備考：なし
    '===============================================================
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Releases the ITF03 configuration loaded in OnLoad, then logs the end of the screen.
        Call ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF03")

        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                            ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                            ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

End Class

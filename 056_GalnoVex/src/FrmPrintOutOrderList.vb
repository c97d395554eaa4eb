''' <summary>
''' A print-out form whose search controls (ten combo boxes, ten text boxes, five row labels and
''' their AND labels) are laid out through scr for the chosen report option and filled with grouped
''' list data. Its selection radio buttons then add conditions to the WHERE hash. outPint runs the
''' fixed sequence initPrint, makePrintDataSet, an optional blank-row pass, makeXsdDs, then print or
''' preview. ParentDs.Tables(0) is the state these steps share: it is filled first, replaced by
''' insertBlankRows when that runs, and read by makeXsdDs afterwards. Combo boxes must be registered
''' in the grpWhere group before setComboData loads data into that group.
''' </summary>
Public Class FrmPrintOutOrderList
    Inherits SelsaRex.FrmBasePrintOut
    ''' <summary>
    ''' Filled by reference in makeWhereAddCombo and then handed to scr to populate the grpWhere
    ''' combo boxes; it holds whatever rows the last load returned.
    ''' </summary>
    Public ListDataDataRowAry As DataRow()  '一覧用保持データ

    '''
    ''' -------------- ''' <FUNCTION> :
    ''' 機能        ： <PUBLIC><SUB><<<FrmPrintOutOrderList>>>
    ''' 概略説明    ： 初期処理
    ''' <正誤票DB>   ： 【未】
    ''' 詳細説明    ：
    ''' 機能説明    ：
    ''' 備考        ：
    ''' </FUNCTION> ''' --------------
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        '帳票IDの設定
        MyBase.New(paraInfo, "DISP_RptPrintOutOrderList")
        'この呼び出しはデザイナで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
    End Sub

#Region "イベント処理"
    '''
    ''' -------------- ''' <FUNCTION> :
    ''' 機能        ： <PRIVATE><SUB><<<PrintOutOrderList_Load>>>
    ''' 概略説明    ： 初期処理
    ''' <正誤票DB>   ： 【未】
    ''' 詳細説明    ：
    ''' 機能説明    ：
    ''' 備考        ：
    ''' </FUNCTION> ''' --------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' InitDisplay runs before the base class's OnLoad, so anything the base load does already
        ' sees the initialized display.
        Call InitDisplay()
        MyBase.OnLoad(e)
    End Sub
#End Region

#Region "データセット作成"
    Public Overrides Function makeXsdDs(ByRef printProc As SelsaRex.clsPrintOutProc) As Boolean
        Try
            ' Only delegates to the base implementation; this override adds a message box and
            ' turns any exception into a False result, which makes outPint stop before printing.
            If MyBase.makeXsdDs(printProc) = False Then Return False
            Return True
        Catch ex As Exception
            MsgBox("帳票出力に失敗しました:データセット作成失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                        MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try
    End Function
#End Region

#Region "Where句用コンボボックス初期化"
    '''
    ''' -------------- ''' <FUNCTION> :
    ''' 機能        ： <Protected><SUB><<<setWhereComboBox>>>
    ''' 概略説明    ： Where句用コンボボックス初期化
    ''' <正誤票DB>   ： 【未】
    ''' 詳細説明    ：
    ''' 機能説明    ： ComboWhere更新
    ''' 備考        ： 引数：帳票別集計rdo.name
    ''' </FUNCTION> ''' -------------- 
    Public Overrides Sub setWhereComboBox(ByVal strRadioName As String)

        '終了ラベル
        setcboWhereEvent(False)

        'ラベル削除
        Me.cboWhere1.Items.Clear()
        ' Clearing happens while combo events are switched off by setcboWhereEvent(False), so
        ' emptying the lists does not fire the selection handlers.
        Me.cboWhere2.Items.Clear()
        Me.cboWhere3.Items.Clear()
        Me.cboWhere4.Items.Clear()
        Me.cboWhere5.Items.Clear()
        Me.cboWhere6.Items.Clear()
        Me.cboWhere7.Items.Clear()
        Me.cboWhere8.Items.Clear()
        Me.cboWhere9.Items.Clear()
        Me.cboWhere10.Items.Clear()
        Me.txtWhere1.Text = ""
        Me.txtWhere2.Text = ""
        Me.txtWhere3.Text = ""
        Me.txtWhere4.Text = ""
        Me.txtWhere5.Text = ""
        Me.txtWhere6.Text = ""
        Me.txtWhere7.Text = ""
        Me.txtWhere8.Text = ""
        Me.txtWhere9.Text = ""
        Me.txtWhere10.Text = ""

        ' scr sets each control's properties from its name and the selected report option, which
        ' includes whether it is visible; the AND-label logic below depends on that.
        Call Me.scr.setSimpleObjectProperty(Me.lblWhere1.Name, strRadioName, Me.lblWhere1)
        Call Me.scr.setSimpleObjectProperty(Me.lblWhere2.Name, strRadioName, Me.lblWhere2)
        Call Me.scr.setSimpleObjectProperty(Me.lblWhere3.Name, strRadioName, Me.lblWhere3)
        Call Me.scr.setSimpleObjectProperty(Me.lblWhere4.Name, strRadioName, Me.lblWhere4)
        Call Me.scr.setSimpleObjectProperty(Me.lblWhere5.Name, strRadioName, Me.lblWhere5)
#Region "コンボボックス定義"
        Call Me.scr.setSimpleObjectProperty(Me.cboWhere1.Name, strRadioName, Me.cboWhere1)
        Call Me.scr.setSimpleObjectProperty(Me.cboWhere2.Name, strRadioName, Me.cboWhere2)
        Call Me.scr.setSimpleObjectProperty(Me.cboWhere3.Name, strRadioName, Me.cboWhere3)
        Call Me.scr.setSimpleObjectProperty(Me.cboWhere4.Name, strRadioName, Me.cboWhere4)
        Call Me.scr.setSimpleObjectProperty(Me.cboWhere5.Name, strRadioName, Me.cboWhere5)
        Call Me.scr.setSimpleObjectProperty(Me.cboWhere6.Name, strRadioName, Me.cboWhere6)
        Call Me.scr.setSimpleObjectProperty(Me.cboWhere7.Name, strRadioName, Me.cboWhere7)
        Call Me.scr.setSimpleObjectProperty(Me.cboWhere8.Name, strRadioName, Me.cboWhere8)
        Call Me.scr.setSimpleObjectProperty(Me.cboWhere9.Name, strRadioName, Me.cboWhere9)
        Call Me.scr.setSimpleObjectProperty(Me.cboWhere10.Name, strRadioName, Me.cboWhere10)
#End Region

#Region "テキスト定義"
        Call Me.scr.setSimpleObjectProperty(Me.txtWhere1.Name, strRadioName, Me.txtWhere1)
        Call Me.scr.setSimpleObjectProperty(Me.txtWhere2.Name, strRadioName, Me.txtWhere2)
        Call Me.scr.setSimpleObjectProperty(Me.txtWhere3.Name, strRadioName, Me.txtWhere3)
        Call Me.scr.setSimpleObjectProperty(Me.txtWhere4.Name, strRadioName, Me.txtWhere4)
        Call Me.scr.setSimpleObjectProperty(Me.txtWhere5.Name, strRadioName, Me.txtWhere5)
        Call Me.scr.setSimpleObjectProperty(Me.txtWhere6.Name, strRadioName, Me.txtWhere6)
        Call Me.scr.setSimpleObjectProperty(Me.txtWhere7.Name, strRadioName, Me.txtWhere7)
        Call Me.scr.setSimpleObjectProperty(Me.txtWhere8.Name, strRadioName, Me.txtWhere8)
        Call Me.scr.setSimpleObjectProperty(Me.txtWhere9.Name, strRadioName, Me.txtWhere9)
        Call Me.scr.setSimpleObjectProperty(Me.txtWhere10.Name, strRadioName, Me.txtWhere10)
        Call Me.scr.setSimpleObjectProperty(Me.grpWhere.Name, strRadioName, Me.grpWhere)

        Call Me.scr.setSimpleObjectProperty(Me.rdoNew.Name, strRadioName, Me.rdoNew)
        Call Me.scr.setSimpleObjectProperty(Me.rdoRe.Name, strRadioName, Me.rdoRe)
        Call Me.scr.setSimpleObjectProperty(Me.rdoAll.Name, strRadioName, Me.rdoAll)

        Call Me.scr.setSimpleObjectProperty(Me.grpData.Name, strRadioName, Me.grpData)

#End Region

        '条件ANDラベル
        '1行目
        If Me.cboWhere2.Visible Or Me.txtWhere2.Visible Then
            ' Each AND label sits between a pair of controls (2 and 1, 4 and 3, and so on) and is
            ' shown only when the second control of its row, combo or text box, is visible after
            ' the property setup above.
            Me.lblAnd1.Visible = True
        Else
            Me.lblAnd1.Visible = False
        End If
        '2行目
        If Me.cboWhere4.Visible Or Me.txtWhere4.Visible Then
            Me.lblAnd2.Visible = True
        Else
            Me.lblAnd2.Visible = False
        End If
        '3行目
        If Me.cboWhere6.Visible Or Me.txtWhere6.Visible Then
            Me.lblAnd3.Visible = True
        Else
            Me.lblAnd3.Visible = False
        End If
        '4行目
        If Me.cboWhere8.Visible Or Me.txtWhere8.Visible Then
            Me.lblAnd4.Visible = True
        Else
            Me.lblAnd4.Visible = False
        End If
        '5行目
        If Me.cboWhere10.Visible Or Me.txtWhere10.Visible Then
            Me.lblAnd5.Visible = True
        Else
            Me.lblAnd5.Visible = False
        End If

        'Where句用コンボボックス、リスト初期化
        Call setComboWhereGroup() 'コンボボックス設定
        ' setComboWhereGroup and setComboData call Dispose when they fail, so the form may already
        ' be gone here; continuing would touch disposed controls.
        If Me.IsDisposed Then Exit Sub

        'データセット別データ取得、テキストボックスセット
        Call setComboData()
        If Me.IsDisposed Then Exit Sub

        ' Events are turned back on only after the lists are filled, so loading items does not
        ' trigger the handlers.
        setcboWhereEvent(True)

        ' Combo boxes 1 to 6 are sorted with argument 1 and 7 to 10 with argument 0; sorting runs
        ' after the data load so it applies to the filled lists.
        Me.cboWhere1.MySorted(1)
        Me.cboWhere2.MySorted(1)
        Me.cboWhere3.MySorted(1)
        Me.cboWhere4.MySorted(1)
        Me.cboWhere5.MySorted(1)
        Me.cboWhere6.MySorted(1)
        Me.cboWhere7.MySorted(0)
        Me.cboWhere8.MySorted(0)
        Me.cboWhere9.MySorted(0)
        Me.cboWhere10.MySorted(0)

        ' For the "TOTAL" option the fifth label and cboWhere9 are hidden after the scr setup,
        ' overriding whatever visibility it gave them; every other option forces both visible.
        Select Case strRadioName
            Case "TOTAL"
                Me.lblWhere5.Visible = False
                Me.cboWhere9.Visible = False
            Case Else
                Me.lblWhere5.Visible = True
                Me.cboWhere9.Visible = True
        End Select
    End Sub
#End Region

#Region "Where句条件データのSQL取得処理"
    '''
    ''' -------------- ''' <FUNCTION> :
    ''' 機能        ： <Public><SUB><<<setComboData>>>
    ''' 概略説明    ： Where句用リストデータ取得、コンボボックスセット
    ''' <正誤票DB>   ： 【未】
    ''' 詳細説明    ： Where句用リストデータ取得、コンボボックスセット
    ''' 機能説明    ：
    ''' 備考        ：
    ''' </FUNCTION> ''' --------------
    Public Overridable Sub setComboData()
        'Where句用リストデータ取得、ワークテーブル作成
        Try
            'Where用データワーク作成処理
            Call Me.scr.setGroupDBData(Me.grpWhere.Name)
            'コンボボックスへのデータセット
            Call makeWhereAddCombo()
        Catch ex As Exception
            ' A failure here disposes the whole form, and setWhereComboBox checks IsDisposed right
            ' after this call to stop.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)
            Call Dispose()
        End Try

    End Sub
#End Region

#Region "Whereコンボボックス追加処理"
    '''
    ''' -------------- ''' <FUNCTION> :
    ''' 機能        ： <PUBLIC><SUB><<<makeWhereAddCombo>>>
    ''' 概略説明    ： Whereコンボボックス追加処理
    ''' <正誤票DB>   ： 【未】
    ''' 詳細説明    ： dataRowArray形式にてコンボボックスにデータセット
    ''' 機能説明    ：
    ''' 備考        ：
    ''' </FUNCTION> ''' --------------
    Public Overridable Sub makeWhereAddCombo()
        ' Reads the grpWhere data into ListDataDataRowAry and then pushes it into the group's
        ' combo boxes. Unlike its callers' handlers, a failure here only shows a message and
        ' leaves the form open.
        Try
            'データ件数取得
            Call Me.scr.getGroupDBDataRowArray(Me.ListDataDataRowAry, Me.grpWhere.Name)
            'コンボボックスへのデータセット
            Call Me.scr.setComboBoxItemFromDataRowGroup(Me.grpWhere.Name, Me.ListDataDataRowAry)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region "Where用コンボボックス系データセットメソッド "
    '''
    ''' -------------- ''' <FUNCTION> :
    ''' 機能        ： <Public><SUB><<<setComboWhereGroup>>>
    ''' 概略説明    ： コンボボックスをWhere用コンボボックスグループに登録
    ''' <正誤票DB>   ： 【未】
    ''' 詳細説明    ： Load時に一度だけセットする
    ''' 機能説明    ：
    ''' 備考        ：
    ''' </FUNCTION> ''' --------------
    Public Overridable Sub setComboWhereGroup()
        ' Registers all ten combo boxes in the grpWhere group. This must happen before
        ' setComboData, which loads and distributes data by that group name.
        Try
            Call Me.scr.setComboSQLWhereGroup(Me.grpWhere.Name, Me.cboWhere1)
            Call Me.scr.setComboSQLWhereGroup(Me.grpWhere.Name, Me.cboWhere2)
            Call Me.scr.setComboSQLWhereGroup(Me.grpWhere.Name, Me.cboWhere3)
            Call Me.scr.setComboSQLWhereGroup(Me.grpWhere.Name, Me.cboWhere4)
            Call Me.scr.setComboSQLWhereGroup(Me.grpWhere.Name, Me.cboWhere5)
            Call Me.scr.setComboSQLWhereGroup(Me.grpWhere.Name, Me.cboWhere6)
            Call Me.scr.setComboSQLWhereGroup(Me.grpWhere.Name, Me.cboWhere7)
            Call Me.scr.setComboSQLWhereGroup(Me.grpWhere.Name, Me.cboWhere8)
            Call Me.scr.setComboSQLWhereGroup(Me.grpWhere.Name, Me.cboWhere9)
            Call Me.scr.setComboSQLWhereGroup(Me.grpWhere.Name, Me.cboWhere10)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)
            Call Dispose()
        End Try
    End Sub

#End Region

#Region "Whereメソッド"
    '''
    ''' -------------- ''' <FUNCTION> :
    ''' 機能        ： <PUBLIC><FUNCTION><<<makeSQLWhere>>>
    ''' 概略説明    ： Where句生成
    ''' <正誤票DB>   ： 【未】
    ''' 詳細説明    ：
    ''' 機能説明    ：
    ''' 備考        ： true= 終了、false=エラー終了
    ''' </FUNCTION> ''' --------------
    Public Overrides Function makeSQLWhere(ByRef WHash As WeldeVio.IT2EXHashTable) As Boolean

        ' Base conditions are added first; when the base fails, no status condition is added.
        If Not MyBase.makeSQLWhere(WHash) Then Return False

        ' rdoNew adds a condition that the status column is null, rdoRe adds the same condition
        ' with a "NOT" qualifier, and rdoAll (neither branch) adds no status condition at all.
        If rdoNew.Checked = True Then
            WHash.Add(SelectReportStatusColumn, System.DBNull.Value)
        ElseIf rdoRe.Checked = True Then
            WHash.Add(SelectReportStatusColumn, System.DBNull.Value, "NOT")
        End If

        Return True
    End Function

#End Region

#Region "印刷メソッド"
    '''
    ''' -------------- ''' <FUNCTION> :
    ''' 機能        ： <Public><SUB><<<outPint>>>
    ''' 概略説明    ： 印刷メソッド
    ''' <正誤票DB>   ： 【未】
    ''' 詳細説明    ： 印刷処理で使用するメソッド、開始、及び設定を行う
    ''' 機能説明    ：
    ''' 備考        ：
    ''' </FUNCTION> ''' --------------
    Public Overrides Sub outPint(ByVal intType As Integer)

        ' The printProc instance lives only for this call; it is released and a garbage collection
        ' is forced at the end of a successful run.
        Try
            'クラスのインスタンス（帳票処理に必須）
            Dim printProc As New SelsaRex.clsPrintOutProc(Me.Info)

            '帳票処理のクラスにIDをセット、出力物・用紙名称を取得
            If Not printProc.initPrint(Me.SelectReportID.ToUpper) Then
                ' initPrint failures return their text in ERR_MSG, and nothing further is built.
                MsgBox("印刷処理に失敗しました" & vbCrLf & printProc.ERR_MSG)
                Exit Sub
            End If

            '印刷用データセットを作成する（テーブル形式）
            If Not makePrintDataSet(printProc) Then Exit Sub

            ' An empty result stops here, so insertBlankRows never sees an empty table.
            If Me.ParentDs.Tables(0).Rows.Count = 0 Then
                MsgBox("該当データは存在しません", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            ' Padding happens before makeXsdDs so the report dataset is built from the padded
            ' table.
            If rdoRpt1.Checked = True Then
                'データの空行追加
                Call insertBlankRows()
            End If

            'レポート用のデータセットを作成する（ＸＳＤを作成する）
            If Not makeXsdDs(printProc) Then Exit Sub

            ' 0 prints and 1 previews, both with history enabled by the second argument; any other
            ' value builds the data but outputs nothing.
            Select Case intType

                Case 0
                    '印刷処理（印刷履歴は作成する）
                    printProc.startPrintOut(False, True)

                Case 1
                    'プレビュー処理
                    printProc.startPrintOut(True, True)

            End Select

            ' Skipped when an exception or early exit occurs, since those paths leave through Exit
            ' Sub.
            printProc = Nothing
            System.GC.Collect()

        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & vbCrLf & _
                    ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Exit Sub
        End Try

    End Sub
#End Region

#Region "空行追加処理（伝票単位）"
    ''' <summary>
    ''' Pads every run of consecutive rows that share the same values in columns 0 to 27 up to a
    ''' multiple of 15 rows, so each such group fills whole blocks of 15 lines. Padding rows copy
    ''' the group's columns 0 to 27, set columns 37 to 43 to 0.0 and leave the other columns at the
    ''' cloned defaults. The table must have at least 44 columns.
    ''' </summary>
    Private Sub insertBlankRows()
        Dim dt As System.Data.DataTable = Me.ParentDs.Tables(0)
        Dim dt2 As System.Data.DataTable
        Dim dr As System.Data.DataRow
        Dim intKeiji As Integer
        Dim intLineNo As Integer
        Dim intBlanks As Integer
        Dim al As New ArrayList
        Dim blnKomoku As Boolean

        ' Clone copies the schema only, so dt2 starts empty and the result is built row by row.
        dt2 = dt.Clone

        '頁切り用
        intKeiji = 0

        ' For example, groups of 17 and 3 rows: at the start of the second group intKeiji is 17,
        ' 17 Mod 15 = 2, so 13 blanks are added (30 rows). At the last row intKeiji is 3, so 12
        ' blanks are added (15 rows), giving 45 rows in total.
        For i As Integer = 0 To dt.Rows.Count - 1

            ' al holds the key columns of the current group and is seeded from the first row.
            If i = 0 Then
                For j As Integer = 0 To 27
                    al.Add(dt.Rows(i).Item(j))
                Next
            End If

            blnKomoku = False

            If i > 0 Then
                For j As Integer = 0 To 27
                    ' Values are compared as strings, so any difference in the 28 key columns
                    ' starts a new group.
                    If al.Item(j).ToString <> dt.Rows(i).Item(j).ToString Then
                        blnKomoku = True
                        Exit For
                    End If
                Next
            End If

            ' A new group starts, so the previous group is padded using al, which still holds the
            ' previous group's keys, before al is reloaded.
            If blnKomoku Then

                intLineNo = 0

                ' A group that is already an exact multiple of 15 (say 15 or 30 rows) gets no
                ' padding, instead of a full extra block of 15.
                If intKeiji Mod 15 = 0 Then
                    intBlanks = 0
                Else
                    intBlanks = 15 - intKeiji Mod 15
                End If


                While intLineNo < intBlanks
                    dr = dt2.NewRow
                    For j As Integer = 0 To 27
                        dr(j) = al.Item(j)
                    Next
                    For j As Integer = 37 To 43
                        dr(j) = 0.0
                    Next
                    dt2.Rows.Add(dr)
                    intLineNo += 1
                End While
                al.Clear()
                For j As Integer = 0 To 27
                    al.Add(dt.Rows(i).Item(j))
                Next
                ' The current row is the first of the new group, so the counter restarts at 1
                ' rather than 0.
                intKeiji = 1
            Else
                intKeiji += 1
            End If

            ' The original row is appended after any padding, so blanks always follow the group
            ' they belong to.
            dt2.Rows.Add(dt.Rows(i).ItemArray)

            ' The last group has no following row to trigger padding, so it is padded here after
            ' its final row is added; a single-row table gets 14 blanks.
            If i = dt.Rows.Count - 1 Then

                intLineNo = 0

                If intKeiji Mod 15 = 0 Then
                    intBlanks = 0
                Else
                    intBlanks = 15 - intKeiji Mod 15
                End If


                While intLineNo < intBlanks
                    dr = dt2.NewRow
                    For j As Integer = 0 To 27
                        dr(j) = al.Item(j)
                    Next
                    For j As Integer = 37 To 43
                        dr(j) = 0.0
                    Next
                    dt2.Rows.Add(dr)
                    intLineNo += 1
                End While
            End If
        Next

        ' Table 0 is replaced by the padded copy, so later steps reading Tables(0) see the padded
        ' rows.
        Me.ParentDs.Tables.RemoveAt(0)
        Me.ParentDs.Tables.Add(dt2)

    End Sub
#End Region

End Class

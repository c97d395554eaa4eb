' Builds and drives a list screen of received records. On load it creates a screen-control object
' from a chain-specific XML layout, fills the search combos and the ten-row list, and records the
' visit in the process history. Each search re-reads the rows through that object and copies each
' row's check state over from the previous result when receive date and status match. Blank print
' and file dates are replaced with the "未" marker, and those cells are tinted pink. Printing pads
' each group of report rows to a multiple of fifteen before passing the data to a report object;
' file output writes the search data to a validated CSV path. Both then call updateDate, printing
' only when the report says it actually printed.
Imports WeldeVio.clsCommon

Partial Public Class FrmReceiveList
    Inherits System.Windows.Forms.Form

    '初期処理

    '退避用配列

    '本番障害対応追加
    '空カーソルを開くためのフラグ

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' All screen setup runs from here, when the form is first loaded and before it is shown.
        MakeInitDisplay()
    End Sub

    ''' <summary>
    ''' The order matters: scr must exist before any group or combo call, the list is shown before
    ''' the settings XML is opened, and the check-box collection is gathered last. Any exception
    ''' shows the error with its stack trace and disposes the form, so a failed setup closes the
    ''' screen instead of leaving it half built.
    ''' </summary>
    Private Sub MakeInitDisplay()
        Try

            '画面の作成
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            ' The layout file is found by DISPLAY_ID under the chain's XML directory. initScreen
            ' has to succeed before any other scr call can work.
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            '画面タイトル設定（スクリーンコントロールから取得）
            Me.Text = scr.getMyTitle()
            ' DISPLAY_NAME keeps the title for the message boxes used in the print paths.
            DISPLAY_NAME = Me.Text

            '検索条件の作成
            scr.setGroupBoxAllObjectProperty(grpWhereAdd, False)
            scr.setGroupBoxAllObjectProperty(grpList, True)
            setComboWhereGroup()
            ' setComboWhereGroup disposes the form on failure without rethrowing, so this check
            ' stops the remaining setup from running on a disposed form.
            If Me.IsDisposed Then Exit Sub

            '終了処理
            Call setListEnabled(True)
            '       画面遷移履歴処理
            Info.setProcHistory(Me.Text, "検品画面一覧開始", 0)
            ' The parameterless ShowList is the initial load. Unlike ShowList(TopDataRowNo), it
            ' also rebuilds the search combo items and the paging.
            Call ShowList()

            GnXml = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, GnSetFile))
            GnXml.initWriteXml()

            getSetFileInfo()


            ' ctlList holds every control in grpList whose name contains "chkColA", keyed by the
            ' control's name. Collection.Add raises an error if the same key is added twice, which
            ' would end in the Catch and dispose the form.
            ctlList = New Collection
            Dim ctlItem As Object

            For Each ctlItem In grpList.Controls
                ' ctlItem is Object, so .name is resolved late. IndexOf >= 0 matches the text
                ' anywhere in the name, so numbered names such as chkColA1 and chkColA10 both
                ' qualify.
                If ctlItem.name.ToString.IndexOf("chkColA") >= 0 Then
                    ctlList.Add(ctlItem, ctlItem.name)
                End If
            Next

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    Private Sub setComboWhereGroup()
        Try
            ' Fills cboWhere2 from the SQL where-group defined for the search-condition group box.
            scr.setComboSQLWhereGroup(Me.grpWhereAdd.Name, Me.cboWhere2)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    Private Sub ShowList()
        Try
            ' This is paired with setHandleOn at the end of the method. If an exception occurs,
            ' the Catch disposes the form instead.
            Call setHandleOff()
            Dim TempListWHash As New WeldeVio.IT2EXHashTable
            ' The hash filled for the list group is stored in ListWHash after this call.
            scr.setGroupDBData(Me.grpList.Name, TempListWHash)

            '20081202　タイトル修正と移動入力ステータス空白指定対応　ここから
            ListWHash = TempListWHash
            '20081202　タイトル修正と移動入力ステータス空白指定対応　ここまで

            '2008/05/21 一覧リスト取得処理の追加
            setWhereAddComboHandle(False)

            '検索コンボボックス用リスト作成
            Call makeWhereAddCombo()

            ' CboSort runs after makeWhereAddCombo has filled the combos, while their change
            ' handlers are still detached.
            Call CboSort()

            '印刷ステータス転換(帳票印刷日 → 印刷ステータス)
            Call setPrintFileStatus()

            '一覧リスト取得処理 & ページング
            Call setPaging()
            ' setPaging must run before this call, because setListShow and setPrintFileStatusColor
            ' both compute the page offset from txtPageNow.
            Call setListShow(0)
            Call setPrintFileStatusColor()

            ' Handlers are reattached only after the combos have been rebuilt and sorted, so those
            ' item changes do not call WhereAddComboChanged.
            setWhereAddComboHandle(True)
            Call setListEnabled(True)

            Call setHandleOn()

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Re-searches with the conditions from grpWhereAdd and shows the page starting at
    ''' TopDataRowNo. It relies on ShowList() having filled ListDataDataRowAry first, and it does
    ''' not rebuild the combos or the paging.
    ''' </summary>
    Private Sub ShowList(ByVal TopDataRowNo As Integer)
        Try

            Call setHandleOff()

            Dim TempListWHash As New WeldeVio.IT2EXHashTable
            Dim WhereHash As WeldeVio.IT2EXHashTable
            scr.setGroupDBData(Me.grpList.Name, TempListWHash)

            WhereHash = scr.getComboSQLWhere(Me.grpWhereAdd.Name)
            ' A blank item in cboWhere1 means any status, so the CKRC_STATUS condition is removed
            ' rather than added.
            If Me.cboWhere1.SelectedItem = "" Then
                WhereHash.Remove("CKRC_STATUS")
            Else
                WhereHash.Add("CKRC_STATUS", Me.cboWhere1.SelectedItem)
            End If

            ' チェックボックス保持用
            TempListDataDataRowAry = ListDataDataRowAry
            ' 検索
            scr.getGroupDBDataRowArray(ListDataDataRowAry, grpList.Name, WhereHash)

            ' Each new row is compared with every row of the previous result, which was saved in
            ' TempListDataDataRowAry before the search replaced the array. When both
            ' CKRC_RECV_DATE and CKRC_STATUS are equal, CKRC_CHECK_STATUS is copied, and if
            ' several old rows match, the last one wins. For example, an old checked row (D, 1)
            ' keeps a new row (D, 1) checked, but a new row (D, 2) keeps the state from the query.
            For intRowIndex = 0 To ListDataDataRowAry.Length - 1 Step 1
                ' 受信日時と状態（一覧の行のキー）が同じ行からだけチェックを引き継ぐ
                For Each TempRow As DataRow In TempListDataDataRowAry
                    If TempRow("CKRC_RECV_DATE").Equals(ListDataDataRowAry(intRowIndex)("CKRC_RECV_DATE")) AndAlso TempRow("CKRC_STATUS").Equals(ListDataDataRowAry(intRowIndex)("CKRC_STATUS")) Then
                        ListDataDataRowAry(intRowIndex)("CKRC_CHECK_STATUS") = TempRow("CKRC_CHECK_STATUS")
                    End If
                Next
            Next

            '印刷ステータス転換(帳票印刷日 → 印刷ステータス)
            Call setPrintFileStatus()

            ' The new rows are bound starting from the page's first row, and the existing page
            ' count is kept.
            Call setListShow(TopDataRowNo)
            Call setPrintFileStatusColor()

            Call setListEnabled(True)
            Call setHandleOn()

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads every row of the list group with no where conditions into ListDataDataRowAry, then
    ''' builds the search combo items from those rows. The same array is what the initial list
    ''' displays. Errors are reported here, but the form is not disposed.
    ''' </summary>
    Private Sub makeWhereAddCombo()
        Try
            scr.getGroupDBDataRowArray(ListDataDataRowAry, Me.grpList.Name)
            scr.setComboBoxItemFromDataRowGroup(Me.grpWhereAdd.Name, ListDataDataRowAry)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    Private Sub CboSort()
        ' Sorts cboWhere2 after its items have been filled from the list rows.
        cboWhere2.MySorted(1)
    End Sub

    ''' <summary>
    ''' ListRowNo records the top row shown. The visible count passed is the number of rows left
    ''' from the current page's start; for example, 23 rows on page 3 gives 23 - (3 - 1) * 10 = 3.
    ''' </summary>
    Private Sub setListShow(ByVal TopDataRowNo As Integer)
        Try
            ListRowNo = TopDataRowNo
            scr.setGroupObjectDataBind(Me.grpList.Name, ListDataDataRowAry, TopDataRowNo)
            scr.setGroupObjectVisibleFlase(Me.grpList.Name, ListDataDataRowAry.Length - ((txtPageNow.ValueText - 1) * 10))

            '検索結果無しのメッセージ
            If blnNoMsg Then
                If ListDataDataRowAry.Length = 0 Then
                    MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
                End If
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Blank CKRC_PRINT_DATE and CKRC_FILE_DATE values are overwritten with "未" inside the row
    ''' objects themselves. The bound list therefore shows the marker, and setPrintFileStatusColor
    ''' can detect it by the text.
    ''' </summary>
    Private Function setPrintFileStatus()
        Try
            Dim strPrintDateColumn As String = "CKRC_PRINT_DATE"
            Dim strFileDate As String = "CKRC_FILE_DATE"
            For intRowIndex = 0 To ListDataDataRowAry.Length - 1 Step 1
                If ListDataDataRowAry(intRowIndex).Item(strPrintDateColumn) = "" Then
                    ListDataDataRowAry(intRowIndex).Item(strPrintDateColumn) = "未"
                End If
                If ListDataDataRowAry(intRowIndex).Item(strFileDate) = "" Then
                    ListDataDataRowAry(intRowIndex).Item(strFileDate) = "未"

                End If
            Next
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Function

    ''' <summary>
    ''' Colours only the rows on the current page: min(10, total - (page - 1) * 10). For example, 23
    ''' rows on page 3 colours txtColD1–3 and txtColE1–3. It reads the controls' text, so it must
    ''' run after setListShow has bound the page. Controls past that count keep their earlier
    ''' colour, and a zero or negative count colours nothing.
    ''' </summary>
    Private Sub setPrintFileStatusColor()
        Dim strName As String
        Dim strName2 As String
        Dim objControl As Object
        Dim objControl2 As Object
        Dim intLopPageEnd As Object
        Dim intLopPageEndVal As Integer = 10

        intLopPageEnd = ((txtPageNow.ValueText - 1) * 10)
        If ListDataDataRowAry.Length - intLopPageEnd < 10 Then
            intLopPageEndVal = ListDataDataRowAry.Length - intLopPageEnd
        End If

        For intLopIndex As Integer = 1 To intLopPageEndVal
            strName = "txtColD" & intLopIndex
            objControl = scr.getGroupObject(Me.grpList.Name, strName)
            ' "未" cells are pink; every other cell is reset to the normal control colour, so a
            ' colour from an earlier page does not linger.
            If objControl.text = "未" Then
                objControl.BackColor = Color.Pink
            Else
                objControl.BackColor = SystemColors.Control
            End If

            strName2 = "txtColE" & intLopIndex
            objControl2 = scr.getGroupObject(Me.grpList.Name, strName2)
            If objControl2.text = "未" Then
                objControl2.BackColor = Color.Pink
            Else
                objControl2.BackColor = SystemColors.Control
            End If
        Next
    End Sub

    ''' <summary>
    ''' The search conditions and the list are always enabled or disabled together.
    ''' </summary>
    Private Sub setListEnabled(ByVal EnabledFlg As Boolean)
        Me.grpWhereAdd.Enabled = EnabledFlg
        grpList.Enabled = EnabledFlg
    End Sub

    ''' <summary>
    ''' Calls must alternate. AddHandler attaches the handler again on each call, so two True calls
    ''' without a False in between make WhereAddComboChanged run twice per change. RemoveHandler
    ''' when nothing is attached does nothing.
    ''' </summary>
    Private Sub setWhereAddComboHandle(ByVal setMode As Boolean)
        Try

            ' 2008/07/03 差戻メモ対応(2008/06/14現在の成果物全てに適用)：追加
            If setMode Then
                AddHandler Me.cboWhere1.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler Me.cboWhere2.SelectedIndexChanged, AddressOf WhereAddComboChanged
            Else
                RemoveHandler Me.cboWhere1.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler Me.cboWhere2.SelectedIndexChanged, AddressOf WhereAddComboChanged
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub


#Region "帳票出力"
    ''' <summary>
    ''' intType 0 prints and 1 previews; any other value builds the data but outputs nothing. The
    ''' steps are init, fetch into ParentDs, empty check, blank-row padding, then conversion to the
    ''' print dataset. Padding must come before makeXsdDs because that step copies ParentDs into
    ''' printProc, which startPrintOut reads through the field.
    ''' </summary>
    Private Sub outPrint(ByVal intType As Integer)

        Try

            printProc = New SelsaRex.clsPrintOutProc(Info)

            If Not printProc.initPrint("RECEIVE_LIST") Then
                MsgBox("印刷処理に失敗しました" & vbNewLine & printProc.ERR_MSG)
                Return
            End If

            '印刷用のデータセットを作成・印刷実行
            If Not makePrintDataSet(printProc) Then
                Return
            End If

            ' An empty result stops here, before padding and before any report is prepared.
            If ParentDs.Tables(0).Rows.Count = 0 Then
                MsgBox("該当データは存在しません", MsgBoxStyle.Information, Me.Text)
                Return
            End If

            '空行挿入
            insertBlankRows()

            If Not makeXsdDs(printProc) Then
                Return
            End If

            Select Case intType
                Case 0
                    '印刷
                    If Not startPrintOut(False, True) Then
                        MsgBox("印刷処理に失敗しました" & vbNewLine & ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    End If
                Case 1
                    'プレビュー
                    If Not startPrintOut(True, True) Then
                        MsgBox("印刷処理に失敗しました" & vbNewLine & ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    End If
            End Select

            printProc = Nothing
            System.GC.Collect()

        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try

    End Sub

    '空行挿入処理
    Private Sub insertBlankRows()

        ' Columns 0–12 form the group key, and tblTemp is a schema-only copy that receives the
        ' rows in order plus the padding.
        Dim tbl As DataTable = ParentDs.Tables(0)

        Dim tblTemp As DataTable = tbl.Clone

        Dim rowMaked As DataRow
        Dim intCnt As Integer = 0
        '空行追加
        Dim BlankCount As Integer = 0
        Dim InsCount As Integer = 0

        Dim detailComp As ArrayList = New ArrayList

        For i As Integer = 0 To tbl.Rows.Count - 1
            ' The first row starts the first group. It falls into the Else branch below, so intCnt
            ' goes from 0 to 1.
            If i = 0 Then
                For j As Integer = 0 To 12
                    detailComp.Add(tbl.Rows(i).Item(j))
                Next
            End If

            Dim intDetailFlg As Boolean = False
            If i > 0 Then
                For j As Integer = 0 To 12
                    ' Values are compared as strings, so a DBNull and an empty string count as the
                    ' same key.
                    If detailComp(j).ToString <> tbl.Rows(i).Item(j).ToString Then
                        intDetailFlg = True
                        Exit For
                    End If
                Next
            End If

            ' When a new group starts, the previous group is padded to a multiple of 15. For
            ' example, 17 rows gives 17 Mod 15 = 2, so 13 blank rows are added to make 30, while
            ' exactly 15 rows gets none.
            If intDetailFlg Then
                BlankCount = 0

                '挿入する空行の数を決定
                If intCnt Mod 15 = 0 Then
                    InsCount = 0
                Else
                    InsCount = 15 - (intCnt Mod 15)
                End If

                ' Each blank row repeats the previous group's key in columns 0–12 and puts 0.0 in
                ' columns 20–24. All other columns keep the table's defaults, which requires at
                ' least 25 columns.
                Do While BlankCount < InsCount
                    rowMaked = tblTemp.NewRow
                    For intClm As Integer = 0 To 12
                        rowMaked.Item(intClm) = detailComp(intClm)
                    Next
                    For intClm As Integer = 20 To 24
                        rowMaked.Item(intClm) = 0.0
                    Next
                    tblTemp.Rows.Add(rowMaked)
                    BlankCount += 1
                Loop

                detailComp.Clear()

                For j As Integer = 0 To 12
                    detailComp.Add(tbl.Rows(i).Item(j))
                Next

                ' The row that broke the group is the first row of the new group.
                intCnt = 1

            Else
                intCnt += 1
            End If

            tblTemp.Rows.Add(tbl.Rows(i).ItemArray)

            ' The last group is padded in the same way after its final row has been copied.
            If i = tbl.Rows.Count - 1 Then
                BlankCount = 0

                '挿入する空行の数を決定
                If intCnt Mod 15 = 0 Then
                    InsCount = 0
                Else
                    InsCount = 15 - (intCnt Mod 15)
                End If

                Do While BlankCount < InsCount
                    rowMaked = tblTemp.NewRow
                    For intClm As Integer = 0 To 12
                        rowMaked.Item(intClm) = detailComp(intClm)
                    Next
                    For intClm As Integer = 20 To 24
                        rowMaked.Item(intClm) = 0.0
                    Next
                    tblTemp.Rows.Add(rowMaked)
                    BlankCount += 1
                Loop
            End If
        Next
        ' The cloned table keeps the original name, so the old table is removed before the new one
        ' is added. Add appends, so tblTemp becomes index 0 only when no other table remains.
        ParentDs.Tables.RemoveAt(0)
        ParentDs.Tables.Add(tblTemp)
    End Sub

    ''' <summary>
    ''' If makeSQLWhere fails, printing ends without a message here. The data is fetched with both
    ''' the chain code and the user code added as conditions.
    ''' </summary>
    Private Function makePrintDataSet(ByRef printProc As SelsaRex.clsPrintOutProc) As Boolean
        Try
            Dim DcHash As New WeldeVio.IT2EXHashTable
            If Not makeSQLWhere(DcHash) Then
                Return False
            End If

            If Not getDBdata(ParentDs, True, True, DcHash) Then
                MsgBox("印刷処理に失敗しました" & vbNewLine & ERR_MSG)
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Ds is ByRef and is replaced with a new DataSet before anything else, so on failure the
    ''' caller sees an empty set. The error text goes to ERR_MSG for the caller to show.
    ''' </summary>
    Private Function getDBdata(ByRef Ds As DataSet, ByVal ChainCodeUsed As Boolean, ByVal UserCodeUsed As Boolean, ByVal whereHash As WeldeVio.IT2EXHashTable, Optional ByVal strWhere As String = "") As Boolean

        Try
            '汎用DB取得処理
            Dim sqlXml As New ZenmeRa.clsSqlXml
            Dim sqlEdit As New ZenmeRa.clsSQLEdit
            Dim DrDbSet As DataRow
            Dim dbEngine As ZenmeRa.clsBaseEngine
            Dim hashTable As WeldeVio.IT2EXHashTable
            Dim sSql As String
            Dim sDBID As String
            Dim sREP_DETAIL_ID As String

            '事前処理
            Ds = Nothing
            Ds = New DataSet

            sDBID = "RECEIVING"
            sREP_DETAIL_ID = "RECEIVE_LIST_DETAILS_REPORT"

            ' The RECEIVING engine is started only if it is not already running.
            dbEngine = Info.DBECTL.getEngine(sDBID)
            If dbEngine.engineStatus = False Then
                If dbEngine.engineStart(True) = False Then
                    ERR_MSG = dbEngine.ERR_MSG
                    Return False
                End If
            End If

            'DBアクセス定義取得
            If dbEngine.makeDataRowSelect(DrDbSet, sREP_DETAIL_ID) = False Then
                ERR_MSG = dbEngine.ERR_MSG
                Return False
            End If

            '共通項目追加
            If UserCodeUsed Then
                ' Both codes are inserted at position 0, and the chain code is inserted second, so
                ' it ends up ahead of the user code.
                whereHash.Insert(dbEngine.getUserCodeDBColumn(sqlXml.getTableName(DrDbSet)), Info.USER_CODE, 0)
            End If
            If ChainCodeUsed Then
                whereHash.Insert(dbEngine.getChainCodeDBColumn(sqlXml.getTableName(DrDbSet)), Info.CHAIN_CODE, 0)
            End If

            'SQL文発行
            If strWhere = String.Empty Then
                sSql = sqlEdit.makeSQLSelect(DrDbSet, whereHash, hashTable, "")
            Else
                sSql = sqlEdit.makeSQLSelect(DrDbSet, whereHash, hashTable, strWhere)
            End If
            ' Strips the quotes around parenthesised values, so a generated '(1,2)' becomes (1,2)
            ' in the final SQL.
            sSql = sSql.Replace("'(", "(")
            sSql = sSql.Replace(")'", ")")
            If sSql = String.Empty Then
                ERR_MSG = "SQL作成に失敗しました：" & dbEngine.ERR_MSG
                Return False
            End If

            '取得処理
            If dbEngine.getDataDataSet(Ds, sqlXml.getTableName(DrDbSet), sSql) = False Then
                ERR_MSG = "SQL実行に失敗しました：" & dbEngine.ERR_MSG
                Return False
            End If

            Return True

        Catch ex As Exception
            ERR_MSG = "DBデータ取得失敗" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace
            Return False
        End Try

    End Function

    Private Function makeXsdDs(ByRef printProc As SelsaRex.clsPrintOutProc) As Boolean
        Try

            ' Builds printProc's print dataset from the padded ParentDs. startPrintOut later reads
            ' printProc.printDs.
            If Not printProc.setXsdDsFromSimgleDs(ParentDs) Then
                MsgBox("印刷処理に失敗しました" & vbNewLine & printProc.ERR_MSG)
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' This works on the printProc field that outPrint set. The report object is disposed in the
    ''' Finally block on every exit, including the early Returns.
    ''' </summary>
    Private Function startPrintOut(ByVal blnPreview As Boolean, ByVal blnUpdate As Boolean) As Boolean

        Try
            If IsNothing(ParentDs) Then
                ERR_MSG = "スキーマが初期化されていません"  'エラー
                Return False
            End If

            ' 2008/05/21 本番障害対応： メッセージボックスでエラーが発生するため、ERR_MSG使用に改修
            Dim prt As New CaldaLio.clsPrint(printProc.printDs, printProc.strRptFile, printProc.strSettingFile, printProc.strReportID)
            Try
                ' Not applies to the whole comparison, so this branch runs when preparation does
                ' not return True.
                If Not prt.PrepareReport(False) = True Then
                    ERR_MSG = "印刷処理失敗"
                    Return False
                End If

                If blnPreview Then
                    prt.ShowDialog()
                Else
                    If Not prt.PrintReport Then
                        ERR_MSG = "印刷処理失敗"  'エラー
                        Return False
                    End If
                End If

                ' The flag is read from the report after preview or printing, so a preview that
                ' never prints can leave it False.
                blnPrintOutFlg = prt.PrintOutFlg

            Finally
                prt.Dispose()
                prt = Nothing
            End Try

            ' The search status is updated only when the report actually printed and the caller
            ' asked for the update.
            If blnPrintOutFlg And blnUpdate Then

                '検索実行ステータス更新
                updateDate(0)
            End If

            Return True

        Catch ex As Exception
            ERR_MSG = "印刷処理失敗" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace
            Return False
        End Try
    End Function

#End Region


#Region "ファイル出力"
    ''' <summary>
    ''' DataOutFlg is set on entry. The path checks run in this order: layout, non-empty path,
    ''' overwrite confirmation, not a directory, parent directory exists. An empty result returns
    ''' True without calling updateDate; only a completed write calls updateDate(1). Exit Function
    ''' on a failed write returns False.
    ''' </summary>
    Private Function OutPutProc() As Boolean

        Dim ThreadDisplay As PrivoLia.clsThreadDisplay

        Try

            DataOutFlg = True

            '出力クラス作成
            out = New PrivoLia.clsOutputProc(Info.CHAIN_CODE, Info.USER_CODE, Info.DIR_CHAIN_XML, Info.HISTORY_OBJECT)
            If Not out.initOutputProc(Me.DataID, 1, InputType) Then
                MsgBox("出力レイアウトの設定が行われていません", MsgBoxStyle.Exclamation, Text)
                Return False
            End If

            'ファイルパス取得
            If txtOutPath.Text = String.Empty Then
                MsgBox("出力ファイルパスが入力されていません", MsgBoxStyle.Exclamation, Text)
                Return False
            End If

            ' File.Exists is False for a directory, so a directory path gets no overwrite prompt
            ' and is rejected by the next check.
            If System.IO.File.Exists(txtOutPath.Text) Then
                If MsgBox("指定したファイルは既に存在します" & vbNewLine & _
                          "上書きしてもよろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then
                    Return False
                End If
            End If

            If System.IO.Directory.Exists(txtOutPath.Text) Then
                MsgBox("指定したファイル名はディレクトリとして存在します", MsgBoxStyle.Exclamation, Text)
                Return False
            End If

            ' For a bare file name GetDirectoryName gives an empty string, Directory.Exists then
            ' returns False, and the path is rejected.
            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(txtOutPath.Text)) Then
                MsgBox("指定したパスは存在しません", MsgBoxStyle.Exclamation, Text)
                Return False
            End If

            ThreadDisplay = New PrivoLia.clsThreadDisplay
            ThreadDisplay.DisplayStartProc()

            ' ファイル出力するデータセットの取得
            getOutData()

            'レコード数チェック
            If OutDs.Tables(0).Rows.Count = 0 Then
                If Not IsNothing(ThreadDisplay) Then
                    ThreadDisplay.DisplayEndProc()
                End If
                ThreadDisplay = Nothing

                ' Brings the form back in front after the progress display closes, before the
                ' message box appears.
                Me.Activate()
                MsgBox("該当データはありません", MsgBoxStyle.Exclamation, Text)

                Return True
            End If

            ' ファイル出力の実施
            If Not out.OutputDS2CSVforCK(OutDs, txtOutPath.Text, False) Then
                If Not IsNothing(ThreadDisplay) Then
                    ThreadDisplay.DisplayEndProc()
                End If
                ThreadDisplay = Nothing

                Me.Activate()
                MsgBox("ファイル出力処理にてエラーが発生しました", MsgBoxStyle.Critical, Text)
                Exit Function
            End If

            If Not IsNothing(ThreadDisplay) Then
                ThreadDisplay.DisplayEndProc()
            End If
            ThreadDisplay = Nothing

            Me.Activate()
            ' Lets pending window messages run before the completion message is shown.
            Application.DoEvents()

            MsgBox("ファイル出力が完了しました", MsgBoxStyle.Information, Me.Text)

            '検索実行ステータス更新
            updateDate(1)

            Return True

        Catch ex As PrivoLia.IT2InOutException
            If Not IsNothing(ThreadDisplay) Then
                ThreadDisplay.DisplayEndProc()
            End If
            ThreadDisplay = Nothing

            Me.Activate()
            MsgBox("ファイル出力処理に失敗しました" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, Text)
            Return False
        Catch ex As Exception
            'スレッド表示停止
            If Not IsNothing(ThreadDisplay) Then
                ThreadDisplay.DisplayEndProc()
            End If
            ThreadDisplay = Nothing

            Me.Activate()
            MsgBox("ファイル出力処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Text)
            Return False
        Finally
            'ファイル出力ロジッククラス破棄
            OutDs = Nothing
            ' The Finally block always releases the output objects and re-enables the form. It
            ' ends the progress display only if an exit path left it set.
            out = Nothing

            '画面を使用可能とする
            Me.Enabled = True

            'スレッド表示停止
            If Not IsNothing(ThreadDisplay) Then
                ThreadDisplay.DisplayEndProc()
            End If
            ThreadDisplay = Nothing

            System.GC.Collect()
        End Try

    End Function

#End Region

End Class

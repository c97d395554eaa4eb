' Manages the receive-list form's row selection, paging, CSV output and the stamping of print and
' file dates. Every method works on the shared ListDataDataRowAry array. The bound chkColA column
' and CKRC_CHECK_STATUS record whether a row is selected. The CKRC_RECV_DATE values of checked
' rows are joined into an IN-list condition for the output query, and updateDate wraps the per-row
' date update in a transaction. Pages hold 10 rows, so handlers redisplay from offset (page - 1) *
' 10, and check-box handlers are detached while the list is rebuilt.
Option Strict Off
Option Explicit On

Imports System.Drawing.Color
Imports WeldeVio.clsCommonFunc
Imports WeldeVio.clsEditData

Partial Public Class FrmReceiveList
    Inherits System.Windows.Forms.Form

    'メンバー変数


    ' ** FileOutputプロセス **
    ' CSVファイル出力用データ取得
    Private Sub getOutData()

        ' Builds the output query from the checked rows and fills OutDs. A failure only records
        ' ERR_MSG and shows a message, so OutDs may be left empty.
        Try

            Dim DataAll As String
            Dim dr As DataRow
            Dim SqlEdit As New ZenmeRa.clsSQLEdit()

            ' OutDs is replaced on every call, so earlier results are discarded before the new
            ' query fills the RECEIVING table.
            OutDs = New DataSet
            ' The engine name, SQL id and table name come from the screen's extra values, not from
            ' constants in this form.
            Dim ENGINE_NAME As String = scr.getExtraValue("ENGINE_NAME")
            Dim DATA_OUT_SQL_ID As String = scr.getExtraValue("DATA_OUT_SQL_ID")
            Dim DATA_OUT_TABLE As String = scr.getExtraValue("DATA_OUT_TABLE")

            Dim MyEngine As ZenmeRa.clsBaseEngine = Info.DBECTL.getEngine(ENGINE_NAME)
            ' The engine is started on demand, so the later select and fill calls run against a
            ' running engine.
            If Not MyEngine.engineStatus Then
                MyEngine.engineStart(True)
            End If

            Dim WHash As New WeldeVio.IT2EXHashTable
            Dim NoHash As New WeldeVio.IT2EXHashTable

            'データのチェック
            Dim CheckDate As String = "("
            Dim iLoopRowCnt As Integer = 0
            ' Joins each checked row's receive date into an IN list: an empty or DBNull date
            ' becomes NULL and any other is wrapped in # marks. For example, two checked rows with
            ' dates d1 and empty give "(#d1#,NULL,", and the next line trims that to
            ' "(#d1#,NULL)".
            For iLoopRowCnt = 0 To ListDataDataRowAry.Length - 1 Step 1
                If ListDataDataRowAry(iLoopRowCnt)(scr.getGroupBindDBColumnName("chkColA")) = "TRUE" Then    '行にチェックがあるもの
                    If ListDataDataRowAry(iLoopRowCnt)("CKRC_RECV_DATE") Is System.DBNull.Value Or ListDataDataRowAry(iLoopRowCnt)("CKRC_RECV_DATE") = "" Then
                        CheckDate &= "NULL,"
                    Else
                        CheckDate &= "#" & ListDataDataRowAry(iLoopRowCnt)("CKRC_RECV_DATE") & "#,"
                    End If
                End If
            Next
            ' Drops the trailing comma. With no checked row the only character removed is the
            ' opening parenthesis, so at least one checked row is expected, as checkCheckBoxCheck
            ' enforces for the buttons.
            CheckDate = CheckDate.Remove(CheckDate.Length - 1, 1)
            CheckDate &= ")"

            WHash.Add("CKRC_RECV_DATE", CheckDate, " IN ")

            '画面情報からＷＨＥＲＥ文を取得する処理
            scr.setDBWhereHashChainCode(DATA_OUT_TABLE, WHash)
            ' Chain-code and user-code conditions for the output table are added to the same
            ' WHash, so they combine with the date IN list.
            scr.setDBWhereHashUserCode(DATA_OUT_TABLE, WHash)

            '検索結果を取得する処理
            MyEngine.makeDataRowSelect(dr, DATA_OUT_SQL_ID)
            ' NoHash is left empty, so only WHash contributes conditions to the generated select.
            DataAll = SqlEdit.makeSQLSelect(dr, WHash, NoHash, "")

            ' The generated SQL has quotes around the parenthesised list; these two replacements
            ' strip them so the database reads a real IN list instead of one string literal.
            DataAll = DataAll.Replace("'(", "(")
            DataAll = DataAll.Replace(")'", ")")

            MyEngine.getDataDataSet(OutDs, "RECEIVING", DataAll)


        Catch ex As Exception
            ' Keeps the message and stack trace in ERR_MSG before the message box shows them.
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            MsgBox("a" & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub


    ' 出力情報を取得する
    Private Sub getSetFileInfo()
        Try
            ' Reads the saved output type and path for the current user and DataID. The path is
            ' shown only when an output type was saved.
            Dim OutType As String = GnXml.getValue(Info.USER_CODE, DataID, c_OUT_TYPE)
            Dim OutFile As String = GnXml.getValue(Info.USER_CODE, DataID, c_OUT_FILE)

            If OutType = String.Empty Then
                'データがなかった場合はデフォルト値をセット
                txtOutPath.Text = ""
            Else
                txtOutPath.Text = OutFile
            End If

        Catch ex As Exception
            '未処理
        End Try
    End Sub

    ''' <summary>
    ''' Saves the output settings on close: the type is always stored as "CSV" with the current path
    ''' text, then xmlFileMake writes the file. Any error is ignored.
    ''' </summary>
    Private Sub setSetFileInfo()
        Try
            GnXml.setEditValue(Info.USER_CODE, DataID, c_OUT_TYPE, "CSV")
            GnXml.setEditValue(Info.USER_CODE, DataID, c_OUT_FILE, txtOutPath.Text)

            GnXml.xmlFileMake()
        Catch ex As Exception
            '未処理
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the same receive-date IN condition as getOutData into a new table that replaces the
    ''' caller's WHash. It returns True on success, or shows a message and returns False on any
    ''' exception.
    ''' </summary>
    Private Function makeSQLWhere(ByRef WHash As WeldeVio.IT2EXHashTable) As Boolean
        Try
            WHash = New WeldeVio.IT2EXHashTable

            'データのチェック
            Dim CheckDate As String = "("
            Dim iLoopRowCnt As Integer = 0
            For iLoopRowCnt = 0 To ListDataDataRowAry.Length - 1 Step 1
                If ListDataDataRowAry(iLoopRowCnt)(scr.getGroupBindDBColumnName("chkColA")) = "TRUE" Then    '行にチェックがあるもの
                    If ListDataDataRowAry(iLoopRowCnt)("CKRC_RECV_DATE") Is System.DBNull.Value Or ListDataDataRowAry(iLoopRowCnt)("CKRC_RECV_DATE") = "" Then
                        CheckDate &= "NULL,"
                    Else
                        CheckDate &= "#" & ListDataDataRowAry(iLoopRowCnt)("CKRC_RECV_DATE") & "#,"
                    End If
                End If
            Next
            ' Same trailing-comma trim as in getOutData, with the same need for at least one
            ' checked row.
            CheckDate = CheckDate.Remove(CheckDate.Length - 1, 1)
            CheckDate &= ")"

            WHash.Add("CKRC_RECV_DATE", CheckDate, " IN ")

            makeSQLWhere = True

        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            makeSQLWhere = False
        End Try
    End Function

    ''' <summary>
    ''' Scans rows only until the first checked one. With none it shows "no output target" and
    ''' returns False, so callers stop before printing or writing a file.
    ''' </summary>
    Private Function checkCheckBoxCheck() As Boolean
        Dim lh_blnCheck As Boolean = False
        Dim iLoopRowCnt As Integer = 0
        For iLoopRowCnt = 0 To ListDataDataRowAry.Length - 1 Step 1
            If ListDataDataRowAry(iLoopRowCnt)(scr.getGroupBindDBColumnName("chkColA")) = "TRUE" Then
                lh_blnCheck = True
                Exit For
            End If
        Next

        If Not lh_blnCheck Then
            MsgBox("出力対象がありません", MsgBoxStyle.Information, Me.Text)
            Return False
        End If

        Return True
    End Function


#Region "DBコントロールを生成した場合"
    ''' <summary>
    ''' iOutputKind 0 stamps the print date and any other value stamps the file date. All row
    ''' updates run in one transaction, which is rolled back when updateDateFilePrint reports
    ''' failure and committed otherwise.
    ''' </summary>
    Private Sub updateDate(ByVal iOutputKind As Integer)
        'Data_Engineが空きか確認する
        If IsNothing(Info.DBECTL) Then
            ' With no DB controller or engine, only a message is shown and nothing is updated.
            MsgBox("更新処理にてDBエラーが発生しました.", MsgBoxStyle.Exclamation, Me.Text)
        Else
            'engineを取り出す
            Dim MyEngine As ZenmeRa.clsBaseEngine = Info.DBECTL.getEngine(scr.getMainDBEngineName_G(Me.grpList.Name))
            If IsNothing(MyEngine) Then
                MsgBox("更新処理にてDBエラーが発生しました", MsgBoxStyle.Exclamation, Me.Text)
            Else
                'excuterを取り出す処理
                Call MyEngine.engineTransStart()

                '印刷日時を更新する

                If Not updateDateFilePrint(MyEngine, iOutputKind) Then
                    Call MyEngine.engineTransRollBack()
                    MsgBox("更新失敗", MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If

                Call MyEngine.engineTransCommit()

            End If
        End If
    End Sub

    ''' <summary>
    ''' For each checked row, builds and runs an UPDATE that sets the chosen date column, keyed on
    ''' that row's receive date. It returns False on any failure so updateDate can roll back.
    ''' </summary>
    Private Function updateDateFilePrint(ByRef MyEngine As ZenmeRa.clsBaseEngine, ByVal iOutputKind As Integer) As Boolean
        Try
            Dim dr As DataRow
            Dim WUpHash As New WeldeVio.IT2EXHashTable
            Dim sqledit As New ZenmeRa.clsSQLEdit
            Dim UpSQL As String 'Updateデータ
            Dim WHash As New WeldeVio.IT2EXHashTable

            'list情報が取得できているか判定する
            If IsNothing(ListDataDataRowAry) Then
                MsgBox("データが正しく取得できていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Function
            End If

            Dim FIELD_DATE As String
            Dim SQL_ID As String
            If iOutputKind = 0 Then
                FIELD_DATE = "CKRC_PRINT_DATE"
                SQL_ID = "RECEIVE_LIST_PRINT_UPDATE"
            Else
                FIELD_DATE = "CKRC_FILE_DATE"
                SQL_ID = "RECEIVE_LIST_FILE_UPDATE"
            End If

            'check情報をもとにデータを更新する処理
            Dim nowDate As Date = Now
            Dim iRowCnt As Integer
            For iRowCnt = 0 To ListDataDataRowAry.Length - 1 Step 1

                '対象のRowを検索する
                UpSQL = Nothing
                If ListDataDataRowAry(iRowCnt)(scr.getGroupBindDBColumnName("chkColA")) = "TRUE" Then
                    '更新データを作成する
                    WUpHash.Add(FIELD_DATE, nowDate, True, "")

                    ' CDate on a DBNull receive date throws, and the Catch below turns that into a
                    ' False result.
                    WHash.Add("CKRC_RECV_DATE", CDate(ListDataDataRowAry(iRowCnt)("CKRC_RECV_DATE")), True, "")

                    'UPDATE文を作成する処理(エンジンに教えてもらう)
                    MyEngine.makeDataRowUpdate(dr, SQL_ID)
                    ' ListWHash, a form-level condition table, is passed along with the per-row
                    ' WHash when the UPDATE is generated.
                    UpSQL = sqledit.makeSQLUpdate(dr, WUpHash, ListWHash, WHash, "")

                    'データを更新する処理
                    If MyEngine.executeSQL(UpSQL) > 0 Then
                        Return False
                    End If

                End If
            Next

            updateDateFilePrint = True

        Catch ex As Exception
            MsgBox("List更新処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            updateDateFilePrint = False
        End Try
    End Function
#End Region

#Region "チェックボックスを的確に選択するプロセス"

    ''' <summary>
    ''' [エラーメッセージプロパティ定義]
    ''' </summary>
    ''' <remarks></remarks>
    Private Property ERR_MSG() As String
        Get
            Return Me.strErrMsg
        End Get
        Set(ByVal Value As String)
            Me.strErrMsg = Value
        End Set
    End Property

    ''' <summary>
    ''' [エラー情報プロパティ定義]
    ''' </summary>
    ''' <remarks></remarks>
    Private Property ERR_NO() As Integer
        Get
            Return Me.intErrNo
        End Get
        Set(ByVal Value As Integer)
            Me.intErrNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Attaches chkColA_CheckedChanged to every control in grpList whose name contains "chkColA".
    ''' It is paired with setHandleOff around list rebuilds, so check changes made during redisplay
    ''' don't write back into the rows.
    ''' </summary>
    Private Function setHandleOn() As Boolean
        Try
            For Each c As Object In grpList.Controls
                If c.name.ToString.IndexOf("chkColA") >= 0 Then
                    AddHandler CType(c, CheckBox).CheckedChanged, AddressOf chkColA_CheckedChanged
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Function

    ''' <summary>
    ''' Mirror of setHandleOn that removes the same handler from the same set of check boxes.
    ''' </summary>
    Private Function setHandleOff() As Boolean
        Try
            For Each c As Object In grpList.Controls
                If c.name.ToString.IndexOf("chkColA") >= 0 Then
                    RemoveHandler CType(c, CheckBox).CheckedChanged, AddressOf chkColA_CheckedChanged
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Function

#End Region

#Region "END_REGION"

    'Printボタンを押した場合の処理
    Private Sub ctlToolBer1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer1.ButtonClick
        ' The clicked button's index is passed to outPrint as the print kind. The current page is
        ' then redrawn at offset (page - 1) * 10, so page 3 starts at row 20.
        Try
            'listBox情報が取得できているか判定する
            If Not checkCheckBoxCheck() Then
                Exit Sub
            End If

            '印刷処理を実行する
            Call outPrint(ctlToolBer1.Buttons.IndexOf(e.Button))

            ShowList(CInt(txtPageNow.ValueText - 1) * 10)

        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
        End Try
    End Sub

    Private Sub ctlToolBer2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer2.ButtonClick
        Try
            'listBox情報が取得できているか判定する
            If IsNothing(ListDataDataRowAry) Then
                MsgBox("データが正しく取得できていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            Dim iLoopRowCnt As Integer = 0
            ' Button 0 marks every row selected and button 1 clears every row, including rows on
            ' other pages. The current page is then redrawn.
            Select Case ctlToolBer2.Buttons.IndexOf(e.Button)
                Case 0
                    For iLoopRowCnt = 0 To ListDataDataRowAry.Length - 1 Step 1
                        ListDataDataRowAry(iLoopRowCnt)(scr.getGroupBindDBColumnName("chkColA")) = Now
                        ListDataDataRowAry(iLoopRowCnt)("CKRC_CHECK_STATUS") = "TRUE"
                    Next
                Case 1
                    For iLoopRowCnt = 0 To ListDataDataRowAry.Length - 1 Step 1
                        ListDataDataRowAry(iLoopRowCnt)(scr.getGroupBindDBColumnName("chkColA")) = ""
                        ListDataDataRowAry(iLoopRowCnt)("CKRC_CHECK_STATUS") = "FALSE"
                    Next
            End Select

            ShowList(CInt(txtPageNow.ValueText - 1) * 10)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            ' Any failure here disposes the whole form.
            Me.Dispose()
        End Try
    End Sub

    'チェックボックスの操作
    Private Sub setCheckBoxChecked(ByVal CheckedFlg As Boolean)
        ' Sets Checked on each control in ctlList through late binding, which Option Strict Off
        ' allows.
        Try
            Dim ctlLine As Object
            For Each ctlLine In ctlList
                ctlLine.checked = CheckedFlg
            Next
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Output settings are saved only when DataOutFlg is set. The leave events of both condition
    ''' combos are switched off, and the form's end is logged to the process history.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If DataOutFlg Then
            setSetFileInfo()
        End If
        Me.cboWhere1.setLeaveEvent(False)
        Me.cboWhere2.setLeaveEvent(False)
        Info.setProcHistory(Me.Text, "売上(仕入計上)一覧画面終了", 0)
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
    End Sub
#End Region

    ''' <summary>
    ''' Reloads the list when a condition combo changes. CKRC_STATUS is taken from cboWhere1 and is
    ''' removed from the conditions when no item is chosen. The handler then resets paging to page
    ''' 1, shows rows from offset 0 and recolours them.
    ''' </summary>
    Private Sub WhereAddComboChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        grpWhereAdd.Focus()
        Try
            ' Handlers are off while rows are reloaded and redrawn. They are turned back on at the
            ' end and also in the Catch, so an error does not leave the check boxes unwired.
            setHandleOff()

            'include処理
            blnNoMsg = True

            'SQL_WHERE句を取得する
            Dim wValHash As WeldeVio.IT2EXHashTable = scr.getComboSQLWhere(grpWhereAdd.Name)

            If cboWhere1.SelectedItem = "" Then
                wValHash.Remove("CKRC_STATUS")
            Else
                wValHash.Add("CKRC_STATUS", cboWhere1.SelectedItem)
            End If

            scr.getGroupDBDataRowArray(ListDataDataRowAry, grpList.Name, wValHash)

            '------------------------------------------------------------------
            'ページング処理
            setPaging()
            '------------------------------------------------------------------


            setPrintFileStatus()

            'データリスト表示処理
            Call setListShow(0)

            setPrintFileStatusColor()

            setHandleOn()

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            setHandleOn()
        End Try
    End Sub

#Region "ページング"
    Private Sub setPaging()
        Try
            ' Paging appears only above 10 rows. For example, 23 rows give 23 / 10 = 2.3, which
            ' RoundUp makes 3 pages, starting on page 1 with only the next arrow visible. Exactly
            ' 10 rows hide every paging control.
            If 10 < ListDataDataRowAry.Length Then
                Dim CL As New WeldeVio.ClsFuncMathematics
                txtPageMax.ValueText = CL.RoundUp(ListDataDataRowAry.Length / 10, 0)
                txtPageNow.ValueText = 1
                txtPageMax.Visible = True
                txtPageNow.Visible = True
                lblPaging.Visible = True
                picBefore.Visible = False
                picNext.Visible = True
            Else
                txtPageNow.ValueText = 1
                txtPageMax.Visible = False
                txtPageNow.Visible = False
                lblPaging.Visible = False
                picBefore.Visible = False
                picNext.Visible = False
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Private Sub picBefore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBefore.Click
        Try
            ' The back arrow hides when page 1 is reached. The list is then redrawn from offset
            ' (page - 1) * 10 and recoloured.
            txtPageNow.ValueText -= 1
            If txtPageNow.ValueText <= CDec(1) Then
                picBefore.Visible = False
                picNext.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If

            setListShow((txtPageNow.ValueText - 1) * 10)

            setPrintFileStatusColor()

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Private Sub picNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNext.Click
        Try
            ' The next arrow hides once the page number reaches txtPageMax. On every other page
            ' both arrows stay visible.
            txtPageNow.ValueText += 1
            If txtPageNow.ValueText >= CDec(txtPageMax.ValueText) Then
                picNext.Visible = False
                picBefore.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If

            setListShow((txtPageNow.ValueText - 1) * 10)

            setPrintFileStatusColor()

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Records a check-box change into CKRC_CHECK_STATUS of the matching row. The on-page row
    ''' number is the control name with its Tag text removed: a box named "chkColA3" whose Tag is
    ''' "chkColA" gives 3. The array index is then ListRowNo + 3 - 1.
    ''' </summary>
    Private Sub chkColA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'listBox情報が取得できているか判定する
            If IsNothing(ListDataDataRowAry) Then
                MsgBox("データが正しく取得できていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            Dim iRowCnt As Integer
            'チェックのある行を判定しデータを更新する処理
            If IsNumeric(sender.name.ToString.Replace(sender.tag, "")) Then 'TAGを外しても名前があれば行をとる
                iRowCnt = CInt(sender.name.ToString.Replace(sender.tag, ""))
            Else
                MsgBox("データの取得に失敗しました", MsgBoxStyle.Exclamation, Me.Text)
            End If

            Dim iArrRowNo As Integer = ListRowNo + iRowCnt - 1

            If sender.checked = True Then
                ListDataDataRowAry(iArrRowNo)("CKRC_CHECK_STATUS") = "TRUE"
            ElseIf sender.checked = False Then
                ListDataDataRowAry(iArrRowNo)("CKRC_CHECK_STATUS") = "FALSE"
            End If

        Catch ex As Exception
            MsgBox("CheckedChangedイベント処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' An existing path is used as both the file name and the starting folder, otherwise C:\ is
    ''' used. Cancelling keeps the file name that was set, so the path box normally keeps its value.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            If txtOutPath.Text <> String.Empty Then
                SaveFileDialog1.FileName = txtOutPath.Text
                SaveFileDialog1.InitialDirectory = txtOutPath.Text
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If
            SaveFileDialog1.ShowDialog()
            If SaveFileDialog1.FileName <> String.Empty Then
                txtOutPath.Text = SaveFileDialog1.FileName
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Requires a checked row, then runs OutPutProc and redraws the current page only if it
    ''' succeeds. An exception disposes the form.
    ''' </summary>
    Private Sub btnFileOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileOutput.Click
        Try
            'listBox情報が取得できているか判定する
            If Not checkCheckBoxCheck() Then
                Exit Sub
            End If

            'printWork作成(printOutMake)
            If Not OutPutProc() Then
                Exit Sub
            End If

            ShowList(CInt(txtPageNow.ValueText - 1) * 10)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

End Class

' Edits the record layout settings of one input data definition chosen by a data key: the basic
' record length, the identifier start and size, the cboCR setting, and up to seven record types,
' each with an identifier, a name, a length and a use flag. OnLoad resolves the definition through
' clsInOutXml. Then setFixInputInfo loads a per-user copy of the input definition into a
' clsInputXml object and fills controls that it looks up by name in a Collection built from grp2.
' That collection must exist before makeHandle attaches handlers, so the load order matters. Save
' runs setCheck, setRecordInfo and SaveRecordInfo in that order, and Button_Click hands the same
' ixml to a detail form for one record at a time.
Imports IT2ShareInfo.clsShareInfo
Imports ZenmeRa.clsDBEngine
Imports GarleDex.clsScreenCtl
Imports TelteVik.clsDBctl
Imports WeldeVio

Public Class FrmV7MapSetInStruct

    ''' <summary>
    ''' Session object that supplies the database control, the chain and user codes, the XML
    ''' directory, the OEM flag and the history logger.
    ''' </summary>
    Private Info As IT2ShareInfo.clsShareInfo
    Private scr As GarleDex.clsScreenCtl

    '画面固有の定数'
    Const DISPLAY_ID As String = "DISP_MapV7SetFix"
    ''' <summary>
    ''' Starts as a fixed caption for early error messages and is replaced by the full window title
    ''' once the data name is known, so later dialogs carry that title.
    ''' </summary>
    Dim DISPLAY_NAME As String = "MapSetFix"  '起動時設定'
    Private IOxml As clsInOutXml
    Private dataName As String
    Private DataTypeName As String
    Private InputUsrFile As String
    Private InputDefFile As String
    ''' <summary>
    ''' Input/output definition row for DataKey, filled by getInOutDefineDr in OnLoad;
    ''' setFixInputInfo reads both file names from it.
    ''' </summary>
    Private IoDr As DataRow
    Private ProcType As Integer = 1
    Private DataType As Integer = 1
    Private InOutType As Integer = 1
    ''' <summary>
    ''' In-memory view of the user's input definition file; setRecordInfo writes into it, the detail
    ''' form receives the same instance, and SaveRecordInfo persists it.
    ''' </summary>
    Private ixml As clsInputXml
    Private DataKey As String
    Private ChangeFlg As Boolean = False

    ''' <summary>
    ''' Controls of grp2 keyed by their Name, so record n's boxes are found as txtIdent,
    ''' txtRecordName, txtlength and CheckBox with n appended; it is rebuilt each time
    ''' setFixInputInfo runs.
    ''' </summary>
    Private cllCtl As Collection

    ''' <summary>
    ''' Only stores the session and the data key; the definition row and the files are resolved
    ''' later in OnLoad, after the controls exist.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String)
        MyBase.New()

        Me.InitializeComponent()
        Info = paraInfo

        DataKey = paraDataKey
    End Sub

#Region "画面処理"
    ''' <summary>
    ''' Builds the screen in a fixed order: screen control and OEM look, the I/O definition, the
    ''' title, the base load, then the record data, and only after that the handlers, because
    ''' makeHandle reads cllCtl, which setFixInputInfo creates. Any exception is shown, logged with
    ''' code 9, and the form is disposed.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Try

            'GarleDexの初期化
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)

            'XML設定ファイルの読込初期処理
            scr.initScreen(IO.Path.Combine(Info.DIR_CHAIN_XML, "DISP_MapV7SetFix.xml"))

            'OEM対応()
            If Info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            '入出力XMLの読込初期処理
            IOxml = New clsInOutXml
            ' Without the I/O definition nothing else can be resolved, so the form closes and
            ' OnLoad stops here.
            If Not IOxml.initReadXml(Info.DIR_CHAIN_XML) Then
                MsgBox("画面起動に失敗しました" & vbCrLf & _
                    "入出力定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If


            '名称変更
            txtlength1.ReadOnly = True
            ' These record length boxes, from txtlength1 on, are display-only; their value follows
            ' txtBasicLength through txtRecInfo_TextChanged.
            txtlength2.ReadOnly = True
            txtlength3.ReadOnly = True
            txtlength4.ReadOnly = True
            txtlength5.ReadOnly = True
            txtlength6.ReadOnly = True
            txtlength7.ReadOnly = True

            '===============================================================================
            '入力データの内容を特定
            IOxml.getInOutDefineDr(IoDr, DataKey, 1, 1)
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "入力"
            txtCtg.Text = DataTypeName
            txtKind.Text = dataName

            '画面タイトル設定
            Me.Text = scr.getMyTitle & "【" & dataName & "】" & "【" & DataTypeName & "】"
            ' Example: with base title T and data name N, the title becomes T【N】【入力】, and this
            ' text then serves as the caption of later messages.
            DISPLAY_NAME = Me.Text

            '拡張OnLoad
            MyBase.OnLoad(e)

            scr.setSimpleObjectProperty(lblKind)
            scr.setSimpleObjectProperty(lblCtg)

            '画面初期表示以降の処理
            If Not setFixInputInfo() Then

                ' setFixInputInfo has already shown its own message; the form is disposed rather
                ' than left half-filled.
                Me.Dispose()
                Exit Sub

            End If

            ' Identifier start and length cannot be edited here and are shown greyed, so the
            ' limits derived from them in setFixInputInfo do not change after load.
            txtIdentStart.ReadOnly = True
            txtIdentLength.ReadOnly = True

            txtIdentStart.BackColor = Color.Gainsboro
            txtIdentLength.BackColor = Color.Gainsboro

            ' The use checkboxes are locked after load, whatever Enabled values setFixInputInfo
            ' gave them, so a record's use state cannot be toggled here; Cancel locks them again
            ' the same way.
            CheckBox1.Enabled = False
            CheckBox2.Enabled = False
            CheckBox3.Enabled = False
            CheckBox4.Enabled = False
            CheckBox5.Enabled = False
            CheckBox6.Enabled = False
            CheckBox7.Enabled = False

            'イベントハンドル設定
            makeHandle()

            '履歴出力
            Info.setProcHistory(Me.Text, "画面表示", 0)

        Catch ex As Exception

            MsgBox("画面の作成に失敗しました" & vbCrLf & _
                            ex.Message & vbCrLf & _
                            ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)

            Info.setProcHistory(Me.Text, "処理エラー", 9)

            Me.Dispose()

        End Try

    End Sub

#End Region

#Region "ハンドル"
    ''' <summary>
    ''' Wires the handlers that need cllCtl, so it must run after setFixInputInfo. txtBasicLength
    ''' gets two TextChanged handlers: one propagates the length limits and the other marks the
    ''' screen as edited. Any failure is swallowed, and the handlers after the failing one stay
    ''' unattached.
    ''' </summary>
    Private Function makeHandle() As Boolean
        Try


            AddHandler txtBasicLength.TextChanged, AddressOf txtRecInfo_TextChanged
            AddHandler txtIdentLength.TextChanged, AddressOf txtRecInfo_TextChanged

            ' All seven detail buttons share Button_Click, which reads the record number from the
            ' last character of the button name.
            AddHandler Button1.Click, AddressOf Button_Click
            AddHandler Button2.Click, AddressOf Button_Click
            AddHandler Button3.Click, AddressOf Button_Click
            AddHandler Button4.Click, AddressOf Button_Click
            AddHandler Button5.Click, AddressOf Button_Click
            AddHandler Button6.Click, AddressOf Button_Click
            AddHandler Button7.Click, AddressOf Button_Click

            '画面で直接変えた値も編集中とする
            For i As Integer = 1 To 7
                ' Typing an identifier marks the screen as edited; record names and record lengths
                ' are not watched.
                AddHandler DirectCast(cllCtl("txtIdent" & i.ToString), WeldeVio.IT2EXCtextBox).TextChanged, AddressOf Edit_Changed
            Next
            AddHandler txtBasicLength.TextChanged, AddressOf Edit_Changed
            AddHandler cboCR.TextChanged, AddressOf Edit_Changed

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Only ever sets the flag; it is cleared in SaveRecordInfo and by Cancel.
    ''' </summary>
    Private Sub Edit_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChangeFlg = True
    End Sub
#End Region

#Region "画面個別処理"
    ''' <summary>
    ''' Loads the per-user definition and fills the controls from it. It returns True on success and
    ''' False after showing a message. OnLoad calls it, and Cancel calls it again, so it must also
    ''' work on a screen that is already filled.
    ''' </summary>
    Private Function setFixInputInfo() As Boolean
        Try
            InputDefFile = IO.Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            InputUsrFile = IO.Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataUsrFixFile(IoDr))

            ' On first use the user file is seeded from the default definition; after that the
            ' user's own saved copy is read, which is why Cancel returns to the last save and not
            ' to the defaults.
            If Not IO.File.Exists(InputUsrFile) Then
                IO.File.Copy(InputDefFile, InputUsrFile)
            End If

            ixml = New clsInputXml(InputUsrFile)

            If Not ixml.initInputXml() Then
                MsgBox("画面起動に失敗しました" & vbCrLf & _
                    "入力定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            ' Header values come straight from the user file; txtBasicLength and txtIdentLength
            ' set here also drive the per-record limits applied at the end of this method.
            txtBasicLength.Text = ixml.getFixBasicRecordLength
            txtIdentStart.Text = ixml.getFixBasicIdentStartByte
            txtIdentLength.Text = ixml.getFixBasicIdentByte

            cboCR.Text = ixml.getFixBasicCrlf


            ' A control name that appears twice would make Collection.Add throw; the Catch below
            ' handles that, and the load fails.
            cllCtl = New Collection
            For Each crtl As Object In grp2.Controls
                cllCtl.Add(crtl, crtl.Name, Nothing, Nothing)
            Next


            Dim intRecInfoNo As Integer
            Dim drAry() As DataRow

            ' Without any record rows there is nothing to show, so loading fails.
            If Not ixml.getRecordInfoDrAry(drAry) Then
                MsgBox("画面の作成に失敗しました" & vbCrLf & _
                                    "入力定義ファイル内にレコード情報が定義されていませんでした", MsgBoxStyle.OkOnly)
                Me.Close()
                Return False
            End If

            ' Each row's record number picks the matching set of controls, so rows need not be in
            ' order; a number with no controls named for it makes the collection lookup throw,
            ' which is caught below.
            For i As Integer = 0 To drAry.Length - 1
                intRecInfoNo = ixml.getRecordInfoNo(drAry(i))


                DirectCast(cllCtl("txtIdent" & intRecInfoNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoIdent(drAry(i))
                DirectCast(cllCtl("txtRecordName" & intRecInfoNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoName(drAry(i))

                DirectCast(cllCtl("txtlength" & intRecInfoNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoLength(drAry(i))

                ' A positive user-used value ticks the box; zero or less clears it.
                If ixml.getRecordInfoUserUsed(drAry(i)) > 0 Then
                    DirectCast(cllCtl("CheckBox" & intRecInfoNo.ToString), Windows.Forms.CheckBox).Checked = True
                Else
                    DirectCast(cllCtl("CheckBox" & intRecInfoNo.ToString), Windows.Forms.CheckBox).Checked = False
                End If

                ' Records marked as required are forced on and locked, overriding the user flag
                ' above. For example, a row with must-use 1 and user-used 0 shows as ticked and
                ' disabled.
                If ixml.getRecordInfoUsedMust(drAry(i)) > 0 Then
                    DirectCast(cllCtl("CheckBox" & intRecInfoNo.ToString), Windows.Forms.CheckBox).Enabled = False
                    DirectCast(cllCtl("CheckBox" & intRecInfoNo.ToString), Windows.Forms.CheckBox).Checked = True
                Else
                    DirectCast(cllCtl("CheckBox" & intRecInfoNo.ToString), Windows.Forms.CheckBox).Enabled = True
                End If

            Next

            ' Limits are applied to all seven slots, including any slot that no row filled.
            ' Example: an identifier length of 3 and a basic length of 120 give each identifier
            ' box a maximum of 3 characters and each length box a maximum value of 120.
            For i As Integer = 1 To 7
                DirectCast(cllCtl("txtIdent" & i.ToString), WeldeVio.IT2EXCtextBox).MaxLength = Convert.ToInt32(txtIdentLength.ValueText)
                DirectCast(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).MaxValue = txtBasicLength.Text

            Next

            setFixInputInfo = True

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & _
                            ex.Message & vbCrLf & _
                            ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            setFixInputInfo = False
        End Try

    End Function

    ''' <summary>
    ''' Asks before switching record intRecNo to unused and, on Yes, clears its layout detail
    ''' through ixml. It returns False on No and also after an exception, because that path never
    ''' sets the function value; in both cases the caller ticks the box again.
    ''' </summary>
    Private Function setNotUsedRecord(ByVal intRecNo As Integer) As Boolean
        Try
            Dim strRecName As String
            Select Case intRecNo
                Case 1
                    strRecName = txtRecordName1.Text
                Case 2
                    strRecName = txtRecordName2.Text
                Case 3
                    strRecName = txtRecordName3.Text
                Case 4
                    strRecName = txtRecordName4.Text
                Case 5
                    strRecName = txtRecordName5.Text
                Case 6
                    strRecName = txtRecordName6.Text
                Case 7
                    strRecName = txtRecordName7.Text
            End Select

            Dim result As MsgBoxResult

            result = MsgBox(strRecName & "の使用なしに設定します。" & vbCrLf & vbCrLf & _
                            "レイアウト情報はクリアされますが、よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text)

            If result <> MsgBoxResult.Yes Then
                setNotUsedRecord = False
                Exit Function
            End If

            ixml.setRecordDetailClear(intRecNo)

            setNotUsedRecord = True

        Catch ex As Exception
            MsgBox("処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Function
        End Try

    End Function

#End Region

#Region "クリックイベント"

    ''' <summary>
    ''' Ticking a record enables its identifier, length and detail button; unticking goes through
    ''' setNotUsedRecord and disables them only once the clear is confirmed.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked Then
            txtIdent1.Enabled = True
            txtIdent1.ReadOnly = False
            txtlength1.Enabled = True
            Button1.Enabled = True
        Else

            If Not setNotUsedRecord(1) Then
                ' Refusing puts the tick back; this raises the handler again, which takes the
                ' enable branch and leaves the controls as they were.
                CheckBox1.Checked = True
            Else
                txtIdent1.Enabled = False
                txtIdent1.ReadOnly = True
                txtlength1.Enabled = False
                Button1.Enabled = False

            End If

        End If

    End Sub

    ''' <summary>
    ''' Record 2, and likewise records 3 to 7 below, follow the same rule as record 1 with their own
    ''' numbered controls.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged

        If CheckBox2.Checked Then
            txtIdent2.Enabled = True
            txtIdent2.ReadOnly = False
            txtlength2.Enabled = True
            Button2.Enabled = True
        Else

            If Not setNotUsedRecord(2) Then
                CheckBox2.Checked = True
            Else
                txtIdent2.Enabled = False
                txtIdent2.ReadOnly = True
                txtlength2.Enabled = False
                Button2.Enabled = False

            End If
        End If

    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged

        If CheckBox3.Checked Then
            txtIdent3.Enabled = True
            txtIdent3.ReadOnly = False
            txtlength3.Enabled = True
            Button3.Enabled = True
        Else

            If Not setNotUsedRecord(3) Then
                CheckBox3.Checked = True
            Else
                txtIdent3.Enabled = False
                txtIdent3.ReadOnly = True
                txtlength3.Enabled = False
                Button3.Enabled = False

            End If
        End If

    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged

        If CheckBox4.Checked Then
            txtIdent4.Enabled = True
            txtIdent4.ReadOnly = False
            txtlength4.Enabled = True
            Button4.Enabled = True
        Else

            If Not setNotUsedRecord(4) Then
                CheckBox4.Checked = True
            Else
                txtIdent4.Enabled = False
                txtIdent4.ReadOnly = True
                txtlength4.Enabled = False
                Button4.Enabled = False

            End If
        End If

    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged

        If CheckBox5.Checked Then
            txtIdent5.Enabled = True
            txtIdent5.ReadOnly = False
            txtlength5.Enabled = True
            Button5.Enabled = True
        Else

            If Not setNotUsedRecord(5) Then
                CheckBox5.Checked = True
            Else
                txtIdent5.Enabled = False
                txtIdent5.ReadOnly = True
                txtlength5.Enabled = False
                Button5.Enabled = False

            End If
        End If

    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged

        If CheckBox6.Checked Then
            txtIdent6.Enabled = True
            txtIdent6.ReadOnly = False
            txtlength6.Enabled = True
            Button6.Enabled = True
        Else

            If Not setNotUsedRecord(6) Then
                CheckBox6.Checked = True
            Else
                txtIdent6.Enabled = False
                txtIdent6.ReadOnly = True
                txtlength6.Enabled = False
                Button6.Enabled = False

            End If
        End If

    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged

        If CheckBox7.Checked Then
            txtIdent7.Enabled = True
            txtIdent7.ReadOnly = False
            txtlength7.Enabled = True
            Button7.Enabled = True
        Else

            If Not setNotUsedRecord(7) Then
                CheckBox7.Checked = True
            Else
                txtIdent7.Enabled = False
                txtIdent7.ReadOnly = True
                txtlength7.Enabled = False
                Button7.Enabled = False

            End If
        End If

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' The discard prompt appears only when ChangeFlg is set. F12 in ProcessCmdKey closes
        ' through here as well.
        If ChangeFlg Then
            ' Yes falls through to Close; No leaves the form open with its edits kept.
            If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
            Else
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Buttons are told apart by their position in ToolBar2: index 0 saves, index 1 cancels, and
    ''' any other index does nothing.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            Select Case ToolBar2.Buttons.IndexOf(e.Button)
                Case 0
                    If MsgBox("設定を保存してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                    Else : Exit Sub
                    End If
                    ' Validation runs before anything is written into ixml; then the screen values
                    ' are copied in and the file is saved. Each step that returns False has
                    ' already shown its own message and stops the chain.
                    If Not setCheck() Then Exit Sub
                    If Not setRecordInfo() Then Exit Sub
                    If Not SaveRecordInfo() Then Exit Sub
                    MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)

                Case 1
                    'やめるとき
                    If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                        ' Cancel reloads from the user file, so the screen returns to the last
                        ' saved state, not to the default definition. The record boxes are locked
                        ' again as in OnLoad.
                        If setFixInputInfo() Then ChangeFlg = False
                        For i As Integer = 1 To 7
                            DirectCast(cllCtl("CheckBox" & i.ToString), Windows.Forms.CheckBox).Enabled = False
                        Next
                    Else
                        Exit Sub
                    End If

            End Select
        Catch ex As Exception
            ' A failure during save or cancel disposes the whole form.
            MsgBox("画面の処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Copies the header and all seven record slots from the controls into ixml, then accepts the
    ''' changes. Record numbers 1 to 7 must each already have a row; if one is missing, False is
    ''' returned, the header and any earlier slots have already been written, and that slot and the
    ''' ones after it are not.
    ''' </summary>
    Private Function setRecordInfo() As Boolean
        Try

            Dim curDr As DataRow
            Dim bolBS As Boolean = False

            ixml.setFixBasicRecordLength(txtBasicLength.Text)
            ixml.setFixBasicIdentStartByte(txtIdentStart.Text)
            ixml.setFixBasicIdentByte(txtIdentLength.Text)
            ixml.setFixBasicCrlf(cboCR.Text)

            For i As Integer = 1 To 7
                If Not ixml.getRecordInfoDr(curDr, i.ToString) Then
                    MsgBox("登録処理に失敗しました" & vbCrLf & "レコード情報が設定されていませんでした", MsgBoxStyle.Exclamation, Me.Text)
                    Return False
                End If

                ixml.setRecordInfoNo(curDr, i)
                ixml.setRecordInfoIdent(curDr, DirectCast(cllCtl("txtIdent" & i.ToString), WeldeVio.IT2EXCtextBox).Text)
                ixml.setRecordInfoName(curDr, DirectCast(cllCtl("txtRecordName" & i.ToString), WeldeVio.IT2EXCtextBox).Text)
                ixml.setRecordInfoLength(curDr, DirectCast(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).Text)
                If DirectCast(cllCtl("CheckBox" & i.ToString), Windows.Forms.CheckBox).Checked Then
                    ' The use flag is stored as text, 1 for ticked and 0 for unticked;
                    ' setFixInputInfo reads it back by testing whether it is greater than zero.
                    ixml.setRecordInfoUserUsed(curDr, "1")
                Else
                    ixml.setRecordInfoUserUsed(curDr, "0")
                End If
            Next

            ixml.setAcceptChanges()

            Return True

        Catch ex As Exception
            MsgBox("値のセットに失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Checks that every CSV number listed as required by ixml appears among the numbers set in the
    ''' record details. Example: a required list of 1 and 4 against a set list of 1 and 2 stops at
    ''' 4, names that column in a message and returns False. Only the first missing number is
    ''' reported.
    ''' </summary>
    Private Function setCheck() As Boolean
        Try
            Dim SetCsvNoList As New ArrayList
            Dim SetCsvMustList As New ArrayList
            Dim dataRow As DataRow


            ixml.getRecordDetailSetCsvNoList(SetCsvNoList)
            SetCsvMustList = ixml.getMustCsvNo

            For i As Integer = 0 To SetCsvMustList.Count - 1

                If Not SetCsvNoList.Contains(SetCsvMustList(i)) Then

                    If Not ixml.getColumnDataRow(dataRow, SetCsvMustList(i)) Then
                        ' When no column row exists for the number, the message shows the raw
                        ' number itself.
                        MsgBox(SetCsvMustList(i), MsgBoxStyle.Exclamation, Me.Text)
                        Return False
                    Else
                        MsgBox(ixml.getItemName(dataRow) & "は必須項目です。" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)

                        Return False

                    End If
                End If
            Next

            Return True

        Catch ex As Exception
            MsgBox("保存に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Persists ixml through setSave; if that throws, ChangeFlg keeps its value and the screen
    ''' still counts as edited.
    ''' </summary>
    Private Function SaveRecordInfo() As Boolean
        Try
            ixml.setSave()
            ' ChangeFlg is set when a layout editor closes or a value is typed on this screen, and
            ' cleared here and by a cancel.
            ChangeFlg = False
            Return True
        Catch ex As Exception
            MsgBox("保存に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs when the basic length or the identifier length changes. It resets each identifier box's
    ''' maximum length and each length box's maximum, and overwrites every record length with the
    ''' basic length, so a basic length of 80 sets all seven lengths to 80. If the identifier length
    ''' text cannot be converted, the exception is swallowed and the remaining slots keep their old
    ''' values.
    ''' </summary>
    Private Sub txtRecInfo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            For i As Integer = 1 To 7
                DirectCast(cllCtl("txtIdent" & i.ToString), WeldeVio.IT2EXCtextBox).MaxLength = Convert.ToInt32(txtIdentLength.ValueText)
                DirectCast(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).MaxValue = txtBasicLength.Text
                DirectCast(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).Text = txtBasicLength.Text

            Next


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Pushes the current screen values into ixml first, so that the detail form, which shares
    ''' IOxml and ixml, sees them. The record number is the last character of the button name, so
    ''' Button5 opens record 5; this works only with single-digit suffixes.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If Not setRecordInfo() Then Exit Sub

            Dim strTmp As Integer = CInt(DirectCast(sender, System.Windows.Forms.Button).Name.Substring(DirectCast(sender, System.Windows.Forms.Button).Name.Length - 1))

            Dim frmInDet As New FrmV7MapSetFixInDetails(Info, DataKey, IOxml, ixml, strTmp)

            frmInDet.ShowDialog()
            frmInDet.Dispose()

            ' Set after every return from the detail form, whether or not anything changed there.
            ChangeFlg = True

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' F4, F5, F6 and F10 are consumed and do nothing on this screen; F12 runs the close path; all
    ''' other keys go to the base handling. KeyPreview is turned off while a key is handled and is
    ''' restored in Finally on every path.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            Me.KeyPreview = False

            Select Case keyData
                Case Keys.F4
                    Return True
                Case Keys.F5
                    Return True
                Case Keys.F6
                    Return True
                Case Keys.F10
                    Return True
                Case Keys.F12
                    ToolBar1_ButtonClick(ToolBar1, Nothing)
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select

        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True

        End Try
    End Function
#End Region

End Class

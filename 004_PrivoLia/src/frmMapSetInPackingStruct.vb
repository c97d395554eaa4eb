''' <summary>
''' Screen that edits the fixed-length input record layout for one packing data definition: the
''' basic record length, where the identifier sits and how long it is, the line-end setting, and six
''' record rows. Each row has an identifier, a name, a length, a used check box and a detail button.
''' OnLoad finds the definition row for DataKey, builds ixml from the user definition file, fills
''' the controls, and only then attaches the text and button handlers. Screen values go back into
''' ixml's DataRows through setRecordInfo, both before a save and before the shared ixml is handed
''' to the detail dialog. ChangeFlg tracks unsaved edits. blnReloading quiets the check-box handler
''' while Cancel reloads the file.
''' </summary>
Public Class frmMapSetInPackingStruct
    Inherits System.Windows.Forms.Form

#Region "プロパティ変数"
    ''' <summary>
    ''' Supplies the database control, chain and user codes, the XML folder, the OEM flag and
    ''' process history, and is passed on unchanged to the detail dialog.
    ''' </summary>
    Private Info As IT2ShareInfo.clsShareInfo   '共有情報クラス
    '画面コントロールクラス
    Private scr As GarleDex.clsScreenCtl

    ''' <summary>
    ''' Base name of the screen definition file read by initScreen, joined with ".xml" under
    ''' DIR_CHAIN_XML.
    ''' </summary>
    Private Const DISPLAY_ID As String = "DISP_MapSetFixPacking" 'screenCtl用
    ''' <summary>
    ''' Replaced by the window title in OnLoad, so later error boxes carry the data name.
    ''' </summary>
    Private DISPLAY_NAME As String = "MapSetFix"   'エラー処理用(フォームの名前)
    '----------------------------------------------
    '入出力定義情報
    Private IOxml As clsInOutXml
    Private dataName As String
    Private DataTypeName As String
    ''' <summary>
    ''' The file that ixml is built from. InputDefFile is only the copy source used when this file
    ''' does not exist yet.
    ''' </summary>
    Private InputUsrFile As String  '定義ファイル(入力)
    Private InputDefFile As String  '基定義ファイル(入力)
    ''' <summary>
    ''' Definition row for DataKey; getDataName and the definition-file getters read their values
    ''' from it.
    ''' </summary>
    Private IoDr As DataRow
    Private ProcType As Integer = 1 '1:入出力定義
    Private DataType As Integer = 1 '1:入力情報
    Private InOutType As Integer = 1
    '---------------------------------------------
    '入力定義情報
    Private ixml As clsInputXml
    Private DataKey As String

    ''' <summary>
    ''' Set by check-box changes and by returning from the detail dialog; cleared after load, after
    ''' a save and after a successful cancel reload; when set, closing asks first.
    ''' </summary>
    Private ChangeFlg As Boolean = False    '起動フラグ
    ''' <summary>
    ''' True only while Cancel reloads, so that setting check boxes from the file skips the both-off
    ''' rule and the not-used confirmation.
    ''' </summary>
    Private blnReloading As Boolean = False '読込中フラグ

    ''' <summary>
    ''' Controls of grp2 keyed by Name, so row n is reached as "txtIdent" &amp; n, "CheckBox" &amp;
    ''' n and so on; a missing key raises an error, which the callers catch.
    ''' </summary>
    Private cllCtl As Collection
    ''' <summary>
    ''' Enforced only for check boxes 3 and 5: at least one of these two rows must stay used.
    ''' </summary>
    Private Const SELECT_ERR_MSG As String = "出荷梱包内容項目・ＩＴＦ情報項目は両方使用なしにはできません"
    Private Const SELECT_TITLE As String = "レコード使用有無"


#End Region



#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Only stores the shared info and key; all file reading waits for OnLoad.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, _
                  ByVal paraDataKey As String)

        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化を InitializeComponent() 呼び出しの後で追加します。
        Info = paraInfo
        DataKey = paraDataKey
    End Sub

#End Region

    ''' <summary>
    ''' Steps run in order: screen setup, in/out definition, title, base OnLoad, definition file,
    ''' check-box locks, then handlers; any failure shows a message and closes or disposes the form.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            'screenクラスの初期化
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            'OEM情報設定
            If Info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Icon, Me.BackgroundImage, Panel1)
                ToolBar1.ImageList = oemImageList
                ToolBarButton1.ImageIndex = 0
            End If
            'xmlデータクラス初期化
            IOxml = New clsInOutXml()
            ' Without the in/out definition nothing else can be resolved, so the form closes
            ' before any control is filled.
            If Not IOxml.initReadXml(Info.DIR_CHAIN_XML) Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "入出力定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation, _
                      DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If
            '初期処理を行う
            txtlength1.ReadOnly = True
            txtlength2.ReadOnly = True
            txtlength3.ReadOnly = True
            txtlength4.ReadOnly = True
            txtlength5.ReadOnly = True
            txtlength6.ReadOnly = True


            ' The two 1s match the values that ProcType and DataType note as in/out definition and
            ' input information.
            IOxml.getInOutDefineDr(IoDr, DataKey, 1, 1)
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "入力"

            txtCtg.Text = DataTypeName
            txtKind.Text = dataName
            ' For example, a screen title T and data name N give "T【N】【入力】", which is also copied
            ' into DISPLAY_NAME.
            Me.Text = scr.getMyTitle & "【" & dataName & "】【" & DataTypeName & "】"
            DISPLAY_NAME = Me.Text
            ' Base OnLoad runs only after the title is final, so Load handlers see it.
            MyBase.OnLoad(e)

            '共通項目の色付け
            scr.setSimpleObjectProperty(lblKind)
            scr.setSimpleObjectProperty(lblCtg)

            '入力定義情報の取り込みを行う
            If setFixInputInfo() Then
            Else
                Me.Dispose()
                Exit Sub
            End If
            ' Boxes 1, 2 and 4 are never user-editable: box 4 follows box 3 through
            ' CheckBox_Changed, and boxes 1 and 2 have no handler.
            CheckBox1.Enabled = False
            CheckBox2.Enabled = False
            CheckBox4.Enabled = False
            ' Attached after the first fill, so loading the basic length does not overwrite the
            ' record lengths just read; on a cancel reload the handler does fire, but the lengths
            ' are set again afterwards from the file.
            makeHandle()
            Info.setProcHistory(Me.Text, "画面表示")
            ' Reset because filling the check boxes may have run CheckBox_Changed, which sets the
            ' flag.
            ChangeFlg = False
        Catch agrEx As System.Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & agrEx.Message & vbCrLf & agrEx.StackTrace, MsgBoxStyle.Exclamation, _
                  DISPLAY_NAME)
            Info.setProcHistory(Me.Text, "処理エラー", IT2ShareInfo.clsShareInfo.HistoryStatus.ProcessError)
            Me.Dispose()
            Exit Sub
        End Try

    End Sub

#Region "ユーザー設定関数"

    ''' <summary>
    ''' Must run once only; every extra AddHandler would make the handlers run again for each event.
    ''' </summary>
    Private Function makeHandle() As Boolean
        Try
            'レコード情報のハンドルを設定　追加（10/02/02）
            AddHandler txtBasicLength.TextChanged, AddressOf Me.txtRecInfo_TextChanged
            AddHandler txtIdentLength.TextChanged, AddressOf Me.txtRecInfo_TextChanged
            'ハンドル追加（10/01/27）
            AddHandler Button1.Click, AddressOf Me.Button_Click
            AddHandler Button2.Click, AddressOf Me.Button_Click
            AddHandler Button3.Click, AddressOf Me.Button_Click
            AddHandler Button4.Click, AddressOf Me.Button_Click
            AddHandler Button5.Click, AddressOf Me.Button_Click
            AddHandler Button6.Click, AddressOf Me.Button_Click
        Catch agrEx As System.Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the definition loaded and every row control was filled; on failure it
    ''' has already shown a message.
    ''' </summary>
    Private Function setFixInputInfo() As Boolean
        Try
            Dim drAry() As DataRow
            InputDefFile = System.IO.Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            InputUsrFile = System.IO.Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataUsrFixFile(IoDr))
            ' The first open copies the base definition to the user file, so the definition read
            ' here always comes from the user copy.
            If Not System.IO.File.Exists(InputUsrFile) Then
                System.IO.File.Copy(InputDefFile, InputUsrFile)
            End If
            '入力定義ファイルの読み込みを行う
            ixml = New clsInputXml(InputUsrFile)
            If Not ixml.initInputXml Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "入力定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation, _
                      DISPLAY_NAME)
                Me.Close()
                Return False
            End If
            '基本情報コントロールに値を当てはめる
            txtBasicLength.Text = ixml.getFixBasicRecordLength()
            txtIdentStart.Text = ixml.getFixBasicIdentStartByte()
            txtIdentLength.Text = ixml.getFixBasicIdentByte()
            cboCR.Text = ixml.getFixBasicCrlf()

            Dim tmpCtl As Object
            ' Built fresh each time, so Add never meets a duplicate name from an earlier load.
            cllCtl = New Collection
            For Each tmpCtl In grp2.Controls
                cllCtl.Add(tmpCtl, tmpCtl.Name)
            Next

            'レコード情報を設定する
            If ixml.getRecordInfoDrAry(drAry) Then
            Else
                MsgBox("画面の作成に失敗しました" & vbCrLf & "入力定義ファイル内にレコード情報が定義されていませんでした", MsgBoxStyle.OkOnly)
                Me.Close()
                Return False
            End If
            Dim cnt As Integer
            Dim RecNo As Integer

            ' A record's number picks its controls: RecNo 3 gives txtIdent3, txtRecordName3,
            ' txtlength3, CheckBox3 and Button3. A number outside 1–6 has no control, and the
            ' lookup error ends in the catch below.
            For cnt = 0 To drAry.Length - 1
                RecNo = ixml.getRecordInfoNo(drAry(cnt))
                DirectCast(cllCtl("txtIdent" & RecNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoIdent(drAry(cnt))
                DirectCast(cllCtl("txtRecordName" & RecNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoName(drAry(cnt))
                DirectCast(cllCtl("txtlength" & RecNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoLength(drAry(cnt))
                '使用有無
                If ixml.getRecordInfoUserUsed(drAry(cnt)) > 0 Then
                    DirectCast(cllCtl("CheckBox" & RecNo.ToString), CheckBox).Checked = True
                Else
                    DirectCast(cllCtl("CheckBox" & RecNo.ToString), CheckBox).Checked = False
                    DirectCast(cllCtl("Button" & RecNo.ToString), Button).Enabled = False
                    DirectCast(cllCtl("txtIdent" & RecNo.ToString), TextBox).Enabled = False
                    DirectCast(cllCtl("txtlength" & RecNo.ToString), TextBox).Enabled = False
                End If
                ' A record marked as required is forced on and locked so the user cannot turn it
                ' off.
                If ixml.getRecordInfoUsedMust(drAry(cnt)) > 0 Then
                    DirectCast(cllCtl("CheckBox" & RecNo.ToString), CheckBox).Enabled = False
                    DirectCast(cllCtl("CheckBox" & RecNo.ToString), CheckBox).Checked = True
                Else
                    DirectCast(cllCtl("CheckBox" & RecNo.ToString), CheckBox).Enabled = True
                End If

            Next
            Dim cnt2 As Integer
            ' Caps every row once the basic values are in: with an identifier length of 2 and a
            ' basic length of 128, each identifier takes 2 characters and each length at most 128.
            ' A blank or non-numeric value raises an error here, which the catch turns into False.
            For cnt2 = 1 To 6
                DirectCast(cllCtl("txtIdent" & cnt2.ToString), WeldeVio.IT2EXCtextBox).MaxLength = CInt(txtIdentLength.ValueText)
                DirectCast(cllCtl("txtlength" & cnt2.ToString), WeldeVio.IT2EXCtextBox).MaxValue = CDec(txtBasicLength.Text)
            Next
            Return True

        Catch agrEx As System.Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & agrEx.Message & vbCrLf & agrEx.StackTrace, MsgBoxStyle.Exclamation, _
                  DISPLAY_NAME)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only asks for confirmation and changes no data; True means the user agreed. Row 3 names rows
    ''' 3 and 4 because turning off 3 also turns off 4. When the catch runs, the function returns
    ''' the default False.
    ''' </summary>
    Private Function setNotUsedRecord(ByVal intRecNo As Integer) As Boolean
        Try
            Dim stRecNm As String
            stRecNm = String.Empty
            Select Case intRecNo
                Case 1
                    stRecNm = txtRecordName1.Text
                Case 2
                    stRecNm = txtRecordName2.Text
                Case 3
                    stRecNm = txtRecordName3.Text & "、" & txtRecordName4.Text
                Case 4
                    stRecNm = txtRecordName4.Text
                Case 5
                    stRecNm = txtRecordName5.Text
                Case 6
                    stRecNm = txtRecordName6.Text
            End Select

            If MsgBox(stRecNm & "レコードを使用無に設定します。よろしいですか？", _
                   MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then

            Else
                Return False
            End If
            Return True
        Catch agrEx As System.Exception
            MsgBox("処理に失敗しました" & vbCrLf & agrEx.Message & vbCrLf & agrEx.StackTrace, MsgBoxStyle.Exclamation, _
                  Me.Text)
            Exit Function
        End Try
    End Function

#End Region

#Region "コントロールイベント"

    ''' <summary>
    ''' Handles boxes 3, 5 and 6 only. Each box's Tag must parse to its row number, or the control
    ''' variables stay Nothing.
    ''' </summary>
    Private Sub CheckBox_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged, CheckBox5.CheckedChanged, CheckBox6.CheckedChanged
        Dim chk As CheckBox = DirectCast(sender, CheckBox)

        Dim txtIdent As TextBox = Nothing
        Dim txtLength As TextBox = Nothing
        Dim btn As Button = Nothing
        Dim SelectFlg As Boolean = chk.Checked
        Dim intTag As Integer = 0
        Integer.TryParse(chk.Tag, intTag)
        Select Case intTag
            Case 3
                txtIdent = txtIdent3
                txtLength = txtlength3
                btn = Button3
            Case 5
                txtIdent = txtIdent5
                txtLength = txtlength5
                btn = Button5
            Case 6
                txtIdent = txtIdent6
                txtLength = txtlength6
                btn = Button6
        End Select
        ' Turning a row on enables its identifier, length and button; row 3 also turns on row 4,
        ' so the two always change together.
        If SelectFlg Then
            txtIdent.Enabled = SelectFlg
            txtIdent.ReadOnly = Not SelectFlg
            txtLength.Enabled = SelectFlg
            btn.Enabled = SelectFlg
            If intTag = 3 Then
                CheckBox4.Checked = SelectFlg
                txtIdent4.Enabled = SelectFlg
                txtIdent4.ReadOnly = Not SelectFlg
                txtlength4.Enabled = SelectFlg
                Button4.Enabled = SelectFlg
            End If
        Else
            '出荷梱包もしくはITFの使用を外す場合は、
            '他の梱包も非表示に切り替える且つ、ITFも梱包も使用無の状態から
            '他の梱包の使用無は設定できない。（表示のみしているがデータからは削除できないため）
            '6→3,5
            '3,5のどちらもOFFの場合はon
            Select Case intTag
                ' Turning off 3 while 5 is already off, or the reverse, is refused. Setting
                ' Checked back to True runs this handler again through the enabling branch.
                Case 3
                    If Not blnReloading AndAlso CheckBox5.Checked = False Then
                        MsgBox(SELECT_ERR_MSG, _
                               MsgBoxStyle.Exclamation, _
                               SELECT_TITLE)
                        chk.Checked = True
                        Exit Sub
                    End If
                Case 5
                    If Not blnReloading AndAlso CheckBox3.Checked = False Then
                        MsgBox(SELECT_ERR_MSG, _
                               MsgBoxStyle.Exclamation, _
                               SELECT_TITLE)
                        chk.Checked = True
                        Exit Sub
                    End If
            End Select

            ' If the user answers No, the box is flipped back; for example, unchecking 6 and
            ' answering No checks 6 again, which runs the enabling branch.
            If blnReloading OrElse setNotUsedRecord(intTag) Then
            Else
                chk.Checked = Not chk.Checked
                Exit Sub
            End If
            txtIdent.Enabled = SelectFlg
            txtIdent.ReadOnly = Not SelectFlg
            txtLength.Enabled = SelectFlg
            btn.Enabled = SelectFlg
            If intTag = 3 Then
                CheckBox4.Checked = SelectFlg
                txtIdent4.Enabled = SelectFlg
                txtIdent4.ReadOnly = Not SelectFlg
                txtlength4.Enabled = SelectFlg
                Button4.Enabled = SelectFlg
            End If
        End If
        ' Also set during a reload; the Cancel path clears it again after setFixInputInfo
        ' succeeds.
        ChangeFlg = True
    End Sub

    ''' <summary>
    ''' Closes the form, asking first only if ChangeFlg is set.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        If ChangeFlg Then
            If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
            Else
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub

    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try

            ' Button index 0 is save and index 1 is cancel.
            Select Case ToolBar2.Buttons.IndexOf(e.Button)
                Case 0  '保存
                    If MsgBox("設定を保存してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                    Else
                        Exit Sub
                    End If
                    '値のチェックを行う　必須項目のチェック等(setfalse)
                    If setCheck() Then
                    Else
                        Exit Sub
                    End If
                    'レコード情報設定関数
                    If setRecordInfo() Then
                    Else
                        Exit Sub
                    End If
                    ' xmlデータに値を設定する
                    If SaveRecordInfo() Then
                        MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)
                    Else
                        Exit Sub
                    End If
                Case 1  '取消
                    If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                        ' Cancel re-reads the user file into a new ixml, dropping changes held in
                        ' memory. Boxes 1, 2 and 4 are locked again as in OnLoad.
                        blnReloading = True
                        If setFixInputInfo() Then ChangeFlg = False
                        blnReloading = False
                        CheckBox1.Enabled = False
                        CheckBox2.Enabled = False
                        CheckBox4.Enabled = False
                    Else
                        Exit Sub
                    End If
            End Select
        Catch agrEx As System.Exception
            ' Any error here disposes the form instead of leaving it half-updated.
            MsgBox("画面の処理に失敗しました" & vbCrLf & agrEx.Message & vbCrLf & agrEx.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Dispose()
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Writes the basic values and all six rows into ixml, whether or not their boxes are checked;
    ''' the used flag is stored as "1" or "0".
    ''' </summary>
    Private Function setRecordInfo() As Boolean
        Try
            Dim dr As DataRow
            Dim CRflg As Boolean = False
            '基本情報を設定
            ixml.setFixBasicRecordLength(txtBasicLength.Text)
            ixml.setFixBasicIdentStartByte(txtIdentStart.Text)
            ixml.setFixBasicIdentByte(txtIdentLength.Text)
            ixml.setFixBasicCrlf(cboCR.Text)
            Dim cnt As Integer
            '基本情報列に対してのレコード情報を取得し、データセットを行う
            For cnt = 1 To 6
                ' Each of rows 1 to 6 must exist in the definition; a missing row stops the copy,
                ' and earlier rows stay written without the later accept step.
                If ixml.getRecordInfoDr(dr, cnt.ToString) Then
                Else
                    MsgBox("登録処理に失敗しました" & vbCrLf & "レコード情報が設定されていませんでした", _
                          MsgBoxStyle.Exclamation, _
                          Me.Text)
                    Return False
                End If

                ixml.setRecordInfoNo(dr, cnt)
                ixml.setRecordInfoIdent(dr, DirectCast(cllCtl("txtIdent" & cnt.ToString), WeldeVio.IT2EXCtextBox).Text)
                ixml.setRecordInfoName(dr, DirectCast(cllCtl("txtRecordName" & cnt.ToString), WeldeVio.IT2EXCtextBox).Text)
                ixml.setRecordInfoLength(dr, DirectCast(cllCtl("txtlength" & cnt.ToString), WeldeVio.IT2EXCtextBox).Text)
                If DirectCast(cllCtl("CheckBox" & cnt.ToString), CheckBox).Checked Then
                    ixml.setRecordInfoUserUsed(dr, "1")
                Else
                    ixml.setRecordInfoUserUsed(dr, "0")
                End If
            Next

            ' Runs only after all six rows are written.
            ixml.setAcceptChanges()
            Return True
        Catch agrEx As System.Exception
            MsgBox("値のセットに失敗しました" & vbCrLf & agrEx.Message & vbCrLf & agrEx.StackTrace, _
                  MsgBoxStyle.Exclamation, _
                  Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each CSV number in the required list must appear among the numbers used by record details.
    ''' For example, a required list of {3, 7} against details using {3} fails on 7: the message
    ''' names the item for column 7, or shows 7 itself if no column row is found.
    ''' </summary>
    Private Function setCheck() As Boolean
        Try
            '特殊処理　選択チェックに間違いがなかればデータセットに送る
            Dim csvNoList As New ArrayList
            Dim mustCsvNo As New ArrayList
            Dim dr As DataRow
            Dim cnt As Integer
            ixml.getRecordDetailSetCsvNoList(csvNoList)
            mustCsvNo = ixml.getMustCsvNo
            For cnt = 0 To mustCsvNo.Count - 1
                If csvNoList.Contains(mustCsvNo(cnt)) Then
                Else
                    '詳細の設定が存在しない
                    If ixml.getColumnDataRow(dr, mustCsvNo(cnt)) Then
                    Else
                        MsgBox(mustCsvNo(cnt), _
                                 MsgBoxStyle.Exclamation, Me.Text)
                        Return False
                    End If
                    '必須項目なので除外は不可能
                    MsgBox(ixml.getItemName(dr) & "は必須項目です。" & vbCrLf & "設定を見直してください", _
                          MsgBoxStyle.Exclamation, _
                          Me.Text)
                    Return False
                End If
            Next
            Return True
        Catch agrEx As System.Exception
            MsgBox("保存に失敗しました" & vbCrLf & agrEx.Message & vbCrLf & agrEx.StackTrace, _
                  MsgBoxStyle.Exclamation, _
                  Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ChangeFlg is cleared only after setSave returns without an error.
    ''' </summary>
    Private Function SaveRecordInfo() As Boolean
        Try
            ixml.setSave()
            ChangeFlg = False
            Return True
        Catch agrEx As System.Exception
            MsgBox("保存に失敗しました" & vbCrLf & agrEx.Message & vbCrLf & agrEx.StackTrace, _
                  MsgBoxStyle.Exclamation, _
                  Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs when the basic length or the identifier length changes; either one resets the caps and
    ''' overwrites all six lengths. For example, changing the basic length to 256 makes every length
    ''' box 256 with a maximum of 256.
    ''' </summary>
    Private Sub txtRecInfo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim i As Integer
            For i = 1 To 6
                '入力可能バイト数を取得
                DirectCast(cllCtl("txtIdent" & i.ToString), WeldeVio.IT2EXCtextBox).MaxLength = CInt(txtIdentLength.ValueText)
                DirectCast(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).MaxValue = CDec(txtBasicLength.Text)
                DirectCast(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).Text = txtBasicLength.Text
            Next
        Catch agrEx As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current screen into ixml first, so the detail dialog sees unsaved values; if that
    ''' copy fails, the dialog is not opened.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If setRecordInfo() = False Then Exit Sub
            '押されたボタンのNo取得
            Dim intRecno As Integer
            ' Works only with one-digit names: "Button4" gives 4.
            intRecno = CInt(DirectCast(sender, Button).Name.Substring(DirectCast(sender, Button).Name.Length - 1))
            ' The dialog gets the same IOxml and ixml objects, so its edits reach this form's data
            ' without a reload.
            Dim frmFixDetail As New frmMapSetFixInPackingDetails(Info, DataKey, IOxml, ixml, intRecno)
            frmFixDetail.ShowDialog()
            frmFixDetail.Dispose()
            ' Set after any return from the dialog, whether or not it changed anything.
            ChangeFlg = True
        Catch agrEx As System.Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & agrEx.Message & vbCrLf & agrEx.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

#End Region

End Class

' Edits the fixed-length input layout of a packing data definition: the overall record length,
' identifier position, line-end setting and six record rows, each with an identifier, name, length
' and used flag. On load the form resolves the definition row for DataKey. If no user file exists
' yet, it copies the default definition file to one, then fills the controls from that file
' through clsInputXml. Record rows are reached by control name through cllCtl, so the numbered
' names of controls in grp2 must match record numbers. Saving checks required detail columns,
' writes the controls back into the same clsInputXml object and saves it. The detail dialog and
' the reload action work on that object too.
Option Explicit On

Imports System.IO

Partial Public Class FrmV7MapSetInPackingStruct
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Session info passed in by the caller; it supplies the database control, chain and user
    ''' codes, XML directory and OEM flag, and handles process-history logging.
    ''' </summary>
    Private Info As IT2ShareInfo.clsShareInfo
    Private scr As GarleDex.clsScreenCtl

    Private Const DISPLAY_ID As String = "DISP_mapV7SetFixPacking"
    ''' <summary>
    ''' Message-box caption; it starts as a fixed name so early failure messages have a title, then
    ''' OnLoad replaces it with the full window title.
    ''' </summary>
    Private DISPLAY_NAME As String = "MapSetFix"

    ''' <summary>
    ''' Reads the input/output definition list; IoDr is the row for DataKey and gives the data name
    ''' and both file names.
    ''' </summary>
    Private IOxml As clsInOutXml
    Private dataName As String
    Private DataTypeName As String

    ''' <summary>
    ''' InputUsrFile is the file that is loaded and saved; InputDefFile is only the template copied
    ''' to it when it is missing.
    ''' </summary>
    Private InputUsrFile As String
    Private InputDefFile As String
    Private IoDr As DataRow

    ''' <summary>
    ''' Passed as the process type when the definition row for DataKey is looked up.
    ''' </summary>
    Private ProcType As Integer = 1
    Private DataType As Integer = 1
    Private InOutType As Integer = 1

    ''' <summary>
    ''' The layout being edited; the detail dialog receives the same object, so both edit one
    ''' in-memory copy until setSave writes it.
    ''' </summary>
    Private ixml As clsInputXml
    Private DataKey As String 'データIDﾒｲﾝｷｰ（データID + 区分）


    ''' <summary>
    ''' True once the user has changed something; it drives the discard prompt on close and is
    ''' cleared by a save or a successful reload.
    ''' </summary>
    Private ChangeFlg As Boolean = False
    ''' <summary>
    ''' Set only while the reload action refills the controls, so CheckBox_Changed skips its
    ''' both-off check and its confirmation prompt for states written from the file.
    ''' </summary>
    Private IsReloading As Boolean = False

    ''' <summary>
    ''' Controls of grp2 keyed by their Name, so a row is reached as, for example,
    ''' cllCtl("txtlength5"); rebuilt on each setFixInputInfo.
    ''' </summary>
    Private cllCtl As Collection

    ''' <summary>
    ''' Shown when record 3 and record 5 would both be turned off.
    ''' </summary>
    Private Const SELECT_ERR_MSG As String = "出荷梱包内容項目・ＩＴＦ情報項目は両方使用なしにはできません"
    Private Const SELECT_TITLE As String = "レコード使用有無"

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Info = paraInfo
        ' DataKey selects the definition row and is passed on to the detail dialog.
        DataKey = paraDataKey
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Try
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            scr.initScreen(Path.Combine(Info.DIR_CHAIN_XML, "DISP_mapV7SetFixPacking.xml"))

            ' With the OEM flag set, the icon, background, panel and toolbar images come from the
            ' OEM resources instead.
            If Info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If


            IOxml = New clsInOutXml

            ' Without the in/out definition list no row for DataKey can be resolved, so the form
            ' closes before anything else runs.
            If IOxml.initReadXml(Info.DIR_CHAIN_XML) = False Then
                '処理が失敗した場合処理を終了
                MsgBox("画面起動に失敗しました" & vbCrLf & _
                        "入出力定義ファイルが存在しませんでした", _
                         MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If

            ' Record lengths are shown but not typed here; txtRecInfo_TextChanged can still
            ' overwrite them from the basic length.
            txtlength1.ReadOnly = True
            txtlength2.ReadOnly = True
            txtlength3.ReadOnly = True
            txtlength4.ReadOnly = True
            txtlength5.ReadOnly = True
            txtlength6.ReadOnly = True

            'ﾃﾞｰﾀID項目の設定
            IOxml.getInOutDefineDr(IoDr, DataKey, 1, ProcType)
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "入力"

            txtCtg.Text = DataTypeName
            txtKind.Text = dataName
            ' The title reads, for example, screen title【data name】【入力】, and it also becomes
            ' DISPLAY_NAME and the key used in the process history.
            Me.Text = scr.getMyTitle() & "【" & dataName & "】【" & DataTypeName & "】"
            DISPLAY_NAME = Me.Text

            ' Base OnLoad, which raises the Load event, runs only after the definition is resolved
            ' and the title is set; the early exits above return without it.
            MyBase.OnLoad(e)

            'コントロール初期化(使用言語に依存する設定のため入れ替えはできないです)
            scr.setSimpleObjectProperty(lblKind)
            scr.setSimpleObjectProperty(lblCtg)

            '各項目初期設定
            If setFixInputInfo() = False Then
                '処理が失敗した場合処理を終了
                Me.Dispose()
                Exit Sub
            End If
            ' setFixInputInfo enables every non-mandatory checkbox, so records 1, 2 and 4 are
            ' disabled again here; record 4 follows record 3 through CheckBox_Changed.
            CheckBox1.Enabled = False
            CheckBox2.Enabled = False
            CheckBox4.Enabled = False

            ' Identifier start and length are display-only, so their values change only when they
            ' are loaded from the file.
            Me.txtIdentStart.ReadOnly = True
            Me.txtIdentLength.ReadOnly = True

            Me.txtIdentStart.BackColor = Color.Gainsboro
            Me.txtIdentLength.BackColor = Color.Gainsboro

            ' Wired only after setFixInputInfo so that the first load of txtBasicLength does not
            ' run txtRecInfo_TextChanged, which would overwrite every loaded record length with
            ' the basic length.
            Me.makeHandle()

            ' Logs the display in the process history; the error path below logs with level 9
            ' instead of 0.
            Info.setProcHistory(Me.Text, "画面表示", 0)
            Me.ChangeFlg = False

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & _
                    ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Info.setProcHistory(Me.Text, "処理エラー", 9)
            '処理が失敗した場合処理を終了
            Me.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Attaches the shared handlers at run time; every record detail button goes to Button_Click,
    ''' which reads the record number from the button's name.
    ''' </summary>
    Private Function makeHandle() As Boolean
        Try

            AddHandler txtBasicLength.TextChanged, AddressOf txtRecInfo_TextChanged
            AddHandler txtIdentLength.TextChanged, AddressOf txtRecInfo_TextChanged
            AddHandler Button1.Click, AddressOf Button_Click
            AddHandler Button2.Click, AddressOf Button_Click
            AddHandler Button3.Click, AddressOf Button_Click
            AddHandler Button4.Click, AddressOf Button_Click
            AddHandler Button5.Click, AddressOf Button_Click
            AddHandler Button6.Click, AddressOf Button_Click

        Catch ex As Exception

        End Try
    End Function

#Region "初期設定"
    Private Function setFixInputInfo() As Boolean
        Try

            ' Both file names come from the definition row and are resolved under the chain XML
            ' directory.
            InputDefFile = Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            InputUsrFile = Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataUsrFixFile(IoDr))

            ' On first use the user file is created as a copy of the default definition; after
            ' that only the user file is read and saved.
            If System.IO.File.Exists(InputUsrFile) = False Then
                System.IO.File.Copy(InputDefFile, InputUsrFile)
            End If

            ixml = New clsInputXml(InputUsrFile)

            If ixml.initInputXml() = False Then
                '処理が失敗した場合処理を終了
                MsgBox("画面起動に失敗しました" & vbCrLf & _
                        "入力定義ファイルが存在しませんでした", _
                         MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            '基本情報設定
            txtBasicLength.Text = ixml.getFixBasicRecordLength
            txtIdentStart.Text = ixml.getFixBasicIdentStartByte
            txtIdentLength.Text = ixml.getFixBasicIdentByte
            cboCR.Text = ixml.getFixBasicCrlf

            ' The basic values above are set before the record rows. On reload, txtBasicLength's
            ' handler is wired and resets every record length to the basic length, and the record
            ' loop below then restores the lengths from the file.
            cllCtl = New Collection()

            ' A control name appearing twice makes Collection.Add throw, which ends in the catch
            ' block with False.
            For Each ctl As Object In grp2.Controls
                cllCtl.Add(ctl, ctl.Name)
            Next

            Dim drAry() As DataRow = Nothing
            If ixml.getRecordInfoDrAry(drAry) = False Then
                MsgBox("画面の作成に失敗しました" & vbCrLf & _
                        "入力定義ファイル内にレコード情報が定義されていませんでした", MsgBoxStyle.OkOnly)
                Me.Close()
                Return False
            End If

            Dim intNo As Integer
            For i As Integer = 0 To drAry.Length - 1

                ' The record number from the file picks the controls; for example, record 5 fills
                ' txtIdent5, txtRecordName5, txtlength5 and CheckBox5. A number with no matching
                ' control makes the lookup throw.
                intNo = ixml.getRecordInfoNo(drAry(i))

                DirectCast(cllCtl("txtIdent" & intNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoIdent(drAry(i))
                DirectCast(cllCtl("txtRecordName" & intNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoName(drAry(i))
                DirectCast(cllCtl("txtlength" & intNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoLength(drAry(i))

                ' An unused record keeps its checkbox but has its detail button, identifier and
                ' length disabled; a used record leaves their Enabled state unchanged.
                If ixml.getRecordInfoUserUsed(drAry(i)) > 0 Then
                    DirectCast(cllCtl("CheckBox" & intNo.ToString), System.Windows.Forms.CheckBox).Checked = True
                Else
                    DirectCast(cllCtl("CheckBox" & intNo.ToString), System.Windows.Forms.CheckBox).Checked = False
                    DirectCast(cllCtl("Button" & intNo.ToString), System.Windows.Forms.Button).Enabled = False
                    DirectCast(cllCtl("txtIdent" & intNo.ToString), System.Windows.Forms.TextBox).Enabled = False
                    DirectCast(cllCtl("txtlength" & intNo.ToString), System.Windows.Forms.TextBox).Enabled = False
                End If
                ' A mandatory record is forced on and its checkbox is locked; every other checkbox
                ' becomes toggleable.
                If ixml.getRecordInfoUsedMust(drAry(i)) > 0 Then
                    DirectCast(cllCtl("CheckBox" & intNo.ToString), System.Windows.Forms.CheckBox).Enabled = False
                    DirectCast(cllCtl("CheckBox" & intNo.ToString), System.Windows.Forms.CheckBox).Checked = True
                Else
                    DirectCast(cllCtl("CheckBox" & intNo.ToString), System.Windows.Forms.CheckBox).Enabled = True
                End If
            Next

            ' Limits follow the basic info: with identifier length 2 and record length 128, each
            ' identifier box takes at most 2 characters and each length at most 128.
            For i As Integer = 1 To 6
                DirectCast(cllCtl("txtIdent" & i.ToString), WeldeVio.IT2EXCtextBox).MaxLength = Convert.ToInt32(txtIdentLength.ValueText)
                DirectCast(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).MaxValue = CDec(txtBasicLength.Text)
            Next

            Return True

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & _
                    ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks the user to confirm turning a record off and returns True only on Yes. An exception
    ''' shows a message and falls through with the default False, so the caller reverts the
    ''' checkbox.
    ''' </summary>
    Private Function setNotUsedRecord(ByVal intRecNo As Integer) As Boolean
        Try

            Dim strRecordName As String = String.Empty

            Select Case intRecNo
                Case 1 : strRecordName = txtRecordName1.Text
                Case 2 : strRecordName = txtRecordName2.Text
                ' Record 3 names record 4 as well, since turning record 3 off also turns record 4
                ' off in CheckBox_Changed.
                Case 3 : strRecordName = txtRecordName3.Text & "、" & txtRecordName4.Text
                Case 4 : strRecordName = txtRecordName4.Text
                Case 5 : strRecordName = txtRecordName5.Text
                Case 6 : strRecordName = txtRecordName6.Text
            End Select


            If MsgBox(strRecordName & _
            "レコードを使用無に設定します。よろしいですか？", _
            MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox("処理に失敗しました" & vbCrLf & _
                    ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Function

#End Region


#Region "イベント処理"

    ''' <summary>
    ''' Wired through Handles for the three toggleable records only; the checkbox's Tag must hold
    ''' its record number, 3, 5 or 6.
    ''' </summary>
    Private Sub CheckBox_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged, CheckBox5.CheckedChanged, CheckBox3.CheckedChanged


        Dim chk As CheckBox = CType(sender, CheckBox)
        Dim thIde As TextBox = Nothing
        Dim thLen As TextBox = Nothing
        Dim thDtl As Button = Nothing

        Dim blnFlg As Boolean = chk.Checked

        Dim intTag As Integer = 0
        Integer.TryParse(chk.Tag, intTag)

        Select Case intTag
            Case 3
                thIde = txtIdent3
                thLen = txtlength3
                thDtl = Button3
            Case 5
                thIde = txtIdent5
                thLen = txtlength5
                thDtl = Button5
            Case 6
                thIde = txtIdent6
                thLen = txtlength6
                thDtl = Button6
        End Select

        ' Turning a record on enables its identifier, length and detail button; record 3 also
        ' switches record 4 on with it.
        If blnFlg = True Then
            thIde.Enabled = blnFlg
            thIde.ReadOnly = Not blnFlg
            thLen.Enabled = blnFlg
            thDtl.Enabled = blnFlg

            If intTag = 3 Then
                CheckBox4.Checked = blnFlg
                txtIdent4.Enabled = blnFlg
                txtIdent4.ReadOnly = Not blnFlg
                txtlength4.Enabled = blnFlg
                Button4.Enabled = blnFlg
            End If
        Else

            '出荷梱包内容・ＩＴＦ情報は両方使用なしにはできない
            Select Case intTag
                ' Example: unchecking CheckBox3 while CheckBox5 is already off shows
                ' SELECT_ERR_MSG and re-checks CheckBox3. Setting Checked raises this handler
                ' again with True, which re-enables the row.
                Case 3
                    If Not IsReloading AndAlso CheckBox5.Checked = False Then
                        MsgBox(SELECT_ERR_MSG, MsgBoxStyle.Exclamation, SELECT_TITLE)
                        chk.Checked = True
                        Exit Sub
                    End If
                Case 5
                    If Not IsReloading AndAlso CheckBox3.Checked = False Then
                        MsgBox(SELECT_ERR_MSG, MsgBoxStyle.Exclamation, SELECT_TITLE)
                        chk.Checked = True
                        Exit Sub
                    End If
            End Select

            ' Declining the prompt flips the box back to checked, which re-enters this handler
            ' through the enabled branch.
            If Not IsReloading AndAlso setNotUsedRecord(intTag) = False Then
                chk.Checked = Not chk.Checked
                Exit Sub
            End If

            ' Turning a record off disables its identifier, length and detail button; record 3
            ' also turns record 4 off and disables its controls.
            thIde.Enabled = blnFlg
            thIde.ReadOnly = Not blnFlg
            thLen.Enabled = blnFlg
            thDtl.Enabled = blnFlg
            If intTag = 3 Then
                CheckBox4.Checked = blnFlg
                txtIdent4.Enabled = blnFlg
                txtIdent4.ReadOnly = Not blnFlg
                txtlength4.Enabled = blnFlg
                Button4.Enabled = blnFlg
            End If
        End If
        ' Any handled toggle marks the form as edited, including the re-check after a refused
        ' change.
        Me.ChangeFlg = True

    End Sub


    ''' <summary>
    ''' Any button on this toolbar closes the form; with unsaved edits the user must confirm first.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        If Me.ChangeFlg Then
            If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Me.Close()

    End Sub

    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            ' Button 0 saves and button 1 reloads from the user file; anything else does nothing.
            Select Case ToolBar2.Buttons.IndexOf(e.Button)
                Case 0
                    If MsgBox("設定を保存してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                    Else
                        Exit Sub
                    End If

                    ' setCheck reads detail settings already held in ixml, so a failed check
                    ' leaves the main form's values unwritten and the file untouched.
                    If Me.setCheck() = False Then
                        Exit Sub
                    End If

                    ' setRecordInfo only changes ixml in memory; SaveRecordInfo then writes it to
                    ' the user file.
                    If Me.setRecordInfo() = False Then
                        Exit Sub
                    End If

                    If Me.SaveRecordInfo() = False Then
                        Exit Sub
                    End If

                    MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)

                Case 1
                    ' Reload discards everything in memory, including edits made in the detail
                    ' dialog, because setFixInputInfo builds a new clsInputXml from the saved user
                    ' file. The prompt appears even when nothing was edited.
                    If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                        IsReloading = True
                        ' ChangeFlg stays set if the reload fails.
                        If setFixInputInfo() Then Me.ChangeFlg = False
                        IsReloading = False
                        CheckBox1.Enabled = False
                        CheckBox2.Enabled = False
                        CheckBox4.Enabled = False
                    Else
                        Exit Sub
                    End If

            End Select
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
               ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            '処理が失敗した場合処理を終了
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the basic info and the six record rows from the controls into ixml. Each of records 1
    ''' to 6 must already have a row; otherwise the rows after it are not written and False is
    ''' returned.
    ''' </summary>
    Private Function setRecordInfo() As Boolean
        Try

            Dim dr As DataRow
            Dim bln As Boolean = False

            ixml.setFixBasicRecordLength(txtBasicLength.Text)
            ixml.setFixBasicIdentStartByte(txtIdentStart.Text)
            ixml.setFixBasicIdentByte(txtIdentLength.Text)
            ixml.setFixBasicCrlf(cboCR.Text)

            For intNo As Integer = 1 To 6
                If ixml.getRecordInfoDr(dr, intNo.ToString()) = False Then
                    MsgBox("登録処理に失敗しました" & vbCrLf & _
                           "レコード情報が設定されていませんでした", MsgBoxStyle.Exclamation, Me.Text)
                    Return False
                End If

                ixml.setRecordInfoNo(dr, intNo)
                ixml.setRecordInfoIdent(dr, DirectCast(cllCtl("txtIdent" & intNo.ToString), WeldeVio.IT2EXCtextBox).Text)
                ixml.setRecordInfoName(dr, DirectCast(cllCtl("txtRecordName" & intNo.ToString), WeldeVio.IT2EXCtextBox).Text)
                ixml.setRecordInfoLength(dr, DirectCast(cllCtl("txtlength" & intNo.ToString), WeldeVio.IT2EXCtextBox).Text)

                ' The used flag is stored as "1" or "0" on the record row. Records 3, 5 and 6 also
                ' set use-info entries 1, 2 and 3; for example, CheckBox5 off gives
                ' setRecordUseInfo(2, 0).
                If DirectCast(cllCtl("CheckBox" & intNo.ToString), CheckBox).Checked = True Then
                    ixml.setRecordInfoUserUsed(dr, "1")
                    Select Case intNo
                        Case 3, 5, 6
                            If intNo = 3 Then
                                ixml.setRecordUseInfo(1, 1)
                            ElseIf intNo = 5 Then
                                ixml.setRecordUseInfo(2, 1)
                            ElseIf intNo = 6 Then
                                ixml.setRecordUseInfo(3, 1)
                            End If
                    End Select
                Else
                    ixml.setRecordInfoUserUsed(dr, "0")
                    Select Case intNo
                        Case 3, 5, 6
                            If intNo = 3 Then
                                ixml.setRecordUseInfo(1, 0)
                            ElseIf intNo = 5 Then
                                ixml.setRecordUseInfo(2, 0)
                            ElseIf intNo = 6 Then
                                ixml.setRecordUseInfo(3, 0)
                            End If
                    End Select
                End If
            Next

            ' Commits the in-memory changes; writing the file is left to SaveRecordInfo.
            ixml.setAcceptChanges()

            Return True

        Catch ex As Exception
            MsgBox("値のセットに失敗しました" & vbCrLf & _
                    ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Every required CSV number from getMustCsvNo must appear among the numbers set in the record
    ''' details, and the first missing one stops the save. If no column row matches that number, the
    ''' number itself is shown instead of an item name.
    ''' </summary>
    Private Function setCheck() As Boolean
        Try
            Dim dr As DataRow
            Dim line As New ArrayList
            Dim must As New ArrayList

            ixml.getRecordDetailSetCsvNoList(line)
            must = ixml.getMustCsvNo()

            For i As Integer = 0 To must.Count - 1

                If line.Contains(must(i)) = False Then
                    If Not ixml.getColumnDataRow(dr, must(i)) Then
                        MsgBox(must(i), MsgBoxStyle.Exclamation, Me.Text)
                        Return False
                    Else
                        MsgBox(ixml.getItemName(dr) & _
                        "は必須項目です。" & vbCrLf & _
                        "設定を見直してください", _
                        MsgBoxStyle.Exclamation, Me.Text)
                        Return False
                    End If
                End If

            Next

            Return True

        Catch ex As Exception
            MsgBox("保存に失敗しました" & vbCrLf & _
                    ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes ixml to the user file; only a successful write clears ChangeFlg.
    ''' </summary>
    Private Function SaveRecordInfo() As Boolean
        Try

            ixml.setSave()
            Me.ChangeFlg = False
            Return True

        Catch ex As Exception
            MsgBox("保存に失敗しました" & vbCrLf & _
                    ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Runs when the basic record length or identifier length changes. It re-applies both limits to
    ''' each record row and resets each record length to the basic length; for example, basic length
    ''' 80 sets every record length to 80. Exceptions are ignored.
    ''' </summary>
    Private Sub txtRecInfo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            For i As Integer = 1 To 7
                DirectCast(cllCtl("txtIdent" & i.ToString), WeldeVio.IT2EXCtextBox).MaxLength = Convert.ToInt32(txtIdentLength.ValueText)
                DirectCast(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).MaxValue = CDec(txtBasicLength.Text)
                DirectCast(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).Text = txtBasicLength.Text
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' setRecordInfo runs first so the detail dialog, which gets the same ixml, sees the values now
    ''' on this form; if it fails, the dialog is not opened.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If setRecordInfo() = False Then Exit Sub
            ' The record number is the last character of the button name, so Button4 gives 4; only
            ' single-digit names map this way.
            Dim intRNo As Integer = CInt(DirectCast(sender, System.Windows.Forms.Button).Name.Substring(DirectCast(sender, System.Windows.Forms.Button).Name.Length - 1))
            Dim frm As New FrmV7MapSetFixInPackingDetails(Info, DataKey, IOxml, ixml, intRNo)
            frm.ShowDialog()
            frm.Dispose()
            ' Marked as edited whatever happened in the dialog, since it may have changed ixml.
            Me.ChangeFlg = True
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & _
                    ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' F4, F5, F6 and F10 are swallowed by returning True; other keys go to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview is switched off while the key is handled and back on in Finally on every
            ' path.
            Me.KeyPreview = False
            '各画面毎の処理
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
                    ' F12 closes through the close toolbar button, with its prompt while editing.
                    ToolBar1_ButtonClick(ToolBar1, Nothing) '終了
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select

        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & _
            ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function


End Class

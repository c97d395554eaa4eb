''' <summary>
''' Edits the fixed-length output structure of one data definition: basic record length, identifier
''' start and byte count, line-break code, and up to seven record types, each with an identifier, a
''' name, a length and a use flag. OnLoad selects the definition row from clsInOutXml by DataKey.
''' setFixInputInfo copies the default definition file to a user file when that file does not exist,
''' then loads the user file into oxml, which every later step reads and writes. A record button
''' pushes the screen values into oxml and opens a detail dialog on that same oxml instance, so
''' edits made here and in the dialog share one in-memory document. Save writes oxml to disk, cancel
''' rebuilds it from the user file, and ChangeFlg lets closing warn about edits made through a
''' dialog.
''' </summary>
Public Class FrmV7MapSetOutStruct

    Private Info As IT2ShareInfo.clsShareInfo
    Private scr As GarleDex.clsScreenCtl
    ''' <summary>
    ''' Names the screen-definition XML that OnLoad loads from the chain XML folder.
    ''' </summary>
    Private Const DISPLAY_ID As String = "DISP_MapV7SetFix"
    ''' <summary>
    ''' Starts as a fixed caption for early message boxes and is replaced by the full window title
    ''' once OnLoad has built it.
    ''' </summary>
    Private DISPLAY_NAME As String = "MapSetFix"

    Private IOxml As clsInOutXml
    Private dataName As String
    Private DataTypeName As String

    Private InputUsrFile As String
    Private InputDefFile As String
    Private IoDr As DataRow
    ''' <summary>
    ''' ProcType and InOutType are passed with DataKey to getInOutDefineDr when OnLoad selects the
    ''' definition row.
    ''' </summary>
    Private ProcType As Integer = 1
    Private DataType As Integer = 1
    Private InOutType As Integer = 2
    ''' <summary>
    ''' Holds the loaded user structure file. setFixInputInfo replaces it on every load or cancel,
    ''' and each detail dialog receives this same instance.
    ''' </summary>
    Dim oxml As clsOutputXml
    Private DataKey As String
    Private ChangeFlg As Boolean = False
    ''' <summary>
    ''' True only while setFixInputInfo assigns stored check states, so the CheckedChanged handlers
    ''' do not show the clear-layout prompt in setNotUsedRecord.
    ''' </summary>
    Private LoadingRecords As Boolean = False

    ''' <summary>
    ''' Maps each grp2 child control's Name to the control, so loops can reach txtIdentN,
    ''' txtRecordNameN, txtlengthN and CheckBoxN by building the name from a number 1 to 7.
    ''' </summary>
    Private cllCtl As Collection

    ''' <summary>
    ''' DataKey selects the definition row and also switches on the "PTB" length limits and the
    ''' "SHI" check-box rule in OnLoad.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        Info = paraInfo
        DataKey = paraDataKey
    End Sub

#Region " 画面動作 "

    ''' <summary>
    ''' The order matters. The definitions are read and the title is set first, then the record
    ''' boxes are filled, and the handlers are attached last. If makeHandle ran before
    ''' setFixInputInfo, assigning the basic length would fire txtRecInfo_TextChanged and overwrite
    ''' every loaded record length with the basic length.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            scr.initScreen(IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            ' With SYSTEM_OEM_FLG equal to 1, scr swaps the icon, the background and the toolbar
            ' image list.
            If Info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            '入出力ファイル定義情報の読込
            IOxml = New clsInOutXml()
            ' If the in/out definitions cannot be read, the form closes and OnLoad stops before
            ' any definition row is looked up.
            If IOxml.initReadXml(Info.DIR_CHAIN_XML) = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf _
                     & "入出力定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If
            ' Users cannot type in the record length boxes. txtRecInfo_TextChanged sets their
            ' values from txtBasicLength instead.
            Me.txtlength1.ReadOnly = True
            Me.txtlength2.ReadOnly = True
            Me.txtlength3.ReadOnly = True
            Me.txtlength4.ReadOnly = True
            Me.txtlength5.ReadOnly = True
            Me.txtlength6.ReadOnly = True
            Me.txtlength7.ReadOnly = True

            ' IoDr is used right after this call by getDataName, and later by setFixInputInfo to
            ' resolve the file names.
            IOxml.getInOutDefineDr(IoDr, DataKey, ProcType, InOutType)
            dataName = IOxml.getDataName(IoDr)           '定義の名称を取得
            DataTypeName = "出力"

            '--- 表示文字列作成
            txtCtg.Text = DataTypeName
            txtKind.Text = dataName

            ' The caption is the screen title followed by 【dataName】【出力】. For example, title T and
            ' data name D give T【D】【出力】.
            Me.Text = scr.getMyTitle & "【" & dataName & "】【" & DataTypeName & "】"

            ' From here on, error boxes show the full caption.
            DISPLAY_NAME = Me.Text

            MyBase.OnLoad(e)

            scr.setSimpleObjectProperty(lblKind)
            scr.setSimpleObjectProperty(lblCtg)

            ' For PTB, the basic length box and the record length boxes accept up to 9999.
            ' setFixInputInfo afterwards lowers the record length maximums to the loaded basic
            ' length.
            If DataKey = "PTB" Then
                Me.txtBasicLength.MaxValue = 9999
                Me.txtlength1.MaxValue = 9999
                Me.txtlength2.MaxValue = 9999
                Me.txtlength3.MaxValue = 9999
                Me.txtlength4.MaxValue = 9999
                Me.txtlength5.MaxValue = 9999
                Me.txtlength6.MaxValue = 9999
                Me.txtlength7.MaxValue = 9999
            End If

            ' On failure the form is disposed. setFixInputInfo may already have called Close
            ' itself.
            If setFixInputInfo() = False Then
                Me.Dispose()
                Exit Sub
            End If

            ' The identifier start and the identifier byte count are shown as loaded and greyed
            ' out, so they cannot be edited on this screen.
            Me.txtIdentStart.ReadOnly = True
            Me.txtIdentLength.ReadOnly = True
            Me.txtIdentStart.BackColor = Color.Gainsboro
            Me.txtIdentLength.BackColor = Color.Gainsboro

            ' All seven use flags are locked, including any that setFixInputInfo enabled. The only
            ' exception is CheckBox5 for SHI in chain modes 22001 or 24001.
            Me.CheckBox1.Enabled = False
            Me.CheckBox2.Enabled = False
            Me.CheckBox3.Enabled = False
            Me.CheckBox4.Enabled = False
            Me.CheckBox5.Enabled = False
            Me.CheckBox6.Enabled = False
            Me.CheckBox7.Enabled = False

            If Me.DataKey = "SHI" Then
                Select Case Info.CHAIN_MODE
                    Case 22001, 24001    ' 支払
                        Me.CheckBox5.Enabled = True
                End Select
            End If

            '--- ハンドル
            makeHandle()

            '処理履歴
            Info.setProcHistory(Me.Text, "画面表示", 0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, DISPLAY_NAME)
            ' A failure is logged with status 9, while a normal display is logged with 0.
            Info.setProcHistory(Me.Text, "処理エラー", 9)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Only the basic length box and the identifier length box feed txtRecInfo_TextChanged. All
    ''' seven record buttons share Button_Click, which takes the record number from the last
    ''' character of the button name.
    ''' </summary>
    Private Function makeHandle() As Boolean

        Try

            AddHandler Me.txtBasicLength.TextChanged, AddressOf txtRecInfo_TextChanged
            AddHandler Me.txtIdentLength.TextChanged, AddressOf txtRecInfo_TextChanged

            AddHandler Me.Button1.Click, AddressOf Button_Click
            AddHandler Me.Button2.Click, AddressOf Button_Click
            AddHandler Me.Button3.Click, AddressOf Button_Click
            AddHandler Me.Button4.Click, AddressOf Button_Click
            AddHandler Me.Button5.Click, AddressOf Button_Click
            AddHandler Me.Button6.Click, AddressOf Button_Click
            AddHandler Me.Button7.Click, AddressOf Button_Click

        Catch ex As Exception
        End Try

    End Function

#End Region

#Region " 定義情報取得・セット・保存・取消 "

    ''' <summary>
    ''' Resolves the default and user file paths from IoDr and creates the user file from the
    ''' default on first use. It then loads the user file into a new oxml and fills the basic boxes
    ''' and the record boxes. It returns False after showing a message on any failure, and Finally
    ''' clears LoadingRecords on every exit path.
    ''' </summary>
    Private Function setFixInputInfo() As Boolean

        Dim ary() As DataRow
        Dim index As Integer

        Try
            InputDefFile = IO.Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            InputUsrFile = IO.Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataUsrFixFile(IoDr))

            ' The user file is copied only once, so later loads keep the user's saved edits. If
            ' the default file is missing, Copy throws and the catch reports it.
            If IO.File.Exists(InputUsrFile) = False Then
                '既にXMLが存在している場合スキップ
                IO.File.Copy(InputDefFile, InputUsrFile)

            End If

            ' A new instance drops any unsaved in-memory edits, and the cancel path relies on
            ' this.
            oxml = New clsOutputXml(InputUsrFile)
            If oxml.initOutputXml = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf _
                     & "入力定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            '--- セット 
            '--- 基本情報
            Me.txtBasicLength.Text = oxml.getFixBasicRecordLength()          '基本レコード長
            Me.txtIdentStart.Text = oxml.getFixBasicIdentStartByte()         '識別子開始バイト
            Me.txtIdentLength.Text = oxml.getFixBasicIdentByte()             '識別子バイト数
            Me.cboCR.Text = oxml.getFixBasicCrlf()              '改行コード

            '--- レコード情報
            cllCtl = New Collection
            ' A duplicate control name in grp2 would make Add throw.
            For Each obj As Object In Me.grp2.Controls
                cllCtl.Add(obj, CType(obj, Object).Name)
            Next obj

            If oxml.getRecordInfoDrAry(ary) = False Then
                MsgBox("画面の作成に失敗しました" & vbCrLf & "入力定義ファイル内にレコード情報が定義されていませんでした", MsgBoxStyle.OkOnly)
                Me.Close()
                Return False
            End If
            ' Set just before the stored use flags are assigned, so those assignments do not
            ' prompt.
            LoadingRecords = True
            For j As Integer = 0 To ary.Length - 1
                ' The stored record number, not the array position, selects the screen row, so row
                ' order in the file does not matter. A number outside 1 to 7 fails the cllCtl
                ' lookup and is reported by the catch.
                index = oxml.getRecordInfoNo(ary(j))
                CType(cllCtl("txtIdent" & index.ToString), WeldeVio.IT2EXCtextBox).Text = oxml.getRecordInfoIdent(ary(j))
                CType(cllCtl("txtRecordName" & index.ToString), WeldeVio.IT2EXCtextBox).Text = oxml.getRecordInfoName(ary(j))
                CType(cllCtl("txtlength" & index.ToString), WeldeVio.IT2EXCtextBox).Text = oxml.getRecordInfoLength(ary(j))
                ' A stored user-used value greater than zero checks the box, and zero or less
                ' unchecks it.
                If oxml.getRecordInfoUserUsed(ary(j)) > 0 Then
                    CType(cllCtl("CheckBox" & index.ToString), CheckBox).Checked = True
                Else
                    CType(cllCtl("CheckBox" & index.ToString), CheckBox).Checked = False
                End If
                ' A row marked as must-use is forced on and cannot be unchecked.
                If oxml.getRecordInfoUsedMust(ary(j)) > 0 Then
                    CType(cllCtl("CheckBox" & index.ToString), CheckBox).Enabled = False
                    CType(cllCtl("CheckBox" & index.ToString), CheckBox).Checked = True
                Else
                    CType(cllCtl("CheckBox" & index.ToString), CheckBox).Enabled = True
                End If
            Next

            ' Applies to all seven rows, whether or not the file defined them. With a basic length
            ' of 120 and an identifier length of 2, each txtIdentN takes 2 characters and each
            ' txtlengthN allows up to 120. An empty basic length makes CDec throw.
            For jj As Integer = 1 To 7
                CType(cllCtl("txtIdent" & jj.ToString), WeldeVio.IT2EXCtextBox).MaxLength = txtIdentLength.ValueText
                CType(cllCtl("txtlength" & jj.ToString), WeldeVio.IT2EXCtextBox).MaxValue = CDec(txtBasicLength.Text)
            Next jj

            Return True

        Catch ex As Exception

            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace _
                   , MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, DISPLAY_NAME)
            Return False

        Finally
            LoadingRecords = False
        End Try

    End Function

#End Region

#Region " レイアウト編集 "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     未使用情報をセットします。</summary>
    ''' <param name="intRecNo">番号</param>
    ''' -----------------------------------------------------------------------------
    Private Function setNotUsedRecord(ByVal intRecNo As Integer) As Boolean

        ' While rows are loaded from the XML, the stored flag is taken as it is.
        If LoadingRecords Then Return True

        Try

            Dim strName As String
            Select Case intRecNo
                Case 1
                    strName = Me.txtRecordName1.Text
                Case 2
                    strName = Me.txtRecordName2.Text
                Case 3
                    strName = Me.txtRecordName3.Text
                Case 4
                    strName = Me.txtRecordName4.Text
                Case 5
                    strName = Me.txtRecordName5.Text
                Case 6
                    strName = Me.txtRecordName6.Text
                Case 7
                    strName = Me.txtRecordName7.Text
            End Select

            ' Yes falls through to the clear. No returns False, so the caller restores the check.
            If MsgBox(strName & "の使用なしに設定します。" + vbCrLf + vbCrLf + "レイアウト情報はクリアされますが、よろしいですか？", _
                    MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
            Else
                Return False
            End If

            ' The clear happens only in memory and reaches the file only through a later save.
            oxml.setRecordDetailClear(intRecNo)

            Return True

        Catch ex As Exception

            MsgBox("処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Function

#End Region

#Region " レコード情報 "

    ''' <summary>
    ''' Checking the box enables the identifier, the length and the layout button for record 1.
    ''' Unchecking asks through setNotUsedRecord first, and only then disables them.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then
            Me.txtIdent1.Enabled = True
            Me.txtIdent1.ReadOnly = False
            Me.txtlength1.Enabled = True
            Me.Button1.Enabled = True
        Else
            If setNotUsedRecord(1) = False Then
                ' Setting Checked raises CheckedChanged again and runs the checked branch, which
                ' re-enables the controls that the refusal left untouched.
                CheckBox1.Checked = True
                Exit Sub
            End If
            Me.txtIdent1.Enabled = False
            Me.txtIdent1.ReadOnly = True
            Me.txtlength1.Enabled = False
            Me.Button1.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Record 2 follows the same check and refusal pattern as record 1.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged

        If CheckBox2.Checked = True Then
            Me.txtIdent2.Enabled = True
            Me.txtIdent2.ReadOnly = False
            Me.txtlength2.Enabled = True
            Me.Button2.Enabled = True
        Else
            If setNotUsedRecord(2) = False Then
                CheckBox2.Checked = True
                Exit Sub
            End If
            Me.txtIdent2.Enabled = False
            Me.txtIdent2.ReadOnly = True
            Me.txtlength2.Enabled = False
            Me.Button2.Enabled = False
        End If

    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged

        If CheckBox3.Checked = True Then
            Me.txtIdent3.Enabled = True
            Me.txtIdent3.ReadOnly = False
            Me.txtlength3.Enabled = True
            Me.Button3.Enabled = True
        Else
            If setNotUsedRecord(3) = False Then
                CheckBox3.Checked = True
                Exit Sub
            End If
            Me.txtIdent3.Enabled = False
            Me.txtIdent3.ReadOnly = True
            Me.txtlength3.Enabled = False
            Me.Button3.Enabled = False
        End If

    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged

        If CheckBox4.Checked = True Then
            Me.txtIdent4.Enabled = True
            Me.txtIdent4.ReadOnly = False
            Me.txtlength4.Enabled = True
            Me.Button4.Enabled = True
        Else
            If setNotUsedRecord(4) = False Then
                CheckBox4.Checked = True
                Exit Sub
            End If
            Me.txtIdent4.Enabled = False
            Me.txtIdent4.ReadOnly = True
            Me.txtlength4.Enabled = False
            Me.Button4.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' For record 5, this handler can also run after OnLoad, because CheckBox5 stays enabled for
    ''' SHI in chain modes 22001 and 24001.
    ''' </summary>
    Private Sub CheckBox5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged

        If CheckBox5.Checked = True Then
            Me.txtIdent5.Enabled = True
            Me.txtIdent5.ReadOnly = False
            Me.txtlength5.Enabled = True
            Me.Button5.Enabled = True
        Else
            If setNotUsedRecord(5) = False Then
                CheckBox5.Checked = True
                Exit Sub
            End If
            Me.txtIdent5.Enabled = False
            Me.txtIdent5.ReadOnly = True
            Me.txtlength5.Enabled = False
            Me.Button5.Enabled = False
        End If

    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged

        If CheckBox6.Checked = True Then
            Me.txtIdent6.Enabled = True
            Me.txtIdent6.ReadOnly = False
            Me.txtlength6.Enabled = True
            Me.Button6.Enabled = True
        Else
            If setNotUsedRecord(6) = False Then
                CheckBox6.Checked = True
                Exit Sub
            End If
            Me.txtIdent6.Enabled = False
            Me.txtIdent6.ReadOnly = True
            Me.txtlength6.Enabled = False
            Me.Button6.Enabled = False
        End If

    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged

        If CheckBox7.Checked = True Then
            Me.txtIdent7.Enabled = True
            Me.txtIdent7.ReadOnly = False
            Me.txtlength7.Enabled = True
            Me.Button7.Enabled = True
        Else
            If setNotUsedRecord(7) = False Then
                CheckBox7.Checked = True
                Exit Sub
            End If
            Me.txtIdent7.Enabled = False
            Me.txtIdent7.ReadOnly = True
            Me.txtlength7.Enabled = False
            Me.Button7.Enabled = False
        End If

    End Sub

#End Region

#Region " ツールバー・キー操作 "

    ''' <summary>
    ''' Closes the form, asking first only when ChangeFlg is set.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' ChangeFlg is set only after a layout editor has been opened, and it is cleared by a
        ' successful save or a cancel.
        If ChangeFlg = True Then
            If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
            Else
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub

    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick

        Try
            ' Button index 0 saves and index 1 cancels. Any other index does nothing.
            Select Case ToolBar2.Buttons.IndexOf(e.Button)
                Case 0  '保存
                    If MsgBox("設定を保存してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                    Else
                        Exit Sub
                    End If

                    ' setRecordInfo copies the screen into oxml and accepts the changes before
                    ' SaveRecordInfo writes the file. If either step fails, it shows its own
                    ' message and the save stops.
                    If setRecordInfo() = False Then : Exit Sub : End If   '値のセット

                    If SaveRecordInfo() = False Then : Exit Sub : End If  '保存処理

                    MsgBox("保存が完了しました", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, Me.Text)
                Case 1  '取消
                    If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", _
                        MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then

                        ' Cancel rebuilds oxml from the user file, which drops unsaved edits made
                        ' here and in the layout editors. The record boxes are locked again as in
                        ' OnLoad.
                        If setFixInputInfo() Then ChangeFlg = False
                        ' CheckBox5 is left out of this list because the next line applies the
                        ' same SHI rule that OnLoad uses.
                        For Each no As Integer In New Integer() {1, 2, 3, 4, 6, 7}
                            CType(cllCtl("CheckBox" & no.ToString), CheckBox).Enabled = False
                        Next
                        If Not (DataKey = "SHI" AndAlso (Info.CHAIN_MODE = 22001 OrElse Info.CHAIN_MODE = 24001)) Then CheckBox5.Enabled = False

                    Else
                        Exit Sub
                    End If
            End Select
        Catch ex As Exception

            MsgBox("画面の処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
             MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, DISPLAY_NAME)
            ' After any exception during save or cancel, the form is disposed.
            Me.Dispose()
        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     全保存項目に対して、入力された情報を格納します。</summary>
    ''' <returns>登録成否</returns>
    ''' -----------------------------------------------------------------------------
    Private Function setRecordInfo() As Boolean

        Dim wRecDr As DataRow

        Try
            Dim parShift As Boolean = False

            oxml.setFixBasicRecordLength(txtBasicLength.Text) '基本レコード長
            oxml.setFixBasicIdentStartByte(txtIdentStart.Text) '識別子開始バイト
            oxml.setFixBasicIdentByte(txtIdentLength.Text) '識別子バイト数
            oxml.setFixBasicCrlf(cboCR.Text) '改行コード

            '--- レコード情報
            For pre As Integer = 1 To 7

                ' The record row is looked up by its number as text.
                If oxml.getRecordInfoDr(wRecDr, pre.ToString) = False Then
                    MsgBox("登録処理に失敗しました" & vbCrLf & "レコード情報が設定されていませんでした", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Me.Text)
                    Return False
                End If

                oxml.setRecordInfoNo(wRecDr, pre)
                oxml.setRecordInfoIdent(wRecDr, CType(cllCtl("txtIdent" & pre.ToString), WeldeVio.IT2EXCtextBox).Text)
                oxml.setRecordInfoName(wRecDr, CType(cllCtl("txtRecordName" & pre.ToString), WeldeVio.IT2EXCtextBox).Text)
                oxml.setRecordInfoLength(wRecDr, CType(cllCtl("txtlength" & pre.ToString), WeldeVio.IT2EXCtextBox).Text)
                ' The use flag is stored as "1" or "0", and setFixInputInfo reads any value above
                ' zero as used.
                If CType(cllCtl("CheckBox" & pre.ToString), CheckBox).Checked Then
                    oxml.setRecordInfoUserUsed(wRecDr, "1")
                Else
                    oxml.setRecordInfoUserUsed(wRecDr, "0")
                End If
            Next

            ' Runs only after every row is written. Button_Click relies on this before it opens a
            ' detail dialog.
            oxml.setAcceptChanges()

            Return True

        Catch ex As Exception

            MsgBox("値のセットに失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' ChangeFlg is cleared only when setSave returns without throwing.
    ''' </summary>
    Private Function SaveRecordInfo() As Boolean

        Try
            oxml.setSave()
            Me.ChangeFlg = False

            Return True
        Catch ex As Exception

            MsgBox("保存に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)

            Return False

        End Try
    End Function

    ''' <summary>
    ''' Whenever the basic length or the identifier length changes, the limits are derived again and
    ''' every record length is reset to the basic length. For example, typing 256 makes all seven
    ''' txtlengthN show 256 and allow up to 256. An exception, such as CDec failing on an empty
    ''' basic length, is swallowed so typing can continue, and the rows after the failing one are
    ''' left unchanged.
    ''' </summary>
    Private Sub txtRecInfo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            For jj As Integer = 1 To 7
                CType(cllCtl("txtIdent" & jj.ToString), WeldeVio.IT2EXCtextBox).MaxLength = txtIdentLength.ValueText
                CType(cllCtl("txtlength" & jj.ToString), WeldeVio.IT2EXCtextBox).MaxValue = CDec(txtBasicLength.Text)
                CType(cllCtl("txtlength" & jj.ToString), WeldeVio.IT2EXCtextBox).Text = txtBasicLength.Text
            Next jj

        Catch ex As Exception
            'エラーでも後続処理を進める
        End Try
    End Sub


    ''' <summary>
    ''' Pushes the screen values into oxml first, so the detail dialog sees the current lengths and
    ''' identifiers. If that push fails, no dialog opens. Button3, for example, gives record 3.
    ''' ChangeFlg is set once the dialog closes, whatever happened inside it.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If setRecordInfo() = False Then Exit Sub
            Dim ii As Integer = CInt(CType(sender, Button).Name.Substring(CType(sender, Button).Name.Length - 1))
            ' The dialog gets the shared oxml, so its edits persist only through this form's save.
            Dim recoDetails As New FrmV7MapSetFixOutDetails(Info, DataKey, IOxml, oxml, ii)

            recoDetails.ShowDialog()
            recoDetails.Dispose()

            ChangeFlg = True

        Catch ex As Exception

            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)


        End Try

    End Sub

#End Region

#Region " ファンクションキー処理 "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     フォームに対して行ったキーボード プリプロセスを実行します。</summary>
    ''' <param name="msg">
    ''' 実行するウィンドウ メッセージを表す System.Windows.Forms.Message ではない形式の System.Windows.Forms.Message 参照
    ''' であり、ユーザーが押したキーを表します。
    ''' </param>
    ''' <param name="keyData">
    ''' 処理するキーを表す System.Windows.Forms.Keys 値のうちの 1 つ。
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Try
            Me.KeyPreview = False

            Select Case keyData
                Case Keys.F4 'ブランク

                    Return True
                Case Keys.F5 'ブランク

                    Return True
                Case Keys.F6 'ブランク

                    Return True
                Case Keys.F10 'ブランク

                    Return True
                ' F12 closes through ToolBar1, with its unsaved-edit prompt.
                Case Keys.F12 '終了
                    ToolBar1_ButtonClick(ToolBar1, Nothing)
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select

        Catch ex As Exception
            MsgBox("画面処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function

#End Region '/* ProcessCmdKey */

End Class

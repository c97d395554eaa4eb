' Edits the fixed-length output layout for one data kind: a base record length, an identifier
' start byte and length, a line-end choice, and seven record rows, each with an identifier, name,
' length and used flag. OnLoad finds the definition row for DataKey through clsInOutXml.
' setFixInputInfo then loads the user copy of the layout file into the clsOutputXml held in oxml
' and fills the screen. Only after that are the length and button handlers attached. oxml is the
' shared state: setRecordInfo copies screen values into it, each row's detail dialog receives the
' same instance, and the save toolbar button writes it out. ChangeFlg records whether a detail
' dialog was opened since the last save or reload, and blnReloading suppresses the clear prompt
' while checkboxes are set from the file.
Partial Public Class frmMapSetOutStruct

#Region "定数定義"
    ''' <summary>
    ''' Shared session information used across the form: database control, chain and user codes, the
    ''' chain XML directory, the OEM flag and the history logger.
    ''' </summary>
    Private Info As IT2ShareInfo.clsShareInfo

    ''' <summary>
    ''' Screen controller built in OnLoad from the screen definition file; it supplies the title and
    ''' applies font and OEM styling.
    ''' </summary>
    Private scr As GarleDex.clsScreenCtl

    ''' <summary>
    ''' Combined with DIR_CHAIN_XML in OnLoad to locate the screen definition file
    ''' DISP_MapSetFix.xml.
    ''' </summary>
    Private Const DISPLAY_ID As String = "DISP_MapSetFix"

    '画面タイトル
    Dim DISPLAY_NAME As String = "MapSetFix"
    '入出力定義情報ＸＭＬファイル操作クラス
    Private IOxml As clsInOutXml
    'データ種別
    Private dataName As String
    ''' <summary>
    ''' Set to the fixed text 出力 in OnLoad, shown in txtCtg and in the window title.
    ''' </summary>
    Private DataTypeName As String

    ''' <summary>
    ''' Path of the editable layout file; it is created by copying InputDefFile when missing, and it
    ''' is the file oxml is built from.
    ''' </summary>
    Private InputUsrFile As String
    ''' <summary>
    ''' Default layout file, used only as the copy source when the user file does not exist yet.
    ''' </summary>
    Private InputDefFile As String

    ''' <summary>
    ''' Definition row for DataKey, filled by getInOutDefineDr and then used to get the data name
    ''' and both layout file names.
    ''' </summary>
    Private IoDr As DataRow

    ''' <summary>
    ''' ProcType and InOutType are the keys passed with DataKey to getInOutDefineDr to pick the
    ''' output definition row.
    ''' </summary>
    Dim ProcType As Integer = 1    '１．辞書から設定
    Dim DataType As Integer = 1    '１．レイアウト出力
    Dim InOutType As Integer = 2   '２．出力

    ''' <summary>
    ''' In-memory layout document; setFixInputInfo replaces it on every load or cancel, and each
    ''' detail dialog works on this same instance.
    ''' </summary>
    Dim oxml As clsOutputXml


    ''' <summary>
    ''' Key of the data kind being edited; the value PTB raises the length limits in OnLoad, and the
    ''' key is passed on to the detail dialog.
    ''' </summary>
    Private DataKey As String
    ''' <summary>
    ''' Set True only after a detail dialog closes and reset by a successful save or cancel; while
    ''' True, the close button asks before discarding.
    ''' </summary>
    Private ChangeFlg As Boolean = False
    ''' <summary>
    ''' True only while setFixInputInfo unchecks a row's box, so that setNotUsedRecord returns at
    ''' once instead of prompting and clearing details.
    ''' </summary>
    Private blnReloading As Boolean = False '読込中フラグ

    ''' <summary>
    ''' Controls of grp2 keyed by Name, so row n's controls are found as txtIdent n, txtRecordName
    ''' n, txtlength n and CheckBox n; a lookup of an absent name throws.
    ''' </summary>
    Private cllCtl As Collection
#End Region

    ''' <summary>
    ''' Only stores the shared info and the data key; all screen setup waits for OnLoad, so both
    ''' must be valid before the form is shown.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String)
        MyBase.New()

        '=========================================================================
        '  Method  名 ： Sub New()
        '  Description： メンバ変数に初期値を代入します。
        '  Parameter： なし
        '  Return値  ： なし
        '  備考      ：
        '=========================================================================

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Info = paraInfo
        DataKey = paraDataKey
    End Sub

#Region "Load"
    ''' <summary>
    ''' Prepares the screen before raising Load; a missing I/O definition file closes the form and
    ''' exits before MyBase.OnLoad, so Load handlers run only after that file was read.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Try

            '画面情報取得
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            If Info.SYSTEM_OEM_FLG = 1 Then
                '2007/11/02　ＯＥＭ対応時の継承用追加
                'ＯＥＭ用の画像設定
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
                ' In OEM mode the toolbar switches to oemImageList and the close button shows its
                ' first image.
                ToolBar1.ImageList = oemImageList

                ToolBarButton1.ImageIndex = 0
                '2007/11/02　ＯＥＭ対応時の継承用追加　ここまで

            End If

            '入出力定義情報ＸＭＬファイル操作クラスインスタンス化
            IOxml = New clsInOutXml
            If IOxml.initReadXml(Info.DIR_CHAIN_XML) = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "入出力定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If

            '固定長取込設定情報背景色設定
            txtlength1.ReadOnly = True
            txtlength2.ReadOnly = True
            txtlength3.ReadOnly = True
            txtlength4.ReadOnly = True
            txtlength5.ReadOnly = True
            txtlength6.ReadOnly = True
            txtlength7.ReadOnly = True

            ' 出力XML情報行取得
            IOxml.getInOutDefineDr(IoDr, DataKey, ProcType, InOutType)

            'データ名取得
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "出力"
            txtCtg.Text = DataTypeName
            txtKind.Text = dataName

            'タイトル設定
            Me.Text = scr.getMyTitle & "【" & dataName & "】【" & DataTypeName & "】"
            ' From here on, message boxes show the full title: the screen title followed by
            ' 【dataName】【出力】.
            DISPLAY_NAME = Me.Text

            ' The base OnLoad raises the Load event only after the title has been built.
            MyBase.OnLoad(e)

            'フォントの変更

            scr.setSimpleObjectProperty(lblKind)
            scr.setSimpleObjectProperty(lblCtg)

            ' For PTB, the base box and all seven length boxes accept up to 9999. setFixInputInfo
            ' then resets MaxValue of txtlength1 to txtlength6 to the loaded base length, so on
            ' first load 9999 remains only for txtBasicLength and txtlength7.
            If DataKey = "PTB" Then
                txtBasicLength.MaxValue = 9999
                txtlength1.MaxValue = 9999
                txtlength2.MaxValue = 9999
                txtlength3.MaxValue = 9999
                txtlength4.MaxValue = 9999
                txtlength5.MaxValue = 9999
                txtlength6.MaxValue = 9999
                txtlength7.MaxValue = 9999
            End If

            '固定長入力情報設定処理
            If setFixInputInfo() = False Then
                ' setFixInputInfo has already shown its own message; disposing here ends the form
                ' and also skips makeHandle and the history entry.
                Me.Dispose()
                Exit Sub
            End If


            'ハンドル設定
            makeHandle()

            Info.setProcHistory(Me.Text, "画面表示", IT2History.HISTORY_BUTTON.OTHER)
        Catch ex As Exception

            ' Any exception during loading is shown with its stack trace, logged as an error, and
            ' the form is closed.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)

            Info.setProcHistory(Me.Text, "処理エラー", IT2History.HISTORY_BUTTON.EXCEPT)

            Me.Close()

        End Try

    End Sub

#End Region

#Region " ハンドル設定 "

    ''' <summary>
    ''' Attaches the length handler to the base length and identifier length boxes, and routes all
    ''' seven detail buttons to Button_Click, which reads the row number from the button name.
    ''' OnLoad is the only caller, so each handler is attached once.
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
            AddHandler Button7.Click, AddressOf Button_Click

        Catch ex As Exception

        End Try
    End Function

#End Region

#Region "固定長入力定義情報取込み処理（setFixMoveInputInfo）"

    '''--------------------------------------------------------------------------------
    Private Function setFixInputInfo() As Boolean

        Dim drsRecInfo() As DataRow
        Dim recInfoNo As Integer

        ' Resolves both layout paths from IoDr, loads the user file into oxml and fills the basic
        ' fields and the record rows. On a missing file or missing record info it shows a message,
        ' closes the form and returns False; on any other exception it only shows the message and
        ' returns False.
        Try
            '出力情報ディレクトリより、定義ファイル存在チェック
            InputDefFile = System.IO.Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            InputUsrFile = System.IO.Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataUsrFixFile(IoDr))

            ' On first use the default file is copied to the user file, so edits never touch
            ' InputDefFile; an existing user file is kept as it is.
            If System.IO.File.Exists(InputUsrFile) = False Then
                System.IO.File.Copy(InputDefFile, InputUsrFile)
            End If

            oxml = New clsOutputXml(InputUsrFile)
            If oxml.initOutputXml() = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "入力定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            '基本情報設定
            txtBasicLength.Text = oxml.getFixBasicRecordLength()
            txtIdentStart.Text = oxml.getFixBasicIdentStartByte()
            txtIdentLength.Text = oxml.getFixBasicIdentByte()
            cboCR.Text = oxml.getFixBasicCrlf()

            'レコード情報設定
            cllCtl = New Collection
            ' The Collection is rebuilt on every call, so a cancel reload does not add duplicate
            ' keys to the old one.
            For Each ctl As Object In grp2.Controls
                cllCtl.Add(ctl, ctl.Name)
            Next

            'レコード情報取得
            If oxml.getRecordInfoDrAry(drsRecInfo) = False Then
                MsgBox("画面の作成に失敗しました" & vbCrLf & "入力定義ファイル内にレコード情報が定義されていませんでした")
                Me.Close()
                Return False
            End If

            ' Each row is placed on screen by its stored record number, not its position in the
            ' array. For example, a row numbered 3 fills txtIdent3, txtRecordName3, txtlength3 and
            ' CheckBox3; a number outside 1 to 7 makes the lookup throw, and the catch returns
            ' False.
            For rowNum As Integer = 0 To drsRecInfo.Length - 1

                recInfoNo = oxml.getRecordInfoNo(drsRecInfo(rowNum))
                '識別子情報設定
                CType(cllCtl("txtIdent" & recInfoNo.ToString), WeldeVio.IT2EXCtextBox).Text = oxml.getRecordInfoIdent(drsRecInfo(rowNum))
                'レコード名設定
                CType(cllCtl("txtRecordName" & recInfoNo.ToString), WeldeVio.IT2EXCtextBox).Text = oxml.getRecordInfoName(drsRecInfo(rowNum))
                'レコード長設定
                CType(cllCtl("txtlength" & recInfoNo.ToString), WeldeVio.IT2EXCtextBox).Text = oxml.getRecordInfoLength(drsRecInfo(rowNum))
                'ユーザー使用有無設定
                If oxml.getRecordInfoUserUsed(drsRecInfo(rowNum)) > 0 Then
                    CType(cllCtl("CheckBox" & recInfoNo.ToString), System.Windows.Forms.CheckBox).Checked = True
                Else
                    ' CheckedChanged fires only when the value actually changes; without this
                    ' guard, unchecking during load would ask to clear that row's details.
                    blnReloading = True
                    CType(cllCtl("CheckBox" & recInfoNo.ToString), System.Windows.Forms.CheckBox).Checked = False
                    blnReloading = False
                End If
                '必須使用フラグによるコントロール設定
                If oxml.getRecordInfoUsedMust(drsRecInfo(rowNum)) > 0 Then
                    ' A required record is disabled and forced to checked whatever its UserUsed
                    ' value, so it can never be turned off on screen.
                    CType(cllCtl("CheckBox" & recInfoNo.ToString), System.Windows.Forms.CheckBox).Enabled = False
                    CType(cllCtl("CheckBox" & recInfoNo.ToString), System.Windows.Forms.CheckBox).Checked = True
                Else
                    CType(cllCtl("CheckBox" & recInfoNo.ToString), System.Windows.Forms.CheckBox).Enabled = True
                End If
            Next

            ' Limits for rows 1 to 6 come from the loaded basic values. For example, an identifier
            ' length of 2 and a base length of 256 let txtIdent1 take 2 characters and txtlength1
            ' a value up to 256.
            For intDetailNumber As Integer = 1 To 6
                CType(cllCtl("txtIdent" & intDetailNumber.ToString), WeldeVio.IT2EXCtextBox).MaxLength = Convert.ToInt32(txtIdentLength.ValueText)
                CType(cllCtl("txtlength" & intDetailNumber.ToString), WeldeVio.IT2EXCtextBox).MaxValue = txtBasicLength.Text
            Next

            Return True

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Confirmation step for unchecking a row: True lets the caller disable the row, and False
    ''' makes it re-check the box. It returns True at once during a reload, False if the user
    ''' declines, and False after showing a message on an exception.
    ''' </summary>
    Private Function setNotUsedRecord(ByVal intRecNo As Integer) As Boolean

        Dim strRecName As String

        Try
            If blnReloading Then Return True

            ' Maps the record number to its name for the prompt; a number outside 1 to 7 leaves
            ' strRecName as Nothing.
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

            If MsgBox(strRecName & "の使用なしに設定します。" & vbCrLf & vbCrLf & _
                        "レイアウト情報はクリアされますが、よろしいですか？", _
                        MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                        Me.Text) <> MsgBoxResult.Yes Then
                Return False
            End If

            ' The row's layout details are cleared in oxml only after Yes; a cancel reload
            ' replaces oxml from the file and brings them back.
            oxml.setRecordDetailClear(intRecNo)

            Return True

        Catch ex As Exception
            MsgBox("処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Function
    ''' <summary>
    ''' Checking enables row 1's identifier, length box and detail button; unchecking asks
    ''' setNotUsedRecord and then either disables them or restores the check. CheckBox2 to CheckBox7
    ''' follow the same pattern for their rows.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then
            txtIdent1.Enabled = True
            txtIdent1.ReadOnly = False
            txtlength1.Enabled = True
            Button1.Enabled = True
        Else
            If setNotUsedRecord(1) = False Then
                ' Re-checking raises CheckedChanged again with Checked True, which re-enables the
                ' row; its details were not cleared.
                CheckBox1.Checked = True
            Else
                txtIdent1.Enabled = False
                txtIdent1.ReadOnly = True
                txtlength1.Enabled = False
                Button1.Enabled = False
            End If
        End If

    End Sub


    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged

        If CheckBox2.Checked = True Then
            txtIdent2.Enabled = True
            txtIdent2.ReadOnly = False
            txtlength2.Enabled = True
            Button2.Enabled = True
        Else
            If setNotUsedRecord(2) = False Then
                CheckBox2.Checked = True
            Else
                txtIdent2.Enabled = False
                txtIdent2.ReadOnly = True
                txtlength2.Enabled = False
                Button2.Enabled = False
            End If
        End If

    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged

        If CheckBox3.Checked = True Then
            txtIdent3.Enabled = True
            txtIdent3.ReadOnly = False
            txtlength3.Enabled = True
            Button3.Enabled = True
        Else
            If setNotUsedRecord(3) = False Then
                CheckBox3.Checked = True
            Else
                txtIdent3.Enabled = False
                txtIdent3.ReadOnly = True
                txtlength3.Enabled = False
                Button3.Enabled = False
            End If
        End If

    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged

        If CheckBox4.Checked = True Then
            txtIdent4.Enabled = True
            txtIdent4.ReadOnly = False
            txtlength4.Enabled = True
            Button4.Enabled = True
        Else
            If setNotUsedRecord(4) = False Then
                CheckBox4.Checked = True
            Else
                txtIdent4.Enabled = False
                txtIdent4.ReadOnly = True
                txtlength4.Enabled = False
                Button4.Enabled = False
            End If
        End If

    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged

        If CheckBox5.Checked = True Then
            txtIdent5.Enabled = True
            txtIdent5.ReadOnly = False
            txtlength5.Enabled = True
            Button5.Enabled = True
        Else
            If setNotUsedRecord(5) = False Then
                CheckBox5.Checked = True
            Else
                txtIdent5.Enabled = False
                txtIdent5.ReadOnly = True
                txtlength5.Enabled = False
                Button5.Enabled = False
            End If
        End If

    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged

        If CheckBox6.Checked = True Then
            txtIdent6.Enabled = True
            txtIdent6.ReadOnly = False
            txtlength6.Enabled = True
            Button6.Enabled = True
        Else
            If setNotUsedRecord(6) = False Then
                CheckBox6.Checked = True
            Else
                txtIdent6.Enabled = False
                txtIdent6.ReadOnly = True
                txtlength6.Enabled = False
                Button6.Enabled = False
            End If
        End If

    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged

        If CheckBox7.Checked = True Then
            txtIdent7.Enabled = True
            txtIdent7.ReadOnly = False
            txtlength7.Enabled = True
            Button7.Enabled = True
        Else
            If setNotUsedRecord(7) = False Then
                CheckBox7.Checked = True
            Else
                txtIdent7.Enabled = False
                txtIdent7.ReadOnly = True
                txtlength7.Enabled = False
                Button7.Enabled = False
            End If
        End If

    End Sub

#End Region

#Region " 閉じるボタン押下処理 "

    ''' <summary>
    ''' Asks for confirmation only when ChangeFlg is set. Text typed directly into the boxes does
    ''' not set ChangeFlg, so such edits are discarded without a prompt.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        '=========================================================================
        '  Event   名 ： ToolBar1_ButtonClick
        '=========================================================================

        If ChangeFlg = True Then
            If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", _
                        MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                        Me.Text) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        Me.Close()

    End Sub
#End Region

#Region " ツールバー１ボタン押下処理 "

    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick

        '=========================================================================
        '  Event   名 ： ToolBar2_ButtonClick
        '=========================================================================
        Try

            ' The button's position decides the action: 0 saves and 1 cancels; any other index
            ' does nothing.
            Select Case ToolBar2.Buttons.IndexOf(e.Button)

                Case 0
                    '保存
                    If MsgBox("設定を保存してよろしいですか？", _
                                MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                Me.Text) <> MsgBoxResult.Yes Then
                        Exit Sub
                    End If
                    'レコード情報設定
                    If setRecordInfo() = False Then
                        Exit Sub
                    End If

                    If SaveRecordInfo() = False Then
                        Exit Sub
                    End If

                    MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)

                Case 1

                    ' Cancel asks every time, whatever ChangeFlg says.
                    If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", _
                                MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                Me.Text) <> MsgBoxResult.Yes Then
                        Exit Sub
                    End If

                    ' Cancel reloads from the user file, so anything not yet saved is dropped.
                    ' Setting the base length fires txtRecInfo_TextChanged, but the stored
                    ' record lengths are written after it and replace its values.
                    If setFixInputInfo() Then ChangeFlg = False

            End Select


        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            ' Any exception while saving or reloading disposes the form after the message.
            Me.Dispose()
        End Try

    End Sub

#End Region

#Region " レコード情報の設定 "

    ''' <summary>
    ''' Copies the basic fields and all seven rows from the screen into oxml, finding each record
    ''' row by its number. Save and Button_Click both call it first, so oxml matches the screen. It
    ''' fails with a message if any of rows 1 to 7 is missing.
    ''' </summary>
    Private Function setRecordInfo() As Boolean

        Dim drRecInfo As DataRow
        Try

            oxml.setFixBasicRecordLength(txtBasicLength.Text)
            oxml.setFixBasicIdentStartByte(txtIdentStart.Text)
            oxml.setFixBasicIdentByte(txtIdentLength.Text)
            oxml.setFixBasicCrlf(cboCR.Text)

            For i As Integer = 1 To 7


                If oxml.getRecordInfoDr(drRecInfo, i.ToString) = False Then
                    MsgBox("登録処理に失敗しました" & vbCrLf & "レコード情報が設定されていませんでした", MsgBoxStyle.Exclamation, Me.Text)
                    Return False
                End If

                '入力順序補正
                oxml.setRecordInfoNo(drRecInfo, i)
                oxml.setRecordInfoIdent(drRecInfo, CType(cllCtl("txtIdent" & i.ToString), WeldeVio.IT2EXCtextBox).Text)
                oxml.setRecordInfoName(drRecInfo, CType(cllCtl("txtRecordName" & i.ToString), WeldeVio.IT2EXCtextBox).Text)
                oxml.setRecordInfoLength(drRecInfo, CType(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).Text)
                ' The used flag is stored as the string 1 or 0; setFixInputInfo reads it back and
                ' treats any value above 0 as checked.
                If CType(cllCtl("CheckBox" & i.ToString), System.Windows.Forms.CheckBox).Checked Then
                    oxml.setRecordInfoUserUsed(drRecInfo, "1")
                Else
                    oxml.setRecordInfoUserUsed(drRecInfo, "0")
                End If
            Next
            oxml.setAcceptChanges()

            Return True
        Catch ex As Exception
            MsgBox("値のセットに失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes oxml through setSave and clears ChangeFlg only on success; on an exception the flag
    ''' stays set, and False suppresses the completion message.
    ''' </summary>
    Private Function SaveRecordInfo() As Boolean
        Try
            oxml.setSave()
            ChangeFlg = False

            Return True
        Catch ex As Exception
            MsgBox("保存に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try
    End Function


#End Region

#Region " レコード長入力欄サイズ設定 "

    ''' <summary>
    ''' Whenever the base length or identifier length changes, all seven rows are reset: identifier
    ''' boxes get MaxLength from the identifier length, and length boxes get both their limit and
    ''' their value from the base length. For example, typing 80 sets txtlength1 to txtlength7 to
    ''' 80, overwriting any per-row lengths.
    ''' </summary>
    Private Sub txtRecInfo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            For i As Integer = 1 To 7

                ' Any exception, such as a non-numeric identifier length reaching ToInt32, is
                ' swallowed, leaving the failing row and all later rows unchanged.
                CType(cllCtl("txtIdent" & i.ToString), WeldeVio.IT2EXCtextBox).MaxLength = Convert.ToInt32(txtIdentLength.ValueText)
                CType(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).MaxValue = txtBasicLength.Text
                CType(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).Text = txtBasicLength.Text
            Next

        Catch ex As Exception

        End Try

    End Sub

#End Region

    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ' The dialog receives this same oxml, so screen values are pushed into it first; if
            ' that fails, no dialog opens.
            If setRecordInfo() = False Then Exit Sub

            ' The row number is the last character of the button name, so Button4 gives 4; this
            ' works only for single-digit suffixes.
            Dim intDetailId As Integer = CInt(CType(sender, Button).Name.Substring(CType(sender, Button).Name.Length - 1))
            Dim frmOutDetails As frmMapSetFixOutDetails
            frmOutDetails = New frmMapSetFixOutDetails(Info, DataKey, IOxml, oxml, intDetailId)
            frmOutDetails.ShowDialog()
            frmOutDetails.Dispose()
            ' ChangeFlg is set however the dialog was closed, because its result is not checked.
            ChangeFlg = True

        Catch ex As Exception

            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub


End Class

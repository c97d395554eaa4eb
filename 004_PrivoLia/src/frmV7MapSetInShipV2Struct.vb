' Edits the fixed-length layout of one input data kind: up to seven record types, each with an
' identifier, a name, a length, a "used" checkbox and a button that opens the layout detail
' dialog. OnLoad resolves the definition through clsInOutXml, and setFixInputInfo loads the user
' copy of the input definition into ixml and fills the controls by numeric suffix. Edits flow back
' through setRecordInfo into the same ixml instance that the detail dialog also changes, and the
' save button writes it to disk. makeHandle attaches the change handlers only after the first
' fill, and ChangeFlg tracks unsaved work for the close prompt.
Imports IT2ShareInfo
Imports GarleDex
Imports System.IO
Imports System.Windows.Forms

Public Class FrmV7MapSetInShipV2Struct
    '共有情報
    Private Info As clsShareInfo
    ''' <summary>
    ''' Key passed to the input/output definition lookup in OnLoad and forwarded unchanged to the
    ''' detail form.
    ''' </summary>
    Private DataKey As String = String.Empty
    ''' <summary>
    ''' Built in OnLoad from the shared connection, chain and user codes; it supplies the title
    ''' prefix and styles the labels and OEM images.
    ''' </summary>
    Private scr As GarleDex.clsScreenCtl

    '画面ID（システム予約のため変更不可）
    Private Const DISPLAY_ID As String = "DISP_mapV7SetFixShipV2"
    '画面表示項目
    Dim DISPLAY_NAME As String = "MapSetFix"

    '手動作成クラス
    Private IOxml As clsInOutXml
    ''' <summary>
    ''' Single parsed copy of the user input definition; this form and the detail dialog both read
    ''' and write it, and setSave persists it.
    ''' </summary>
    Private ixml As clsInputXml

    ''' <summary>
    ''' Row of the input/output definition for DataKey; setFixInputInfo reads the definition and
    ''' user file names from it.
    ''' </summary>
    Dim IoDr As DataRow = Nothing
    ''' <summary>
    ''' Table whose first row's REC_NO column gives recRecordNo.
    ''' </summary>
    Private Const c_CSV_RECORD_USED As String = "CSV_RECORD_USED"
    Private Const c_REC_NO As String = "REC_NO"
    Private Const c_USED As String = "USED"

    ''' <summary>
    ''' The user file is the one loaded and saved; the definition file is only its template, copied
    ''' when the user file is absent.
    ''' </summary>
    Dim InputUsrFile As String = String.Empty
    Dim InputDefFile As String = String.Empty

    ''' <summary>
    ''' Set by checkbox changes and by returning from the detail dialog; cleared by a successful
    ''' save or reload. ToolBar1 asks before closing only while it is True.
    ''' </summary>
    Dim ChangeFlg As Boolean = False

    ''' <summary>
    ''' This is True while the form is refilled from the definition file.
    ''' </summary>
    Dim ReloadFlg As Boolean = False

    ''' <summary>
    ''' Children of grp2 keyed by control Name, so record number n reaches "txtIdent" &amp; n,
    ''' "txtRecordName" &amp; n, "txtlength" &amp; n, "CheckBox" &amp; n and "Button" &amp; n. It is
    ''' rebuilt on every fill.
    ''' </summary>
    Dim cllCtl As Collection = Nothing

    ''' <summary>
    ''' Record number read from CSV_RECORD_USED. Only this record's checkbox asks for confirmation
    ''' when unchecked, and only this record gets setRecordUseInfo on save. While it stays 0, no
    ''' "CheckBox0" exists, so no prompt appears.
    ''' </summary>
    Dim recRecordNo As Integer = 0

    ''' <summary>
    ''' paraInfo is kept for the form's lifetime; every path and history call goes through it.
    ''' </summary>
    Public Sub New(ByRef paraInfo As clsShareInfo, _
                   ByVal paraDataKey As String)
        MyBase.New()
        InitializeComponent()
        Info = paraInfo
        DataKey = paraDataKey
    End Sub

    'フォームがロードされたときに実行される
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Any exception here disposes the form after showing the message and logging an abnormal
        ' history entry.
        Try

            '共通情報取得
            Dim DataName As String = String.Empty
            Dim CategoryName As String = String.Empty

            'スクリーンコントロールクラスの初期化とXMLファイルの読み込み
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            ' initScreen must run before getMyTitle, setOEMProperty and setSimpleObjectProperty,
            ' because all of them use what it loads.
            scr.initScreen(Path.Combine(Info.DIR_CHAIN_XML, "DISP_mapV7SetFixShipV2.xml"))

            '画面表示設定（OEM）
            If Info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Panel1)
                'OEM設定の共通項目（スクリーンコントロールを使用しない項目）
                Me.ToolBar1.ImageList = oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            ' 入出力定義書XML読み込み
            IOxml = New clsInOutXml
            ' Without the input/output definition nothing else can be resolved, so the form closes
            ' before IoDr is requested.
            If Not IOxml.initReadXml(Info.DIR_CHAIN_XML) Then
                MsgBox("画面起動に失敗しました" & vbCrLf _
                     & "入出力定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If
            ' タイトル、項目名等を入出力定義オブジェクトから取得
            '   入出力定義へのアクセス用Drを取得
            IOxml.getInOutDefineDr(IoDr, DataKey, 1, 1)
            '   データ名称を取得
            DataName = IOxml.getDataName(IoDr)
            'カテゴリ名を取得
            CategoryName = "入力"
            ' 入出力項目
            txtCtg.Text = CategoryName
            txtKind.Text = DataName


            '画面タイトルのセット
            Me.Text = scr.getMyTitle() & "【" & DataName & "】【" & CategoryName & "】"
            ' From here on, message boxes that use DISPLAY_NAME carry the full title with data and
            ' category names.
            DISPLAY_NAME = Me.Text


            ' The base Load event is raised after the title is set but before the grid is filled.
            MyBase.OnLoad(e)
            'オブジェクト設定
            scr.setSimpleObjectProperty(lblKind)
            scr.setSimpleObjectProperty(lblCtg)

            'グリッドの設定と初期表示
            If Not setFixInputInfo() Then
                ' A failed fill disposes the form; setFixInputInfo has already shown its own
                ' message.
                Me.Dispose()
                Exit Sub
            End If

            ' 見出し部の設定
            Me.txtIdentStart.ReadOnly = True
            Me.txtIdentLength.ReadOnly = True
            Me.txtIdentStart.BackColor = Color.Gainsboro
            Me.txtIdentLength.BackColor = Color.Gainsboro
            Me.txtlength1.ReadOnly = True
            Me.txtlength2.ReadOnly = True
            Me.txtlength3.ReadOnly = True
            Me.txtlength4.ReadOnly = True
            Me.txtlength5.ReadOnly = True
            Me.txtlength6.ReadOnly = True
            Me.txtlength7.ReadOnly = True

            ' Records 3, 6 and 7 can never be toggled by the user, whatever the definition says.
            Me.CheckBox3.Enabled = False
            Me.CheckBox6.Enabled = False
            Me.CheckBox7.Enabled = False

            '各種不要な処理の取消（イベントの再定義）
            makeHandle()

            '操作履歴の登録
            Info.setProcHistory(Me.Text, "画面表示", enumProcType.START)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf _
                & ex.Message & vbCrLf _
                & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Info.setProcHistory(Me.Text, "処理エラー", enumProcType.abnormal)
            Me.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Attaching these handlers after setFixInputInfo keeps the initial fill from firing
    ''' CheckBox_Changed or txtRecInfo_TextChanged, so ChangeFlg starts False. Any exception is
    ''' discarded and the function returns its default value.
    ''' </summary>
    Private Function makeHandle() As Boolean
        Try
            ' テキストボックスのイベント再定義
            AddHandler txtBasicLength.TextChanged, AddressOf txtRecInfo_TextChanged
            AddHandler txtIdentLength.TextChanged, AddressOf txtRecInfo_TextChanged

            ' ボタンのイベント再定義
            AddHandler Button1.Click, AddressOf Button_Click
            AddHandler Button2.Click, AddressOf Button_Click
            AddHandler Button3.Click, AddressOf Button_Click
            AddHandler Button4.Click, AddressOf Button_Click
            AddHandler Button5.Click, AddressOf Button_Click
            AddHandler Button6.Click, AddressOf Button_Click
            AddHandler Button7.Click, AddressOf Button_Click

            AddHandler CheckBox1.CheckedChanged, AddressOf CheckBox_Changed
            AddHandler CheckBox2.CheckedChanged, AddressOf CheckBox_Changed
            AddHandler CheckBox3.CheckedChanged, AddressOf CheckBox_Changed
            AddHandler CheckBox4.CheckedChanged, AddressOf CheckBox_Changed
            AddHandler CheckBox5.CheckedChanged, AddressOf CheckBox_Changed
            AddHandler CheckBox6.CheckedChanged, AddressOf CheckBox_Changed
            AddHandler CheckBox7.CheckedChanged, AddressOf CheckBox_Changed

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns False after showing a message when the file cannot be read or has no record rows. On
    ''' the cancel path it runs again with handlers attached, and ReloadFlg keeps the uncheck prompt
    ''' away.
    ''' </summary>
    Private Function setFixInputInfo() As Boolean
        Try
            'TextBoxグルーピング用
            Dim recInfo As DataRow() = Nothing

            '現在編集中のレコードNo
            Dim recNo As Integer = 0


            ' Both file names come from the definition row and are resolved under the chain XML
            ' directory.
            InputDefFile = Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            InputUsrFile = Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataUsrFixFile(IoDr))
            ' First use creates the user file as a copy of the definition file; later loads keep
            ' the user's edits.
            If Not File.Exists(InputUsrFile) Then
                File.Copy(InputDefFile, InputUsrFile)
            End If

            ixml = New clsInputXml(InputUsrFile)

            ' On failure the form closes here and also returns False, so the caller's Dispose
            ' follows.
            If Not ixml.initInputXml Then
                MsgBox("画面起動に失敗しました" & vbCrLf _
                     & "入力定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            '基本情報
            Me.txtBasicLength.Text = ixml.getFixBasicRecordLength
            Me.txtIdentStart.Text = ixml.getFixBasicIdentStartByte
            Me.txtIdentLength.Text = ixml.getFixBasicIdentByte
            Me.cboCR.Text = ixml.getFixBasicCrlf

            'ファイル構造部
            cllCtl = New Collection
            ' Keys are control names, so a missing suffix later makes the indexer throw, and the
            ' Catch below reports it.
            For Each objCtl In Me.grp2.Controls
                cllCtl.Add(objCtl, objCtl.Name)
            Next

            Dim myDs As New DataSet
            myDs = ixml.MyDs.Copy
            ' Works on a copy of ixml's DataSet, so reading the used-record table does not touch
            ' ixml.
            GetUseRecordInfo(myDs)
            ' レコード数分ループ
            If Not ixml.getRecordInfoDrAry(recInfo) Then
                MsgBox("画面の作成に失敗しました" & vbCrLf _
                     & "入力定義ファイル内にレコード情報が定義されていませんでした", MsgBoxStyle.OkOnly)
                Me.Close()
                Return False
            End If
            ' Each record row picks its controls by its record number, not by its position. For
            ' example, a row numbered 4 fills txtIdent4, txtRecordName4, txtlength4, CheckBox4 and
            ' Button4. Because the basic length was set before this loop, the per-record lengths
            ' written here win over those copied by txtRecInfo_TextChanged during a reload.
            For i As Integer = 0 To recInfo.Length - 1
                recNo = ixml.getRecordInfoNo(recInfo(i))
                ' コントロールオブジェクト取得（添字で判断）
                '識別子
                CType(cllCtl("txtIdent" & recNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoIdent(recInfo(i))
                'レコード名
                CType(cllCtl("txtRecordName" & recNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoName(recInfo(i))
                'レコード長
                CType(cllCtl("txtlength" & recNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoLength(recInfo(i))

                ' A mandatory record is forced to "used" and locked, so the user can edit its
                ' identifier and layout but cannot turn it off.
                If ixml.getRecordInfoUsedMust(recInfo(i)) > 0 Then
                    CType(cllCtl("CheckBox" & recNo.ToString), CheckBox).Checked = True
                    CType(cllCtl("CheckBox" & recNo.ToString), CheckBox).Enabled = False
                    CType(cllCtl("Button" & recNo.ToString), Button).Enabled = True

                    CType(cllCtl("txtIdent" & recNo.ToString), WeldeVio.IT2EXCtextBox).Enabled = True
                    ' The identifier may hold at most as many characters as the identifier byte
                    ' count in the header.
                    CType(cllCtl("txtIdent" & recNo.ToString), WeldeVio.IT2EXCtextBox).MaxLength = txtIdentLength.ValueText
                Else
                    CType(cllCtl("CheckBox" & recNo.ToString), CheckBox).Enabled = True
                    ' For optional records, the user-used flag alone decides between the enabled
                    ' state and the fully disabled state.
                    If ixml.getRecordInfoUserUsed(recInfo(i)) > 0 Then
                        CType(cllCtl("CheckBox" & recNo.ToString), CheckBox).Checked = True
                        CType(cllCtl("Button" & recNo.ToString), Button).Enabled = True
                        CType(cllCtl("txtIdent" & recNo.ToString), WeldeVio.IT2EXCtextBox).Enabled = True
                        CType(cllCtl("txtIdent" & recNo.ToString), WeldeVio.IT2EXCtextBox).MaxLength = txtIdentLength.ValueText
                    Else
                        CType(cllCtl("CheckBox" & recNo.ToString), CheckBox).Checked = False
                        CType(cllCtl("Button" & recNo.ToString), Button).Enabled = False
                        CType(cllCtl("txtIdent" & recNo.ToString), WeldeVio.IT2EXCtextBox).Enabled = False
                    End If
                End If

            Next
            ' Repeated after the loop, because the optional branch above enables every checkbox,
            ' including 3, 6 and 7.
            Me.CheckBox3.Enabled = False
            Me.CheckBox6.Enabled = False
            Me.CheckBox7.Enabled = False
            Return True
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf _
                 & ex.Message & vbCrLf _
                 & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up the record's display name by number (1 to 7; other numbers give an empty name) and
    ''' returns True only when the user confirms turning it off.
    ''' </summary>
    Private Function setNotUsedRecord(ByVal intRecNo As Integer) As Boolean
        Try
            Dim strRecName As String = String.Empty

            Select Case intRecNo
                Case 1
                    strRecName = Me.txtRecordName1.Text
                Case 2
                    strRecName = Me.txtRecordName2.Text
                Case 3
                    strRecName = Me.txtRecordName3.Text
                Case 4
                    strRecName = Me.txtRecordName4.Text
                Case 5
                    strRecName = Me.txtRecordName5.Text
                Case 6
                    strRecName = Me.txtRecordName6.Text
                Case 7
                    strRecName = Me.txtRecordName7.Text
            End Select

            If MsgBox(strRecName & "の使用なしに設定します。" & vbCrLf & vbCrLf _
                   & "レイアウト情報はクリアされますが、よろしいですか？", _
                   MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            ' The message is shown and the function returns its default False, so the caller
            ' reverts the checkbox.
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Mirrors a checkbox into the identifier box and the layout button with the same suffix.
    ''' Unchecking the recRecordNo record first asks setNotUsedRecord, except while ReloadFlg is
    ''' set.
    ''' </summary>
    Private Sub CheckBox_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim tmpCb As CheckBox = CType(sender, CheckBox)
            ' The suffix is one character, which matches CheckBox1 to CheckBox7.
            Dim tmpBtnNo As String = Strings.Right(tmpCb.Name, 1)
            Dim tmpFlg As Boolean = tmpCb.Checked

            Dim cb As CheckBox = Nothing
            If cllCtl.Contains("CheckBox" & recRecordNo.ToString) Then
                cb = CType(cllCtl("CheckBox" & recRecordNo.ToString), CheckBox)
            End If
            'コントロールオブジェクト取得（添字で判断）
            If tmpFlg = False AndAlso Not ReloadFlg Then
                ' The prompt appears only for the checkbox whose name matches recRecordNo; the
                ' other records toggle silently.
                If cb IsNot Nothing AndAlso tmpCb.Name = cb.Name Then
                    If Not setNotUsedRecord(recRecordNo) Then
                        ' Restoring the check raises this handler again with Checked True, and
                        ' that call re-enables the row and sets ChangeFlg.
                        tmpCb.Checked = Not tmpCb.Checked
                        Exit Sub
                    End If
                End If
            End If

            ' Disabling also makes the box read-only, so an unused record's identifier cannot be
            ' typed into even if it is re-enabled elsewhere.
            CType(cllCtl("txtIdent" & tmpBtnNo), WeldeVio.IT2EXCtextBox).Enabled = tmpFlg
            CType(cllCtl("txtIdent" & tmpBtnNo), WeldeVio.IT2EXCtextBox).ReadOnly = Not tmpFlg
            CType(cllCtl("Button" & tmpBtnNo), Button).Enabled = tmpFlg
            ChangeFlg = True
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
                   ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' ToolBarクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        ' Any failure in save or reload disposes the form after the message.
        Try
            Select Case ToolBar2.Buttons.IndexOf(e.Button)
                Case 0
                    ' 保存
                    If MsgBox("設定を保存してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                        ' Order matters: required-column check first, then copying the controls
                        ' into ixml, then writing the file. A False from any step stops the chain
                        ' after that step's own message.
                        If Not setCheck() Then Exit Sub
                        If Not setRecordInfo() Then Exit Sub
                        If Not SaveRecordInfo() Then Exit Sub
                        MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)
                    Else
                        Exit Sub
                    End If
                Case 1
                    ' 取消
                    If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                        ' 定義ファイルから再表示
                        ReloadFlg = True
                        ' Refills from the user file. ChangeFlg is cleared only on success, which
                        ' also undoes the True set by handlers that fired during the refill.
                        If setFixInputInfo() Then ChangeFlg = False
                        ReloadFlg = False
                    Else
                        Exit Sub
                    End If
            End Select
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
                   ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' ToolBarクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Closes at once when nothing has changed. Otherwise it closes only on a Yes answer.
        If ChangeFlg Then
            If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
            Else
                Exit Sub
            End If
        End If
        Me.Close()

    End Sub

    ''' <summary>
    ''' Copies the header fields and all seven record rows from the controls into ixml and then
    ''' accepts the changes. It fails with a message if any record number from 1 to 7 has no row.
    ''' </summary>
    Private Function setRecordInfo() As Boolean
        Try
            Dim fixInfoDr As DataRow = Nothing

            ' 基本情報
            ixml.setFixBasicRecordLength(txtBasicLength.Text)
            ixml.setFixBasicIdentStartByte(txtIdentStart.Text)
            ixml.setFixBasicIdentByte(txtIdentLength.Text)
            ixml.setFixBasicCrlf(cboCR.Text)

            ' レコード情報
            For i As Integer = 1 To 7
                ' The row is found by record number as text, so the definition must hold rows
                ' numbered 1 through 7.
                If ixml.getRecordInfoDr(fixInfoDr, i.ToString) Then
                    ixml.setRecordInfoNo(fixInfoDr, i)
                    ixml.setRecordInfoIdent(fixInfoDr, CType(cllCtl("txtIdent" & i.ToString), WeldeVio.IT2EXCtextBox).Text)
                    ixml.setRecordInfoName(fixInfoDr, CType(cllCtl("txtRecordName" & i.ToString), WeldeVio.IT2EXCtextBox).Text)
                    ixml.setRecordInfoLength(fixInfoDr, CType(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).Text)
                    '使用有無
                    If CType(cllCtl("CheckBox" & i.ToString), CheckBox).Checked Then
                        ixml.setRecordInfoUserUsed(fixInfoDr, "1")

                        ' Matches only when i equals recRecordNo. For example, with recRecordNo 2,
                        ' only record 2 also gets setRecordUseInfo with 1 or 0.
                        Select Case i
                            Case recRecordNo
                                ixml.setRecordUseInfo(recRecordNo, 1)
                        End Select
                    Else
                        ixml.setRecordInfoUserUsed(fixInfoDr, "0")
                        Select Case i
                            Case recRecordNo
                                ixml.setRecordUseInfo(recRecordNo, 0)
                        End Select
                    End If
                Else
                    MsgBox("登録処理に失敗しました" & vbCrLf _
                   & "レコード情報が設定されていませんでした", MsgBoxStyle.Exclamation, Me.Text)
                    Return False
                End If
            Next
            ' Accepting the changes here makes the current values the baseline that setSave writes
            ' and the detail dialog sees.
            ixml.setAcceptChanges()
            Return True
        Catch ex As Exception
            MsgBox("値のセットに失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Every CSV column number that ixml marks as mandatory must appear among the columns assigned
    ''' in the record details. The first one missing stops the save.
    ''' </summary>
    Private Function setCheck() As Boolean
        Try
            Dim csvList As New ArrayList
            Dim mustList As New ArrayList
            Dim InputInfoDr As DataRow = Nothing

            ' Collects the CSV numbers already used by record detail rows.
            ixml.getRecordDetailSetCsvNoList(csvList)

            mustList = ixml.getMustCsvNo

            For i As Integer = 0 To mustList.Count - 1
                If Not csvList.Contains(mustList(i)) Then
                    ' When the missing number has no column row, the message shows the bare
                    ' number, because no item name is available.
                    If Not ixml.getColumnDataRow(InputInfoDr, mustList(i)) Then
                        MsgBox(mustList(i), MsgBoxStyle.Exclamation, Me.Text)
                        Return (False)
                    Else
                        MsgBox(ixml.getItemName(InputInfoDr) & "は必須項目です。" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                        Return (False)
                    End If
                End If
            Next

            Return (True)
        Catch ex As Exception
            MsgBox("保存に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes ixml to the user file and clears ChangeFlg only when setSave did not throw.
    ''' </summary>
    Private Function SaveRecordInfo() As Boolean
        Try
            ixml.setSave()
            Me.ChangeFlg = False
            Return True
        Catch ex As Exception
            MsgBox("保存に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' テキストが変更された場合、ボディへ設定する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtRecInfo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Editing the basic length copies it into all seven record length boxes, and editing the
        ' identifier length sets every identifier box's MaxLength. An exception stops the loop,
        ' leaving the remaining rows unchanged.
        Try
            For i As Integer = 1 To 7
                ' オブジェクト取得（添字で判断）
                ' 識別子、レコード長
                CType(cllCtl("txtIdent" & i.ToString), WeldeVio.IT2EXCtextBox).MaxLength = txtIdentLength.ValueText
                CType(cllCtl("txtlength" & i.ToString), WeldeVio.IT2EXCtextBox).Text = txtBasicLength.Text
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' レイアウト編集ボタンの操作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the layout detail dialog for one record and marks the form changed after it
        ' closes, whether or not anything was edited.
        Try
            Dim tmpBtn As Button = CType(sender, Button)
            ' Takes the last character of the button name, so Button1 to Button7 map to records 1
            ' to 7.
            Dim tmpBtnNo As Integer = CInt(tmpBtn.Name.Substring(tmpBtn.Name.Length - 1))
            'フォーム表示前に、すべての項目を設定する
            If Not setRecordInfo() Then Exit Sub

            ' The dialog receives the same ixml instance, so setRecordInfo first pushes the
            ' current header and record values into it.
            Dim f As New frmV7MapSetFixInShipV2Details(Info, DataKey, IOxml, ixml, tmpBtnNo)
            f.ShowDialog()
            f.Dispose()
            ChangeFlg = True
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & _
                   ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Sets recRecordNo from REC_NO in the first row of CSV_RECORD_USED. If the row cannot be read,
    ''' the catch returns False and recRecordNo keeps its previous value.
    ''' </summary>
    Private Function GetUseRecordInfo(ByVal ixmlInfoDs As DataSet) As Boolean
        Try
            Dim iRet As Integer = 0
            Dim recInfoDr As DataRow() = Nothing
            ' Select with no filter returns every row of the table.
            recInfoDr = ixmlInfoDs.Tables.Item(c_CSV_RECORD_USED).Select
            If IsNothing(recInfoDr) Then
                Exit Function
            End If
            ' A REC_NO that does not parse as an integer leaves iRet at 0, which disables the
            ' prompt and the use-info update.
            Integer.TryParse(recInfoDr(0).Item(c_REC_NO), iRet)
            recRecordNo = iRet
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' このフォームの動作を制御するメソッド
    ''' </summary>
    ''' <param name="msg">Windows メッセージ。このパラメータを直接操作しないでください。</param>
    ''' <param name="keyData">処理する必要があるキー。</param>
    ''' <returns>メッセージを処理した場合は True。それ以外の場合は False。</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessCmdKey( _
        ByRef msg As System.Windows.Forms.Message, _
        ByVal keyData As System.Windows.Forms.Keys _
    ) As Boolean
        ' KeyPreview is switched off while the key is handled and restored in Finally, even after
        ' an exception.
        Try
            'キープレビューを無効に
            Me.KeyPreview = False
            '押されたキーで分類
            Select Case keyData
                '＜機能＞
                Case Keys.F4
                    '登録ボタンが押されたとき
                    Return (True)

                ' F4, F5, F6 and F10 are consumed without any action, so they never reach the
                ' focused control.
                Case Keys.F5
                    '訂正ボタンが押されたとき
                    Return (True)

                Case Keys.F6
                    '削除ボタンが押されたとき
                    Return (True)

                Case Keys.F10
                    '条件クリアボタンが押されたとき
                    Return (True)

                ' F12 closes through the toolbar close button, with its unsaved-changes prompt.
                Case Keys.F12
                    '画面を閉じる
                    ToolBar1_ButtonClick(ToolBar1, Nothing)
                    ' Passing Nothing as the event arguments works because ToolBar1_ButtonClick
                    ' never reads e.
                    Return (True)
                ' Other keys get the standard handling.
                Case Else
                    'Returnを押してタブで移動
                    Return (MyBase.ProcessCmdKey(msg, keyData))

            End Select

        Catch ex As Exception
            ' After the message, the function ends without a Return, so it reports the key as not
            ' handled.
            MsgBox("画面処理に失敗しました" & vbCrLf _
                & ex.Message & vbCrLf _
                & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            'キープレビューを有効に
            Me.KeyPreview = True
        End Try
    End Function

End Class

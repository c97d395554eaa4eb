' A form that copies received data files to a user-chosen output path. Loading the form builds the
' screen, restores the last output path from a settings XML and fills the data-type combo.
' Choosing a data type fills the received-date combo from the names of files in a per-user receive
' directory. The output button validates the input and copies each matching file, retrying on
' failure. On closing, the output path is saved only if an output run was started. SEL_DATA_ID and
' FILES_DIR_PATH are shared state: they are set during initialisation and selection and then read
' by the file-listing and copy steps.
Imports System.IO

Public Class FrmV7PSTNDataOutput
    ''' <summary>
    ''' Immutable ID/NAME pair used as the items of both combos; the property names must match the
    ''' ValueMember "ID" and DisplayMember "NAME" strings set on the combos.
    ''' </summary>
    Public Class ComboListMember
        ''' <summary>表示値</summary>
        Private localID As String = String.Empty
        ''' <summary>表示名称</summary>
        Private localName As String = String.Empty

        ''' <summary>コンストラクタ</summary>
        ''' <param name="paraID"></param>
        ''' <param name="paraNAME"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal paraID As String, ByVal paraNAME As String)
            localID = paraID
            localName = paraNAME
        End Sub

        ''' <summary>
        ''' 表示値
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ID() As String
            Get
                Return localID
            End Get
        End Property

        ''' <summary>
        ''' 表示名称
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property NAME() As String
            Get
                Return localName
            End Get
        End Property
    End Class

    ''' <summary>共有情報クラス</summary>
    Private Info As IT2ShareInfo.clsShareInfo
    ''' <summary>画面制御クラス</summary>
    Private scr As GarleDex.clsScreenCtl
    'ファイル登録情報ＸＭＬ書き込み用
    Private clsCommFile As NorlaTix.clsCommFileXML
    ''' <summary>画面ID</summary>
    Private Const DISPLAY_ID As String = "DISP_FrmV7PSTNDataOutput"
    ''' <summary>画面状態保持用ＸＭＬ</summary>
    Public GnXml As WeldeVio.clsGeneralXml
    ''' <summary>パラメータＸＭＬファイル名</summary>
    Public GnSetFile As String = "GN_DATA_OUTPUT_DISPSET.xml"
    ''' <summary>データ種情報テーブル</summary>
    Private htDataIDInfo As WeldeVio.IT2EXHashTable
    ''' <summary>選択されたデータID</summary>
    Private SEL_DATA_ID As String = String.Empty
    ''' <summary>受信データファイルの格納場所</summary>
    Private FILES_DIR_PATH As String = String.Empty
    ''' <summary>ファイル出力処理が何らかの形で行われた</summary>
    Private DataOutFlg As Boolean = False

    ''' <summary>
    ''' The shared info is stored before InitializeComponent, so it is already available when the
    ''' Load handler runs MakeInitDisplay.
    ''' </summary>
    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo)
        Info = prmInfo
        InitializeComponent()
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' フォームロード時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmV7PSTNDataOutput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' MakeInitDisplay catches its own exceptions and disposes the form, so this catch only
        ' sees exceptions thrown outside that method's own handler.
        Try
            '初期データを表示する
            MakeInitDisplay()

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' 画面の初期表示を行います
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub MakeInitDisplay()
        ' The steps run in a fixed order. Controls are styled first. The selection handler is
        ' detached before the data-type combo gets its DataSource and reattached only at the end.
        ' This keeps binding the list from firing cboWhere1_SelectedIndexChanged before
        ' FILES_DIR_PATH is set.
        Try
            ' 画面制御クラスの初期化
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            ' 画面XMLの設定（既にXMLファイルをロードしている場合、再度ロードしない）
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, "DISP_FrmV7PSTNDataOutput.xml"))
            ' タイトル設定
            Me.Text = scr.getMyTitle()

            ' スタイル設定
            scr.setSimpleObjectProperty(gpConditions)
            scr.setSimpleObjectProperty(lblWhere1)
            scr.setSimpleObjectProperty(lblWhere2)
            scr.setSimpleObjectProperty(cboWhere1)
            scr.setSimpleObjectProperty(cboWhere2)
            scr.setSimpleObjectProperty(lblPath)
            scr.setSimpleObjectProperty(txtOutPath)

            ' スタイル設定以降に実施
            RemoveHandler cboWhere1.SelectedIndexChanged, AddressOf cboWhere1_SelectedIndexChanged

            'セーブファイルクラス設定
            GnXml = New WeldeVio.clsGeneralXml(Path.Combine(Info.DIR_CHAIN_XML, GnSetFile))
            ' The settings XML is initialised here, before getSetFileInfo reads the previous
            ' output path from it.
            GnXml.initWriteXml()

            '前回の設定の読み込み
            getSetFileInfo()

            'ファイル定義情報格納テーブル設定
            clsCommFile = New NorlaTix.clsCommFileXML(Info)
            ' initSetXML runs before setDataIDCombo, because that method reads the data-type list
            ' from this object.
            clsCommFile.initSetXML()
            'コンボボックス設定
            setDataIDCombo()
            ' The date combo stays disabled until a data type with at least one dated file is
            ' chosen.
            cboWhere2.Enabled = False

            'その他処理

            SEL_DATA_ID = String.Empty
            ' Per-user receive folder, the chain XML directory plus "receive\" plus USER_CODE;
            ' both file-listing steps search only here.
            FILES_DIR_PATH = Path.Combine(Info.DIR_CHAIN_XML, "receive\" & Info.USER_CODE)

            ' コントロール操作時のイベント処理登録
            AddHandler cboWhere1.SelectedIndexChanged, AddressOf cboWhere1_SelectedIndexChanged

            ' 処理履歴
            Info.setProcHistory(Me.Text, "画面開始", 0)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' データ種情報コンボセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setDataIDCombo()
        Try
            ' コンボボックスに設定する値を保持するリスト
            Dim comboList As New List(Of ComboListMember)
            ' This new table is replaced on the next step by the table returned from
            ' getDataTypeList(0).
            htDataIDInfo = New WeldeVio.IT2EXHashTable()

            'データ種格納テーブル作成
            htDataIDInfo = clsCommFile.getDataTypeList(0)
            ' With no data types the method returns before clearing or binding, so the combo keeps
            ' whatever it had.
            If htDataIDInfo.Count = 0 Then
                Return
            End If
            cboWhere1.Items.Clear()
            ' A blank entry with an empty ID is put first (index 0); choosing it makes SEL_DATA_ID
            ' empty and clears the date combo.
            comboList.Add(New ComboListMember(String.Empty, String.Empty))
            Dim key As String
            For Each key In htDataIDInfo.Keys
                comboList.Add(New ComboListMember(key, htDataIDInfo.Item(key)))
            Next
            cboWhere1.DataSource = comboList
            cboWhere1.ValueMember = "ID"
            cboWhere1.DisplayMember = "NAME"

        Catch ex As Exception
            Throw New Exception("データ種コンボボックスリストの取得に失敗しました。" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 受信日時情報コンボセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setRecDateCombo()
        Try
            ' コンボボックスに設定する値を保持するリスト
            Dim comboList As New List(Of ComboListMember)
            Dim htDateList As New WeldeVio.IT2EXHashTable()
            Dim chkDate As String = String.Empty
            Dim geneTxt As String = String.Empty
            Dim dataDate As DateTime = Nothing

            ' A missing receive folder ends the method before the combo is cleared, so the date
            ' combo is left as it was.
            If Not System.IO.Directory.Exists(FILES_DIR_PATH) Then
                'ディレクトリが存在しなければ処理終了
                Return
            End If

            ' Only files whose names start with the selected data ID are listed. The sorted full
            ' paths put same-folder names in ascending string order.
            Dim strFiles() As String = System.IO.Directory.GetFiles(FILES_DIR_PATH, SEL_DATA_ID & "*")
            Array.Sort(strFiles)

            'コンボクリア
            cboWhere2.DataSource = Nothing
            cboWhere2.Items.Clear()

            ' Files are walked in ascending order and the list is reversed afterwards, so the
            ' combo shows the newest timestamps first.
            For Each fileName As String In strFiles
                ' The first 19 characters of the file name form the key. Characters 6–19 are read
                ' as yyyyMMddHHmmss, so a key "XXXXXyyyyMMddHHmmss" is shown as "yyyy/MM/dd
                ' HH:mm:ss".
                chkDate = Microsoft.VisualBasic.Mid(Path.GetFileNameWithoutExtension(fileName), 1, 19)
                ' htDateList removes duplicates, so several files sharing one 19-character prefix
                ' give a single combo entry.
                If Not htDateList.ContainsKey(chkDate) Then
                    geneTxt = Microsoft.VisualBasic.Mid(chkDate, 6, 4) & "/" + Microsoft.VisualBasic.Mid(chkDate, 10, 2) & "/" & _
                    Microsoft.VisualBasic.Mid(chkDate, 12, 2) & " " & Microsoft.VisualBasic.Mid(chkDate, 14, 2) & ":" & _
                    Microsoft.VisualBasic.Mid(chkDate, 16, 2) & ":" + Microsoft.VisualBasic.Mid(chkDate, 18, 2)
                    ' A name shorter than six characters makes every Mid call return empty,
                    ' leaving only the separators "// ::"; such names are skipped.
                    If Not geneTxt.Equals("// ::") Then
                        ' TryParse drops names whose digits do not form a valid date and time;
                        ' dataDate itself is used only for this test.
                        If DateTime.TryParse(geneTxt, dataDate) Then
                            comboList.Add(New ComboListMember(chkDate, geneTxt))
                            htDateList.Add(chkDate, geneTxt)
                        End If
                    End If
                End If
            Next
            'リストの順番を逆に
            comboList.Reverse()
            'コンボへの追加
            cboWhere2.DataSource = comboList
            cboWhere2.ValueMember = "ID"
            cboWhere2.DisplayMember = "NAME"

        Catch ex As Exception
            Throw New Exception("受信日時コンボボックスリストの取得に失敗しました。" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' データ種コンボ選択時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboWhere1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWhere1.SelectedIndexChanged
        Try
            If cboWhere1.SelectedIndex = -1 OrElse cboWhere1.SelectedIndex = 0 Then
                SEL_DATA_ID = String.Empty
            End If
            ' The blank first entry's value is an empty ID, so choosing it gives an empty
            ' SEL_DATA_ID here.
            SEL_DATA_ID = cboWhere1.SelectedValue.ToString
            If SEL_DATA_ID.Equals(String.Empty) Then
                '受信日コンボクリア
                cboWhere2.DataSource = Nothing
                cboWhere2.Items.Clear()
            Else
                setRecDateCombo()
            End If
            ' The date combo is enabled only when it has entries. It is left unselected so the
            ' user must pick one, which btnOutput checks through cboWhere2.Text.
            If cboWhere2.Items.Count > 0 Then
                'データが存在する場合
                cboWhere2.Enabled = True
                cboWhere2.SelectedIndex = -1
            Else
                cboWhere2.Enabled = False
            End If
        Catch ex As Exception
            MsgBox("受信日時コンボボックスリストの取得に失敗しました。" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' 出力処理開始ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutput.Click
        Try
            Dim strFiles() As String = Nothing
            Dim srcDate As String = String.Empty
            Dim destDir As String = String.Empty
            Dim destFile As String = String.Empty
            Dim destExt As String = String.Empty
            Dim destFileName As String = String.Empty
            Dim seqNo As Integer = 1
            Dim comText As String = String.Empty
            Dim fexistFileName As String = String.Empty

            ' Input is validated in order: a data type is chosen, a date is chosen, a path is
            ' entered, the path is not an existing directory, and its parent folder exists. Each
            ' failure shows a warning and stops.
            If cboWhere1.Text.Equals(String.Empty) Then
                MsgBox("データ種が選択されていません。", MsgBoxStyle.Exclamation, Text)
                Exit Sub
            End If
            If cboWhere2.Text.Equals(String.Empty) Then
                MsgBox("受信日時が選択されていません。", MsgBoxStyle.Exclamation, Text)
                Exit Sub
            End If
            If txtOutPath.Text.Trim.Equals(String.Empty) Then
                MsgBox("出力ファイルパスが入力／選択されていません。", MsgBoxStyle.Exclamation, Text)
                Exit Sub
            End If
            If Directory.Exists(txtOutPath.Text) Then
                MsgBox("指定したファイル名はディレクトリとして存在します", MsgBoxStyle.Exclamation, Text)
                Exit Sub
            End If
            If Not Directory.Exists(Path.GetDirectoryName(txtOutPath.Text)) Then
                MsgBox("指定したパスは存在しません", MsgBoxStyle.Exclamation, Text)
                Exit Sub
            End If
            ' The selected value is the 19-character key, and every file starting with it is
            ' copied; files received in the same second share the key.
            srcDate = cboWhere2.SelectedValue.ToString
            destDir = Path.GetDirectoryName(txtOutPath.Text.Trim)
            destFile = Path.GetFileNameWithoutExtension(txtOutPath.Text.Trim)
            destExt = Path.GetExtension(txtOutPath.Text.Trim)

            '受信したファイル名を取得
            strFiles = System.IO.Directory.GetFiles(FILES_DIR_PATH, srcDate & "*")
            Array.Sort(strFiles)
            ' With one match, the file is written to the exact path given. With several matches, a
            ' sequence number is inserted before the extension: out.csv with three files gives
            ' out1.csv, out2.csv and out3.csv.
            If strFiles.Length = 1 Then
                '受信日時が秒粒度なのでほぼないが同じ秒に２回データが届いていた場合は１件のみに
                If File.Exists(txtOutPath.Text.Trim) Then
                    '出力ファイル名をチェックし同一名が存在して上書きしない場合には出力を行わない
                    If Not MsgBox("出力するファイルは既に存在します。" & vbCrLf & "上書きしてもよろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                        Exit Sub
                    End If
                End If
            Else
                ' 複数ファイルある場合
                ' 受信日時が同一のファイルが複数件ある場合
                ' 出力するファイル名のチェック
                fexistFileName = String.Empty
                ' 出力ファイルを作成する
                For Each strFile As String In strFiles
                    ' The first pass builds the same numbered names as the copy loop, only to
                    ' gather the names that already exist into one overwrite prompt.
                    destFileName = destFile & seqNo.ToString & destExt
                    If File.Exists(Path.Combine(destDir, destFileName)) Then
                        fexistFileName = fexistFileName & IIf(fexistFileName.Equals(String.Empty), String.Empty, vbCrLf) & destFileName
                    End If
                    seqNo = seqNo + 1
                Next
                '出力ファイルが存在するケース
                If Not fexistFileName.Equals(String.Empty) Then
                    If Not MsgBox("出力するファイルは既に存在します。" & vbCrLf & "上書きしてもよろしいですか？" & vbCrLf & "既に存在するファイル：" & vbCrLf & fexistFileName, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                        Exit Sub
                    End If
                End If
            End If
            ' The flag is set once validation and the overwrite prompts pass, before any copy, so
            ' the path is saved on close even if a copy later fails.
            DataOutFlg = True
            ' seqNo is reset because the check loop above advanced it.
            seqNo = 1
            comText = "出力フォルダ：" & destDir
            For Each strFile As String In strFiles
                If strFiles.Length = 1 Then
                    ' ファイルが１つの場合
                    destFileName = destFile & destExt
                Else
                    ' ファイルが複数の場合
                    destFileName = destFile & seqNo.ToString & destExt
                End If
                ' Overwrite is passed as True because the user has already confirmed overwriting.
                ' On a failed copy the run stops: files copied so far stay in place and no
                ' completion message is shown.
                If procFileCopy(strFile, Path.Combine(destDir, destFileName), True) Then
                    comText = comText & vbCrLf & "出力ファイル" & seqNo & "：" & destFileName
                    seqNo = seqNo + 1
                Else
                    '失敗
                    Exit Sub
                End If
            Next
            ' With no matching files both loops do nothing, and this completion message still
            ' appears, listing only the output folder.
            MsgBox("ファイル出力が完了しました。" & vbCrLf & comText, MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            MsgBox("ファイル出力処理にて例外エラー発生" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' ファイル毎のコピー処理
    ''' </summary>
    ''' <param name="sourceFilePath">コピー元ファイル名</param>
    ''' <param name="destFilePath">コピー先ファイル名</param>
    ''' <param name="overwriteFlag">上書きフラグ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function procFileCopy(ByVal sourceFilePath As String, ByVal destFilePath As String, ByVal overwriteFlag As Boolean) As Boolean
        ' A failed copy is retried up to four times: one second after the first failure, then
        ' three seconds after each later one. That is five attempts and about ten seconds of
        ' waiting on the UI thread before the error is shown and False is returned.
        Try
            Dim reTryCnt As Integer = 0
            While True
                Try
                    File.Copy(sourceFilePath, destFilePath, overwriteFlag)
                    Exit While
                Catch ex As Exception
                    reTryCnt = reTryCnt + 1
                    If reTryCnt <= 4 Then
                        '５回までリトライ
                        If reTryCnt = 1 Then
                            System.Threading.Thread.Sleep(1000)
                        Else
                            System.Threading.Thread.Sleep(3000)
                        End If
                    Else
                        MsgBox("ファイルコピー処理にて例外エラー発生。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "ファイルコピー処理例外エラー")
                        Return False
                    End If
                End Try
            End While
            Return True
        Catch ex As Exception
            MsgBox("ファイルコピー処理にて例外エラー発生。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "ファイルコピー処理例外エラー")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 出力ファイル選択用LINKボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try
            ' The dialog starts from the current path. The dialog result is not checked, so after
            ' Cancel the seeded file name is copied back unchanged.
            If txtOutPath.Text <> String.Empty Then
                SaveFileDialog1.FileName = txtOutPath.Text
            End If

            SaveFileDialog1.ShowDialog()

            If SaveFileDialog1.FileName <> String.Empty Then
                txtOutPath.Text = SaveFileDialog1.FileName
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 画面終了処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick
        Try
            ' 画面を閉じる
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 画面クローズ時（ただの画面終了）
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The output path is written back only after at least one output run; the closing entry is
        ' recorded in the process history either way.
        Try
            If DataOutFlg Then
                '一回でも出力処理が行われた
                setSetFileInfo()
            End If
            'ログ
            Info.setProcHistory(Me.Text, "画面終了", 0)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 出力したファイル名を保存
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setSetFileInfo()
        Try
            ' The trimmed path is stored under the user code with the same keys that
            ' getSetFileInfo reads, and xmlFileMake then writes the settings file.
            GnXml.setEditValue(Info.USER_CODE, "FILE_OUTPUT", "OUT_FILE", txtOutPath.Text.Trim)
            GnXml.xmlFileMake()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 前回処理のファイル名が存在する場合取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub getSetFileInfo()
        Try
            Dim getVal As String = String.Empty

            ' An empty value leaves the path box blank; otherwise the last saved path is restored.
            getVal = GnXml.getValue(Info.USER_CODE, "FILE_OUTPUT", "OUT_FILE")
            If getVal = String.Empty Then
                txtOutPath.Text = String.Empty
            Else
                txtOutPath.Text = getVal
            End If

        Catch ex As Exception

        End Try
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview is turned off while the key is handled and turned back on in Finally,
            ' whether or not an exception occurred.
            Me.KeyPreview = False
            Select Case keyData
                ' F12 closes the form and returns True, so the key is consumed. Other keys go to
                ' the base handler. After an exception the function returns the default False.
                Case Keys.F12
                    KEY_F12_Press()
                    Return True
                Case Else

            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)

        Finally
            Me.KeyPreview = True
        End Try
    End Function

    ''' <summary>F12（閉じるボタン）押下時</summary>
    ''' <remarks></remarks>
    Private Sub KEY_F12_Press()
        '画面を閉じる
        Me.Close()

    End Sub
End Class

' Runs the support form's tabs: checking a backup set against the installed chains, turning debug
' logging on and off, extracting and splitting or rejoining database files, and filling the
' basic-information tab. Logging state is held only by whether the log settings XML exists under
' the support directory's bin2 folder. Start writes that file, stop deletes it, and getLogStatus
' re-reads that fact after each to set the buttons. The check reads the single *_ExpCheck.xml in
' the chosen folder, lists its ChainInfo tables in a combo box and compares them with the
' installed-chain combo in both directions to pick one status. dispInfo fills the install path and
' version labels that dispLog later tests against strGetErr, and the long database jobs disable
' TabControl1 while they run.
Imports System.IO
Imports System.Xml
Imports System.Data

Partial Public Class FrmSupport
    Inherits System.Windows.Forms.Form

    '分割対象バイト数
    Private Const strDiviBytes As Integer = 3000000

    '日付
    Private strDateNow As String

    'デスクトップ
    Private strDeskTopPath As String               '[getDeskTopPath]

    'tab[ログ調査]
    Private strMyPath As String                   'サポートディレクトリ
    ''' <summary>
    ''' Joined directly onto strMyPath; the start and stop handlers refuse to touch the log settings
    ''' when this folder is missing.
    ''' </summary>
    Private Const strbin2Path As String = "\bin2"            'サポートフォルダにある備品構成管理ディレクトリ
    ''' <summary>
    ''' Its presence alone is the logging-on flag: getLogStatus checks only File.Exists on strMyPath
    ''' plus this path, btnStartLog_Click writes it and btnStopLog_Click deletes it.
    ''' </summary>
    Private Const strLogXmlPath As String = "\bin2\IT2log.xml"            'log設定ファイル
    ''' <summary>
    ''' Suffix of the data file that must sit beside the check XML; the six-character prefix of the
    ''' check XML name goes in front, so prefix 123456 gives 123456_ExpData.
    ''' </summary>
    Private Const strExpData As String = "_ExpData"

    'tab[データ調査]
    Private strMdbPath As String
    ''' <summary>
    ''' Compared against strDefault in dispLog; when equal the log output box falls back to the
    ''' desktop path, otherwise this folder must exist or the log buttons are disabled.
    ''' </summary>
    Private strLogPath As String

    '確認開始
    Private Function readCheckXml() As Boolean

        ' Returns True whenever a status 0 to 4 is reached, including the NG cases, so True means
        ' the check ran rather than that it passed; each Exit Try leaves without a Return, giving
        ' the Boolean default False, and an exception also yields False.
        Try
            '退避情報XML解析用変数
            Dim dsExpCheckXml As New DataSet()        'XML登録用データセット
            ' Suffix for the ChainInfo0, ChainInfo1, ... table names, read in that order.
            Dim introuping As Integer = 0             'カウンタ
            Dim dirInfoFile As String                 'XML名称用変数
            Dim dirInfoCount As Integer = 0           '退避ファイル数計算用変数
            Dim dirInfo As String                     '退避ファイルXML入力場所のファイル格納用変数
            ' Reused for each outer item in the chain comparisons: set when a match is found,
            ' cleared before the next item.
            Dim lockCnt As Boolean = False            'フラグ
            Dim strImpDate As String                  '退避日付
            Dim strImpFileName As String              '復元ファイル名
            ' The comparisons never assign 9, so it survives only when the backup lists no chain
            ' and nothing is installed, which reaches Case Else.
            Dim Status As Integer = 9                 'ステータス

            'XMLファイル検索
            dirInfo = txtCheckFileOutPath.Text & "\*_ExpCheck.xml"
            ' Dir with a wildcard returns the first matching file name or an empty string, so
            ' empty means no check XML is in the folder.
            If Dir(dirInfo) = String.Empty Then
                MsgBox("退避ファイルが存在しません" & vbCrLf & _
                       "退避ファイル入力場所を確認してください" & vbCrLf & vbCrLf & txtCheckFileOutPath.Text _
                       , MsgBoxStyle.Exclamation, "PC移行ツール")
                Exit Try
            End If
            ' Dir with the pattern starts the search and Dir() with no argument returns the next
            ' match, so this loop counts every match; exactly one is required because the name
            ' prefix of that one file selects the data file.
            dirInfoFile = Dir(dirInfo)
            Do While dirInfoFile <> String.Empty
                Dim attributes As FileAttribute
                attributes = GetAttr(txtCheckFileOutPath.Text & "\" & dirInfoFile) And 0
                dirInfoFile = Dir()
                dirInfoCount += 1
            Loop
            If dirInfoCount <> 1 Then
                MsgBox("異なる日付に取得した退避ファイルが複数存在します" & vbCrLf & _
                       "退避ファイル入力場所には同一の日付に取得した退避ファイルのみを置いてください" & vbCrLf & vbCrLf & txtCheckFileOutPath.Text _
                       , MsgBoxStyle.Exclamation, "PC移行ツール")
                Exit Try
            End If

            'ファイル名より日付を取得
            strImpDate = Dir(dirInfo).ToString().Substring(0, 6)

            'データベースの存在確認
            If File.Exists(txtCheckFileOutPath.Text & "\" & strImpDate & strExpData) = False Then
                ' The expected data file is the first six characters of the check XML name plus
                ' _ExpData; for 123456_ExpCheck.xml that is 123456_ExpData in the same folder. The
                ' pattern guarantees at least 13 characters, so the Substring cannot run short.
                MsgBox("必要な退避ファイルが存在しません" & vbCrLf & _
                       "退避ファイル入力場所に下記ファイルが存在することを確認してください" & vbCrLf & vbCrLf & (txtCheckFileOutPath.Text & "\" & strImpDate & strExpData) _
                       , MsgBoxStyle.Exclamation, "PC移行ツール")
                Exit Try
            End If

            'コンボボックスのクリア
            cboImpChain.Items.Clear()

            'XMLの読み込み
            dsExpCheckXml.ReadXml(txtCheckFileOutPath.Text & "\" & Dir(dirInfo))

            '基本情報の表示
            lblImpDate.Text = dsExpCheckXml.Tables("BaseInfo").Rows(0)("WriteDate")
            lblImpVer.Text = dsExpCheckXml.Tables("BaseInfo").Rows(0)("Version")
            strImpFileName = dsExpCheckXml.Tables("BaseInfo").Rows(0)("FileName")
            ' Values come from the first BaseInfo row; a missing table or column throws to the
            ' outer Catch, while any blank value ends the check as 確認エラー before chains are listed.
            If lblImpDate.Text.Trim = String.Empty Or lblImpVer.Text.Trim = String.Empty Or strImpFileName = String.Empty Then
                MsgBox("確認処理に失敗しました", MsgBoxStyle.Exclamation, "PC移行ツール")
                lblCheckResult.Text = "確認エラー"
                lblCheckDetail.Text = String.Empty
                Exit Try
            End If

            ' Reads ChainInfo0, ChainInfo1, ... until a lookup fails: Tables returns Nothing for a
            ' missing name, so .Rows throws and the Catch ends the loop. Each entry becomes
            ' Code:Name, e.g. Code 12 and Name X give 12:X, and must match the installed combo's
            ' text exactly after Trim.
            Do
                Try
                    '会計名称コードの表示
                    cboImpChain.Items.Add(dsExpCheckXml.Tables("ChainInfo" & introuping).Rows(0)("Code") & ":" & dsExpCheckXml.Tables("ChainInfo" & introuping).Rows(0)("Name"))

                    introuping += 1
                Catch
                    Exit Do
                End Try
            Loop

            ' With no chains read, nothing is selected and the combo's enabled state is not
            ' changed here.
            If cboImpChain.Items.Count <> 0 Then
                cboImpChain.Enabled = True
                'インストールチェーンの選択
                cboImpChain.SelectedIndex = 0
            End If

            'インストールチェーンの存在確認
            If lblNowVer.Text.Trim() = lblImpVer.Text.Trim() Then       '同一バージョンの場合
                Dim intFor1 As Integer
                Dim intFor2 As Integer
                ' Every imported chain must appear in the installed list: the first one missing
                ' sets Status 2 and stops, otherwise each match leaves Status 0.
                For intFor1 = 0 To cboImpChain.Items.Count - 1
                    For intFor2 = 0 To cboInstallChain.Items.Count - 1
                        If cboImpChain.Items.Item(intFor1).ToString().Trim() = cboInstallChain.Items.Item(intFor2).ToString().Trim() Then
                            lockCnt = True
                            Exit For
                        End If
                    Next
                    If lockCnt = False Then     '退避バージョンのパターンファイル全てがインストールされていない場合
                        Status = 2
                        Exit For
                    Else
                        ' Cleared so the next imported chain starts unmatched.
                        lockCnt = False
                        Status = 0
                    End If
                Next
            Else
                Dim intFor1 As Integer
                Dim intFor2 As Integer
                ' Same scan for a backup from a different version: 3 when a chain is missing, 1
                ' when all are present and an upgrade is needed after restoring.
                For intFor1 = 0 To cboImpChain.Items.Count - 1
                    For intFor2 = 0 To cboInstallChain.Items.Count - 1
                        If cboImpChain.Items.Item(intFor1).ToString().Trim() = cboInstallChain.Items.Item(intFor2).ToString().Trim() Then
                            lockCnt = True
                            Exit For
                        End If
                    Next
                    If lockCnt = False Then     '退避バージョンのパターンファイル全てがインストールされていない場合
                        Status = 3
                        Exit For
                    Else
                        lockCnt = False
                        Status = 1
                    End If
                Next
            End If

            '現在チェーンのパターンファイル確認用ロックカウンタのクリア
            lockCnt = False

            '現在チェーンが退避チェーンに存在しているかどうかを確認
            Dim intFor3 As Integer
            Dim intFor4 As Integer
            ' Reverse check: every installed chain must also be in the backup, and the first extra
            ' one sets Status 4, overriding any 0 to 3 from above. If the backup listed no chains
            ' the inner loop never runs, so any installed chain gives 4.
            For intFor3 = 0 To cboInstallChain.Items.Count - 1
                For intFor4 = 0 To cboImpChain.Items.Count - 1
                    If cboInstallChain.Items.Item(intFor3).ToString().Trim() = cboImpChain.Items.Item(intFor4).ToString().Trim() Then
                        lockCnt = True
                        Exit For
                    End If
                Next
                If lockCnt = False Then     '現在チェーンのパターンファイルが退避チェーンに存在しない場合
                    Status = 4
                    Exit For
                Else
                    lockCnt = False
                End If
            Next

            ' Example: same version, backup lists A and B, only A installed; the first scan stops
            ' at B with 2, the reverse scan finds A in the backup, so 2 stands.
            Select Case Status
                Case 0
                    MsgBox("確認が完了しました" & vbCrLf & "復元開始ボタンより復元を開始してください", MsgBoxStyle.Information, "PC移行ツール")
                    lblCheckResult.Text = "確認OK"
                    lblCheckDetail.Text = String.Empty
                    ' Appends the BaseInfo file name to whatever the restore path box already
                    ' holds; only the OK cases 0 and 1 do this.
                    txtImpFileOutPath.Text = txtImpFileOutPath.Text & "\" & strImpFileName
                Case 1
                    MsgBox("確認が完了しました" & vbCrLf & _
                           "復元開始ボタンより復元を開始してください" & vbCrLf & vbCrLf & _
                           "退避ファイルが現バージョンと異なるため、" & vbCrLf & _
                           "復元後、トップ画面にあるバージョンボタンよりバージョンアップを行ってください", MsgBoxStyle.Information, "PC移行ツール")
                    lblCheckResult.Text = "確認OK"
                    lblCheckDetail.Text = "退避ファイルが現バージョンと異なるため、復元後バージョンアップが必要です"
                    txtImpFileOutPath.Text = txtImpFileOutPath.Text & "\" & strImpFileName
                Case 2
                    MsgBox("確認が完了しました" & vbCrLf & vbCrLf & _
                           "退避ファイルに存在するチェーンのパターンファイルがインストールされていません" & vbCrLf & _
                           "『復元ファイルインストール済チェーン』に表示されている全チェーンのインストール後、再度確認開始ボタンを押してください", _
                           MsgBoxStyle.Exclamation, "PC移行ツール")
                    ' Cases 2 and 3 show identical text; the version difference only matters once
                    ' all chains are present.
                    lblCheckResult.Text = "確認NG"
                    lblCheckDetail.Text = "復元を行うには、全チェーンのパターンファイルを登録する必要があります"
                Case 3
                    MsgBox("確認が完了しました" & vbCrLf & vbCrLf & _
                           "退避ファイルに存在するチェーンのパターンファイルがインストールされていません" & vbCrLf & _
                           "『復元ファイルインストール済チェーン』に表示されている全チェーンのインストール後、再度確認開始ボタンを押してください", _
                           MsgBoxStyle.Exclamation, "PC移行ツール")
                    lblCheckResult.Text = "確認NG"
                    lblCheckDetail.Text = "復元を行うには、全チェーンのパターンファイルを登録する必要があります"
                Case 4
                    MsgBox("確認が完了しました" & vbCrLf & vbCrLf & _
                           "退避ファイルに存在しないチェーンのパターンファイルがインストールされています" & vbCrLf & _
                           "『復元ファイルインストール済チェーン』に表示されているチェーンのみをインストール後、再度確認開始ボタンを押してください", _
                           MsgBoxStyle.Exclamation, "PC移行ツール")
                    lblCheckResult.Text = "確認NG"
                    lblCheckDetail.Text = "復元を行うには、復元ファイルに存在するチェーンのみを登録する必要があります"
                Case Else
                    MsgBox("確認処理に失敗しました", MsgBoxStyle.Exclamation, "PC移行ツール")
                    lblCheckResult.Text = "確認エラー"
                    lblCheckDetail.Text = String.Empty
                    ' Exit Try skips Return True, so the function returns False here.
                    Exit Try
            End Select
            Return True

        Catch stack As Exception
            MsgBox(stack.Message & vbCrLf & stack.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
            Return False
        End Try

    End Function

    'コンボボックスにログファイル設定値を表示
    Private Function dispLog() As Boolean

        ' Returns True even when the install labels hold strGetErr, after disabling the log
        ' controls; False only when the saved log folder is missing, the status lookup fails or an
        ' exception occurs.
        Try
            ' These labels are filled by dispInfo, so this test only has meaning after dispInfo
            ' has run.
            If lblInstallPath.Text = strGetErr Or lblInstallVer.Text = strGetErr Then
                setLogErr("現在の環境では、当ツールを使用することは出来ません")
                lblErrLog.Visible = True
                txtLogFileOutPath.Text = String.Empty
            Else
                lblErrLog.Visible = False
                ' strDefault marks no saved folder, so the desktop is shown and no existence check
                ' is made.
                If strLogPath = strDefault Then
                    txtLogFileOutPath.Text = strDeskTopPath
                Else
                    txtLogFileOutPath.Text = strLogPath
                    ' The missing path stays in the box so the user can see and change it, while
                    ' setLogErr disables both log buttons.
                    If Directory.Exists(strLogPath) = False Then
                        MsgBox("指定したログ出力場所は存在しません" & vbCrLf & "ログ出力場所を確認してください", MsgBoxStyle.Exclamation, "ログ調査ツール")
                        setLogErr("指定したログ出力場所は存在しません　ログ出力場所を確認してください")
                        Return False
                    End If
                End If
                ' Sets the status label and which one of start or stop is enabled.
                If getLogStatus() = False Then
                    setLogErr("ログ状況情報取得エラー")
                    Return False
                End If
            End If
            Return True
        Catch stack As Exception
            MsgBox(stack.Message & vbCrLf & stack.StackTrace, MsgBoxStyle.Exclamation, "ログ調査ツール")
            Return False
        End Try
    End Function

    'ログ調査コントロールに処理失敗メッセージと各ボタンのdisabled処理
    Private Sub setLogErr(ByVal strMsg As String)

        ' Both buttons stay disabled until getLogStatus runs again, the only code here that
        ' re-enables them.
        lblErrLog.Visible = True
        lblErrLog.Text = strMsg
        btnStartLog.Enabled = False
        btnStopLog.Enabled = False
        lblLogStatus.Text = String.Empty
    End Sub

    '現在のログ取得状況を表示
    Private Function getLogStatus() As Boolean
        Try
            ' Each branch leaves exactly one of start and stop enabled.
            If File.Exists(strMyPath & strLogXmlPath) = True Then
                lblLogStatus.Text = "ログ取得中"
                btnStartLog.Enabled = False
                btnStopLog.Enabled = True
            Else
                lblLogStatus.Text = "ログ未取得中"
                btnStartLog.Enabled = True
                btnStopLog.Enabled = False
            End If
            Return True
        Catch stack As Exception
            MsgBox(stack.Message & vbCrLf & stack.StackTrace, MsgBoxStyle.Exclamation, "ログ調査ツール")
            Return False
        End Try
    End Function

    'ログ取得開始
    Private Sub btnStartLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartLog.Click
        Try
            Dim ds As New DataSet                              'XML用データセット
            Dim dtLog As New DataTable                         '
            Dim drLog As DataRow                               '
            Dim strLogFilePath As String                       'XML出力場所変数

            ' Guards run in order: bin2 folder present, settings XML absent, output folder
            ' present; an existing XML only refreshes the buttons, so a second start never
            ' overwrites it.
            If Directory.Exists(strMyPath & strbin2Path) = False Then
                MsgBox("ログ出力設定ファイル配置ディレクトリが存在しません", MsgBoxStyle.Exclamation, "ログ調査ツール")
                Exit Try
            End If

            If File.Exists(strMyPath & strLogXmlPath) = True Then       'XMLが存在した場合
                MsgBox("ログ出力設定ファイルは存在します", MsgBoxStyle.Exclamation, "ログ調査ツール")
                If getLogStatus() = False Then
                    MsgBox("ログ状況の取得に失敗しました", MsgBoxStyle.Exclamation, "ログ調査ツール")
                End If
                Exit Try
            End If

            ' Directory.Exists returns False for an empty string, which also keeps the
            ' last-character Substring below from running on empty text.
            If Directory.Exists(txtLogFileOutPath.Text.Trim) = False Then
                MsgBox("指定したログ出力場所は存在しません" & vbCrLf & "ログ出力場所を確認してください", MsgBoxStyle.Exclamation, "ログ調査ツール")
                Exit Try
            End If

            'フォルダパスの末尾チェック
            If txtLogFileOutPath.Text.Trim.Substring(txtLogFileOutPath.Text.Trim.Length - 1, 1) = "\" Then
                ' Drops one trailing backslash so the file path gets a single separator: D:\Work\
                ' becomes D:\Work, and OUT_FILE is then D:\Work\log_ followed by strDateNow.
                strLogFilePath = txtLogFileOutPath.Text.Trim.Substring(0, txtLogFileOutPath.Text.Trim.Length - 1)
            Else
                strLogFilePath = txtLogFileOutPath.Text
            End If

            ' DataSetName and TableName become the XML element names, so the file is a LOG element
            ' holding one DEFAULT element with LOG_LEVEL and OUT_FILE children.
            ds.DataSetName = "LOG"

            Dim dtDef As DataTable = ds.Tables.Add()         'テーブル追加
            dtDef.TableName = "DEFAULT"

            dtDef.Columns.Add("LOG_LEVEL")
            dtDef.Columns.Add("OUT_FILE")

            drLog = dtDef.NewRow()
            drLog("LOG_LEVEL") = "debug"
            drLog("OUT_FILE") = strLogFilePath & "\log_" & strDateNow
            dtDef.Rows.Add(drLog)                            'dtDefにdrLog格納
            dtDef.AcceptChanges()


            ' Writing this file is what makes the next getLogStatus call report ログ取得中.
            ds.WriteXml(strMyPath & strLogXmlPath)
            MsgBox("ログ取得開始処理が完了しました", MsgBoxStyle.Information, "ログ調査ツール")
            If getLogStatus() = False Then
                MsgBox("ログ状況の取得に失敗しました", MsgBoxStyle.Exclamation, "ログ調査ツール")
            End If
        Catch stack As Exception
            MsgBox("ログ取得ファイルの作成に失敗しました" & vbCrLf & vbCrLf & stack.Message & vbCrLf & stack.StackTrace, MsgBoxStyle.Exclamation, "ログ調査ツール")
        End Try
    End Sub

    'ログ取得終了
    Private Sub btnStopLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopLog.Click
        Try
            If Directory.Exists(strMyPath & strbin2Path) = False Then
                MsgBox("ログ出力設定ファイル配置ディレクトリが存在しません", MsgBoxStyle.Exclamation, "ログ調査ツール")
                Exit Try
            End If

            If File.Exists(strMyPath & strLogXmlPath) = False Then      'XMLが存在しない場合
                MsgBox("ログ出力設定ファイルは存在しません", MsgBoxStyle.Exclamation, "ログ調査ツール")
                If getLogStatus() = False Then
                    MsgBox("ログ状況の取得に失敗しました", MsgBoxStyle.Exclamation, "ログ調査ツール")
                End If
                Exit Try
            End If

            ' Deleting the settings file is the whole stop action; getLogStatus then finds it gone
            ' and enables start again.
            File.Delete(strMyPath & strLogXmlPath)

            MsgBox("ログ取得終了処理が完了しました", MsgBoxStyle.Information, "ログ調査ツール")
            If getLogStatus() = False Then
                MsgBox("ログ状況の取得に失敗しました", MsgBoxStyle.Exclamation, "ログ調査ツール")
                Exit Try
            End If
        Catch stack As Exception
            MsgBox("ログ取得ファイルの削除に失敗しました" & vbCrLf & vbCrLf & stack.Message & vbCrLf & stack.StackTrace, MsgBoxStyle.Exclamation, "ログ調査ツール")
        End Try
    End Sub

    'データベース調査表示処理
    Private Function dispAnaryze() As Boolean

        ' Returns False and leaves btnGetMDB disabled when the combo fails or the saved output
        ' folder is missing; the combine input box always starts at the desktop.
        Try
            'DBファイル格納場所判定
            lblErrPathInfo.Visible = False


            If makeCombBox() = False Then
                MsgBox("出力対象データベースコンボボックス作成失敗", MsgBoxStyle.Exclamation, "データ調査ツール")
                Return False
            End If
            txtMDBFileInPath.Text = strDeskTopPath
            ' The literal default means no saved folder, so the desktop is used without an
            ' existence check.
            If strMdbPath = "default" Then
                txtMDBFileOutPath.Text = strDeskTopPath
            Else
                txtMDBFileOutPath.Text = strMdbPath
                If System.IO.Directory.Exists(strMdbPath) = False Then
                    MsgBox("指定したファイル出力場所は存在しません" & vbCrLf & "ファイル出力場所を確認してください", MsgBoxStyle.Exclamation, "データ調査ツール")
                    lblErrPathInfo.Text = "指定したファイル出力場所は存在しません"
                    lblErrPathInfo.Visible = True
                    btnGetMDB.Enabled = False
                    Return False
                End If
            End If

            btnGetMDB.Enabled = True
            Return True

        Catch stack As Exception
            MsgBox(stack.Message & vbCrLf & stack.StackTrace, MsgBoxStyle.Exclamation, "データ調査ツール")
            Return False
        End Try
    End Function

    'データベース調査・ファイル選択コンボボックス表示処理
    Private Function makeCombBox() As Boolean
        Try
            cboMDBFileList.Items.Clear()
            ' This fixed first entry is the exact text btnGetMDB_Click tests to export every
            ' database, so the two strings must stay identical.
            cboMDBFileList.Items.Add("全てのデータベース")

            ' Entries follow the list's own order; btnGetMDB_Click removes .mdb from the chosen
            ' one to name the output.
            cboMDBFileList.Items.AddRange(strMDBFileList.ToArray)

            Return True

        Catch stack As Exception
            MsgBox(stack.Message & vbCrLf & stack.StackTrace, MsgBoxStyle.Exclamation, "データ調査ツール")
            Return False
        End Try
    End Function

    '調査用データ抽出
    Private Sub btnGetMDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetMDB.Click
        Try

            ' The combo's Text is read rather than its index, so whatever text it shows is used as
            ' the database name.
            If cboMDBFileList.Text.Trim = String.Empty Then
                MsgBox("出力データベースを選択してください", MsgBoxStyle.Information, "データ調査ツール")
                Exit Try
            End If

            Dim strFileName As String                'ファイル名リプレース用
            Dim strComPath As String                 '入力ファイル変数
            Dim strOutFilePath As String             '出力パス名

            ' Example: sales.mdb gives the name part sales and source mdb\sales.mdb, while the all
            ' entry gives ALL and mdb\*.mdb.
            If cboMDBFileList.Text = "全てのデータベース" Then
                strFileName = "ALL"
                strComPath = "mdb\*.mdb"
            Else
                strFileName = Replace(cboMDBFileList.Text, ".mdb", "")
                strComPath = "mdb\" & cboMDBFileList.Text
            End If

            'データベースの場所設定
            strOutFilePath = txtMDBFileOutPath.Text & "\" & strDateNow & "_" & strFileName

            ' The output is the chosen folder, strDateNow, an underscore and the name part, e.g.
            ' ending in _ALL; an existing file is overwritten only after the user answers Yes.
            If File.Exists(strOutFilePath) Then
                If MsgBox("既にファイルが存在します" & vbCrLf & "上書きしてもよろしいですか？", MsgBoxStyle.YesNo, "データ調査ツール") = MsgBoxResult.No Then
                    Exit Try
                End If
            End If

            ' Disables every tab while the work runs so no second action starts; strExit or
            ' the Catch re-enables it on both success and failure.
            TabControl1.Enabled = False

            'DB抽出
            If CompressionFile(strMyPath, strOutFilePath, strComPath) = False Then
                ' CompressionFile receives the support directory, the output path and a source
                ' path under mdb that may be a wildcard.
                MsgBox("調査用データの抽出処理に失敗しました", MsgBoxStyle.Exclamation, "データ調査ツール")
            Else
                ' Splits into chunks of strDiviBytes, 3,000,000 bytes; only after a successful
                ' split is the unsplit output deleted, so a failed split leaves it in place.
                If chkDivi.Checked = True Then     'データベース分割処理
                    If DivisionFile(strOutFilePath, strDiviBytes) = False Then
                        MsgBox("調査用データの分割処理に失敗しました", MsgBoxStyle.Exclamation, "データ調査ツール")
                        ' Jumps past the success messages straight to re-enabling the tabs.
                        GoTo strExit
                    Else
                        If File.Exists(strOutFilePath) = True Then               '分割後データベースファイルの削除処理
                            File.Delete(strOutFilePath)
                        End If
                        MsgBox("調査用データの抽出・分割処理が完了しました" & vbCrLf & vbCrLf & strOutFilePath, MsgBoxStyle.Information, "データ調査ツール")
                    End If
                Else
                    MsgBox("調査用データの抽出処理が完了しました" & vbCrLf & vbCrLf & strOutFilePath, MsgBoxStyle.Information, "データ調査ツール")
                End If
            End If
strExit:
            TabControl1.Enabled = True
        Catch stack As Exception
            TabControl1.Enabled = True
            MsgBox(stack.Message & vbCrLf & stack.StackTrace, MsgBoxStyle.Exclamation, "データ調査ツール")
        End Try
    End Sub

    '分割ファイルの結合
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            ' A folder plus \* as the FileName makes the dialog open in the current input folder.
            OpenFileDialog1.FileName = txtMDBFileInPath.Text & "\*"   'ファイル名指定　一番上に
            If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then Exit Try           'ダイアログ非表示
            If OpenFileDialog1.FileName <> String.Empty Then                '選択ファイル確認
                txtMDBFileInPath.Text = OpenFileDialog1.FileName                    'ファイル名表示
            End If
        Catch stack As Exception
            MsgBox(stack.Message & vbCrLf & stack.StackTrace, MsgBoxStyle.Exclamation, "データ調査ツール")
        End Try
    End Sub

    '結合ボタン
    Private Sub btnCombineMDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCombineMDB.Click
        Dim strOutFileName As String                        '出力ファイル名

        Try
            '存在しない場合確認
            If IO.File.Exists(txtMDBFileInPath.Text) = False Then
                MsgBox("指定したファイルは存在しません" & vbCrLf & "ファイルを確認してください", MsgBoxStyle.Information, "データ調査ツール")
                Exit Try
            End If

            TabControl1.Enabled = False
            ' The message shows whatever strOutFileName holds after UnitingFile returns; on False
            ' no message appears and the tabs are re-enabled.
            If UnitingFile(txtMDBFileInPath.Text, strOutFileName) Then
                MsgBox("分割ファイルの結合が完了しました" & vbCrLf & vbCrLf & strOutFileName, MsgBoxStyle.Information, "データ調査ツール")
            End If
            TabControl1.Enabled = True
        Catch stack As Exception
            MsgBox(stack.Message & vbCrLf & stack.StackTrace, MsgBoxStyle.Exclamation, "サポートツール")
        End Try
    End Sub

    '[基本情報]表示
    Private Function dispInfo() As Boolean

        'OS情報取得
        Try
            ' Each getter reports failure by returning strGetErr, which the checks below compare
            ' against; the function returns True even when error labels are shown and False only
            ' on an exception.
            lblOS.Text = getOS()

            'Mem情報取得
            lblMem.Text = getMem()

            'USER情報取得
            lblUsr.Text = getUser("usr")               '現在の使用者取得
            lblRole.Text = getUser("role")

            'USER情報取得時のエラーハンドル
            If lblOS.Text = strGetErr Or _
               lblMem.Text = strGetErr Or _
               lblUsr.Text = strGetErr Or _
               lblRole.Text = strGetErr _
            Then
                lblErrUsrInfo.Text = "ユーザ情報取得エラー"
                lblErrUsrInfo.Visible = True
            End If

            'レジストリ参照によるiTERANインストール場所とバージョン情報取得
            lblInstallVer.Text = getInfoReg("Ver")
            lblInstallPath.Text = getInfoReg("Dir")

            'レジストリ取得時のエラーハンドル
            If lblInstallVer.Text = strGetErr Or _
               lblInstallPath.Text = strGetErr _
            Then
                ' Either registry value failing is reported as an older install, and the
                ' open-install-folder button is not enabled here.
                lblErrRegInfo.Text = "ver4.0.0以前のversionで" & vbCrLf & _
                                      "インストールされています"
                lblErrRegInfo.Visible = True
            Else
                'インストールフォルダを開くボタンアクティブ
                btnOpeniTERAN_Dir.Enabled = True
            End If

            'サポートツールフォルダの場所を取得
            lblSupportPath.Text = strMyPath

            '屋号情報取得
            lbliTERANVer.Text = getVerXml()

            '情報取得時のエラーハンドル
            If lblSupportPath.Text = strGetErr Or _
               lbliTERANVer.Text = strGetErr _
            Then
                ' lblSupportPath holds strMyPath as is, so this also catches strMyPath equal to
                ' strGetErr; either failure keeps the open-support-folder button from being
                ' enabled here.
                lblErrBaseInfo.Text = "基本情報取得エラー"
                lblErrBaseInfo.Visible = True
            Else
                'サポートフォルダを開くボタンアクティブ
                btnOpenSupport_Dir.Enabled = True
            End If

            Return True
        Catch stack As Exception
            MsgBox(stack.Message & vbCrLf & stack.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return False

        End Try
    End Function

End Class

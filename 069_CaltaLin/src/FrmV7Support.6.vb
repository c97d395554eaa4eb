' Builds the support tool window at load time and handles its buttons for the log tab, the data
' extract, split and combine tab, and the support message labels. OnLoad fills the shared fields
' strDateNow and strMyPath first. The display routines then fill labels, and later routines read
' what earlier ones wrote: dispLog reads the install labels that dispInfo sets. Logging is
' switched on or off only by creating or deleting an XML settings file under strMyPath, and
' getLogStatus sets the status label and buttons from whether that file exists. Extraction
' compresses mdb files into a dated file through CompressionFile and can then split it with
' DivisionFile, while the combine button rejoins pieces with UnitingFile.
Imports Microsoft.Win32
Imports System.IO
Imports IT2Compress
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Management

Partial Public Class FrmV7Support
    Inherits System.Windows.Forms.Form


    '    *--------------------------------------------------------------------------------------
    '    * 機能      ： フォームロード処理
    '    * 機能説明　： 起動時に必要な情報を取得
    '    * 戻り値    ： なし
    '    *--------------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        ' The steps run in a fixed order. strDateNow and strMyPath must be set before the routines
        ' that build file names and paths from them. dispInfo must run before dispLog, because
        ' dispLog decides whether logging is usable from the install labels that dispInfo fills.
        Try

            'ログファイル取得場所、出力データベースファイル名部分に使用する
            strDateNow = Format(DateTime.Now, "yyMMdd")

            'マイパスの取得
            strMyPath = getMypath()

            '共通情報取得(OEMファイルパス格納)
            getCommonData()

            'OEM別に表示項目を設定する
            setOEM()

            '基本情報の取得
            Call dispInfo()

            'データ調査ツールのデータ取得情報を表示
            Call dispAnaryze()

            'ログ調査ツールのログ情報を表示
            Call dispLog()

            'サポート情報の取得
            If Not dispSupport() Then

            End If

            '送信編集、発送内容を取得
            Call dispSendEdit()

            '【AEON対応】AEONタブを取得
            Call dispAeonTab()

            '【AEON対応】EX処理結果表示フォームに、基本情報として　
            '・日本語OS名
            '・Ver
            '・現在のiTERANパス
            '・端末コード
            '・本支コード

            Call setBasicInfo()

        Catch ex As Exception
            ' An exception that escapes any step is shown here and ends the load sequence, so the
            ' steps after it never run and their tabs keep their designer state.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "ロード処理")
            Exit Sub
        End Try

    End Sub

  
    '*-------------------------------------------------------------------------
    '* 機能　　： サポート情報表示処理
    '* 機能説明： レジストリから取得した情報を表示する
    '* 戻り値　： Function Return value ( True/False )
    '*-------------------------------------------------------------------------
    Private Function dispSupport()
        ' All eight messages follow the same pattern. A blank or whitespace-only field hides its
        ' label. Otherwise the text is shown, and if it starts with HTTP after upper-casing and
        ' trimming, the label turns blue and becomes clickable. A message with leading spaces
        ' before "http" still matches because the test trims first, but one with HTTP later in the
        ' text does not, since IndexOf must return 0.
        Try

            'サポートメッセージ１に情報が入っている場合は表示
            If strMsg1.Trim = String.Empty Then
                lblMsg1.Visible = False
            Else
                lblMsg1.Visible = True

                'サポートメッセージ１を表示
                lblMsg1.Text = strMsg1

                'プロトコル軸をチェックする
                If (lblMsg1.Text.ToUpper.Trim.IndexOf("HTTP") = 0) Then
                    '変換処理
                    lblMsg1.ForeColor = Color.Blue
                    ' The click handler is attached in code rather than declared with Handles, so
                    ' only labels whose text passed the HTTP test respond to a click.
                    AddHandler lblMsg1.Click, AddressOf lblMsg1_Click
                End If

            End If

            'サポートメッセージ２に情報が入っている場合は表示
            If strMsg2.Trim = String.Empty Then
                lblMsg2.Visible = False
            Else
                lblMsg2.Visible = True

                'サポートメッセージ２を表示
                lblMsg2.Text = strMsg2

                'プロトコル軸をチェックする
                If (lblMsg2.Text.ToUpper.Trim.IndexOf("HTTP") = 0) Then
                    '変換処理
                    lblMsg2.ForeColor = Color.Blue
                    AddHandler lblMsg2.Click, AddressOf lblMsg2_Click
                End If
            End If

            'サポートメッセージ3に情報が入っている場合は表示
            If strMsg3.Trim = String.Empty Then
                lblMsg3.Visible = False
            Else
                lblMsg3.Visible = True

                'サポートメッセージ3を表示
                lblMsg3.Text = strMsg3

                'プロトコル軸をチェックする
                If (lblMsg3.Text.ToUpper.Trim.IndexOf("HTTP") = 0) Then
                    '変換処理
                    lblMsg3.ForeColor = Color.Blue
                    AddHandler lblMsg3.Click, AddressOf lblMsg3_Click
                End If

            End If

            'サポートメッセージ4に情報が入っている場合は表示
            If strMsg4.Trim = String.Empty Then
                lblMsg4.Visible = False
            Else
                lblMsg4.Visible = True

                'サポートメッセージ4を表示
                lblMsg4.Text = strMsg4

                'プロトコル軸をチェックする
                If (lblMsg4.Text.ToUpper.Trim.IndexOf("HTTP") = 0) Then
                    '変換処理
                    lblMsg4.ForeColor = Color.Blue
                    AddHandler lblMsg4.Click, AddressOf lblMsg4_Click
                End If

            End If

            'サポートメッセージ5に情報が入っている場合は表示
            If strMsg5.Trim = String.Empty Then
                lblMsg5.Visible = False
            Else
                lblMsg5.Visible = True

                'サポートメッセージ5を表示
                lblMsg5.Text = strMsg5

                'プロトコル軸をチェックする
                If (lblMsg5.Text.ToUpper.Trim.IndexOf("HTTP") = 0) Then
                    '変換処理
                    lblMsg5.ForeColor = Color.Blue
                    AddHandler lblMsg5.Click, AddressOf lblMsg5_Click
                End If

            End If

            'サポートメッセージ6に情報が入っている場合は表示
            If strMsg6.Trim = String.Empty Then
                lblMsg6.Visible = False
            Else
                lblMsg6.Visible = True

                'サポートメッセージ6を表示
                lblMsg6.Text = strMsg6

                'プロトコル軸をチェックする
                If (lblMsg6.Text.ToUpper.Trim.IndexOf("HTTP") = 0) Then
                    '変換処理
                    lblMsg6.ForeColor = Color.Blue
                    AddHandler lblMsg6.Click, AddressOf lblMsg6_Click
                End If

            End If

            'サポートメッセージ7に情報が入っている場合は表示
            If strMsg7.Trim = String.Empty Then
                lblMsg7.Visible = False
            Else
                lblMsg7.Visible = True

                'サポートメッセージ7を表示
                lblMsg7.Text = strMsg7

                'プロトコル軸をチェックする
                If (lblMsg7.Text.ToUpper.Trim.IndexOf("HTTP") = 0) Then
                    '変換処理
                    lblMsg7.ForeColor = Color.Blue
                    AddHandler lblMsg7.Click, AddressOf lblMsg7_Click
                End If

            End If

            'サポートメッセージ8に情報が入っている場合は表示
            If strMsg8.Trim = String.Empty Then
                lblMsg8.Visible = False
            Else
                lblMsg8.Visible = True

                'サポートメッセージ8を表示
                lblMsg8.Text = strMsg8

                'プロトコル軸をチェックする
                If (lblMsg8.Text.ToUpper.Trim.IndexOf("HTTP") = 0) Then
                    '変換処理
                    lblMsg8.ForeColor = Color.Blue
                    AddHandler lblMsg8.Click, AddressOf lblMsg8_Click
                End If

            End If

            '正常終了
            Return True

        Catch ex As Exception

            ' Any exception, such as Trim on a message field that is Nothing, is reported here and
            ' returns False; the labels after the failing one keep their designer state.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "サポート情報")
            Return False

        End Try

    End Function


    'clickevent
    Private Sub lblMsg1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The trimmed label text is passed to Process.Start, which asks the shell to open it;
            ' if nothing can open the text, the exception is shown instead of escaping the click
            ' event.
            Process.Start(lblMsg1.Text.Trim)

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "サポート情報")

        End Try
    End Sub


    'clickevent
    Private Sub lblMsg2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Mirrors lblMsg1_Click for the second label. Each of the eight handlers reads its own
            ' label directly, so sender is not used.
            Process.Start(lblMsg2.Text.Trim)

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "サポート情報")

        End Try
    End Sub


    'clickevent
    Private Sub lblMsg3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Process.Start(lblMsg3.Text.Trim)

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "サポート情報")

        End Try
    End Sub


    'clickevent
    Private Sub lblMsg4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Process.Start(lblMsg4.Text.Trim)

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "サポート情報")

        End Try
    End Sub


    'clickevent
    Private Sub lblMsg5_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Process.Start(lblMsg5.Text.Trim)

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "サポート情報")

        End Try
    End Sub


    'clickevent
    Private Sub lblMsg6_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Process.Start(lblMsg6.Text.Trim)

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "サポート情報")

        End Try
    End Sub

    'clickevent
    Private Sub lblMsg7_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Process.Start(lblMsg7.Text.Trim)

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "サポート情報")

        End Try
    End Sub


    'clickevent
    Private Sub lblMsg8_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Process.Start(lblMsg8.Text.Trim)

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "サポート情報")

        End Try
    End Sub


    '
    '*--------------------------------------------------------------------------------------
    '* 機能      ： ログ情報表示
    '* 機能説明　： ログ情報表示
    '* 戻り値    ： True/False
    '*--------------------------------------------------------------------------------------
    Private Function dispLog() As Boolean

        ' Logging is blocked entirely when either install label holds strGetErr, the error marker
        ' that dispInfo also checks; this is why OnLoad runs dispInfo before this function.
        Try

            'レジストリからインストールフォルダを取得できていない場合は、操作を行えないようにする

            If (lblInstallPath.Text = strGetErr Or lblInstallVer.Text = strGetErr) Then

                'エラーメッセージを出力
                setLogErr("現在の環境では、当ツールを使用することは出来ません")

                'エラーメッセージを表示
                lblErrLog.Visible = True

                'ログファイル取得場所に、空を表示
                txtLogFileOutPath.Text = String.Empty

            Else

                'エラーメッセージを非表示
                lblErrLog.Visible = False

                'パスが[default]の場合、Desktopパスを表示

                If strLogPath = strDefault Then

                    ' A stored path equal to strDefault maps to the desktop path and skips the
                    ' existence check that the other branch performs.
                    txtLogFileOutPath.Text = strDeskTopPath

                Else

                    'ログファイル保存場所を表示
                    txtLogFileOutPath.Text = strLogPath

                    'ログを出力する場所が存在するかをチェックする

                    If Not (Directory.Exists(strLogPath)) Then

                        ' A configured folder that no longer exists is reported twice: once in a
                        ' box now and once in the tab's error label through setLogErr.
                        MsgBox("指定したログ出力場所は存在しません" & vbCrLf & "ログ出力場所を確認してください", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")

                        'エラーメッセージを出力
                        setLogErr("指定したログ出力場所は存在しません　ログ出力場所を確認してください")

                        ' Returning here skips getLogStatus, but setLogErr has already disabled
                        ' both buttons, so logging cannot be started or stopped against a missing
                        ' folder.
                        Return False

                    End If

                End If

                'ログ状況の取得
                If getLogStatus() = False Then

                    'エラーメッセージを出力
                    setLogErr("ログ状況情報取得エラー")

                    ' A failure inside getLogStatus has already shown its own message box;
                    ' setLogErr then locks the buttons and clears the status text.
                    Return False

                End If

            End If

            Return True

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Shared failure path for the log tab: it shows the message and disables start and stop
    ''' together, so no button state from an earlier getLogStatus call survives an error.
    ''' </summary>
    Private Sub setLogErr(ByVal strMsg As String)

        'ログエラーメッセージを表示する
        lblErrLog.Visible = True

        'エラーメッセージをセットする
        lblErrLog.Text = strMsg

        'ログ開始ボタン、終了ボタンを操作不可能にする
        btnStartLog.Enabled = False
        btnStopLog.Enabled = False

        'ログ状況をクリア
        lblLogStatus.Text = String.Empty

    End Sub

    '
    '*--------------------------------------------------------------------------------------
    '* 機能      ： ログ状況の取得
    '* 機能説明　： ログ状況の取得
    '* 戻り値    ： True/False
    '*--------------------------------------------------------------------------------------
    Private Function getLogStatus() As Boolean

        Try

            ' The presence of this file is the only logging state the tab reads: present means
            ' logging is on and absent means off. The two buttons are set opposite to each other
            ' in both branches.
            If File.Exists(strMyPath & strLogXmlPath) Then

                'ログ状況の取得
                lblLogStatus.Text = "ログ取得中"

                'ログ開始ボタンを押せないようにする
                btnStartLog.Enabled = False

                'ログ終了ボタンを押せるようにする
                btnStopLog.Enabled = True

            Else

                'ログ状況の取得
                lblLogStatus.Text = "ログ未取得中"

                'ログ開始ボタンを押せるようにする
                btnStartLog.Enabled = True

                'ログ終了ボタンを押せないようにする
                btnStopLog.Enabled = False
            End If

            Return True

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")
            Return False

        End Try

    End Function

    '
    '*-------------------------------------------------------------------------------------------------------
    '* 機能      ： ログ状況表示切替(開始)
    '* 機能説明　： ログファイル取得に必要なxmlファイル作成処理を行う
    '* 戻り値    ： なし
    '*-------------------------------------------------------------------------------------------------------
    Private Sub btnStartLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartLog.Click

        ' The checks run in order: the settings folder must exist, the settings file must not
        ' exist yet, and the chosen output folder must exist. Only then is the file written.
        Try

            'データセットを作成
            Dim xmlDs As New DataSet
            ' This table object is replaced by the one that Tables.Add returns further down, and
            ' that returned table is the one written to disk.
            Dim xmlDt As New DataTable
            Dim xmlRow As DataRow

            'bin2のフォルダがすでに存在するかチェックする

            If Not (Directory.Exists(strMyPath & strbin2Path)) Then

                MsgBox("ログ出力設定ファイル配置ディレクトリが存在しません", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")
                Exit Sub

            End If

            'ログ出力ファイルが存在するか

            If File.Exists(strMyPath & strLogXmlPath) Then

                ' An existing file means logging is already on, so the status is refreshed to
                ' match instead of the file being overwritten.
                MsgBox("ログ出力設定ファイルは存在します", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")

                If Not (getLogStatus()) = True Then

                    MsgBox("ログ状況の取得に失敗しました", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")

                End If

                Exit Sub

            End If

            'ログ出力場所が存在するか

            If Not (Directory.Exists(txtLogFileOutPath.Text.Trim)) Then

                MsgBox("指定したログ出力場所は存在しません" & vbCrLf & "ログ出力場所を確認してください", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")
                Exit Sub

            End If

            'ログ出力場所の末尾に,「\」があれば取り除く

            Dim strLogOutPath As String

            ' The earlier Directory.Exists test has already rejected an empty box, so the trimmed
            ' text has at least one character here and Substring cannot start below zero. For
            ' example, C:\Logs\ becomes C:\Logs, so the appended \log_ does not double the
            ' separator.
            If txtLogFileOutPath.Text.Trim.Substring(txtLogFileOutPath.Text.Trim.Length - 1, 1) = "\" Then

                strLogOutPath = txtLogFileOutPath.Text.Trim.Substring(0, txtLogFileOutPath.Text.Trim.Length - 1)

            Else

                strLogOutPath = txtLogFileOutPath.Text

            End If

            'データセット名称を設定する
            xmlDs.DataSetName = "LOG"

            'データテーブルを作成する	【ログ出力階層とログ出力ファイル内容を規定】
            '名称：Default	【テーブルタグ名】
            xmlDt = xmlDs.Tables.Add()
            ' The DataSet name LOG and the table name DEFAULT become element names in the output,
            ' so WriteXml produces a LOG root holding one DEFAULT element with LOG_LEVEL and
            ' OUT_FILE children.
            xmlDt.TableName = "DEFAULT"

            'ログ出力階層、ログ出力ファイル内容を格納
            xmlDt.Columns.Add("LOG_LEVEL")
            xmlDt.Columns.Add("OUT_FILE")

            'ログレベル、ログファイル出力場所・名称を作成する行を追加する
            xmlRow = xmlDt.NewRow

            ' The level is fixed to debug. OUT_FILE uses strDateNow, which was set at load, so
            ' with the output folder C:\Logs the value becomes C:\Logs\log_ followed by the
            ' six-digit yyMMdd date on which the form opened.
            xmlRow("LOG_LEVEL") = "debug"

            'ログファイルの作成場所を設定する	【入力されたパス　\log_yymmdd】
            xmlRow("OUT_FILE") = strLogOutPath & "\log_" & strDateNow

            'ログ格納用DataTableに作成した更新用行を追加し更新
            xmlDt.Rows.Add(xmlRow)
            xmlDt.AcceptChanges()
            ' Creating this file is what turns logging on as far as getLogStatus is concerned; the
            ' status is refreshed right after the confirmation box.
            xmlDs.WriteXml(strMyPath & strLogXmlPath)

            MsgBox("ログ取得開始処理が完了しました", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "ログ調査ツール")

            If Not (getLogStatus()) = True Then

                MsgBox("ログ状況の取得に失敗しました", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")

            End If

        Catch ex As Exception

            MsgBox("ログ取得ファイルの作成に失敗しました" & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")

            Exit Sub

        End Try

    End Sub

    '
    '*-------------------------------------------------------------------------------------------------------
    '* 機能      ： ログ状況表示切替(終了)
    '* 機能説明　： ログ取得する為に必要なxmlファイル削除を行う
    '* 戻り値    ： なし
    '*-------------------------------------------------------------------------------------------------------
    Private Sub btnStopLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopLog.Click

        ' Mirrors the start handler: the folder check comes first, then an absent file means
        ' logging is already off and the status is only refreshed.
        Try

            'bin2のフォルダがすでに存在するかチェックする

            If Not (Directory.Exists(strMyPath & strbin2Path)) Then

                MsgBox("ログ出力設定ファイル配置ディレクトリが存在しません", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")
                Exit Sub

            End If

            'ログ出力ファイルが存在するか

            If Not (File.Exists(strMyPath & strLogXmlPath)) Then

                MsgBox("ログ出力設定ファイルは存在しません", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")

                If Not (getLogStatus()) = True Then

                    MsgBox("ログ状況の取得に失敗しました", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")

                End If

                Exit Sub

            End If

            ' Deleting the settings file is the whole stop action; getLogStatus then finds it
            ' missing and flips the buttons back.
            File.Delete(strMyPath & strLogXmlPath)

            MsgBox("ログ取得終了処理が完了しました", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "ログ調査ツール")

            If Not (getLogStatus()) = True Then

                MsgBox("ログ状況の取得に失敗しました", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")

            End If

        Catch ex As Exception

            MsgBox("ログ取得ファイルの削除に失敗しました" & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "ログ調査ツール")
            Exit Sub

        End Try

    End Sub

    'end ログ出力

    '
    '*-------------------------------------------------------------------------------------------------------
    '* 機能      ： データ情報表示
    '* 機能説明　： データ情報表示
    '* 戻り値    ： True/False
    '*-------------------------------------------------------------------------------------------------------
    Private Function dispAnaryze() As Boolean

        ' The error label is hidden first, so it is visible only when this run finds a missing
        ' output folder.
        Try

            'エラーメッセージを表示するテキスト表示を非表示
            lblErrPathInfo.Visible = False

            '出力データベース格納コンボボックスを作成する

            If Not (makeCombBox()) Then

                ' makeCombBox has already shown the exception, so this second box only names which
                ' step failed.
                MsgBox("出力対象データベースコンボボックス作成失敗", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "データ調査ツール")

                Return False

            End If

            'ファイル格納場所にDesktopパスを表示する
            txtMDBFileInPath.Text = strDeskTopPath

            'ファイル出力場所を表示する
            'パスが[default]の場合、Desktopパスを表示

            If strMdbPath = "default" Then

                ' A stored path equal to the literal "default" maps to the desktop path and skips
                ' the existence check.
                txtMDBFileOutPath.Text = strDeskTopPath

            Else

                'ファイル出力場所を表示
                txtMDBFileOutPath.Text = strMdbPath

                'ファイルを出力する場所が存在するかをチェックする

                If Not (Directory.Exists(strMdbPath)) Then

                    MsgBox("指定したファイル出力場所は存在しません" & vbCrLf & "ファイル出力場所を確認してください", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "データ調査ツール")

                    lblErrPathInfo.Text = "指定したファイル出力場所は存在しません"
                    lblErrPathInfo.Visible = True
                    ' A missing output folder disables extraction and returns before the
                    ' split-mode setup below, so the output box stays read-only in that case.
                    btnGetMDB.Enabled = False

                    Return False

                End If

            End If

            '分割フラグ有：出力場所の入力ボックスを分割ファイルパス入力用にする

            If divOn Then

                ' In split mode the output box becomes editable and is repurposed to take the path
                ' of an existing file to split. btnGetMDB_Click reads it as an input file, and the
                ' database list is disabled.
                txtMDBFileOutPath.ReadOnly = False
                txtMDBFileOutPath.Text = String.Empty
                Label29.Text = "分割ファイルパス"
                cboMDBFileList.Enabled = False

            End If

            '調査用データ出力ボタンを有効にする
            btnGetMDB.Enabled = True

            Return True

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "データ調査ツール")
            Return False

        End Try

    End Function

    '
    '*-------------------------------------------------------------------------------------------------------
    '* 機能      ： 出力データベースコンボボックス作成表示
    '* 機能説明　： 出力データベースコンボボックス作成表示
    '* 戻り値    ： True/False
    '*-------------------------------------------------------------------------------------------------------
    Private Function makeCombBox() As Boolean

        ' The first entry is the fixed text that btnGetMDB_Click compares against to mean every
        ' database, so the two strings must stay identical. The other entries follow
        ' strMDBFileList in its order, and an empty list still leaves the all-databases entry.
        Try

            'コンボボックスをクリアする
            cboMDBFileList.Items.Clear()

            'コンボボックス先頭に「全てのデータベース」を表示する
            cboMDBFileList.Items.Add("全てのデータベース")

            'コンボボックスにDBファイルを追加する
            cboMDBFileList.Items.AddRange(strMDBFileList.ToArray)

            Return True

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "データ調査ツール")
            Return False

        End Try

    End Function

    '
    '*-------------------------------------------------------------------------------------------------------
    '* 機能      ： 調査用データ出力
    '* 機能説明　： 調査用データ出力及び分割
    '* 戻り値    ： なし
    '*-------------------------------------------------------------------------------------------------------
    Private Sub btnGetMDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetMDB.Click

        ' divOn selects between two modes: split mode works on a file the user named, while normal
        ' mode compresses databases and may then split the result.
        Try

            '分割フラグ有：分割処理のみ

            If divOn Then

                '分割処理のみ

                Dim inp As String = txtMDBFileOutPath.Text '入力された分割ファイル名

                ' The tab control is disabled during the work so no other action can start
                ' meanwhile; each exit in this branch re-enables it, and the catch does too.
                TabControl1.Enabled = False

                ' Split mode requires the typed path to name an existing file; an empty box also
                ' fails File.Exists, and the tabs are re-enabled before leaving.
                If File.Exists(inp) = False Then
                    ' 選択した調査用データが無ければ処理を行わない
                    MsgBox("分割ファイルを指定してください", MsgBoxStyle.Information)
                    TabControl1.Enabled = True
                    Exit Sub
                End If

                ' When the split box is unchecked, no processing happens in this branch; only the
                ' completion message is shown.
                If chkDivi.Checked Then

                    '分割処理
                    If Not (DivisionFile(inp, strDiviBytes)) Then
                        MsgBox("データの分割処理に失敗しました", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "データ調査ツール")
                    Else
                        'データベース抽出、分割完了しました
                        MsgBox("データの抽出・分割処理が完了しました" & vbCrLf & vbCrLf & inp, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "データ調査ツール")
                    End If

                Else

                    MsgBox("データの抽出処理が完了しました" & vbCrLf & vbCrLf & inp, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "データ調査ツール")

                End If

                TabControl1.Enabled = True

            Else

                '分割処理なしの抽出のみ

                'データベースファイルが選択されているかをチェックする

                If cboMDBFileList.Text.Trim = String.Empty Then

                    ' Only blank text in the database box is rejected; any other text is used as
                    ' the target name below.
                    MsgBox("出力データベースを選択してください", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "データ調査ツール")
                    Exit Sub

                End If

                'ファイル名称を生成する

                Dim strMdb As String    'ファイル名称	【全てのデータベース押下時[ALL」】
                Dim strFfile As String  'ファイル

                ' The all-databases entry gives the name part ALL and the pattern mdb\*.mdb.
                ' Otherwise the entry sales.mdb gives the name sales and the pattern
                ' mdb\sales.mdb; Replace removes every ".mdb" in the entry text.
                If cboMDBFileList.Text = "全てのデータベース" Then

                    strMdb = "ALL"
                    strFfile = "mdb\*.mdb"

                Else

                    strMdb = Replace(cboMDBFileList.Text, ".mdb", "")
                    strFfile = "mdb\" & cboMDBFileList.Text

                End If

                'ファイル格納場所＋取得日付+ファイル名がすでに存在するかをチェックする

                Dim strFile As String

                ' With the output folder C:\Out and the name sales, strFile is C:\Out\ plus
                ' strDateNow plus _sales, with no extension added. Extracting the same database
                ' twice on one day therefore targets the same file.
                strFile = txtMDBFileOutPath.Text & "\" & strDateNow & "_" & strMdb

                If File.Exists(strFile) Then

                    ' Answering No cancels before the tabs are disabled; any other answer goes on
                    ' to CompressionFile with the same file name.
                    If MsgBox("既にファイルが存在します" & vbCrLf & "上書きしてもよろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.OkOnly, "データ調査ツール") = MsgBoxResult.No Then

                        Exit Sub

                    End If

                End If

                TabControl1.Enabled = False

                ' CompressionFile receives the program folder as its base, the target file and the
                ' relative pattern; a False result skips splitting entirely.
                If Not (CompressionFile(strMyPath, strFile, strFfile)) Then

                    MsgBox("調査用データの抽出処理に失敗しました", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "データ調査ツール")

                Else
                    '分割設定がオンの場合のみ処理を行う
                    If chkDivi.Checked Then

                        '分割処理
                        '(2010.06.22 ファイル調査時にチェックを入れ、cpr形式の分割ファイルを作成する場合、
                        '分割フラグをチェックし、かつ/div:1をコマンドオプションにする)

                        If Not (DivisionFile(strFile, strDiviBytes)) Then

                            ' On a failed split the compressed file is left in place, because the
                            ' deletion below runs only after DivisionFile succeeds.
                            MsgBox("調査用データの分割処理に失敗しました", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "データ調査ツール")

                        Else

                            '分割が成功したら、元のファイル(.cpr)を削除する

                            If File.Exists(strFile) Then

                                'ファイル削除
                                File.Delete(strFile)

                            End If
                            MsgBox("調査用データの抽出・分割処理が完了しました" & vbCrLf & vbCrLf & strFile, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "データ調査ツール")

                        End If

                    Else
                        'データベース抽出完了しました
                        MsgBox("調査用データの抽出処理が完了しました" & vbCrLf & vbCrLf & strFile, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "データ調査ツール")

                    End If

                End If

                TabControl1.Enabled = True

            End If

        Catch ex As Exception

            ' Re-enabling here keeps an exception during compression or splitting from leaving the
            ' tabs locked.
            TabControl1.Enabled = True
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "データ調査ツール")
            Exit Sub

        End Try

    End Sub

    '
    '*-----------------------------------------------------------------------------------------
    '* 結合する分割ファイルを選択する
    '*-----------------------------------------------------------------------------------------

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        ' The dialog is pre-filled with the current input text plus \*. Cancel leaves the box
        ' unchanged, and an accepted non-empty name replaces it so btnCombineMDB_Click can use it.
        Try

            'ダイアログに名称を入れる
            OpenFileDialog1.FileName = txtMDBFileInPath.Text & "\*"

            'ファイル選択ダイアログを示す
            'キャンセルボタンが押された場合処理を行わない
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            '選択したファイルを表示
            If (OpenFileDialog1.FileName = String.Empty) Then
            Else
                txtMDBFileInPath.Text = OpenFileDialog1.FileName
            End If

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "データ調査ツール")
            Exit Sub

        End Try

    End Sub

    'end 調査用データ出力

    '
    '*-------------------------------------------------------------------------------------------------------
    '* 機能      ： 調査用データ結合
    '* 機能説明　： 調査データの結合を行う
    '* 戻り値    ： なし
    '*-------------------------------------------------------------------------------------------------------
    Private Sub btnCombineMDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCombineMDB.Click

        ' strUnitFile starts as Nothing and is shown in the success message after UnitingFile
        ' returns True; a False result shows nothing here.
        Dim strUnitFile As String = Nothing

        Try

            'まず、選択したファイルが存在するかをチェックする
            If Not (File.Exists(txtMDBFileInPath.Text)) Then
                ' The only check before UnitingFile is that the chosen file exists, and the tabs
                ' are disabled only after this check passes.
                MsgBox("指定したファイルは存在しません" & vbCrLf & "ファイルを確認してください", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "データ調査ツール")
                Exit Sub
            End If

            'ファイルの結合処理を行う

            TabControl1.Enabled = False

            If UnitingFile(txtMDBFileInPath.Text, strUnitFile) Then
                MsgBox("分割ファイルの結合が完了しました" & vbCrLf & vbCrLf & strUnitFile, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "データ調査ツール")
            End If

            TabControl1.Enabled = True

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "サポートツール")
            Exit Sub

        End Try

    End Sub

    'end　調査用データ結合

    '
    '*-------------------------------------------------------------------------------------------------------
    '* 機能      ： 基本情報取得
    '* 機能説明　： 基本情報を取得する
    '* 戻り値    ： True/False
    '*-------------------------------------------------------------------------------------------------------
    Private Function dispInfo() As Boolean

        ' Each getter's result is shown as returned and compared with strGetErr. A match only
        ' reveals an error label; the values stay displayed and the function still returns True.
        Try

            '基本情報 1.ユーザー情報

            'OS情報
            lblOS.Text = getOS()

            'Mem情報
            lblMem.Text = getMem()

            'ログインユーザ（32bit、64bit）
            lblUsr.Text = getUser("usr")

            'ユーザ権限（32bit,64bit）
            lblRole.Text = getUser("role")

            '各情報取得
            If lblOS.Text = strGetErr Or lblMem.Text = strGetErr Or lblUsr.Text = strGetErr Or lblRole.Text = strGetErr Then

                ' One shared error label covers all four user values, so it does not say which
                ' lookup failed.
                lblErrUsrInfo.Text = "ユーザ情報取得エラー"
                lblErrUsrInfo.Visible = True

            End If

            '基本情報 2.レジストリから取得したiTERANのバージョン/インストール先
            lblInstallVer.Text = getInfoReg("Ver")
            ' Both registry values must differ from strGetErr to enable the install folder button,
            ' and dispLog later treats a failure here as making logging unusable.
            lblInstallPath.Text = getInfoReg("Dir")

            ' 情報取得エラー
            If lblInstallVer.Text = strGetErr Or lblInstallPath.Text = strGetErr Then

                'ver4.0.0以前エラー
                lblErrRegInfo.Text = "ver4.0.0以前のversionで" & vbCrLf & "インストールされています"
                lblErrRegInfo.Visible = True

            Else

                'OK
                btnOpeniTERAN_Dir.Enabled = True

            End If

            ' 基本情報3.自動取得したCaltaLinのパス/バージョン
            lblSupportPath.Text = strMyPath
            ' The support folder button is enabled only when strMyPath and the XML version both
            ' differ from strGetErr.
            lbliTERANVer.Text = getVerXml()              'iTERANのVersionを規定

            ' 情報取得エラー
            If lblSupportPath.Text = strGetErr Or lbliTERANVer.Text = strGetErr Then

                lblErrBaseInfo.Text = "基本情報取得エラー"
                lblErrBaseInfo.Visible = True

            Else

                btnOpenSupport_Dir.Enabled = True

            End If

            Return True

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "基本情報")
            Return False

        End Try

    End Function

    'end　基本情報

End Class

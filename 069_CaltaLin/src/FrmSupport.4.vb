' Runs the re-send settings panel of the support form and loads the OEM images. A password based
' on today's date unlocks the panel. The settings XML is then read into dsXML, and the combo boxes
' are filled in order: chains from the striTERAN_MDBPath database, user companies from the master
' database, data types from the ReSendInfo table, and send dates from the database and table that
' ReSendInfo names. Setting SelectedIndex to 0 on a freshly filled combo raises its
' SelectedIndexChanged event, so each fill cascades into the next handler. On confirmation,
' ShipmentUpdate queues UPDATE and DELETE statements in SQLArray and runs them together through
' ExecuteSQLAry on one connection.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class FrmSupport
    Inherits System.Windows.Forms.Form

#Region " 変数宣言 "

    'パネル画像(コントロールボックス)
    Private ctlPanelPic As String
    '背景画像、アイコン　Form用
    Private frmPanelPic As String
    ''' <summary>
    ''' Icon file path that setOEMProperty passes to New Icon; ctlPanelPic and frmPanelPic are
    ''' loaded there with Image.FromFile.
    ''' </summary>
    Private iconPic As String

    '名称（アプリ情報）

    '実行中のパスを格納する

    'サポートツール情報XMLパス
    Private Const strSupportXmlPath As String = "\conf\CaltaLin.xml"
    'iTERANパス
    Private Const striTERAN_MDBPath As String = "\mdb\quateRen.mdb"

    '更新処理用
    Private dsXML As DataSet
    ''' <summary>
    ''' Folder under strMyPath that holds the database named by a ReSendInfo row's DB_NAME; the full
    ''' path is strMyPath &amp; MDB_DIR &amp; DB_NAME.
    ''' </summary>
    Private Const MDB_DIR As String = "\mdb\"

    ''' <summary>
    ''' Master database that getSendEditUserCode reads for the SELLER_MASTER user-company list; the
    ''' file's existence is checked before a connection is opened.
    ''' </summary>
    Private Const strBMS11Master_MDBPath As String = "\mdb\IT2master.mdb"

#End Region

#Region " 初期処理 "
#Region " OEM設定 "

    ''' <summary>
    ''' OEM設定画像を設定
    ''' </summary>
    ''' <param name="icon">設定アイコン名（中身変数）</param>
    ''' <param name="GPanel">設定画像名（中身変数）</param>
    ''' <param name="Panel1">設定画像対象のパネル</param>
    ''' <remarks></remarks>
    Private Sub setOEMProperty(ByRef icon As Icon, ByRef GPanel As Image, ByRef Panel1 As Panel)

        ' The three loads run in order and any exception is swallowed, so one failure skips the
        ' loads after it. For example, if frmPanelPic is missing, Panel1 already has its
        ' background, but GPanel and icon keep the values the caller passed in by reference.
        Try
            Panel1.BackgroundImage = Image.FromFile(ctlPanelPic)
            GPanel = Image.FromFile(frmPanelPic)
            icon = New Icon(iconPic)
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region " 変数設定 "
    ''' <summary>
    ''' Copies the OEM application-info and registry-key values into the shared fields, so code that
    ''' reads c_BASIC_INFO or strRegKey afterwards sees the OEM values.
    ''' </summary>
    Private Sub setCommonValue()

        '名称（アプリ情報）
        c_BASIC_INFO = c_BASIC_INFO_OEM

        '使用レジストリキー
        strRegKey = strRegKey_OEM

    End Sub

#End Region
#End Region

#Region " フォーム展開,終了処理 "


#End Region

#Region " sqlServer管理 "
#End Region

#Region " 復旧処理 "
#End Region

#Region " 再送信設定処理 "

    ''' <summary>
    ''' 再送信設定画面項目の初期化、パスワード、設定項目使用可否設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function dispSendEdit() As Boolean

        ' Returns the panel to its locked state: empty password, password button on, settings
        ' group off. The group can then be unlocked only through btnPassword_Click.
        Try

            txtPassWord.Text = String.Empty

            'パスワード入力欄は使用可、設定項目はは使用不可
            btnPassword.Enabled = True
            GrpReSendSetting.Enabled = False

            Return True
        Catch ex As Exception
            ' On an exception the message and stack trace are shown and False is returned to the
            ' caller.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "再送信設定")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' パスワード確認後、再送信設定Group項目を設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPassword.Click

        ' Checks the password first, then loads the XML and fills the lists. Any failure exits
        ' before the group is enabled, so the panel stays locked and the password can be entered
        ' again.
        Try

            Dim strInputPas As String = txtPassWord.Text.Trim
            ' The expected password is today's month and day as MMdd, read as a number and
            ' multiplied by 3.
            Dim strCurDate As String = Format(Now, "MMdd")
            Dim strChainCode As String = String.Empty
            Dim strUserCode As String = String.Empty

            ' The Integer result is stored back into the String through implicit conversion. For
            ' example, MMdd "0305" becomes 305 * 3 = 915, giving "915".
            strCurDate = CInt(strCurDate) * 3

            ' Pads with leading zeros to four characters, so "915" becomes "0915". The smallest
            ' MMdd, 0101, gives 303 ("0303"). The largest, 1231, gives 3693. The expected value is
            ' therefore always exactly four digits.
            If strCurDate.Length < 4 Then
                strCurDate = Strings.Left("0000", 4 - strCurDate.Length) & strCurDate
            End If

            'パスワードチェック　未入力：アラート
            If strInputPas = String.Empty Then
                MsgBox("パスワードが未入力です", MsgBoxStyle.Exclamation, "パスワード入力エラー")
                Exit Sub
            End If

            ' The input is trimmed before this check, so surrounding spaces don't count toward the
            ' four characters.
            If strInputPas.Length <> 4 Then
                MsgBox("パスワードは4桁で入力してください", MsgBoxStyle.Exclamation, "パスワード入力エラー")
                Exit Sub
            End If

            'パスワードチェック　入力ミス：アラート
            If strInputPas <> strCurDate Then
                MsgBox("パスワードが間違っています", MsgBoxStyle.Exclamation, "パスワード入力エラー")
                Exit Sub
            End If

            'ファイル読み込み
            If Not readSettingXml(dsXML) Then
                ' readSettingXml replaces dsXML each time the password is accepted. It has to
                ' succeed before the chain list is built, because the handler cascade started
                ' there reads dsXML.
                MsgBox("設定ファイル読み込み失敗", MsgBoxStyle.Exclamation, "再送信設定")
                Exit Sub
            End If

            'チェーン確認
            If Not getSendEditChain() Then
                ' getSendEditChain selects the first chain, which raises
                ' cboSendChain_SelectedIndexChanged and fills users, data types and dates. The
                ' calls below repeat that work for the same chain.
                MsgBox("チェーン確認失敗", MsgBoxStyle.Exclamation, "再送信設定")
                Exit Sub
            End If

            ' The chain code is taken with CodeListValue index 0 from the "code:name" item text
            ' built in getSendEditChain.
            strChainCode = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 0)

            '利用会社確認
            If Not getSendEditUserCode(strChainCode) Then
                MsgBox("利用会社リスト取得失敗", MsgBoxStyle.Exclamation, "再送信設定")
                Exit Sub
            End If

            strUserCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)

            ' When the chain has no user company, the data type and send date lists are emptied
            ' rather than left showing the previous chain's entries.
            If strUserCode.Equals(String.Empty) Then

                cboSendDataID.Items.Clear()
                cboSendDate.Items.Clear()

            Else

                'データ種セット
                If Not setDataID(strChainCode, strUserCode) Then
                    MsgBox("データ種リスト取得失敗", MsgBoxStyle.Exclamation, "再送信設定")
                    Exit Sub
                End If

            End If


            ' The password box and button are locked only after every list has loaded
            ' successfully.
            txtPassWord.ReadOnly = True
            btnPassword.Enabled = False

            ' Enabling the group makes the combos usable; the individual combos stay disabled
            ' unless their fills found entries.
            GrpReSendSetting.Enabled = True
            cboSendChain.Enabled = True

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "再送信設定")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' 再送信設定実行時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSendEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendEdit.Click

        Try

            Dim strChainCode As String = String.Empty
            Dim strUserCode As String = String.Empty
            Dim dataTitle As String = String.Empty
            Dim sendDate As String = String.Empty
            ' conf starts at No, so only the shipment-slip data title, which asks for
            ' confirmation, can get past the check below. Any other data title ends the handler
            ' without changes.
            Dim conf As MsgBoxResult = MsgBoxResult.No

            'チェーンチェック
            If (IsNothing(cboSendChain.SelectedItem)) OrElse (GetStringItem(cboSendChain.SelectedItem) = String.Empty) Then
                MsgBox("チェーンが選択されていません", MsgBoxStyle.Exclamation, "チェーン選択エラー")
                Exit Sub
            End If

            'データ種チェック
            If (IsNothing(cboSendDataID.SelectedItem)) OrElse (GetStringItem(cboSendDataID.SelectedItem) = String.Empty) Then
                MsgBox("データ種が選択されていません", MsgBoxStyle.Exclamation, "データ種選択エラー")
                Exit Sub
            End If

            '送信日チェック
            If (IsNothing(cboSendDate.SelectedItem)) OrElse (GetStringItem(cboSendDate.SelectedItem) = String.Empty) Then
                MsgBox("送信日が選択されていません", MsgBoxStyle.Exclamation, "送信日選択エラー")
                Exit Sub
            End If

            strChainCode = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 0)
            strUserCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)
            dataTitle = GetStringItem(cboSendDataID.SelectedItem)
            sendDate = GetStringItem(cboSendDate.SelectedItem)

            '出荷伝票送信の場合、
            'MSG表示　YES、NOで処理を判定
            If dataTitle = "出荷伝票送信" Then
                ' The question names the chosen send date and data title; answering No leaves conf
                ' at No and the handler exits.
                conf = MsgBox("[" & sendDate & "]" & dataTitle & "データを未送信に修正します" & vbCrLf & "よろしいですか？", _
                              MsgBoxStyle.YesNo Or MsgBoxStyle.Information, Me.Text)
            End If

            'NOの場合は処理終了
            If conf = MsgBoxResult.No Then Exit Sub

            ' The form is disabled while the update runs; the Finally block re-enables it on every
            ' exit path.
            Me.Enabled = False

            'iTERANバックアップ取得
            getMDBBackup()

            ' A new SQLArray is made for each run, so ExecuteSQLAry receives only the statements
            ' ShipmentUpdate queues in this run.
            SQLArray = New ArrayList

            '再送信設定
            If dataTitle = "出荷伝票送信" Then
                '更新成功したらMSG表示
                If ShipmentUpdate(strChainCode, strUserCode, dataTitle, sendDate) Then
                    ' ShipmentUpdate returns False when no ReSendInfo row matches or a step fails.
                    ' No success message is shown then, but the date list is still reloaded below.
                    MsgBox("[" & sendDate & "]" & dataTitle & "データを未送信に変更しました", MsgBoxStyle.Information, Me.Text)
                End If
            End If

            '送信日セット
            If Not getSendEditSendDate(strChainCode, strUserCode, dataTitle) Then
                ' Reloading after the update drops the reset date from the list. The UPDATE set
                ' that date column to NULL, and getSendEditSendDate lists only non-NULL dates.
                MsgBox("送信日リスト取得失敗", MsgBoxStyle.Exclamation, "再送信設定")
                Exit Sub
            Else
                If cboSendDate.Items.Count <> 0 Then
                    cboSendDate.Enabled = True
                    btnSendEdit.Enabled = True
                End If
            End If

            Exit Sub

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "再送信設定")
            Exit Sub
        Finally

            ' Runs after Exit Sub and after exceptions as well, so the form is re-enabled in every
            ' case.
            Me.Enabled = True

        End Try

    End Sub

    ''' <summary>
    ''' 再送信設定対象チェーン(quateRen.mdbからitmbstをもとに取得。FIL_NUM2=2のものが対象)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getSendEditChain() As Boolean
        ' The reader and connection are declared outside Try so the Finally block can close them
        ' if an exception occurs midway.
        Dim quateRenConnection As OleDbConnection = Nothing
        Dim quateRenCheckreader As OleDbDataReader = Nothing

        Try

            ' Clearing first keeps a repeated password entry from adding the chains twice, and it
            ' resets the selection so setting index 0 below raises the change event.
            cboSendChain.Items.Clear()

            ' A missing database file gives False, and the caller shows its failure message.
            If Not File.Exists(strMyPath & striTERAN_MDBPath) Then
                MsgBox("quateRen.mdbが存在しません", MsgBoxStyle.Exclamation, "再送信設定")
                Return False
            End If

            Dim quateRenCheckCommand As OleDbCommand
            Dim sqlWord As String
            Dim quateRenConnectionString As String

            quateRenConnectionString = Nothing
            ' The Jet 4.0 OLE DB provider opens the .mdb file directly by its path.
            quateRenConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & striTERAN_MDBPath

            quateRenConnection = New OleDbConnection(quateRenConnectionString)
            quateRenConnection.Open()
            quateRenCheckCommand = quateRenConnection.CreateCommand

            'quateRen.mdbから対象チェーン情報を取得
            sqlWord = "SELECT DISTINCT " & _
                               "BST_SYA_CD, " & _
                               "BST_BST_NM " & _
                                  "FROM ITMBST WHERE BST_DATA_KBN = '0' " & _
                                   "AND BST_FIL_NUM2 = 2 " & _
                                  "ORDER BY BST_SYA_CD"
            ' Only rows with BST_DATA_KBN '0' and BST_FIL_NUM2 = 2 count as re-send chains.
            ' DISTINCT applies to the code and name together, so one code stored with two names
            ' gives two items.
            quateRenCheckCommand.CommandText = sqlWord

            quateRenCheckreader = quateRenCheckCommand.ExecuteReader

            'チェーンリストに値を追加
            While quateRenCheckreader.Read
                ' Each item is "code:name"; the handlers later take the code part back out with
                ' CodeListValue.
                cboSendChain.Items.Add(quateRenCheckreader("BST_SYA_CD").ToString & ":" & quateRenCheckreader("BST_BST_NM").ToString)
            End While

            'Closeする
            quateRenCheckreader.Close()
            quateRenCheckreader = Nothing
            quateRenCheckCommand.CommandText = Nothing
            quateRenCheckCommand = Nothing

            '接続を閉じる
            quateRenConnection.Close()
            quateRenConnection = Nothing

            If cboSendChain.Items.Count <> 0 Then
                ' Selecting the first chain raises cboSendChain_SelectedIndexChanged, which fills
                ' users, data types and send dates in turn.
                cboSendChain.SelectedIndex = 0
            End If

            Return True

        Catch ex As Exception
            ' Errors are rethrown to the calling handler's Catch, which shows them. The Finally
            ' block closes the reader and connection only if they weren't already closed and set
            ' to Nothing above.
            Throw ex
        Finally
            If quateRenCheckreader IsNot Nothing Then quateRenCheckreader.Close()
            If quateRenConnection IsNot Nothing Then quateRenConnection.Close()
        End Try

    End Function

    ''' <summary>
    ''' 再送信設定対象利用会社
    ''' </summary>
    ''' <param name="strChainCode">取得対象チェーン</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getSendEditUserCode(ByVal strChainCode As String) As Boolean
        Dim bms11MConnection As OleDbConnection = Nothing
        Dim bms11MCheckreader As OleDbDataReader = Nothing

        Try

            cboSendUser.Items.Clear()
            ' The downstream combos are disabled until they are refilled, so a data type or date
            ' left from another chain can't be picked.
            cboSendUser.Enabled = False
            cboSendDataID.Enabled = False
            cboSendDate.Enabled = False

            ' A missing master file gives False before any connection is opened.
            If Not File.Exists(strMyPath & strBMS11Master_MDBPath) Then
                MsgBox("BMS13master.mdbが存在しません", MsgBoxStyle.Exclamation, "再送信設定")
                Return False
            End If

            Dim bms11MCheckCommand As OleDbCommand
            Dim sqlWord As String
            Dim bms11MConnectionString As String

            bms11MConnectionString = Nothing
            bms11MConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & strBMS11Master_MDBPath

            bms11MConnection = New OleDbConnection(bms11MConnectionString)
            bms11MConnection.Open()
            bms11MCheckCommand = bms11MConnection.CreateCommand

            'マスタMDBから対象利用会社情報を取得
            sqlWord = "SELECT DISTINCT " & _
                               "SM_CLAIM_CD, " & _
                               "SM_CLAIM_NAME " & _
                                  "FROM SELLER_MASTER WHERE SM_CHAIN_CD = ? " & _
                                  "ORDER BY SM_CLAIM_CD"
            bms11MCheckCommand.CommandText = sqlWord
            ' OLE DB binds "?" placeholders by position, not by name. A Nothing chain code is sent
            ' as an empty string.
            bms11MCheckCommand.Parameters.AddWithValue("@SM_CHAIN_CD", If(strChainCode, String.Empty))

            bms11MCheckreader = bms11MCheckCommand.ExecuteReader

            '利用会社リストに値を追加
            While bms11MCheckreader.Read
                ' Items are built as SM_CLAIM_CD:SM_CLAIM_NAME. The code part is later matched
                ' against the send column in getSendEditSendDate and ShipmentUpdate.
                cboSendUser.Items.Add(bms11MCheckreader("SM_CLAIM_CD").ToString & ":" & bms11MCheckreader("SM_CLAIM_NAME").ToString)
            End While

            'Closeする
            bms11MCheckreader.Close()
            bms11MCheckreader = Nothing
            bms11MCheckCommand.CommandText = Nothing
            bms11MCheckCommand = Nothing

            '接続を閉じる
            bms11MConnection.Close()
            bms11MConnection = Nothing

            If cboSendUser.Items.Count <> 0 Then
                ' Selecting the first user raises cboSendUser_SelectedIndexChanged, which fills
                ' the data types through setDataID.
                cboSendUser.SelectedIndex = 0
            End If

            Return True

        Catch ex As Exception
            Throw ex
        Finally
            If bms11MCheckreader IsNot Nothing Then bms11MCheckreader.Close()
            If bms11MConnection IsNot Nothing Then bms11MConnection.Close()
        End Try

    End Function

    ''' <summary>
    ''' チェーンが変更されたときのイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboSendChain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSendChain.SelectedIndexChanged

        Try

            Dim strChainCode As String = String.Empty
            Dim strUserCode As String = String.Empty

            ' Does nothing while no chain is selected.
            If (IsNothing(cboSendChain.SelectedItem)) OrElse (GetStringItem(cboSendChain.SelectedItem) = String.Empty) Then
                Exit Sub
            End If

            ' The chain code part of the selected item is what getSendEditUserCode filters
            ' SELLER_MASTER by.
            strChainCode = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 0)

            '利用会社確認
            If Not getSendEditUserCode(strChainCode) Then
                MsgBox("利用会社リスト取得失敗", MsgBoxStyle.Exclamation, "再送信設定")
                Exit Sub
            End If

            strUserCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)

            ' When the chain has no user company, the data type and date lists are emptied instead
            ' of being reloaded.
            If strUserCode.Equals(String.Empty) Then

                cboSendDataID.Items.Clear()
                cboSendDate.Items.Clear()

            Else
                'データ種セット
                If Not setDataID(strChainCode, strUserCode) Then
                    MsgBox("データ種リスト取得失敗", MsgBoxStyle.Exclamation, "再送信設定")
                    Exit Sub
                End If

            End If

            ' Re-enables the combos disabled in getSendEditUserCode and setDataID, but only those
            ' that received entries.
            If cboSendUser.Items.Count <> 0 Then
                cboSendUser.Enabled = True
            End If

            If cboSendDataID.Items.Count <> 0 Then
                cboSendDataID.Enabled = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "再送信設定")
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' 利用会社が変更されたときのイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboSendUser_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSendUser.SelectedIndexChanged

        Try

            Dim strChainCode As String = String.Empty
            Dim strUserCode As String = String.Empty

            ' Only the chain is checked here; the user code comes from whatever user item is
            ' currently selected.
            If (IsNothing(cboSendChain.SelectedItem)) OrElse (GetStringItem(cboSendChain.SelectedItem) = String.Empty) Then
                Exit Sub
            End If

            strChainCode = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 0)
            strUserCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)

            'データ種セット
            If Not setDataID(strChainCode, strUserCode) Then
                MsgBox("データ種リスト取得失敗", MsgBoxStyle.Exclamation, "再送信設定")
                Exit Sub
            End If

            ' Enabling depends on item counts, so an empty list stays disabled.
            If cboSendUser.Items.Count <> 0 Then
                cboSendUser.Enabled = True
            End If

            If cboSendDataID.Items.Count <> 0 Then
                cboSendDataID.Enabled = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "再送信設定")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' データ種が選択されたときのイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboSendDataID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSendDataID.SelectedIndexChanged

        Try

            Dim strChainCode As String = String.Empty
            Dim strUserCode As String = String.Empty
            Dim dataTitle As String = String.Empty


            ' Clearing cboSendDataID in setDataID can leave no data type selected; this guard
            ' stops a date load without one.
            If (IsNothing(cboSendDataID.SelectedItem)) OrElse (GetStringItem(cboSendDataID.SelectedItem) = String.Empty) Then
                Exit Sub
            End If

            strChainCode = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 0)
            strUserCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)
            ' The data title is used as text, both for matching ReSendInfo rows and for the
            ' shipment-slip check in btnSendEdit_Click.
            dataTitle = GetStringItem(cboSendDataID.SelectedItem)

            '送信日ロード
            If Not getSendEditSendDate(strChainCode, strUserCode, dataTitle) Then
                MsgBox("送信日リスト取得失敗", MsgBoxStyle.Exclamation, "再送信設定")
                Exit Sub
            Else
                ' The run button becomes usable only when at least one send date was found.
                If cboSendDate.Items.Count <> 0 Then
                    cboSendDate.Enabled = True
                    btnSendEdit.Enabled = True
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "再送信設定")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' 再送信項目設定XMLの読み込み
    ''' </summary>
    ''' <param name="ds">検索用データセット</param>
    ''' <returns></returns>
    ''' <remarks>戻り値が失敗の場合処理を強制終了</remarks>
    Private Function readSettingXml(ByRef ds As DataSet) As Boolean

        Try

            ' A new DataSet is created on every read, so tables from an earlier read don't mix
            ' with the current file.
            ds = New DataSet

            'CaltaLin.xmlの読み込み
            If Not File.Exists(strMyPath & strSupportXmlPath) Then
                'xmlファイルが無ければ作成
                If Not makeXml() Then
                    ' A missing file is first created by makeXml, and only a failure there returns
                    ' False. An error from ReadXml is rethrown instead.
                    MsgBox("CaltaLin.xml作成失敗", MsgBoxStyle.Exclamation, "サポートツール")
                    Return False
                End If
            End If

            ds.ReadXml(strMyPath & strSupportXmlPath)

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' データ種にセット
    ''' </summary>
    ''' <param name="strChainCode"></param>
    ''' <param name="strUserCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setDataID(ByVal strChainCode As String, ByVal strUserCode As String) As Boolean

        Try

            Dim dtr() As DataRow = Nothing

            ' Both lists are emptied and disabled before the lookup, so a missing or empty
            ' configuration leaves nothing selectable.
            cboSendDataID.Items.Clear()
            cboSendDate.Items.Clear()

            cboSendDataID.Enabled = False
            cboSendDate.Enabled = False

            'XML中にReSendInfoテーブルが存在しなければ処理を終了
            If Not dsXML.Tables.Contains("ReSendInfo") Then
                ' A missing ReSendInfo table counts as "no data types" and returns True, so the
                ' caller shows no error.
                Return True
            End If

            ' Single quotes are doubled so that a chain code containing one stays a literal in the
            ' DataTable.Select expression. Rows are picked by chain code alone.
            dtr = dsXML.Tables("ReSendInfo").Select("CHAIN_CODE = '" & Replace(strChainCode, "'", "''") & "'")

            If dtr.Length = 0 Then
                '該当なければ処理を終了
                Return True
            Else
                For Each tDataRow As DataRow In dtr
                    ' Each distinct, non-empty DATA_TITLE appears once. For example, rows titled
                    ' A, A and empty give a single entry A.
                    If Not cboSendDataID.Items.Contains(GetStringItem(tDataRow("DATA_TITLE"))) AndAlso Not GetStringItem(tDataRow("DATA_TITLE")) = String.Empty Then
                        cboSendDataID.Items.Add(GetStringItem(tDataRow("DATA_TITLE")))
                    End If
                Next
            End If

            If cboSendDataID.Items.Count <> 0 Then
                cboSendDataID.Enabled = True
                ' Selecting the first data type raises cboSendDataID_SelectedIndexChanged, which
                ' loads the send dates.
                cboSendDataID.SelectedIndex = 0
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 再送信設定時送信日型リスト取得
    ''' </summary>
    ''' <param name="strChainCode">選択されたチェーン</param>
    ''' <param name="strUserCode">選択されたユーザコード</param>
    ''' <param name="dataTitle">選択されたデータ種</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getSendEditSendDate(ByVal strChainCode As String, ByVal strUserCode As String, ByVal dataTitle As String) As Boolean
        Dim reSendConnection As OleDbConnection = Nothing
        Dim reSendreader As OleDbDataReader = Nothing

        Try

            Dim reSendCommand As OleDbCommand

            Dim ConnectionString As String

            Dim dtr() As DataRow = Nothing
            Dim dtr1 As DataRow = Nothing
            Dim strDB_NAME As String = String.Empty
            Dim strTBL_NAME As String = String.Empty
            Dim strDATE_COL As String = String.Empty
            Dim strCHAIN_COL As String = String.Empty
            Dim strSEND_COL As String = String.Empty

            cboSendDate.Items.Clear()
            cboSendDate.Enabled = False

            ' The run button is disabled until this load finds dates, so btnSendEdit can't run
            ' against a stale date list.
            btnSendEdit.Enabled = False

            'XML中にReSendInfoテーブルが存在しなければ処理を終了
            If Not dsXML.Tables.Contains("ReSendInfo") Then
                Return True
            End If

            ' Matches rows for this chain and data title, sorted by DATA_NO. The first row
            ' supplies DB_NAME and, through getDrBaseInfo, the table and column names.
            dtr = dsXML.Tables("ReSendInfo").Select("CHAIN_CODE = '" & Replace(strChainCode, "'", "''") & "' AND DATA_TITLE = '" & Replace(dataTitle, "'", "''") & "'", "DATA_NO")

            If dtr.Length = 0 Then
                '該当なければ処理を終了
                Return True
                'データ件数0件であった場合でも送信日リストを取得する必要現状ない
            End If

            ' With no match, True is returned above with an empty, disabled date list.
            dtr1 = dtr(0)

            ' An empty DB_NAME is a configuration error: a message is shown and False is returned
            ' before any connection is made.
            If GetStringItem(dtr(0)("DB_NAME")) <> String.Empty Then
                strDB_NAME = GetStringItem(dtr(0)("DB_NAME"))
            Else
                MsgBox("[DB_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            ' The named database must exist in the MDB_DIR folder.
            If Not File.Exists(strMyPath & MDB_DIR & strDB_NAME) Then
                MsgBox("[" & strDB_NAME & "]が存在しません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            ConnectionString = Nothing
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & MDB_DIR & strDB_NAME

            reSendConnection = New OleDbConnection(ConnectionString)
            reSendConnection.Open()
            reSendCommand = reSendConnection.CreateCommand

            ' getDrBaseInfo fills the table and column names by reference from the row. If it
            ' returns False, this returns False and the Finally block closes the open connection.
            If Not getDrBaseInfo(dtr1, strTBL_NAME, strDATE_COL, strCHAIN_COL, strSEND_COL) Then
                Return False
            End If

            'SQLSTRING作成
            reSendCommand.CommandText = "SELECT DISTINCT " & strDATE_COL & " FROM " & strTBL_NAME & _
                                        " WHERE " & strCHAIN_COL & " = ?" & _
                                        " AND " & strSEND_COL & " = ?" & _
                                        " AND " & strDATE_COL & " IS NOT NULL" & _
                                        " ORDER BY " & strDATE_COL & " DESC"
            ' Table and column names from the configuration are spliced into the text; only the
            ' values are parameters. The chain code binds to the first "?" (the chain column) and
            ' the user code to the second (the send column), so the order of these two lines must
            ' match the SQL.
            reSendCommand.Parameters.AddWithValue("@CHAIN_CD", If(strChainCode, String.Empty))
            reSendCommand.Parameters.AddWithValue("@USER_CD", If(strUserCode, String.Empty))

            reSendreader = reSendCommand.ExecuteReader

            While reSendreader.Read
                ' Items hold the raw column value. DESC ordering puts the newest date first, and
                ' SelectedIndex 0 selects it. ShipmentUpdate later converts the item text back
                ' with GetDateItem.
                cboSendDate.Items.Add(reSendreader(strDATE_COL))
            End While

            reSendreader.Close()
            reSendreader = Nothing
            reSendCommand.CommandText = Nothing
            reSendCommand = Nothing

            reSendConnection.Close()
            reSendConnection = Nothing

            ' An empty result leaves the date combo and the run button disabled.
            If cboSendDate.Items.Count <> 0 Then
                cboSendDate.Enabled = True
                btnSendEdit.Enabled = True
                cboSendDate.SelectedIndex = 0
            Else

            End If

            Return True

        Catch ex As Exception
            Throw ex
        Finally
            If reSendreader IsNot Nothing Then reSendreader.Close()
            If reSendConnection IsNot Nothing Then reSendConnection.Close()
        End Try

    End Function

#Region " 再送信設定実施関数 "

    ''' <summary>
    ''' Marks the rows sent on sendDate as unsent and removes their credit-sale list and detail
    ''' records. The statements are first queued in SQLArray and then run in one call through
    ''' ExecuteSQLAry. It returns True after they run and the history entry is written. It returns
    ''' False when no row matches, configuration is missing, or execution fails.
    ''' </summary>
    Private Function ShipmentUpdate(ByVal strChainCode As String, _
                                    ByVal strUserCode As String, _
                                    ByVal dataTitle As String, _
                                    ByVal sendDate As String) As Boolean

        ' Declared outside Try so the Finally block can release them on an early Return or an
        ' exception.
        Dim reSendConnection As OleDbConnection = Nothing
        Dim reSendCommand As OleDbCommand = Nothing
        Dim reSaleListCheckCommand As OleDbCommand = Nothing

        Try

            Dim ConnectionString As String

            Dim dtr() As DataRow = Nothing
            Dim strDB_NAME As String = String.Empty
            Dim strTBL_NAME As String = String.Empty
            Dim strDATE_COL As String = String.Empty
            Dim strCHAIN_COL As String = String.Empty
            Dim strSEND_COL As String = String.Empty
            Dim strSQL As String = String.Empty
            ' Quotes are doubled once here for reuse, because these values are spliced directly
            ' into the text of every statement below.
            Dim sqlChainCode As String = Replace(strChainCode, "'", "''")
            Dim sqlUserCode As String = Replace(strUserCode, "'", "''")

            'XML中にReSendInfoテーブルが存在しなければ処理を終了
            If Not dsXML.Tables.Contains("ReSendInfo") Then
                ' Without a ReSendInfo table this returns True and queues nothing.
                Return True
            End If

            ' Every matching row is processed in DATA_NO order, but the database comes from the
            ' first row only, so each row's table must exist in that one database.
            dtr = dsXML.Tables("ReSendInfo").Select("CHAIN_CODE = '" & sqlChainCode & "' AND DATA_TITLE = '" & Replace(dataTitle, "'", "''") & "'", "DATA_NO")

            ' Here, unlike in the list loaders, no match returns False.
            If dtr.Length = 0 Then
                '該当なければ処理を終了
                Return False
            End If

            If GetStringItem(dtr(0)("DB_NAME")) <> String.Empty Then
                strDB_NAME = GetStringItem(dtr(0)("DB_NAME"))
            Else
                MsgBox("[DB_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            If Not File.Exists(strMyPath & MDB_DIR & strDB_NAME) Then
                MsgBox("[" & strDB_NAME & "]が存在しません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            ConnectionString = Nothing
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & MDB_DIR & strDB_NAME

            reSendConnection = New OleDbConnection(ConnectionString)
            reSendConnection.Open()
            reSendCommand = reSendConnection.CreateCommand

            '未送信にセット
            For Each tDataRow As DataRow In dtr
                ' Each row supplies its own table and column names, so one data title can reset
                ' several tables.
                If Not getDrBaseInfo(tDataRow, strTBL_NAME, strDATE_COL, strCHAIN_COL, strSEND_COL) Then
                    Return False
                End If

                ' The UPDATE sets the date column to NULL, which is what drops the date from the
                ' send-date list. getUpdateString can add more SET clauses from the row, so it has
                ' to run after SET and before WHERE.
                strSQL = "UPDATE " & strTBL_NAME & " SET "
                strSQL &= strDATE_COL & " = NULL"

                'OTHER_INFOにUPDATE文が記載されていれば追加
                getUpdateString(tDataRow, strSQL)

                ' The chain and user values use the same doubled-quote text as the ReSendInfo
                ' lookup.
                strSQL &= " WHERE " & strCHAIN_COL & " = '" & sqlChainCode & "'"
                strSQL &= " AND " & strSEND_COL & " = '" & sqlUserCode & "'"
                ' The date is compared as a Jet #...# literal in yyyy/MM/dd HH:mm:ss form, so it
                ' must match down to the second.
                strSQL &= " AND " & strDATE_COL & " = #" & Format(GetDateItem(sendDate), "yyyy/MM/dd HH:mm:ss") & "#"

                ' The statement is only queued; nothing runs until ExecuteSQLAry. That is why the
                ' SELECT below still finds the rows carrying the send date.
                SQLArray.Add(strSQL)

                ' The SELECT uses the same WHERE as the UPDATE, so it finds exactly the rows being
                ' reset. Their OL_TRADE_NUMBER, OL_FINL_DELV_CD and OL_FINL_DELV_DATE values are
                ' read below, so every configured table needs those columns.
                strSQL = "SELECT * FROM " & strTBL_NAME
                strSQL &= " WHERE " & strCHAIN_COL & " = '" & sqlChainCode & "'"
                strSQL &= " AND " & strSEND_COL & " = '" & sqlUserCode & "'"
                strSQL &= " AND " & strDATE_COL & " = #" & Format(GetDateItem(sendDate), "yyyy/MM/dd HH:mm:ss") & "#"
                reSendCommand.CommandText = strSQL

                Dim tDataReader As OleDbDataReader
                tDataReader = reSendCommand.ExecuteReader
                While tDataReader.Read

                    Dim tDataReaderCL As OleDbDataReader

                    ' Looks up the credit-sale list rows that share the chain, user, trade number,
                    ' delivery code and delivery date of the shipment row.
                    strSQL = "SELECT CL_INDEX FROM CREDITSALE_LIST "
                    strSQL &= " WHERE CL_CHAIN_CD = '" & sqlChainCode & "'"
                    strSQL &= " AND CL_CLAIM_CD = '" & sqlUserCode & "'"
                    strSQL &= " AND CL_TRADE_NUMBER = '" & Replace(tDataReader("OL_TRADE_NUMBER").ToString, "'", "''") & "'"
                    strSQL &= " AND CL_FINL_DELV_CD = '" & Replace(tDataReader("OL_FINL_DELV_CD").ToString, "'", "''") & "'"
                    ' The delivery date value is spliced without quotes or # marks.
                    strSQL &= " AND CL_FINL_DELV_DATE = " & tDataReader("OL_FINL_DELV_DATE").ToString

                    reSaleListCheckCommand = reSendConnection.CreateCommand
                    reSaleListCheckCommand.CommandText = strSQL
                    tDataReaderCL = reSaleListCheckCommand.ExecuteReader

                    ' A match queues one DELETE for all the matching list rows, plus one
                    ' CREDITSALE_DETAILS DELETE per CL_INDEX. For example, two list rows give 1 +
                    ' 2 = 3 queued statements, with the list delete ahead of the detail deletes in
                    ' SQLArray.
                    If tDataReaderCL.HasRows Then
                        '掛売明細取得→行がある場合、取得行分明細中レコード削除SQL作成
                        strSQL = "DELETE FROM CREDITSALE_LIST "
                        strSQL &= " WHERE CL_CHAIN_CD = '" & sqlChainCode & "'"
                        strSQL &= " AND CL_CLAIM_CD = '" & sqlUserCode & "'"
                        strSQL &= " AND CL_TRADE_NUMBER = '" & Replace(tDataReader("OL_TRADE_NUMBER").ToString, "'", "''") & "'"
                        strSQL &= " AND CL_FINL_DELV_CD = '" & Replace(tDataReader("OL_FINL_DELV_CD").ToString, "'", "''") & "'"
                        strSQL &= " AND CL_FINL_DELV_DATE = " & tDataReader("OL_FINL_DELV_DATE").ToString
                        SQLArray.Add(strSQL)

                        ' The detail deletes come from reading the list rows now, before any
                        ' queued statement has run, so the indexes are still present.
                        While tDataReaderCL.Read
                            strSQL = "DELETE FROM CREDITSALE_DETAILS "
                            strSQL &= " WHERE CD_CHAIN_CD = '" & sqlChainCode & "'"
                            strSQL &= " AND CD_CLAIM_CD = '" & sqlUserCode & "'"
                            strSQL &= " AND CD_INDEX = '" & Replace(tDataReaderCL("CL_INDEX").ToString, "'", "''") & "'"
                            SQLArray.Add(strSQL)
                        End While

                    End If

                    ' The inner reader is closed before the outer reader moves to the next
                    ' shipment row.
                    tDataReaderCL.Close()
                    tDataReaderCL = Nothing
                    reSaleListCheckCommand.CommandText = Nothing
                    reSaleListCheckCommand = Nothing

                End While

                tDataReader.Close()
                tDataReader = Nothing

            Next


            ' The queued statements run on this method's connection and command. On False this
            ' returns False, and the Finally block closes the connection.
            If Not ExecuteSQLAry(SQLArray, reSendConnection, reSendCommand) Then
                Return False
            Else
                reSendCommand.CommandText = Nothing
                reSendCommand = Nothing

                reSendConnection.Close()
                reSendConnection = Nothing

                ' The history text uses CodeListValue index 1 of the chain item rather than the
                ' code.
                Dim chainCode As String = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 1)

                ' History is written only after ExecuteSQLAry succeeds.
                registProcHistory("再送信設定", "再送信設定完了 チェーン：" & chainCode & " データ種：" & dataTitle & " 送信日時：" & sendDate, 0)

                Return True
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' On the success path the command and connection were already set to Nothing above, so
            ' this cleanup acts only after an early Return or an exception.
            If Not IsNothing(reSendCommand) Then
                reSendCommand.CommandText = Nothing
                reSendCommand = Nothing
            End If

            If Not IsNothing(reSendConnection) Then
                reSendConnection.Close()
                reSendConnection = Nothing
            End If

        End Try

    End Function

#End Region

#End Region


End Class

' Drives a password-gated support screen that sets already-sent data back to unsent. A correct
' daily code loads the settings DataSet dsXML and the chain list. Selections then cascade through
' the chain, user, data-type and send-date combo boxes, and each handler reloads the next list
' from Jet MDB files or from the ReSendInfo table in dsXML. A second accepted code opens a reduced
' mode for a fixed chain constant, where only the user list and btnAEONSet are usable. The edit
' button confirms the chosen record, backs up the MDB, dispatches to a per-data-type update
' routine, and then reloads the send-date list.
Imports System.Data.OleDb

Partial Public Class FrmV7Support
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

#End Region

    ''' <summary>
    ''' Checks the typed code against a code computed from today's date and against a second fixed
    ''' code, and unlocks a different screen mode for each.
    ''' </summary>
    Private Sub btnPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPassword.Click
        Try
            Dim strInputPassWord As String
            Dim strForMatNow As String
            Dim strChainCode As String = String.Empty
            Dim strUserCode As String = String.Empty
            Dim strForMasterPass As String

            strInputPassWord = txtPassWord.Text.Trim
            ' The daily code is the month-day number times three, left-padded to four digits. For
            ' a date formatted as "0105", this gives 105*3=315, which is padded to "0315". The
            ' largest value, 1231*3=3693, still fits in four digits, so the value is only ever
            ' padded and never cut.
            strForMatNow = Format(Now, "MMdd")
            strForMasterPass = "aaaa"

            strForMatNow = CStr(CInt(strForMatNow) * 3)

            If strForMatNow.Length < 4 Then
                strForMatNow = Microsoft.VisualBasic.Left("0000", 4 - strForMatNow.Length) & strForMatNow
            End If

            ' The empty and length checks come before the comparison so the user gets a specific
            ' message. Any other four-character input that matches neither code falls through to
            ' the wrong-password message and leaves the form locked.
            If strInputPassWord = String.Empty Then
                MsgBox("パスワードが未入力です", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "パスワード入力エラー")
                Exit Sub
            End If

            If strInputPassWord.Length <> 4 Then
                MsgBox("パスワードは4桁で入力してください", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "パスワード入力エラー")
                Exit Sub
            End If

            If strInputPassWord <> strForMatNow Then
                ' Second code: the chain, data-type and date combos, their labels and the edit
                ' button are hidden, and btnAEONSet is shown. Only the user list is loaded, for
                ' the fixed chain constant, so no chain selection is involved.
                If strInputPassWord = strForMasterPass Then
                    txtPassWord.ReadOnly = True
                    btnPassword.Enabled = False
                    GrpReSendSetting.Enabled = True
                    GrpReSendSetting.Text = "イオン請求テストデータ再送信設定"
                    cboSendChain.Visible = False
                    cboSendDataID.Visible = False
                    cboSendDate.Visible = False
                    btnSendEdit.Visible = False
                    btnAEONSet.Visible = True
                    btnAEONSet.Enabled = True
                    Label14.Visible = False
                    Label18.Visible = False
                    Label26.Visible = False

                    ' getSendEditUserCode disables the user combo while it reloads, so the combo
                    ' is re-enabled here only after a successful load.
                    If getSendEditUserCode(AEON_CHAIN_CODE) = False Then
                        MsgBox("利用会社リスト取得失敗", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "再送信設定")
                        Exit Sub
                    Else
                        strUserCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)
                        cboSendUser.Enabled = True
                    End If
                Else
                    MsgBox("パスワードが間違っています", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "パスワード入力エラー")
                End If
            Else
                ' Settings are read into dsXML before any list is filled, because setDataID and
                ' getSendEditSendDate read the ReSendInfo table from it. readSettingXml creates
                ' the file first if it is missing.
                If readSettingXml(dsXML) = False Then
                    MsgBox("設定ファイル読み込み失敗", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "再送信設定")
                    Exit Sub
                End If

                ' Setting the first chain inside getSendEditChain can itself raise
                ' cboSendChain_SelectedIndexChanged, so the user and data-type lists may already
                ' be loaded once before the explicit calls below.
                If getSendEditChain() = False Then
                    MsgBox("チェーン確認失敗", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "再送信設定")
                    Exit Sub
                Else
                    strChainCode = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 0)

                    If getSendEditUserCode(strChainCode) = False Then
                        MsgBox("利用会社リスト取得失敗", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "再送信設定")
                        Exit Sub
                    Else
                        strUserCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)

                        ' A chain with no users clears the data-type and date lists instead of
                        ' querying data types.
                        If strUserCode.Equals(String.Empty) Then
                            cboSendDataID.Items.Clear()
                            cboSendDate.Items.Clear()
                        Else
                            If setDataID(strChainCode, strUserCode) = False Then
                                MsgBox("データ種リスト取得失敗", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "再送信設定")
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                ' The password box and button are locked only after every load succeeded. An early
                ' Exit Sub leaves them usable for another attempt.
                txtPassWord.ReadOnly = True
                btnPassword.Enabled = False
                GrpReSendSetting.Enabled = True
                cboSendChain.Enabled = True
            End If
        Catch ex As Exception
            ' The loaders rethrow their exceptions, so database and XML errors from any step end
            ' up in this message box.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "再送信設定")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the selected chain, user, data type and send date back to unsent after the user
    ''' confirms, then refreshes the date list.
    ''' </summary>
    Private Sub btnSendEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendEdit.Click
        Try
            Dim strFormBscCode As String = String.Empty
            Dim strFormUsrCode As String = String.Empty
            Dim strFormDataName As String = String.Empty
            Dim strFormSendDate As String = String.Empty
            Dim msgUpdateResult As MsgBoxResult = MsgBoxResult.No
            Dim intType As Integer = 0

            ' Chain, data type and send date must each have a non-empty selection before anything
            ' is read or changed.
            If IsNothing(cboSendChain.SelectedItem) OrElse _
                    GetStringItem(cboSendChain.SelectedItem) = String.Empty Then
                MsgBox("チェーンが選択されていません", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "チェーン選択エラー")
                Exit Sub
            End If

            If IsNothing(cboSendDataID.SelectedItem) OrElse _
                    GetStringItem(cboSendDataID.SelectedItem) = String.Empty Then
                MsgBox("データ種が選択されていません", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "データ種選択エラー")
                Exit Sub
            End If

            If IsNothing(cboSendDate.SelectedItem) OrElse _
                    GetStringItem(cboSendDate.SelectedItem) = String.Empty Then
                MsgBox("送信日が選択されていません", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "送信日選択エラー")
                Exit Sub
            End If

            strFormBscCode = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 0)
            strFormUsrCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)
            strFormDataName = GetStringItem(cboSendDataID.SelectedItem)
            strFormSendDate = GetStringItem(cboSendDate.SelectedItem)

            ' Titles are matched as literal strings that must equal the DATA_TITLE values in
            ' ReSendInfo, because the data-type list is filled from that column. A title matching
            ' none of the four cases leaves msgUpdateResult at No, so nothing is changed.
            Select Case strFormDataName
                Case "出荷伝票送信"
                    msgUpdateResult = MsgBox("[" & strFormSendDate & "]" & strFormDataName & "データを未送信に修正します" & vbNewLine & "よろしいですか？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, Text)
                Case "出荷梱包送信"
                    ' Packing data has two modes. Yes on the first prompt picks intType 0
                    ' (unconfirmed, packing information removed). No leads to a second prompt for
                    ' intType 1 (confirmed, packing kept). No on both prompts cancels.
                    msgUpdateResult = MsgBox("[" & strFormSendDate & "]" & strFormDataName & "データを未送信（未確定）に修正します" & vbNewLine & "よろしいですか？" & vbNewLine & "※出荷確定を解除し梱包情報を削除した上で未確定の状態に戻します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, Text)
                    If msgUpdateResult = MsgBoxResult.No Then
                        intType = 1
                        msgUpdateResult = MsgBox("[" & strFormSendDate & "]" & strFormDataName & "データを未送信（確定済）に修正します" & vbNewLine & "よろしいですか？" & vbNewLine & "※出荷確定済で梱包情報を保持した状態です", MsgBoxStyle.Information + MsgBoxStyle.YesNo, Text)
                    Else
                        intType = 0
                    End If
                Case "請求送信"
                    msgUpdateResult = MsgBox("[" & strFormSendDate & "]" & strFormDataName & "データを未送信に修正します" & vbNewLine & "よろしいですか？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, Text)
                Case "出荷梱包紐無送信"
                    msgUpdateResult = MsgBox("[" & strFormSendDate & "]" & strFormDataName & "データを未送信に修正します" & vbNewLine & "よろしいですか？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, Text)
            End Select

            If msgUpdateResult = MsgBoxResult.No Then
                Exit Sub
            Else
                ' The form stays disabled during the backup and update. The Finally block
                ' re-enables it on every exit path, including Exit Sub and exceptions.
                Me.Enabled = False

                ' The backup is taken before any update routine runs.
                getMDBBackup()

                ' SQLArray is a shared field that is replaced with a new empty list before each
                ' dispatch, so no entries from an earlier edit remain.
                SQLArray = New System.Collections.ArrayList

                Select Case strFormDataName
                    Case "出荷伝票送信"
                        ' A success message appears only when the update routine returns True. A
                        ' False result shows nothing here, but the date list is still reloaded.
                        If ShipmentUpdate(strFormBscCode, strFormUsrCode, strFormDataName, strFormSendDate) = True Then
                            MsgBox("[" & strFormSendDate & "]" & strFormDataName & "データを未送信に変更しました", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Text)
                        End If
                    Case "出荷梱包送信"
                        If PackingUpdate(strFormBscCode, strFormUsrCode, strFormDataName, strFormSendDate, intType) = True Then
                            If intType = 0 Then
                                MsgBox("[" & strFormSendDate & "]" & strFormDataName & "データを未送信（未確定）に変更しました", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Text)
                            Else
                                MsgBox("[" & strFormSendDate & "]" & strFormDataName & "データを未送信（確定済）に変更しました", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Text)
                            End If
                        End If
                    Case "請求送信"
                        If InvoiceUpdate(strFormBscCode, strFormUsrCode, strFormDataName, strFormSendDate) = True Then
                            MsgBox("[" & strFormSendDate & "]" & strFormDataName & "データを未送信に変更しました", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Text)
                        End If
                    Case "出荷梱包紐無送信"
                        If NonPackingUpdate(strFormBscCode, strFormUsrCode, strFormDataName, strFormSendDate) = True Then
                            MsgBox("[" & strFormSendDate & "]" & strFormDataName & "データを未送信・未確定に変更しました", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Text)
                        End If
                End Select

                ' The date list is reloaded so it reflects the updated rows. Its query lists only
                ' non-null send dates for the chain and user.
                If getSendEditSendDate(strFormBscCode, strFormUsrCode, strFormDataName) = False Then
                    MsgBox("送信日リスト取得失敗", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "再送信設定")
                    Exit Sub
                Else
                    If cboSendDate.Items.Count <> 0 Then
                        cboSendDate.Enabled = True
                        btnSendEdit.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "再送信設定")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Fills the chain combo with "code:name" entries from ITMBST rows whose BST_DATA_KBN is '0'
    ''' and BST_FIL_NUM2 is 2. It returns False only when the MDB file is missing; query errors go
    ''' to the caller. DISTINCT covers the pair, so a code stored with two names appears twice.
    ''' </summary>
    Private Function getSendEditChain() As Boolean
        Dim strMDBpath As String = Nothing
        Dim connMDB As OleDbConnection = Nothing
        Dim cmd As OleDbCommand = Nothing
        Dim reader As OleDbDataReader = Nothing

        Try
            ' The list is cleared first, so a missing file leaves the chain combo empty.
            cboSendChain.Items.Clear()

            If System.IO.File.Exists(strMyPath & striTERAN_MDBPath) = False Then
                MsgBox("quateRen.mdbが存在しません", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "再送信設定")
                Return False
            End If

            strMDBpath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & striTERAN_MDBPath
            connMDB = New OleDbConnection(strMDBpath)
            connMDB.Open()

            cmd = connMDB.CreateCommand
            cmd.CommandText = "SELECT DISTINCT BST_SYA_CD, BST_BST_NM FROM ITMBST WHERE BST_DATA_KBN = '0' AND BST_FIL_NUM2 = 2 ORDER BY BST_SYA_CD"

            reader = cmd.ExecuteReader()
            While reader.Read
                cboSendChain.Items.Add(reader.Item("BST_SYA_CD").ToString & ":" & reader.Item("BST_BST_NM").ToString)
            End While
            ' Each object is closed and set to Nothing on the success path, so the Finally checks
            ' find Nothing and do not close them a second time.
            reader.Close()
            reader = Nothing
            cmd.CommandText = Nothing
            cmd = Nothing
            connMDB.Close()
            connMDB = Nothing

            If cboSendChain.Items.Count <> 0 Then
                ' Selecting the first entry raises cboSendChain_SelectedIndexChanged, which loads
                ' that chain's users.
                cboSendChain.SelectedIndex = 0
            End If

            Return True
        Catch ex As Exception
            Throw ex
        Finally
            ' On an exception, the reader and connection are still open, and these checks close
            ' them before the rethrow leaves the method.
            If reader IsNot Nothing Then reader.Close()
            If connMDB IsNot Nothing Then connMDB.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists the users of one chain from SELLER_MASTER as "code:name" entries. It disables the
    ''' user, data-type and date combos up front, so callers must re-enable whatever they need after
    ''' it returns.
    ''' </summary>
    Private Function getSendEditUserCode(ByVal strChainCode As String) As Boolean
        Dim strMDBpath As String = Nothing
        Dim connMDB As OleDbConnection = Nothing
        Dim cmd As OleDbCommand = Nothing
        Dim reader As OleDbDataReader = Nothing

        Try
            cboSendUser.Items.Clear()
            cboSendUser.Enabled = False
            cboSendDataID.Enabled = False
            cboSendDate.Enabled = False

            If System.IO.File.Exists(strMyPath & strBMS13Master_MDBPath) = False Then
                MsgBox("BMS13master.mdbが存在しません", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "再送信設定")
                Return False
            End If

            strMDBpath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & strBMS13Master_MDBPath
            connMDB = New OleDbConnection(strMDBpath)
            connMDB.Open()
            cmd = connMDB.CreateCommand

            cmd.CommandText = "SELECT DISTINCT SM_USER_CD, SM_CLAIM_NAME FROM SELLER_MASTER WHERE SM_CHAIN_CD = ? ORDER BY SM_USER_CD"
            ' The Jet OLE DB provider binds the ? placeholders by position, so the parameter name
            ' has no effect and only the order counts. If() turns a Nothing chain code into an
            ' empty string so that a value is always bound.
            cmd.Parameters.AddWithValue("@SM_CHAIN_CD", If(strChainCode, String.Empty))
            reader = cmd.ExecuteReader()
            While reader.Read
                cboSendUser.Items.Add(reader.Item("SM_USER_CD").ToString & ":" & reader.Item("SM_CLAIM_NAME").ToString)
            End While
            reader.Close()
            reader = Nothing
            cmd.CommandText = Nothing
            cmd = Nothing
            connMDB.Close()
            connMDB = Nothing

            If cboSendUser.Items.Count <> 0 Then
                ' Selecting the first user raises cboSendUser_SelectedIndexChanged, which reloads
                ' the data-type list for that user.
                cboSendUser.SelectedIndex = 0
            End If

            Return True
        Catch ex As Exception
            Throw ex
        Finally
            If reader IsNot Nothing Then reader.Close()
            If connMDB IsNot Nothing Then connMDB.Close()
        End Try
    End Function

    ''' <summary>
    ''' A chain change reloads users, which selects the first user and loads its data types. The
    ''' combos are re-enabled only when their lists are not empty, because both loaders disable
    ''' them.
    ''' </summary>
    Private Sub cboSendChain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSendChain.SelectedIndexChanged
        Try
            Dim strChainCode As String = String.Empty
            Dim strUserCode As String = String.Empty

            If IsNothing(cboSendChain.SelectedItem) OrElse _
                    GetStringItem(cboSendChain.SelectedItem) = String.Empty Then
                Exit Sub
            End If

            strChainCode = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 0)

            If getSendEditUserCode(strChainCode) = False Then
                MsgBox("利用会社リスト取得失敗", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "再送信設定")
                Exit Sub
            Else
                strUserCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)

                ' With no users, the downstream lists are cleared so no stale data types or dates
                ' from the previous chain remain selectable.
                If strUserCode.Equals(String.Empty) Then
                    cboSendDataID.Items.Clear()
                    cboSendDate.Items.Clear()
                Else
                    If setDataID(strChainCode, strUserCode) = False Then
                        MsgBox("データ種リスト取得失敗", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "再送信設定")
                        Exit Sub
                    End If
                End If
            End If

            If cboSendUser.Items.Count <> 0 Then
                cboSendUser.Enabled = True
            End If

            If cboSendDataID.Items.Count <> 0 Then
                cboSendDataID.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "再送信設定")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' A user change reloads the data-type list for the current chain and the new user. It does
    ''' nothing until a chain is selected.
    ''' </summary>
    Private Sub cboSendUser_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSendUser.SelectedIndexChanged
        Try
            Dim strChainCode As String = String.Empty
            Dim strUserCode As String = String.Empty

            If IsNothing(cboSendChain.SelectedItem) OrElse _
                    GetStringItem(cboSendChain.SelectedItem) = String.Empty Then
                Exit Sub
            End If

            strChainCode = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 0)
            strUserCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)

            If setDataID(strChainCode, strUserCode) = False Then
                MsgBox("データ種リスト取得失敗", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "再送信設定")
                Exit Sub
            End If

            If cboSendUser.Items.Count <> 0 Then
                cboSendUser.Enabled = True
            End If

            If cboSendDataID.Items.Count <> 0 Then
                cboSendDataID.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "再送信設定")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' A data-type change loads the send dates for the current chain, user and title. The edit
    ''' button is enabled only when at least one date exists.
    ''' </summary>
    Private Sub cboSendDataID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSendDataID.SelectedIndexChanged
        Try
            Dim strChainCode As String = String.Empty
            Dim strUserCode As String = String.Empty
            Dim strDataTitle As String = String.Empty

            If IsNothing(cboSendDataID.SelectedItem) OrElse _
                    GetStringItem(cboSendDataID.SelectedItem) = String.Empty Then
                Exit Sub
            End If

            strChainCode = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 0)
            strUserCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)
            strDataTitle = GetStringItem(cboSendDataID.SelectedItem)

            If getSendEditSendDate(strChainCode, strUserCode, strDataTitle) = False Then
                MsgBox("送信日リスト取得失敗", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "再送信設定")
                Exit Sub
            Else
                If cboSendDate.Items.Count <> 0 Then
                    cboSendDate.Enabled = True
                    btnSendEdit.Enabled = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, "再送信設定")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Each call assigns a new DataSet to the ByRef argument, so tables from an earlier read are
    ''' not kept. A missing file is created through makeXml before it is read, and False is returned
    ''' only when that creation fails.
    ''' </summary>
    Private Function readSettingXml(ByRef ds As DataSet) As Boolean
        Try
            ds = New DataSet()

            If System.IO.File.Exists(strMyPath & strSupportXmlPath) = False Then
                If makeXml() = False Then
                    MsgBox("CaltaLin.xml作成失敗", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "サポートツール")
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
    ''' Fills the data-type combo with DATA_TITLE values from the ReSendInfo rows of the chain. A
    ''' row with SHIP_TYPE 0 applies to every ship type; any other row must equal getShipType. For
    ''' example, if getShipType returns 2, rows with SHIP_TYPE 0 or 2 are kept and rows with 1 are
    ''' skipped. Duplicate and empty titles are skipped, so each title keeps its first position.
    ''' </summary>
    Private Function setDataID(ByVal strChainCode As String, ByVal strUserCode As String) As Boolean
        Try
            Dim dr() As DataRow = Nothing
            Dim intShipType As Integer = 0
            Dim intResendValue As Integer = 0

            ' Both downstream lists are cleared and disabled first, so an early return leaves no
            ' stale data types or dates.
            cboSendDataID.Items.Clear()
            cboSendDate.Items.Clear()
            cboSendDataID.Enabled = False
            cboSendDate.Enabled = False

            intShipType = getShipType(strChainCode, strUserCode)

            ' A missing table or a chain with no rows counts as success and yields empty lists,
            ' not an error.
            If dsXML.Tables.Contains("ReSendInfo") = False Then
                Return True
            End If

            dr = dsXML.Tables("ReSendInfo").Select("CHAIN_CODE = '" & strChainCode & "'")

            If dr.Length = 0 Then
                Return True
            Else
                For Each drReSend As DataRow In dr
                    intResendValue = GetIntegerItem(drReSend.Item("SHIP_TYPE"))
                    If intResendValue = 0 OrElse intResendValue = intShipType Then
                        If cboSendDataID.Items.Contains(GetStringItem(drReSend.Item("DATA_TITLE"))) = False AndAlso _
                                GetStringItem(drReSend.Item("DATA_TITLE")) <> String.Empty Then
                            cboSendDataID.Items.Add(GetStringItem(drReSend.Item("DATA_TITLE")))
                        End If
                    End If
                Next
            End If

            If cboSendDataID.Items.Count <> 0 Then
                cboSendDataID.Enabled = True
                ' Selecting the first title raises cboSendDataID_SelectedIndexChanged, which loads
                ' the send dates.
                cboSendDataID.SelectedIndex = 0
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Finds the ReSendInfo row for the chain and title. Its DB_NAME gives the MDB file under
    ''' MDB_DIR, and getDrBaseInfo supplies the table, date and code column names. It then lists the
    ''' distinct non-null send dates for the chain and user, newest first.
    ''' </summary>
    Private Function getSendEditSendDate(ByVal strChainCode As String, ByVal strUserCode As String, ByVal dataTitle As String) As Boolean
        Dim strMDBpath As String = Nothing
        Dim connMDB As OleDbConnection = Nothing
        Dim cmd As OleDbCommand = Nothing
        Dim reader As OleDbDataReader = Nothing
        Dim dr() As DataRow = Nothing
        Dim drReSend As DataRow = Nothing
        Dim strDB As String = String.Empty
        Dim strTable As String = String.Empty
        Dim strSendDate As String = String.Empty
        Dim strInputCode As String = String.Empty
        Dim strSendCode As String = String.Empty

        Try
            cboSendDate.Items.Clear()
            cboSendDate.Enabled = False
            btnSendEdit.Enabled = False

            If dsXML.Tables.Contains("ReSendInfo") = False Then
                Return True
            End If

            ' The rows are sorted by DATA_NO, so when several rows share a chain and title, the
            ' one with the lowest DATA_NO decides the database and columns.
            dr = dsXML.Tables("ReSendInfo").Select("CHAIN_CODE = '" & strChainCode & "' AND DATA_TITLE = '" & dataTitle & "'", "DATA_NO")

            If dr.Length = 0 Then
                Return True
            End If

            drReSend = dr(0)

            ' A row without DB_NAME, or a DB_NAME whose file is absent, returns False after a
            ' message, which makes the caller show its own failure message too.
            If GetStringItem(dr(0).Item("DB_NAME")) <> String.Empty Then
                strDB = GetStringItem(dr(0).Item("DB_NAME"))
            Else
                MsgBox("[DB_NAME]が定義されていません", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "更新処理")
                Return False
            End If

            If System.IO.File.Exists(strMyPath & MDB_DIR & strDB) = False Then
                MsgBox("[" & strDB & "]が存在しません", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "更新処理")
                Return False
            End If

            strMDBpath = Nothing
            strMDBpath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & MDB_DIR & strDB

            connMDB = New OleDbConnection(strMDBpath)
            connMDB.Open()
            cmd = connMDB.CreateCommand

            ' When getDrBaseInfo fails, the open connection is closed by the Finally block.
            If getDrBaseInfo(drReSend, strTable, strSendDate, strInputCode, strSendCode) = False Then
                Return False
            End If

            ' Table and column names come from getDrBaseInfo and are joined into the text, because
            ' placeholders can stand only for values. The two values are bound in order: chain
            ' code to strInputCode, then user code to strSendCode.
            cmd.CommandText = "SELECT DISTINCT " & strSendDate & " FROM " & strTable & " WHERE " & strInputCode & " = ? AND " & strSendCode & " = ? AND " & strSendDate & " IS NOT NULL ORDER BY " & strSendDate & " DESC"
            cmd.Parameters.AddWithValue("@CHAIN_CODE", If(strChainCode, String.Empty))
            cmd.Parameters.AddWithValue("@USER_CODE", If(strUserCode, String.Empty))

            reader = cmd.ExecuteReader()

            While reader.Read
                ' The raw database values are added as they are, so the combo shows their default
                ' text form. btnSendEdit_Click later reads them back through GetStringItem.
                cboSendDate.Items.Add(reader.Item(strSendDate))
            End While

            reader.Close()
            reader = Nothing
            cmd.CommandText = Nothing
            cmd = Nothing
            connMDB.Close()
            connMDB = Nothing

            If cboSendDate.Items.Count <> 0 Then
                cboSendDate.Enabled = True
                btnSendEdit.Enabled = True
                ' The first entry, which is the newest date under the DESC order, is selected by
                ' default.
                cboSendDate.SelectedIndex = 0
            End If

            Return True
        Catch ex As Exception
            Throw ex
        Finally
            If reader IsNot Nothing Then reader.Close()
            If connMDB IsNot Nothing Then connMDB.Close()
        End Try
    End Function

End Class

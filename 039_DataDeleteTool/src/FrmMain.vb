''' <summary>
''' Windows form that deletes one chosen batch of business data from Jet (.mdb) databases. The user
''' narrows the target one step at a time: chain, user company, data type, registration date, and an
''' optional creation date. Each combo box is filled by a query or a list that the settingXML object
''' supplies, and every selection handler first clears and disables all controls below it. The
''' delete button backs up the whole mdb folder and compacts the three data files. It then deletes
''' inside transactions through ExecuteSQL, compacts again and writes start and finish rows to the
''' history database. dirMDB and dirCONF are fixed in the constructor, and clsSetXML must exist
''' before any handler past the chain combo runs.
''' </summary>
Public Class FrmMain

#Region " フォーム変数 "
    '===============================================================================
    ' フォーム変数
    '===============================================================================
    ' IT-EXPERT.MDBパス
    Private dirMDB As String = String.Empty
    ' 設定ファイルパス
    Private dirCONF As String = String.Empty

    ' BMS13master.MDB
    Private Const strBMS13Master_MDBPath As String = "BMS13master.mdb"
    ' BMS13data01.MDB
    Private Const strBMS13data01_MDBPath As String = "BMS13data01.mdb"
    ' BMS13data02.MDB
    Private Const strBMS13data02_MDBPath As String = "BMS13data02.mdb"
    ' BMS13data03.MDB
    Private Const strBMS13data03_MDBPath As String = "BMS13data03.mdb"
    ' IT2history.MDB
    Private Const strIT2history_MDBPath As String = "IT2history.mdb"
    ' quateren.mdb
    Private Const striteran_MDBPath As String = "quateren.mdb"

    ' *** データ種 ***
    '   受注
    Private Const DATA_TYPE_ORD As String = "受注"
    '   受領
    Private Const DATA_TYPE_REC As String = "受領"
    '   受領訂正
    Private Const DATA_TYPE_RCC As String = "受領訂正"
    '   支払
    Private Const DATA_TYPE_PAY As String = "支払"
    '   集計表（受注）
    Private Const DATA_TYPE_SHO As String = "集計表受注"
    '   返品
    Private Const DATA_TYPE_RTN As String = "返品"
    '   集計表（受領）
    Private Const DATA_TYPE_SHR As String = "集計表受領"
    '   値札
    Private Const DATA_TYPE_PTB As String = "値札"
    '   発注予定
    Private Const DATA_TYPE_OPL As String = "発注予定"

    ' * 通番 *
    Private strSystemCount As Long = 0


#End Region

#Region " 読み取りXML処理用変数定義 "
    '===============================================================================
    ' 読み取りXML処理用変数定義
    '===============================================================================
    'ディレクトリ名(MDB)
    Private Const DIR_MDB As String = "mdb"
    'ディレクトリ名(CONF)
    Private Const DIR_CONF As String = "conf"

    '設定ファイルクラス
    Dim clsSetXML As settingXML

#End Region

    ''' <summary>
    ''' Every database path used later is combined from dirMDB, and the settings object reads from
    ''' dirCONF, so both are derived here from the install directory the caller passes in, e.g.
    ''' 'C:\App' gives 'C:\App\mdb' and 'C:\App\conf'.
    ''' </summary>
    Public Sub New(ByVal paraInstallDir As String)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '===============================================================================
        'IT-EXPERT.MDBパス指定
        '===============================================================================
        dirMDB = System.IO.Path.Combine(paraInstallDir, DIR_MDB)
        dirCONF = System.IO.Path.Combine(paraInstallDir, DIR_CONF)
    End Sub
    ''' <summary>
    ''' On load, only the chain list is usable. The chain list reads the fixed quateren.mdb and needs
    ''' no settings. clsSetXML is created after it, but before any selection can fire the handlers
    ''' that depend on it.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '-------------------------------------------------------------------------------
            ' 画面展開時処理
            ' チェーン選択のプルダウンを除き、使用禁止にする
            '-------------------------------------------------------------------------------
            Me.cmbDataType.Enabled = False
            ' Only cmbChain stays usable; the remaining controls are enabled one at a time by the
            ' selection handlers as each earlier choice is made.
            Me.cmbDataAddDate.Enabled = False
            Me.cmbDataCreationalDate.Enabled = False
            Me.btnDelete.Enabled = False
            Me.cmbUser.Enabled = False

            '-------------------------------------------------------------------------------
            ' チェーンコンボボックス生成
            '-------------------------------------------------------------------------------
            getChainCodeCombo()

            '-------------------------------------------------------------------------------
            ' 設定ファイル読み取り
            '-------------------------------------------------------------------------------
            '設定ファイルクラス生成
            clsSetXML = New settingXML(dirCONF)
            '設定ファイル読み取り
            clsSetXML.initReadSetFile()
        Catch ex As Exception
            ' Any failure here shows the message and disposes the form. That includes a missing
            ' quateren.mdb, a query error wrapped by getChainCodeCombo, or unreadable settings.
            ' The later handlers need both the chain list and clsSetXML to work.
            MsgBox("データ削除画面展開時に例外エラー発生" & vbCrLf & ex.Message)
            Me.Dispose()
        End Try

    End Sub

#Region " コントロールイベント（フォーム） "
    ''' <summary>
    ''' Runs whenever the chain changes. Clearing every lower control first means that items for
    ''' another chain's users, types or dates can never remain selectable after the chain is
    ''' switched.
    ''' </summary>
    Private Sub cmbChain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChain.SelectedIndexChanged
        Try
            '-------------------------------------------------------------------------------
            ' チェーン選択時処理
            ' ・コンボボックスセレクト事前準備（事前入力コントロール初期化）
            ' ・利用会社選択コンボボックス生成
            '-------------------------------------------------------------------------------
            Dim strChainCode As String = String.Empty               'チェーンコード

            '事前入力コントロール初期化
            Me.cmbUser.Items.Clear()
            Me.cmbUser.Enabled = False
            Me.cmbDataType.Items.Clear()
            Me.cmbDataType.Enabled = False
            Me.cmbDataAddDate.Items.Clear()
            Me.cmbDataAddDate.Enabled = False
            Me.cmbDataCreationalDate.Items.Clear()
            Me.cmbDataCreationalDate.Enabled = False
            Me.lblWhatData.Visible = False
            Me.lblWhatData.Text = String.Empty
            ' The delete button is turned off with the rest, so it can be re-enabled only by
            ' picking a registration date again under the new chain.
            Me.btnDelete.Enabled = False

            'チェーン未選択の場合
            If cmbChain.Text.Equals(String.Empty) Then
                ' An empty chain text leaves everything below the chain cleared and disabled,
                ' which is also the state after the list is cleared.
                Exit Sub
            End If

            'チェーンコード抽出
            strChainCode = CodeListValue(cmbChain.Text, 0)

            ' GetChainInfo is called with the code part of the 'code:name' item. On False the user
            ' combo stays empty and disabled, so the user, type and date steps are unreachable for
            ' this chain. getUserCodeCombo, and later getDataTypeCombo, read clsSetXML only after
            ' this call has returned True.
            If Not clsSetXML.GetChainInfo(strChainCode) Then
                'データ削除設定がOFFの場合
                Exit Sub
            End If

            '利用会社選択コンボボックス生成
            getUserCodeCombo(strChainCode)

        Catch ex As Exception
            ' Exceptions wrapped by getUserCodeCombo arrive here. The message is shown and the
            ' form stays open, with the controls below the chain still cleared.
            Dim strMsg As String = "チェーン選択時例外エラー発生" + vbCrLf + ex.Message
            MsgBox(strMsg)
        End Try
    End Sub
    ''' <summary>
    ''' Clears only what lies below the user combo. The chain choice and the user list survive. The
    ''' data type list is rebuilt from clsSetXML without opening any database.
    ''' </summary>
    Private Sub cmbUser_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUser.SelectedIndexChanged
        Try
            '-------------------------------------------------------------------------------
            ' 利用会社選択時処理
            ' ・データ種選択コンボボックス生成
            '-------------------------------------------------------------------------------
            '事前入力コントロール初期化
            Me.cmbDataType.Items.Clear()
            Me.cmbDataType.Enabled = False
            Me.cmbDataAddDate.Items.Clear()
            Me.cmbDataAddDate.Enabled = False
            Me.cmbDataCreationalDate.Items.Clear()
            Me.cmbDataCreationalDate.Enabled = False
            Me.lblWhatData.Visible = False
            Me.lblWhatData.Text = String.Empty
            Me.btnDelete.Enabled = False

            'データ種選択コンボボックス生成
            getDataTypeCombo()

        Catch ex As Exception
            Dim strMsg As String = "利用会社選択時例外エラー発生" + vbCrLf + ex.Message
            MsgBox(strMsg)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the date combos, the origin label and the delete button, then gathers the three keys
    ''' from the combo texts. Empty texts are passed on as empty strings, not skipped.
    ''' </summary>
    Private Sub cmbDataType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDataType.SelectedIndexChanged
        Try
            '-------------------------------------------------------------------------------
            ' データ種選択時処理
            ' ・コンボボックスセレクト事前準備（事前入力コントロール初期化）
            ' ・チェーンコード、利用会社コード、データ種の取得
            ' ・データ種の設定情報を取得し、データ登録日時コンボボックスを生成する
            '-------------------------------------------------------------------------------
            Dim strChainCode As String = String.Empty               'チェーンコード
            Dim strUserCode As String = String.Empty                '利用会社コード
            Dim strDataType As String = String.Empty                'データ種

            '事前入力コントロール初期化
            Me.cmbDataAddDate.Items.Clear()
            Me.cmbDataAddDate.Enabled = False
            Me.cmbDataCreationalDate.Items.Clear()
            Me.cmbDataCreationalDate.Enabled = False
            Me.lblWhatData.Visible = False
            Me.lblWhatData.Text = String.Empty
            Me.btnDelete.Enabled = False

            'チェーンコード抽出
            If Not cmbChain.Text.Trim().Equals(String.Empty) Then
                ' CodeListValue with 0 keeps the text before the first colon, so an item
                ' '1234:Name' yields '1234'.
                strChainCode = CodeListValue(cmbChain.Text.Trim(), 0)
            End If

            '利用会社コード抽出
            If Not cmbUser.Text.Trim().Equals(String.Empty) Then
                strUserCode = CodeListValue(cmbUser.Text.Trim(), 0)
            End If

            'データ種抽出
            If Not cmbDataType.Text.Trim().Equals(String.Empty) Then
                strDataType = cmbDataType.Text.Trim()
            End If


            Me.cmbDataAddDate.Enabled = False
            Me.cmbDataCreationalDate.Enabled = False
            Me.lblWhatData.Visible = False
            Me.lblWhatData.Text = String.Empty

            ' GetDataIDInfo receives the data type text exactly as shown in the combo. A False
            ' result stops here, so the registration date list is not built and its combo stays
            ' disabled.
            If Not clsSetXML.GetDataIDInfo(strDataType) Then
                Exit Sub
            End If

            'データ登録日時コンボボックス生成
            getDataAdditionalDate(strChainCode, strUserCode, strDataType)

        Catch ex As Exception
            Dim strMsg As String = "データ種選択時例外エラー発生" + vbCrLf + ex.Message
            MsgBox(strMsg)
        End Try

    End Sub
    ''' <summary>
    ''' Refreshes only the creation date combo. The origin label from an earlier date is left until
    ''' getCreationalDate reads new rows.
    ''' </summary>
    Private Sub cmbDataAddDate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDataAddDate.SelectedIndexChanged
        Try
            '-------------------------------------------------------------------------------
            ' データ登録日時選択時処理
            ' ・コンボボックスセレクト事前準備（事前入力コントロール初期化）
            ' ・チェーンコード、利用会社コード、データ種、データ登録日時の取得
            '-------------------------------------------------------------------------------
            Dim strChainCode As String = String.Empty               'チェーンコード
            Dim strUserCode As String = String.Empty                '利用会社コード
            Dim strDataType As String = String.Empty                'データ種
            Dim strAddDate As String = String.Empty                 'データ登録日時

            '事前入力コントロール初期化
            Me.cmbDataCreationalDate.Items.Clear()
            ' The creation date list always depends on the registration date, so it is emptied
            ' before being rebuilt from the new choice.
            Me.cmbDataCreationalDate.Enabled = False

            'チェーンコード抽出
            If Not cmbChain.Text.Trim().Equals(String.Empty) Then
                strChainCode = CodeListValue(cmbChain.Text.Trim(), 0)
            End If

            '利用会社コード抽出
            If Not cmbUser.Text.Trim().Equals(String.Empty) Then
                strUserCode = CodeListValue(cmbUser.Text.Trim(), 0)
            End If

            'データ種抽出
            If Not cmbDataType.Text.Trim().Equals(String.Empty) Then
                strDataType = cmbDataType.Text.Trim()
            End If

            'データ登録日時
            If Not cmbDataAddDate.Text.Trim.Equals(String.Empty) Then
                strAddDate = cmbDataAddDate.Text.Trim()
                ' The delete button becomes usable as soon as a registration date is chosen. The
                ' creation date is optional, and getCreationalDate adds a blank first entry so it
                ' can be left unspecified.
                Me.btnDelete.Enabled = True
            End If

            'データ作成日時コンボボックス生成
            getCreationalDate(strChainCode, strUserCode, strDataType, strAddDate)

        Catch ex As Exception
            Dim strMsg As String = "データ作成日時選択時例外エラー発生" + vbCrLf + ex.Message
            MsgBox(strMsg)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the whole sequence: confirm, back up, compact, delete, compact again. Each stage ends
    ''' the sequence on failure, so no delete runs without a fresh backup and a successful first
    ''' compaction.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            '-------------------------------------------------------------------------------
            ' データ削除処理
            ' 選択されたデータの該当データを削除する
            '-------------------------------------------------------------------------------
            Dim strSQL As String = String.Empty         '発行ＳＱＬ文格納
            Dim strTextBuf As String = String.Empty     '確認メッセージ用文字列
            Dim strCompMessage As String = String.Empty '完了メッセージ用文字列
            ' The confirmation text is built from the visible combo texts, including names. The
            ' same text is reused for the completion message.
            strTextBuf = strTextBuf & "チェーン　　　　" & cmbChain.Text.Trim & vbCrLf
            strTextBuf = strTextBuf & "利用会社　　　　" & cmbUser.Text.Trim & vbCrLf
            strTextBuf = strTextBuf & "データ種　　　　" & cmbDataType.Text.Trim & vbCrLf
            strTextBuf = strTextBuf & "データ登録日時　" & cmbDataAddDate.Text.Trim & vbCrLf
            ' A creation date line is listed only when one was chosen, matching the optional
            ' filter that DataDeleteProc applies.
            If Not cmbDataCreationalDate.Text.Trim.Equals(String.Empty) Then
                strTextBuf = strTextBuf & "データ作成日時　" & cmbDataCreationalDate.Text.Trim & vbCrLf
            End If

            ' Answering No returns before the form is disabled, so nothing is copied or changed.
            Select Case MsgBox("以下のデータ削除を行います。よろしいですか？" & vbCrLf & strTextBuf, MsgBoxStyle.Information + MsgBoxStyle.YesNo, "削除処理確認メッセージ")
                Case MsgBoxResult.No
                    Exit Sub
            End Select
            ' Disables the whole form while files are copied and rewritten, so no combo handler
            ' can fire in the middle. The Finally block re-enables it on every exit path,
            ' including each Exit Sub below.
            Me.Enabled = False

            '-------------------------------------------------------------------------------
            ' 削除に先立ち、データベースのバックアップを取る
            '-------------------------------------------------------------------------------
            Try
                '===============================================================================
                'データベースバックアップ処理
                '※データベースフォルダ全体を対象にする
                '===============================================================================
                getMDBBackup()
            Catch ex As Exception
                ' A backup failure ends the sequence before any file is compacted or any row
                ' deleted.
                MsgBox("データベースバックアップ処理でエラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "データベースバックアップエラー")
                Exit Sub
            End Try

            'データベースを最適化する
            Dim strErrMsg As String = String.Empty
            ' The first compaction runs on the three data files after the backup and before the
            ' delete. If it returns False, nothing is deleted.
            If Not CompactMDB(strErrMsg) Then
                MsgBox("データベース最適化処理でエラーが発生しました。" & vbCrLf & strErrMsg, MsgBoxStyle.Exclamation, "データベース最適化エラー")
                Exit Sub
            End If

            '削除処理
            If Not DataDeleteProc() Then
                ' DataDeleteProc returns False either after ExecuteSQL has already shown the
                ' failing SQL and rolled back, or when a clsSetXML Get call fails. Neither case
                ' adds a message here, and the second compaction is skipped.
                Exit Sub
            End If

            '削除データを最適化する
            If Not CompactMDB(strErrMsg) Then
                ' At this point the delete has been committed, so the message tells the user it
                ' finished even though compaction failed.
                MsgBox("データベース最適化処理でエラーが発生しました。" & vbCrLf & "※データ削除処理は正常に完了しています。" & vbCrLf & strErrMsg, MsgBoxStyle.Exclamation, "データベース最適化エラー")
                Exit Sub
            End If


            ' 完了メッセージ作成
            strCompMessage = "以下のデータ削除が完了しました。" & vbCrLf & strTextBuf
            MsgBox(strCompMessage, MsgBoxStyle.Information, "削除完了メッセージ")
            '-------------------------------------------------------------------------------
            ' 終了
            ' 実行完了
            '-------------------------------------------------------------------------------
        Catch ex As Exception
            ' Exceptions wrapped by DataDeleteProc, CompactMDB or the refresh of the date list
            ' arrive here. The form is still re-enabled by Finally.
            MsgBox("データ削除処理中に例外エラー発生" + vbCrLf + ex.Message)
        Finally
            Me.Enabled = True
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing goes through OnClosing, which may ask for confirmation and cancel.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Asks for confirmation only when DialogResult equals Cancel; other closes go ahead without a
    ''' prompt. Setting e.Cancel on No keeps the form open.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                Select Case MsgBox("データ削除ツールを終了します。" & vbCrLf & "よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "データ削除ツール終了確認")
                    Case MsgBoxResult.No
                        e.Cancel = True
                End Select
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
            ' If showing the prompt throws, the message is shown and the form is disposed rather
            ' than left half-closed.
            Me.Dispose()
        End Try
    End Sub

#End Region

#Region " プライベートメソッド "

    ''' <summary>
    ''' Reads chain codes from quateren.mdb, not from the settings files, and shows them as
    ''' 'code:name' items for CodeListValue to split later. The combo is enabled only if at least
    ''' one item was added. Exceptions are wrapped and rethrown for FrmMain_Load to show.
    ''' </summary>
    Private Function getChainCodeCombo() As Boolean
        '-------------------------------------------------------------------------------
        ' チェーンコンボボックス作成
        ' ・チェーンコンボボックスの事前入力コントロール初期化
        ' ・quateren.mdbに接続し、チェーン一覧を取得する
        ' ・チェーンコード 4902345000003 は使用できないため除外し、その他はチェーンコードとチェーン名称を表示する
        ' ・チェーンコンボボックスに１つ以上チェーン情報追加した時点で入力可能状態にする
        '-------------------------------------------------------------------------------
        '戻り値： 正常終了・・・常にTrue
        '  （例外エラーは発生元に投げる）
        '-------------------------------------------------------------------------------
        Dim cnnSearchConnection As OleDbConnection
        Dim cmdSearchCommand As OleDbCommand
        Dim drdSearchResult As OleDbDataReader

        Try
            Dim strConnectStr As String = String.Empty          'データベース接続文字列格納用
            Dim strMasterMDBPath As String = String.Empty       'マスターデータベースの位置パス
            '===============================================================================
            ' 全てのコントロールを一旦 初期化
            '===============================================================================
            strMasterMDBPath = System.IO.Path.Combine(dirMDB, striteran_MDBPath)

            Me.cmbChain.Items.Clear()
            Me.cmbChain.Enabled = False

            '-------------------------------------------------------------------------------
            ' チェーン情報の取得
            '-------------------------------------------------------------------------------
            'クエリ発行
            strConnectStr = Nothing
            ' Uses the Jet OLE DB 4.0 provider, as every connection in this form does. That
            ' provider is available only to 32-bit processes.
            strConnectStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + strMasterMDBPath

            'DBコネクション生成
            cnnSearchConnection = New OleDbConnection(strConnectStr)

            'マスター接続
            cnnSearchConnection.Open()

            cmdSearchCommand = cnnSearchConnection.CreateCommand()

            ' The WHERE clause keeps rows with BST_DATA_KBN '0' and BST_FIL_NUM2 2. Grouping on
            ' all three selected columns collapses duplicate rows into one item. BST_KANA_NM is
            ' selected but not displayed.
            cmdSearchCommand.CommandText = "SELECT BST_SYA_CD,BST_BST_NM,BST_KANA_NM FROM ITMBST WHERE BST_DATA_KBN='0' AND BST_FIL_NUM2 = 2 GROUP BY BST_SYA_CD,BST_BST_NM,BST_KANA_NM"

            'クエリ実行
            drdSearchResult = cmdSearchCommand.ExecuteReader()

            Do Until Not drdSearchResult.Read
                ' Rows for this fixed chain code are skipped, so it is never offered for
                ' selection.
                If drdSearchResult("BST_SYA_CD").ToString = "4902345000003" Then
                    'スルー（使用できないコードの為）
                Else
                    'チェーンコンボボックスに項目追加
                    Me.cmbChain.Items.Add(drdSearchResult("BST_SYA_CD").ToString + ":" + drdSearchResult("BST_BST_NM").ToString)
                End If
            Loop

            '資源解放
            drdSearchResult.Close()
            ' Resources are released and the variables set to Nothing on the normal path, so the
            ' IsNothing checks in Finally then skip everything. Finally does the release only when
            ' an exception left objects open.
            drdSearchResult = Nothing
            cmdSearchCommand.CommandText = Nothing
            cmdSearchCommand = Nothing
            cnnSearchConnection.Close()
            cnnSearchConnection = Nothing

            '最後にコンボボックスの値チェック、値設定完了後、コントロールを使用可能にする
            If Me.cmbChain.Items.Count > 0 Then
                Me.cmbChain.Enabled = True
            End If
            Return True

        Catch ex As Exception
            ' The original message is kept after a Japanese prefix, so the Load handler shows
            ' which combo failed and why.
            Throw New Exception("チェーンコンボボックス作成時に例外エラー発生" + vbCrLf + ex.Message)
        Finally
            If Not IsNothing(cmdSearchCommand) Then
                'コマンド資源解放
                cmdSearchCommand.CommandText = Nothing
                cmdSearchCommand = Nothing
            End If

            If Not IsNothing(drdSearchResult) Then
                drdSearchResult.Close()
                drdSearchResult = Nothing
            End If

            If Not IsNothing(cnnSearchConnection) Then
                cnnSearchConnection.Close()
                cnnSearchConnection = Nothing
            End If
        End Try

    End Function
    ''' <summary>
    ''' Reads the master file named in the settings, not quateren.mdb. The SQL text and column names
    ''' also come from clsSetXML.
    ''' </summary>
    Private Function getUserCodeCombo(ByVal strChainCode As String) As Boolean
        '-------------------------------------------------------------------------------
        ' 利用会社コンボボックス作成
        ' ・利用会社コンボボックス事前入力コントロール初期化
        ' ・設定ファイルのマスターデータベースに接続し
        '   選択されたチェーンに対応した利用会社を取得する
        '-------------------------------------------------------------------------------
        '戻り値： 正常終了・・・常にTrue
        '  （例外エラーは発生元に投げる）
        '-------------------------------------------------------------------------------
        Dim cnnSearchConnection As OleDbConnection
        ' The command and reader are declared outside Try so that Finally can close whatever was
        ' opened before an exception.
        Dim cmdSearchCommand As OleDbCommand
        Dim drdSearchResult As OleDbDataReader

        Try
            Dim strConnectStr As String = String.Empty          'データベース接続文字列格納用
            '===============================================================================
            ' コントロールの初期化
            '===============================================================================
            Me.cmbUser.Items.Clear()
            ' Disabled until the query has filled at least one item, so the user cannot pick from
            ' a partly built list.
            Me.cmbUser.Enabled = False

            '-------------------------------------------------------------------------------
            ' 利用会社情報の取得
            '-------------------------------------------------------------------------------
            'クエリ発行
            strConnectStr = Nothing

            ' The master file name comes from the settings read for the chosen chain and is
            ' resolved inside the mdb folder.
            strConnectStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + System.IO.Path.Combine(dirMDB, clsSetXML.MasterFile)

            'DBコネクション生成
            cnnSearchConnection = New OleDbConnection(strConnectStr)

            'マスター接続
            cnnSearchConnection.Open()

            cmdSearchCommand = cnnSearchConnection.CreateCommand()

            ' The settings object builds the whole SELECT text from the chain code. This method
            ' only runs it and reads the two configured columns.
            cmdSearchCommand.CommandText = clsSetXML.getUserCodeListSQL(strChainCode)

            'クエリ実行
            drdSearchResult = cmdSearchCommand.ExecuteReader()

            ' Each row becomes 'usercode:username' using the column names from clsSetXML, the same
            ' layout CodeListValue splits in the later handlers.
            Do Until Not drdSearchResult.Read
                '利用会社コンボボックスに項目追加
                Me.cmbUser.Items.Add(drdSearchResult(clsSetXML.MasterUserCodeCol).ToString() + ":" + drdSearchResult(clsSetXML.MasterUserNameCol).ToString())
            Loop

            '資源解放
            drdSearchResult.Close()
            drdSearchResult = Nothing
            cmdSearchCommand.CommandText = Nothing
            cmdSearchCommand = Nothing
            cnnSearchConnection.Close()
            cnnSearchConnection = Nothing

            '最後にコンボボックスの値チェック、値設定完了後、コントロールを使用可能にする
            If Me.cmbUser.Items.Count > 0 Then
                Me.cmbUser.Enabled = True
            End If

            Return True
        Catch ex As Exception
            Throw New Exception("利用会社コンボボックス作成時に例外エラー発生" + vbCrLf + ex.Message)

        Finally
            If Not IsNothing(cmdSearchCommand) Then
                'コマンド資源解放
                cmdSearchCommand.CommandText = Nothing
                cmdSearchCommand = Nothing
            End If

            If Not IsNothing(drdSearchResult) Then
                drdSearchResult.Close()
                drdSearchResult = Nothing
            End If

            If Not IsNothing(cnnSearchConnection) Then
                cnnSearchConnection.Close()
                cnnSearchConnection = Nothing
            End If
        End Try

    End Function
    ''' <summary>
    ''' Fills the data type list from clsSetXML.ChainDataIDList with no database access. These
    ''' strings are the values that DataDeleteProc and getCreationalDate compare with DATA_TYPE_ORD
    ''' and the other constants, so the two must use the same text.
    ''' </summary>
    Private Function getDataTypeCombo() As Boolean
        '-------------------------------------------------------------------------------
        ' データ種コンボボックス作成
        ' ・データ種コンボボックス事前入力コントロール初期化
        ' ・選択したチェーンによって取得可能なデータ種を取得する
        '-------------------------------------------------------------------------------
        '戻り値： 正常終了・・・常にTrue
        '  （例外エラーは発生元に投げる）
        '-------------------------------------------------------------------------------
        Try

            '事前入力コントロール初期化
            Me.cmbDataType.Items.Clear()

            'データ種選択コンボボックス生成
            For Each sEnm As String In clsSetXML.ChainDataIDList
                Me.cmbDataType.Items.Add(sEnm)
            Next

            ' With an empty list the combo stays disabled, because the chain handler already
            ' disabled it.
            If Me.cmbDataType.Items.Count > 0 Then
                Me.cmbDataType.Enabled = True
            End If
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Lists the distinct registration dates for the chosen keys from the data file named by
    ''' clsSetXML.DBFile. It also runs after a delete so the list shows what remains. The combo is
    ''' enabled and sorted newest first only when rows were found.
    ''' </summary>
    Private Sub getDataAdditionalDate(ByVal strChainCode As String, ByVal strUserCode As String, ByVal strDataType As String)
        '-------------------------------------------------------------------------------
        ' データ登録日時コンボボックス作成
        ' ・データ登録日時コンボボックス事前入力コントロール初期化
        ' ・選択されたチェーン、利用会社、データ種より、指定されたデータ種のデータ登録日時リストを作成する
        '-------------------------------------------------------------------------------
        '引数：	strChainCode データ種選択コンボボックスより取得したチェーンコード
        '	    strUserCode データ種選択コンボボックスより取得した利用会社コード
        '	    strDataType データ種選択コンボボックスより取得したデータ種文字列
        '  （例外エラーは発生元に投げる）
        '-------------------------------------------------------------------------------

        Dim cnnSearchConnection As OleDbConnection
        Dim cmdSearchCommand As OleDbCommand
        Dim drdSearchResult As OleDbDataReader

        Try
            Dim strConnectStr As String = String.Empty          'データベース接続文字列格納用

            Me.cmbDataAddDate.Items.Clear()
            Me.cmbDataAddDate.Enabled = False

            'クエリ発行
            strConnectStr = Nothing

            ' DBFile is the data file configured for the current chain and data type, resolved
            ' inside the mdb folder.
            strConnectStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + System.IO.Path.Combine(dirMDB, clsSetXML.DBFile)

            'DBコネクション生成
            cnnSearchConnection = New OleDbConnection(strConnectStr)

            'データベース接続
            cnnSearchConnection.Open()

            cmdSearchCommand = cnnSearchConnection.CreateCommand()

            ' The SQL text comes entirely from the settings object. Empty chain or user codes are
            ' passed through as empty strings.
            cmdSearchCommand.CommandText = clsSetXML.getAddDateListSQL(strChainCode, strUserCode, strDataType)

            'クエリ実行
            drdSearchResult = cmdSearchCommand.ExecuteReader()

            ' ADD_DATE values are added as raw objects, not strings. MySorted therefore sorts them
            ' by their own type's ordering.
            Do Until Not drdSearchResult.Read
                'データ登録日時コンボボックスに項目追加
                Me.cmbDataAddDate.Items.Add(drdSearchResult("ADD_DATE"))
            Loop

            '資源解放
            drdSearchResult.Close()
            drdSearchResult = Nothing
            cmdSearchCommand.CommandText = Nothing
            cmdSearchCommand = Nothing
            cnnSearchConnection.Close()
            cnnSearchConnection = Nothing

            '最後にコンボボックスの値チェック、値設定完了後、コントロールを使用可能にする
            If Me.cmbDataAddDate.Items.Count > 0 Then
                Me.cmbDataAddDate.Enabled = True
                ' Sorting runs only on a non-empty list; MySorted puts the newest value first.
                MySorted(cmbDataAddDate)
            End If
            ' Exit Sub still runs Finally, but the objects are already Nothing, so it does nothing
            ' further.
            Exit Sub

        Catch ex As Exception
            Throw New Exception("データ登録日時コンボボックス作成時に例外エラー発生" + vbCrLf + ex.Message)

        Finally
            If Not IsNothing(cmdSearchCommand) Then
                'コマンド資源解放
                cmdSearchCommand.CommandText = Nothing
                cmdSearchCommand = Nothing
            End If

            If Not IsNothing(drdSearchResult) Then
                drdSearchResult.Close()
                drdSearchResult = Nothing
            End If

            If Not IsNothing(cnnSearchConnection) Then
                cnnSearchConnection.Close()
                cnnSearchConnection = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Lists creation dates under one registration date and, for the order type, sets the origin
    ''' label. An empty SQL from the settings means the type has no creation date step, and the
    ''' combo stays disabled.
    ''' </summary>
    Private Sub getCreationalDate(ByVal strChainCode As String, ByVal strUserCode As String, ByVal strDataType As String, ByVal strAddDate As String)
        '-------------------------------------------------------------------------------
        ' データ作成日時コンボボックス作成
        ' ・データ作成日時コンボボックス事前入力コントロール初期化
        ' ・選択されたチェーン、利用会社、データ種、データ登録日時より、データ作成日時リストを作成する
        ' ・データ作成日時リストを取得するSQLが無い場合は何もしない
        ' ・データ種が受注の場合、作成元（オンライン・電話・受注ファイル）を表示する
        ' ・データ作成日時が１件以上ある場合は、先頭に空白（指定なし）を追加する
        '-------------------------------------------------------------------------------
        '引数：	strChainCode データ種選択コンボボックスより取得したチェーンコード
        '	    strUserCode データ種選択コンボボックスより取得した利用会社コード
        '	    strDataType データ種選択コンボボックスより取得したデータ種文字列
        '     strAddDate データ登録日時コンボボックスより取得したデータ登録日時
        '  （例外エラーは発生元に投げる）
        '-------------------------------------------------------------------------------

        Dim cnnSearchConnection As OleDbConnection
        Dim cmdSearchCommand As OleDbCommand
        Dim drdSearchResult As OleDbDataReader

        Try
            Dim strConnectStr As String = String.Empty          'データベース接続文字列格納用

            Me.cmbDataCreationalDate.Items.Clear()
            ' Disabled until rows are found, so an empty list is never offered.
            Me.cmbDataCreationalDate.Enabled = False

            'クエリ発行
            strConnectStr = Nothing

            ' Reads the same configured data file as the registration date list.
            strConnectStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + System.IO.Path.Combine(dirMDB, clsSetXML.DBFile)

            'DBコネクション生成
            cnnSearchConnection = New OleDbConnection(strConnectStr)

            'データベース接続
            cnnSearchConnection.Open()

            cmdSearchCommand = cnnSearchConnection.CreateCommand()

            cmdSearchCommand.CommandText = clsSetXML.getCreteDateListSQL(strChainCode, strUserCode, strDataType, strAddDate)

            ' The connection is already open when this returns early. Finally closes it because
            ' the variables are still set.
            If cmdSearchCommand.CommandText.Equals(String.Empty) Then
                Exit Sub
            End If

            'クエリ実行
            drdSearchResult = cmdSearchCommand.ExecuteReader()

            Do Until Not drdSearchResult.Read
                'データ作成日時コンボボックスに項目追加
                If Not IsDBNull(drdSearchResult("CREATE_DATE")) Then
                    If Not drdSearchResult("CREATE_DATE").ToString = String.Empty Then
                        Me.cmbDataCreationalDate.Items.Add(drdSearchResult("CREATE_DATE"))
                    End If
                End If

                ' For the order type the label is set inside the loop, so the last row read
                ' decides the text. OL_MAKING_ORIGIN 0, 1 and 2 map to online, phone and
                ' order-file input. GetIntegerItem turns DBNull or unparsable values into 0, so
                ' they show as online. Any other value leaves the label as an earlier row set it,
                ' e.g. rows 0 then 5 keep the online text.
                If strDataType = DATA_TYPE_ORD Then
                    Select Case GetIntegerItem(drdSearchResult("OL_MAKING_ORIGIN"))
                        Case 0
                            '　オンラインにて登録されたデータの場合
                            Me.lblWhatData.Visible = True
                            Me.lblWhatData.Text = "オンラインデータ"
                        Case 1
                            '　電話にて登録されたデータの場合
                            Me.lblWhatData.Visible = True
                            Me.lblWhatData.Text = "電話受注入力データ"
                        Case 2
                            '　受注書にて登録されたデータの場合
                            Me.lblWhatData.Visible = True
                            Me.lblWhatData.Text = "受注ファイル入力データ"
                        Case Else
                    End Select
                Else
                    ' For other data types the label is hidden on every row, clearing anything an
                    ' earlier order selection left.
                    Me.lblWhatData.Visible = False
                    Me.lblWhatData.Text = String.Empty
                End If
            Loop


            '資源解放
            drdSearchResult.Close()
            drdSearchResult = Nothing
            cmdSearchCommand.CommandText = Nothing
            cmdSearchCommand = Nothing
            cnnSearchConnection.Close()
            cnnSearchConnection = Nothing

            '最後にコンボボックスの値チェック、値設定完了後、コントロールを使用可能にする
            If Me.cmbDataCreationalDate.Items.Count > 0 Then
                Me.cmbDataCreationalDate.Enabled = True
                ' Adds a blank first entry so the user can leave the creation date unspecified.
                ' MySorted then moves blank entries back to the top after sorting.
                Me.cmbDataCreationalDate.Items.Insert(0, String.Empty)
                MySorted(cmbDataCreationalDate)
            End If
            Exit Sub

        Catch ex As Exception
            Throw New Exception("データ作成日時コンボボックス作成時に例外エラー発生" + vbCrLf + ex.Message)

        Finally
            If Not IsNothing(cmdSearchCommand) Then
                'コマンド資源解放
                cmdSearchCommand.CommandText = Nothing
                cmdSearchCommand = Nothing
            End If

            If Not IsNothing(drdSearchResult) Then
                drdSearchResult.Close()
                drdSearchResult = Nothing
            End If

            If Not IsNothing(cnnSearchConnection) Then
                cnnSearchConnection.Close()
                cnnSearchConnection = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the chosen batch from the configured data file in one transaction. It then deletes
    ''' linked invoice rows from a separate file in a second transaction and logs start and finish
    ''' to the history database. It returns False when a clsSetXML Get call fails or when ExecuteSQL
    ''' fails; in the ExecuteSQL case the failing transaction is already rolled back. Other errors
    ''' are wrapped and rethrown.
    ''' </summary>
    Private Function DataDeleteProc() As Boolean
        '-------------------------------------------------------------------------------
        ' データ削除処理
        ' ・抽出条件（チェーン、利用会社、データ種、データ登録日時、データ作成日時）を取得する
        ' ・関連機能（出荷梱包・梱包管理・インボイス）の削除情報を取得する
        ' ・削除対象のINDEXを取得する
        ' ・INDEX毎にDELETE実行SQLを生成し、トランザクション内で実行する
        ' ・梱包管理番号をキーとしたDELETE実行SQLを生成、実行する
        ' ・インボイス連携用テーブルのデータを削除する
        ' ・処理履歴に記録する
        '-------------------------------------------------------------------------------
        '戻り値： 正常終了・・・True
        '   異常終了-> False
        '  （例外エラーは発生元に投げる）
        '-------------------------------------------------------------------------------
        Dim cnnSearchConnection As OleDbConnection
        Dim cmdSearchCommand As OleDbCommand
        Dim drdSearchResult As OleDbDataReader

        Try
            Dim strConnectStr As String = String.Empty          'データベース接続文字列格納用
            ' Holds each DELETE text in turn. The settings object builds it per index, and an
            ' empty string means no statement is configured for that table.
            Dim strDeleteSQL As String = String.Empty           '削除発行文字列
            '===============================================================================
            ' 抽出条件各文字列　取得　（存在しない場合は文字列長0)
            '==============================================================================
            Dim strChainCode As String = String.Empty                 'チェーンコード
            Dim strUser As String = String.Empty                      '利用会社コード
            Dim strDataType As String = String.Empty                  'データ種
            Dim strAddDate As String = String.Empty                   'データ登録日時
            Dim strCreationDate As String = String.Empty              'データ作成日時

            '削除対象INDEXリスト
            Dim hslDeleteDateList As New ArrayList

            '削除対象INDEXより取得した梱包管理番号リスト
            Dim strDeleteLogContents As String = String.Empty         '削除ログ記録文字列
            ' Holds the DATA_INDEX values read by getPackManageNoList, used for the second package
            ' pass after the per-index deletes.
            Dim hslDeletePackMngNoList As New ArrayList               '梱包管理番号集計
            '===============================================================================
            ' 抽出条件取得
            '   チェーンコード
            '   利用会社
            '===============================================================================
            If Not cmbChain.Text.Trim().Equals(String.Empty) Then
                ' Empty combo texts leave the keys as empty strings, which are passed unchanged to
                ' every SQL builder below.
                strChainCode = CodeListValue(cmbChain.Text.Trim(), 0)
            End If

            If Not cmbUser.Text.Trim().Equals(String.Empty) Then
                strUser = CodeListValue(cmbUser.Text.Trim(), 0)
            End If

            '===============================================================================
            '抽出条件（絞込み要素）取得
            '===============================================================================
            'データ種
            If Not cmbDataType.Text.Trim().Equals(String.Empty) Then
                strDataType = cmbDataType.Text.Trim()
            End If

            'データ登録日時
            If Not cmbDataAddDate.Text.Trim().Equals(String.Empty) Then
                strAddDate = cmbDataAddDate.Text.Trim()
            End If

            'データ作成日時
            If Not cmbDataCreationalDate.Text.Trim.Equals(String.Empty) Then
                strCreationDate = cmbDataCreationalDate.Text.Trim()
            End If

            ' For the order type, ship-package and package-management settings are loaded before
            ' any change. Package management is skipped for the fixed chain code 0050000000001,
            ' which is handled under the summary-sheet (order) type instead.
            If strDataType = DATA_TYPE_ORD Then
                '出荷梱包機能利用時
                If clsSetXML.SPS_USE Then
                    ' A False here returns before any history row is written or any table is
                    ' touched.
                    If Not clsSetXML.GetDeleteShipPackageStyleInfo() Then
                        Return False
                    End If
                End If

                '梱包管理機能利用時
                If clsSetXML.PAC_USE Then
                    If Not strChainCode.Equals("0050000000001") Then
                        If Not clsSetXML.GetDeletePackageInfo() Then
                            Return False
                        End If
                    End If
                End If
            End If
            '　集計表（受注）の場合
            If strDataType = DATA_TYPE_SHO Then
                ' Summary-sheet (order) data loads package-management settings only for that same
                ' fixed chain code, the reverse of the order-type rule above.
                If strChainCode.Equals("0050000000001") Then
                    '梱包管理機能利用時
                    If clsSetXML.PAC_USE Then
                        If Not clsSetXML.GetDeletePackageInfo() Then
                            Return False
                        End If
                    End If
                End If
            End If

            ' The receipt, return and receipt-correction types load invoice settings when INV_USE
            ' is on. The invoice file is deleted from after the main commit.
            If strDataType = DATA_TYPE_REC OrElse strDataType = DATA_TYPE_RTN OrElse strDataType = DATA_TYPE_RCC Then
                'インボイス連携用テーブル機能利用時
                If clsSetXML.INV_USE Then
                    If Not clsSetXML.GetDeleteInvoiceInfo() Then
                        Return False
                    End If
                End If
            End If

            '処理開始
            '処理履歴に記録
            strDeleteLogContents = "データ種:" + strDataType
            ' The log text is type, registration date and, when chosen, creation date;
            ' registProcHistory keeps only its first 70 characters.
            strDeleteLogContents = strDeleteLogContents + " 登録日時:" + strAddDate
            If Not strCreationDate.Equals(String.Empty) Then
                '作成日時を指定している場合
                strDeleteLogContents = strDeleteLogContents + " 作成日時:" + strCreationDate
            End If
            ' The start row is written before any delete. registProcHistory swallows its own
            ' errors, so a failed log write never stops the delete.
            registProcHistory("データ削除ツール：処理開始", strDeleteLogContents, 0)

            '===============================================================================
            '抽出条件より削除対象のINDEXを取得する
            '===============================================================================
            strConnectStr = Nothing

            ' The connection opened here stays open through the index query, the package-number
            ' lookup and the main transaction.
            strConnectStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + System.IO.Path.Combine(dirMDB, clsSetXML.DBFile)

            'DBコネクション生成
            cnnSearchConnection = New OleDbConnection(strConnectStr)

            'データベース接続
            cnnSearchConnection.Open()

            cmdSearchCommand = cnnSearchConnection.CreateCommand()

            ' The index query gets all five conditions. An empty creation date is passed as an
            ' empty string for the settings object to handle.
            cmdSearchCommand.CommandText = clsSetXML.getDeleteIndexSQL(strChainCode, strUser, strDataType, strAddDate, strCreationDate)

            'クエリ実行
            drdSearchResult = cmdSearchCommand.ExecuteReader()

            ' Collects distinct DATA_INDEX values in read order. GetStringItem turns DBNull into
            ' an empty string, so a null index becomes a single '' entry.
            Do Until Not drdSearchResult.Read()
                'INDEX抽出処理
                If hslDeleteDateList.Contains(GetStringItem(drdSearchResult("DATA_INDEX"))) Then
                Else
                    hslDeleteDateList.Add(GetStringItem(drdSearchResult("DATA_INDEX")))
                End If
            Loop

            '資源解放
            drdSearchResult.Close()
            ' Only the reader is closed, because the same connection and command carry the
            ' transaction below.
            drdSearchResult = Nothing

            ' Package numbers are gathered through getPackManageNoList's own connection before any
            ' DELETE runs, under the same chain rules as the settings loaded above.
            If strDataType = DATA_TYPE_ORD Then
                '受注
                '　梱包管理機能利用時
                If clsSetXML.PAC_USE Then
                    If Not strChainCode.Equals("0050000000001") Then
                        getPackManageNoList(strChainCode, strUser, hslDeleteDateList, hslDeletePackMngNoList)
                    End If
                End If
            ElseIf strDataType = DATA_TYPE_SHO Then
                '梱包管理機能利用時
                If clsSetXML.PAC_USE Then
                    If strChainCode.Equals("0050000000001") Then
                        getPackManageNoList(strChainCode, strUser, hslDeleteDateList, hslDeletePackMngNoList)
                    End If
                End If
            End If

            '===============================================================================
            'トランザクション発行
            '===============================================================================
            Dim TSQLTransaction As OleDbTransaction
            ' All deletes on DBFile share one transaction. On the first failing statement
            ' ExecuteSQL rolls it back and this method returns False, so DBFile is left as it was.
            TSQLTransaction = cnnSearchConnection.BeginTransaction()
            cmdSearchCommand.Transaction = TSQLTransaction

            For Each strIndexValue As String In hslDeleteDateList
                '取得したINDEXを対象にDELETE
                strDeleteSQL = clsSetXML.getDeleteTable1SQL(strChainCode, strUser, strIndexValue)
                ' The first table statement is run for every index without an empty check, unlike
                ' the optional statements below.
                If Not ExecuteSQL(strDeleteSQL, TSQLTransaction, cmdSearchCommand) Then
                    Return False
                End If

                ' A second table is optional: an empty statement from the settings means none is
                ' configured for this type.
                strDeleteSQL = clsSetXML.getDeleteTable2SQL(strChainCode, strUser, strIndexValue)
                If Not strDeleteSQL.Equals(String.Empty) Then
                    If Not ExecuteSQL(strDeleteSQL, TSQLTransaction, cmdSearchCommand) Then
                        Return False
                    End If
                End If

                If strDataType = DATA_TYPE_ORD Then
                    '受注
                    If clsSetXML.SPS_USE Then
                        ' The ship-package statement runs for each index when SPS_USE is on,
                        ' without an empty check.
                        strDeleteSQL = clsSetXML.GetDeleteShipPackageStyleSQL(strChainCode, strUser, strIndexValue)
                        If Not ExecuteSQL(strDeleteSQL, TSQLTransaction, cmdSearchCommand) Then
                            Return False
                        End If
                    End If

                    '梱包管理機能利用時
                    If clsSetXML.PAC_USE Then
                        If Not strChainCode.Equals("0050000000001") Then
                            ' Package info table 1 is deleted per index for orders, except under
                            ' the fixed chain code; an empty statement is skipped.
                            strDeleteSQL = clsSetXML.GetDeletePackInfoTable1SQL(strChainCode, strUser, strIndexValue)
                            If Not strDeleteSQL.Equals(String.Empty) Then
                                If Not ExecuteSQL(strDeleteSQL, TSQLTransaction, cmdSearchCommand) Then
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End If

                If strDataType = DATA_TYPE_SHO Then
                    '集計表（受注）
                    '　梱包管理機能利用時
                    If clsSetXML.PAC_USE Then
                        If strChainCode.Equals("0050000000001") Then
                            ' For summary-sheet (order) data the same package deletion applies
                            ' only under the fixed chain code, mirroring the order-type branch.
                            strDeleteSQL = clsSetXML.GetDeletePackInfoTable1SQL(strChainCode, strUser, strIndexValue)
                            If Not strDeleteSQL.Equals(String.Empty) Then
                                If Not ExecuteSQL(strDeleteSQL, TSQLTransaction, cmdSearchCommand) Then
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            '梱包管理ファイル2次処理
            If hslDeletePackMngNoList.Count > 0 Then
                ' The second package pass deletes by the DATA_INDEX values getPackManageNoList
                ' collected, still inside the same transaction, so it commits or rolls back
                ' together with the per-index deletes.
                For Each strIndexValue As String In hslDeletePackMngNoList
                    strDeleteSQL = clsSetXML.GetDeletePackInfoTable2SQL(strChainCode, strUser, strIndexValue)
                    If Not strDeleteSQL.Equals(String.Empty) Then
                        If Not ExecuteSQL(strDeleteSQL, TSQLTransaction, cmdSearchCommand) Then
                            Return False
                        End If
                    End If
                Next
            End If
            'トランザクションコミット
            TSQLTransaction.Commit()

            ' The main transaction is committed. From here on a failure cannot undo the deletes
            ' already made in DBFile.
            cmdSearchCommand.CommandText = Nothing
            cmdSearchCommand = Nothing
            cnnSearchConnection.Close()
            cnnSearchConnection = Nothing

            ' Invoice link rows live in a separate file (INVDBName) with their own transaction,
            ' committed after the main one. A failure here rolls back only the invoice deletes;
            ' the main deletes stay committed.
            If strDataType = DATA_TYPE_REC OrElse strDataType = DATA_TYPE_RTN OrElse strDataType = DATA_TYPE_RCC Then
                'インボイス連携用テーブル機能利用時
                If clsSetXML.INV_USE Then
                    strConnectStr = Nothing

                    strConnectStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + System.IO.Path.Combine(dirMDB, clsSetXML.INVDBName)

                    'DBコネクション生成
                    cnnSearchConnection = New OleDbConnection(strConnectStr)

                    'データベース接続
                    cnnSearchConnection.Open()

                    cmdSearchCommand = cnnSearchConnection.CreateCommand()

                    'トランザクション発行
                    TSQLTransaction = Nothing
                    TSQLTransaction = cnnSearchConnection.BeginTransaction()
                    cmdSearchCommand.Transaction = TSQLTransaction

                    ' Uses the same index list as the main deletes, one statement per index.
                    For Each strIndexValue As String In hslDeleteDateList
                        strDeleteSQL = clsSetXML.GetDeleteInvoiceInfoTableSQL(strChainCode, strUser, strIndexValue)
                        If Not ExecuteSQL(strDeleteSQL, TSQLTransaction, cmdSearchCommand) Then
                            Return False
                        End If
                    Next

                    TSQLTransaction.Commit()

                    cmdSearchCommand.CommandText = Nothing
                    cmdSearchCommand = Nothing
                    cnnSearchConnection.Close()
                    cnnSearchConnection = Nothing
                End If
            End If

            '処理完了
            '処理履歴に記録
            strDeleteLogContents = "データ種:" + strDataType
            ' The finish log repeats the start log's text, so the two history rows can be matched.
            strDeleteLogContents = strDeleteLogContents + " 登録日時:" + strAddDate
            If Not strCreationDate.Equals(String.Empty) Then
                '作成日時を指定している場合
                strDeleteLogContents = strDeleteLogContents + " 作成日時:" + strCreationDate
            End If
            ' Written only after every commit, so a run with a start row but no finish row did not
            ' complete.
            registProcHistory("データ削除ツール：処理完了", strDeleteLogContents, 0)

            ' Clears the date controls and the delete button before reloading, so a second delete
            ' needs a fresh date selection.
            cmbDataAddDate.Items.Clear()
            cmbDataAddDate.Enabled = False
            Me.cmbDataCreationalDate.Items.Clear()
            Me.cmbDataCreationalDate.Enabled = False
            Me.lblWhatData.Visible = False
            Me.lblWhatData.Text = String.Empty
            Me.btnDelete.Enabled = False

            ' Reloads the registration dates from the current data, using the keys read at the
            ' start of this method.
            getDataAdditionalDate(strChainCode, strUser, strDataType)

            Return True

        Catch ex As Exception
            ' Any exception, including a failed log or reload, is wrapped here. btnDelete_Click
            ' shows it and re-enables the form.
            Throw New Exception("データ削除処理にて例外エラー発生" + vbCrLf + ex.Message)
        Finally
            If Not IsNothing(cmdSearchCommand) Then
                'コマンド資源解放
                cmdSearchCommand.CommandText = Nothing
                cmdSearchCommand = Nothing
            End If

            If Not IsNothing(drdSearchResult) Then
                drdSearchResult.Close()
                drdSearchResult = Nothing
            End If

            If Not IsNothing(cnnSearchConnection) Then
                cnnSearchConnection.Close()
                cnnSearchConnection = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Runs one statement on the shared command within the given transaction. A negative count or
    ''' an OleDbException shows the SQL text, rolls the transaction back and returns False. Zero
    ''' rows affected counts as success, so a statement that matches nothing does not stop the
    ''' delete.
    ''' </summary>
    Private Function ExecuteSQL(ByVal strSQL As String, ByVal trans As OleDbTransaction, ByVal dbCmd As OleDbCommand) As Boolean
        Try
            dbCmd.CommandText = strSQL
            dbCmd.Transaction = trans

            Dim Cnt As Integer = 0
            Try
                Cnt = dbCmd.ExecuteNonQuery()

                ' For a DELETE, ExecuteNonQuery returns the number of rows removed, so this branch
                ' is taken only if the provider reports a negative value.
                If Cnt < 0 Then
                    MsgBox("SQL実行に失敗しました" & vbCrLf & strSQL, MsgBoxStyle.Exclamation, "削除処理")
                    trans.Rollback()
                    Return False
                End If
            Catch ooe As OleDbException
                MsgBox("SQL実行に失敗しました" & vbCrLf & ooe.Message + vbCrLf + strSQL, MsgBoxStyle.Exclamation, "削除処理")
                trans.Rollback()
                Return False
            End Try
            Return True
        Catch ex As Exception
            ' Exceptions other than OleDbException are rethrown without a rollback here and reach
            ' the caller's Catch.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' For each index, runs the settings' package-number query on a separate connection to DBFile
    ''' and adds each distinct DATA_INDEX value from the result to packManageList. The list object
    ''' is filled in place, so the caller sees the values.
    ''' </summary>
    Private Function getPackManageNoList(ByVal strChainCode As String, ByVal strUserCode As String, ByVal indexAry As ArrayList, ByRef packManageList As ArrayList) As Boolean

        Dim cnnSearchConnection As OleDbConnection
        Dim cmdSearchCommand As OleDbCommand
        Dim drdSearchResult As OleDbDataReader

        Try
            Dim strConnectStr As String = String.Empty      'データベース接続文字列格納用
            Dim strSQL As String = String.Empty

            strConnectStr = Nothing

            ' A second connection to the same file is opened while the caller's connection is
            ' still open and before its transaction begins.
            strConnectStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + System.IO.Path.Combine(dirMDB, clsSetXML.DBFile)

            'DBコネクション生成
            cnnSearchConnection = New OleDbConnection(strConnectStr)

            'データベース接続
            cnnSearchConnection.Open()

            cmdSearchCommand = cnnSearchConnection.CreateCommand()

            ' One query per index. For n indexes this makes n queries, each merged into the same
            ' distinct list.
            For Each sindex As String In indexAry
                cmdSearchCommand.CommandText = clsSetXML.getDeletePackManageNoSQL(strChainCode, strUserCode, sindex)

                'クエリ実行
                drdSearchResult = cmdSearchCommand.ExecuteReader()

                Do Until Not drdSearchResult.Read
                    ' Values already in the list are not added again, so an index shared by
                    ' several source rows is deleted only once in the second pass.
                    If packManageList.Contains(GetStringItem(drdSearchResult("DATA_INDEX"))) Then
                    Else
                        'データインデックスを保持
                        If Not packManageList.Contains(GetStringItem(drdSearchResult("DATA_INDEX"))) Then
                            packManageList.Add(GetStringItem(drdSearchResult("DATA_INDEX")))
                        End If
                    End If

                Loop

                '資源解放
                drdSearchResult.Close()
                ' The reader is closed each time so the same command can run the next index's
                ' query.
                drdSearchResult = Nothing
            Next

            Return True

        Catch ex As Exception
            Throw New Exception("梱包管理番号取得処理にて例外エラー発生" + vbCrLf + ex.Message)
        Finally
            If Not IsNothing(cmdSearchCommand) Then
                'コマンド資源解放
                cmdSearchCommand.CommandText = Nothing
                cmdSearchCommand = Nothing
            End If

            If Not IsNothing(drdSearchResult) Then
                drdSearchResult.Close()
                drdSearchResult = Nothing
            End If

            If Not IsNothing(cnnSearchConnection) Then
                cnnSearchConnection.Close()
                cnnSearchConnection = Nothing
            End If
        End Try

    End Function
    ''' <summary>
    ''' Copies the whole mdb folder into a new time-stamped backup folder and prunes the oldest
    ''' backup. Any failure is wrapped and thrown, and btnDelete_Click then stops before compaction.
    ''' </summary>
    Private Function getMDBBackup() As Boolean
        Try
            '-------------------------------------------------------------------------------
            '対象のデータベースのバックアップ
            '　バックアップフォルダ（wk\backup\mdb_backup）を作成し、
            '　日時名のフォルダにデータベースフォルダをコピーする
            '　バックアップフォルダが３つ以上ある場合は１世代を削除する
            '-------------------------------------------------------------------------------
            '戻値
            'Exception例外	：	コピー処理段階で例外発生
            '-------------------------------------------------------------------------------
            Dim dirFiles As String()
            Dim dirInfor As System.IO.DirectoryInfo
            Dim dtCreateDate As DateTime = Nothing

            Dim strOldPath As String = String.Empty
            Dim strBackupParentPath As String = String.Empty
            Dim strBackupChildPath As String = String.Empty

            '---------------------------------------------------------------------------
            '　バックアップを取得するフォルダがない場合は、生成する
            '---------------------------------------------------------------------------
            Dim i As Integer = dirMDB.LastIndexOf(System.IO.Path.DirectorySeparatorChar)

            'dirMDBの親フォルダ配下にバックアップフォルダを作成する
            strBackupParentPath = System.IO.Path.Combine(System.IO.Path.Combine(dirMDB.Substring(0, i + 1), "wk"), "backup")
            ' The backup root sits beside the mdb folder. The text up to dirMDB's last separator
            ' is the install directory, e.g. 'C:\App\mdb' gives 'C:\App\' and then
            ' 'C:\App\wk\backup\mdb_backup'.
            If Not System.IO.Directory.Exists(strBackupParentPath) Then
                System.IO.Directory.CreateDirectory(strBackupParentPath)
            End If

            strBackupParentPath = System.IO.Path.Combine(strBackupParentPath, "mdb_backup")
            If Not System.IO.Directory.Exists(strBackupParentPath) Then
                System.IO.Directory.CreateDirectory(strBackupParentPath)
            End If

            ' The folder name is the current time as yyyyMMddHHmmss plus '_MDB'. Two backups in
            ' the same second share a folder, and CopyDirectory overwrites the files there.
            strBackupChildPath = System.IO.Path.Combine(strBackupParentPath, Format(Now(), "yyyyMMddHHmmss") + "_MDB")

            'バックアップ内のフォルダ一覧
            dirFiles = System.IO.Directory.GetDirectories(strBackupParentPath)

            ' With more than two folders, the one with the earliest creation time is removed
            ' before copying. Starting with three, that leaves two, and the new copy makes three.
            ' With more than three, only one is removed per run.
            If dirFiles.Length > 2 Then
                '削除するバックアップフォルダを決定する
                For Each strDir As String In dirFiles

                    ' The empty strOldPath test seeds the minimum with the first folder, so the
                    ' comparison never uses the initial DateTime value.
                    If strOldPath.Equals(String.Empty) OrElse dtCreateDate > System.IO.Directory.GetCreationTime(strDir) Then
                        dtCreateDate = System.IO.Directory.GetCreationTime(strDir)
                        strOldPath = strDir
                    End If

                Next

                Try
                    System.IO.Directory.Delete(strOldPath, True)
                Catch ex As Exception
                    ' A failed removal stops the backup, so no new copy is made and the delete
                    ' does not run.
                    Throw New Exception("古いデータベースフォルダの削除エラー" & vbCrLf & "削除エラーフォルダ：" & strOldPath & vbCrLf & "エラー詳細：" & vbCrLf & ex.Message.ToString)
                End Try

            End If

            'ディレクトリのコピー
            CopyDirectory(dirMDB, strBackupChildPath)

        Catch ex As Exception
            ' The wrapped message reaches the caller, which shows it and exits before any database
            ' change.
            Throw New Exception("データベースバックアップ処理例外エラー" & vbCrLf & ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Recursively copies files and subfolders. A missing source folder copies nothing and raises
    ''' no error.
    ''' </summary>
    Private Sub CopyDirectory(ByVal sourceDirPath As String, ByVal destDirPath As String)
        'コピー元のディレクトリをコピー先にコピーする
        'コピー先のディレクトリがなければ作成する
        Try
            Dim strFileName As String = System.IO.Path.GetFileName(sourceDirPath)

            ' Only an existing source is copied. Otherwise the method returns silently, and
            ' getMDBBackup still counts the backup as done.
            If System.IO.Directory.Exists(sourceDirPath) Then
                'ターゲットディレクトリ存在確認及び作成
                If System.IO.Directory.Exists(destDirPath) = False Then
                    ' A new target folder is created. An existing one, e.g. from a backup in the
                    ' same second, has read-only flags cleared so overwriting can succeed.
                    System.IO.Directory.CreateDirectory(destDirPath)
                Else
                    '読み取り専用属性を削除
                    RemoveReadonlyAttribute(destDirPath)
                End If

                'ファイルのコピー
                Dim strFiles As String() = System.IO.Directory.GetFiles(sourceDirPath)
                ' Each file is overwritten if present, then set to Normal. Read-only flags copied
                ' from the source would otherwise block a later overwrite or the pruning delete.
                For Each strFile As String In strFiles
                    Dim strPart As String = System.IO.Path.GetFileName(strFile)
                    Try
                        '既に存在している場合はファイルを上書きしてコピーする
                        System.IO.File.Copy(strFile, System.IO.Path.Combine(destDirPath, strPart), True)
                        '読み取り専用属性を削除
                        System.IO.File.SetAttributes(System.IO.Path.Combine(destDirPath, strPart), System.IO.FileAttributes.Normal)
                    Catch ex As Exception
                        Throw New Exception("ファイルコピーエラー" & vbCrLf _
                                                & "エラーファイル：" & strFile & vbCrLf _
                                                & "エラー詳細：" & vbCrLf _
                                                & ex.Message.ToString)
                    End Try
                Next

                'サブディレクトリがある場合は再帰する
                For Each strSubDir As String In System.IO.Directory.GetDirectories(sourceDirPath)
                    ' Each subfolder is copied under the same name inside the target, repeating
                    ' the file and folder steps at each level.
                    CopyDirectory(strSubDir, System.IO.Path.Combine(destDirPath, System.IO.Path.GetFileName(strSubDir)))
                Next
            End If
        Catch ex As Exception
            Throw New Exception("ファイルのコピーエラー : CopyDirectory" & vbCrLf & ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the read-only flag from the folder, its files and all subfolders, recursively.
    ''' </summary>
    Public Sub RemoveReadonlyAttribute(ByVal dirPath As String)
        Try
            '対象フォルダより"読み取り専用"属性を削除する(すべてのファイル)
            Dim di As New System.IO.DirectoryInfo(dirPath)

            'ディレクトリの属性がReadOnlyの場合は、Normalにする
            If (di.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                ' Assigning Normal replaces every attribute, not just ReadOnly, so flags such as
                ' Hidden are also removed.
                di.Attributes = System.IO.FileAttributes.Normal
            End If

            'ファイルの属性がReadOnlyの場合は、Normalにする
            For Each fi As System.IO.FileInfo In di.GetFiles()
                If (fi.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                    fi.Attributes = System.IO.FileAttributes.Normal
                End If
            Next

            '再帰的に呼び出し
            For Each managerDir As String In System.IO.Directory.GetDirectories(dirPath)
                RemoveReadonlyAttribute(managerDir)
            Next
        Catch ex As Exception
            Throw New Exception("読取専用属性削除処理エラー : RemoveReadonlyAttribute" & vbCrLf & ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Compacts only the three data files, not the master, history or quateren files. Each file is
    ''' compacted to a .tmp copy. The copy is checked by opening it. Only then is the original
    ''' deleted and replaced. ErrMsg is set whenever False is returned.
    ''' </summary>
    Private Function CompactMDB(ByRef ErrMsg As String) As Boolean
        Try
            Dim typDBEngine As JRO.JetEngine
            typDBEngine = New JRO.JetEngineClass()

            Dim sourceCon As String = String.Empty          '最適化元
            Dim destCon As String = String.Empty            '最適化後（一時ファイル格納）

            Dim strMDBName As String = String.Empty
            Dim strTempMDBName As String = String.Empty

            ' Only these three data files are compacted, in this order.
            Dim strMDB As String() = New String() {strBMS13data01_MDBPath, strBMS13data02_MDBPath, strBMS13data03_MDBPath}
            If strMDB.Length > 0 Then
                For Each strtmp As String In strMDB

                    ' A fresh engine object is created for each file.
                    If IsNothing(typDBEngine) Then
                        typDBEngine = New JRO.JetEngineClass()
                    Else
                        typDBEngine = Nothing
                        typDBEngine = New JRO.JetEngineClass()
                    End If
                    strMDBName = System.IO.Path.Combine(dirMDB, strtmp)
                    ' The temporary file sits beside the original with a .tmp extension, e.g.
                    ' BMS13data01.mdb becomes BMS13data01.tmp.
                    strTempMDBName = System.IO.Path.ChangeExtension(strMDBName, ".tmp")

                    sourceCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + strMDBName
                    destCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + strTempMDBName

                    Try
                        'Access DBを最適化
                        typDBEngine.CompactDatabase(sourceCon, destCon)  '★ここで最適化

                    Catch ex As Exception
                        ' A failure on a later file leaves earlier files already replaced, e.g.
                        ' failing on data02 leaves data01 compacted and data02 and data03
                        ' unchanged.
                        ErrMsg = "最適化処理エラー" & vbCrLf & ex.Message
                        Return False
                    End Try


                    ' The compacted copy must open over OLE DB before the original is removed.
                    Try
                        '最適化にて生成した一時ファイルが開けるか確認する
                        Dim cnTMP As New OleDbConnection(destCon)
                        '接続開始
                        cnTMP.Open()
                        '接続終了
                        cnTMP.Close()
                    Catch ex As Exception
                        '一時ファイルが開けないため、元のファイルは差し替えない
                        Try
                            ' Errors while removing the bad copy are ignored, so the original
                            ' error message is still returned.
                            System.IO.File.Delete(strTempMDBName)
                        Catch
                        End Try
                        ErrMsg = "最適化後ファイルが開けませんでした。" & vbCrLf & _
                                "最適化処理中にデータベースが破損した可能性があるため元に戻しました。" & vbCrLf & _
                                ex.Message
                        Return False
                    End Try


                    ' The original is deleted before the move. If Move then fails, the compacted
                    ' data exists only in the .tmp file.
                    Try
                        '最適化後の一時ファイルをオリジナルAccess DBに差し替え
                        System.IO.File.Delete(strMDBName)
                        System.IO.File.Move(strTempMDBName, strMDBName)
                    Catch ex As Exception
                        ErrMsg = "最適化ファイル差し替えエラー" & vbCrLf & ex.Message
                        Return False
                    End Try

                Next
            End If

            typDBEngine = Nothing
            Return True

        Catch ex As Exception
            ' Exceptions outside the inner Try blocks, such as failing to create the engine
            ' object, are wrapped and thrown instead of returned as False.
            Throw New Exception("データベース最適化処理例外エラー" + vbCrLf + ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Sorts the items ascending, then re-adds them from last to first, so the newest comes first.
    ''' Blank items are inserted at the top. Example: '2', '', '3', '1' sorts to '', '1', '2', '3'
    ''' and ends as '', '3', '2', '1'.
    ''' </summary>
    Private Sub MySorted(ByRef cmb As ComboBox)
        Dim MyArray As ArrayList
        Dim cnt As Integer
        Try
            '一旦Arrayしソート
            MyArray = New ArrayList()
            MyArray.AddRange(cmb.Items)

            'コレクションのデータを昇順にソートする
            MyArray.Sort()

            '一旦クリア後
            cmb.Items.Clear()

            'ソート後最新が上
            For cnt = MyArray.Count - 1 To 0 Step -1
                If Not IsNothing(MyArray.Item(cnt)) Then

                    ' Items are converted to String only for the blank test; the original objects
                    ' are re-added unchanged.
                    If Trim(CType(MyArray.Item(cnt), String)) = String.Empty Then
                        '空白文字の場合は一番上に表示
                        cmb.Items.Insert(0, MyArray.Item(cnt))
                    Else
                        cmb.Items.Add(MyArray.Item(cnt))
                    End If

                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Splits 'code:name' at the first colon: 0 returns the code and any other value the name.
    ''' Example: 'A:B:C' gives 'A' for 0 and 'B:C' for 1. Text without a colon is returned whole in
    ''' both cases.
    ''' </summary>
    Private Function CodeListValue(ByVal strText As String, ByVal reValue As Integer) As String
        Dim cnt As Integer
        Dim strValue As String
        Dim strKECode As String = String.Empty

        Try
            cnt = strText.ToString.IndexOf(":")
            If cnt <> -1 Then
                If reValue = 0 Then
                    ' The part after the colon is removed with Replace, which drops every
                    ' occurrence of ':' plus that part.
                    strValue = strText.Substring(cnt + 1)
                    strKECode = strText.Replace(":" & strValue, "")
                Else
                    strValue = strText.Substring(0, cnt)
                    strKECode = strText.Replace(strValue & ":", "")
                End If
            Else
                strKECode = strText
            End If

            Return strKECode
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Writes one history row to IT2history.mdb with the selected chain and user, a log ID, the
    ''' version and the current time. It returns True on success, and False on a negative count, a
    ''' database error or any other exception, which it swallows.
    ''' </summary>
    Public Function registProcHistory(ByVal strTitle As String, ByVal strContents As String, Optional ByVal intLevel As Integer = 0) As Boolean
        Dim dbCon As OleDbConnection = Nothing
        Dim dbCmd As OleDbCommand = Nothing
        Try
            Dim strCmd As String
            Dim strManageNo As String = String.Empty                    '管理番号
            Dim strChainCode As String = String.Empty                   'チェーンコード
            Dim strChainName As String = String.Empty                   'チェーン名称
            Dim strClaimCode As String = String.Empty                   '利用会社コード
            Dim strClaimName As String = String.Empty                   '利用会社名称
            Dim strTitleCnvers As String = String.Empty                 '変換文字列
            Dim strVersion As String = String.Empty

            ' Only the first 70 characters of the contents are stored.
            strTitleCnvers = Mid(strContents, 1, 70)

            '選択中のチェーン・利用会社を取得
            strChainCode = CodeListValue(GetStringItem(Me.cmbChain.SelectedItem), 0)
            strChainName = CodeListValue(GetStringItem(Me.cmbChain.SelectedItem), 1)
            strClaimCode = CodeListValue(GetStringItem(Me.cmbUser.SelectedItem), 0)
            strClaimName = CodeListValue(GetStringItem(Me.cmbUser.SelectedItem), 1)

            'バージョン値取得
            strVersion = getVersion()

            '処理履歴データベース接続文字列
            Dim strConnectStr As String = Nothing

            ' The history file is fixed, unlike the data files whose names come from the settings.
            strConnectStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + System.IO.Path.Combine(dirMDB, strIT2history_MDBPath)

            'DBコネクション生成
            dbCon = New OleDbConnection(strConnectStr)
            dbCon.Open()
            'コマンド初期化
            dbCmd = dbCon.CreateCommand
            'ログ管理IDの生成
            Dim strIndex As String = getManageNo()

            ' OLE DB parameters are positional, so the AddWithValue calls must stay in the same
            ' order as the column list; the names given are not used for matching.
            strCmd = "INSERT INTO PROC_HISTORY ("
            strCmd += "PH_NO,PH_CHAIN_CD,PH_CHAIN_NAME,PH_CLAIM_CD,PH_CLAIM_NAME,PH_LEVEL,PH_PROC_NAME,PH_PROC_CONTENTS,PH_EXTRA_TEXT1,PH_ADD_DATE)"
            strCmd += " VALUES (?,?,?,?,?,?,?,?,?,?)"

            dbCmd.CommandText = strCmd
            dbCmd.Parameters.AddWithValue("PH_NO", strIndex)
            dbCmd.Parameters.AddWithValue("PH_CHAIN_CD", strChainCode)
            dbCmd.Parameters.AddWithValue("PH_CHAIN_NAME", strChainName)
            dbCmd.Parameters.AddWithValue("PH_CLAIM_CD", strClaimCode)
            dbCmd.Parameters.AddWithValue("PH_CLAIM_NAME", strClaimName)
            dbCmd.Parameters.AddWithValue("PH_LEVEL", intLevel)
            dbCmd.Parameters.AddWithValue("PH_PROC_NAME", strTitle)
            dbCmd.Parameters.AddWithValue("PH_PROC_CONTENTS", strTitleCnvers)
            dbCmd.Parameters.AddWithValue("PH_EXTRA_TEXT1", strVersion)
            ' The time is stored as text in the current culture's format.
            dbCmd.Parameters.AddWithValue("PH_ADD_DATE", CStr(Now()))

            'トランザクション発行
            Dim TSQLTransaction As OleDbTransaction
            TSQLTransaction = dbCon.BeginTransaction()
            dbCmd.Transaction = TSQLTransaction

            Dim Cnt As Integer = 0
            Try
                Cnt = dbCmd.ExecuteNonQuery()

                ' A negative count returns without Commit or Rollback; the connection is closed in
                ' Finally.
                If Cnt < 0 Then
                    Return False
                End If
            Catch ooe As OleDbException
                ' A database error rolls back the insert and returns False without telling the
                ' user.
                TSQLTransaction.Rollback()
                Return False
            End Try
            TSQLTransaction.Commit()
            Return True

        Catch ex As Exception
            '＊＊＊例外エラー時は記録せずに終了する＊＊＊
        Finally
            If Not IsNothing(dbCmd) Then
                dbCmd.CommandText = Nothing
                dbCmd = Nothing
            End If

            If Not IsNothing(dbCon) Then
                dbCon.Close()
                dbCon = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads VERSION from the first BASIC_INFO row of IT2System.xml in the conf folder beside the
    ''' mdb folder. '不明' is returned when the file is missing, has no rows or an empty value, or
    ''' when any read fails.
    ''' </summary>
    Private Function getVersion() As String
        Dim strSetUpFile As String = String.Empty
        Dim strVersionID As String = String.Empty
        Dim set_ds As System.Data.DataSet
        Dim DataRsel As System.Data.DataRow()
        Const ERRVERSION As String = "不明"
        Try

            '設定ファイルパス取得
            Dim i As Integer = dirMDB.LastIndexOf(System.IO.Path.DirectorySeparatorChar)

            'dirMDBの親フォルダ配下の設定フォルダ
            strSetUpFile = System.IO.Path.Combine(System.IO.Path.Combine(dirMDB.Substring(0, i + 1), DIR_CONF), "IT2System.xml")

            If strSetUpFile = String.Empty Then
                Return ERRVERSION
            End If

            If Not System.IO.File.Exists(strSetUpFile) Then
                Return ERRVERSION
            End If

            set_ds = New System.Data.DataSet
            set_ds.ReadXml(strSetUpFile)

            '1行目のセットアップ情報
            DataRsel = set_ds.Tables("BASIC_INFO").Select()

            ' Without rows, indexing the first element would fail, so the unknown value is
            ' returned first.
            If DataRsel.Length = 0 Then
                Return ERRVERSION
            End If
            strVersionID = DataRsel(0).Item("VERSION").ToString

            If strVersionID = String.Empty Then
                Return ERRVERSION
            End If

            set_ds.Dispose()

            Return strVersionID
        Catch ex As Exception
            Return ERRVERSION
        End Try
    End Function

    ''' <summary>
    ''' Builds a 14-character log ID. The timestamp yyyyMMddHHmmss minus its first three characters
    ''' gives 11 digits, followed by a three-digit counter. The counter runs 1 to 1000; 1000 formats
    ''' as '1000', and Right(3) turns it into '000'. The next call resets the counter, so the
    ''' suffixes run 001 through 999, then 000, then 001 again.
    ''' </summary>
    Private Function getManageNo() As String
        Try
            If strSystemCount >= 1000 Then
                strSystemCount = 0
            End If

            strSystemCount += 1

            getManageNo = Mid(Format(Now(), "yyyyMMddHHmmss"), 4) & Strings.Right(Format(strSystemCount, "000"), 3)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' DBNull becomes an empty string. A Nothing argument makes ToString throw, which is caught and
    ''' also gives an empty string.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String
        Dim strValue As String

        Try
            If IsDBNull(obj) Then
                strValue = String.Empty
            Else
                strValue = obj.ToString()
            End If
        Catch ex As Exception
            strValue = String.Empty
        End Try

        Return strValue
    End Function

    ''' <summary>
    ''' Returns 0 for DBNull, unparsable text or any error, e.g. '2' gives 2 and '2.5' gives 0.
    ''' getCreationalDate therefore treats these cases as online data.
    ''' </summary>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        Dim intValue As Integer = 0

        Try
            If IsDBNull(obj) Then
                Return 0
            Else
                If Integer.TryParse(obj, intValue) Then
                    Return intValue
                Else
                    Return 0
                End If
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' DBNull, unparsable values and errors return Nothing, which for DateTime is
    ''' DateTime.MinValue.
    ''' </summary>
    Private Function GetDateItem(ByVal obj As Object) As DateTime
        Dim dtValue As DateTime = Nothing

        Try
            If IsDBNull(obj) Then
                Return Nothing
            Else
                If DateTime.TryParse(obj, dtValue) Then
                    Return dtValue
                Else
                    Return Nothing
                End If
            End If
        Catch ex As Exception
            Return Nothing
        End Try

    End Function


#End Region

End Class

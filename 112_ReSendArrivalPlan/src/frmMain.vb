' Provides a Windows form where an operator picks a chain, a using company and a send timestamp,
' then makes the orders sent at that moment eligible for resending. Load fills three cascading
' combo boxes from quateren.mdb, and ComboChangeEvent refills the lower ones whenever the chain or
' company changes. On confirmation, btnEnter_Click copies both databases to a timestamped backup
' folder. It then clears the send timestamp on matching orders and deletes the matching plan
' header and detail rows from jh.mdb, restoring the copies if either step throws. Each database
' method opens and disposes its own connection and reads its keys from the current combo
' selections.
Option Strict On
Option Explicit On 

Imports System.IO
Imports System.Data.OleDb
Imports ReSendArrivalPlan.Common

Public Class frmMain

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Both paths are set in Load under INSTALL_DIR\mdb. quateren.mdb holds the orders and masters,
    ''' and jh.mdb holds the stored plans.
    ''' </summary>
    Dim QUATEREN_DB As String = String.Empty  'アイテラン用ＭＤＢ
    Dim JH_DB As String = String.Empty      '入荷予定用ＭＤＢ
    ''' <summary>
    ''' Set by MDBBackup to the folder it has just created, and read by MDBBackProc to find the
    ''' copies to restore; it stays empty until the first backup made in this session.
    ''' </summary>
    Dim strBackupDirPath As String = String.Empty

    ''' <summary>
    ''' The paths must be set before makeComboBox, which opens QUATEREN_DB. Any failure closes the
    ''' form after the message, including the exception makeComboBox raises when no chain rows
    ''' exist.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' ログデータベースパスの設定
            QUATEREN_DB = Path.Combine(Path.Combine(INSTALL_DIR, "mdb"), "quateren.mdb")
            JH_DB = Path.Combine(Path.Combine(INSTALL_DIR, "mdb"), "jh.mdb")

            ' コンボボックス値の設定
            makeComboBox()

        Catch ex As Exception
            MsgBox("初期画面表示に失敗しました" & vbCrLf & _
                    ex.Message, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical, "入荷予定再送信ツール")
            Me.Close()
        End Try


    End Sub

    '=======================================
    ' 処理開始
    '=======================================
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click

        Try

            Dim strSyaCd As String = String.Empty
            Dim strTriCd As String = String.Empty
            Dim strSyaNm As String = String.Empty
            Dim strTriNm As String = String.Empty
            Dim strSendDate As String = String.Empty
            Dim strMsg As String = String.Empty

            ' Combo items are "code:name" text built by the list builders; index 0 picks the code
            ' and 1 the name, so "12:Foo" gives "12" and "Foo". cmbChain is not checked for
            ' emptiness here because Load closes the form when it would be empty.
            strSyaCd = CodeListValue(CType(cmbChain.SelectedItem, String), 0)
            strSyaNm = CodeListValue(CType(cmbChain.SelectedItem, String), 1)
            If cmbUser.Items.Count = 0 Then
                MsgBox("利用会社が登録されていません", MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation, "選択チェック")
                Exit Sub
            Else
                strTriCd = CodeListValue(CType(cmbUser.SelectedItem, String), 0)
                strTriNm = CodeListValue(CType(cmbUser.SelectedItem, String), 1)
            End If
            If cmbSendDate.Items.Count = 0 Then
                MsgBox("入荷予定送信データが存在しません", MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation, "選択チェック")
                Exit Sub
            Else
                ' Items in cmbSendDate are raw DNH_SHS_DT values, so this is their ToString text;
                ' updateOrderData and DeleteArrivalPlanData parse the same text back with CDate.
                strSendDate = GetStringItem(cmbSendDate.SelectedItem)
            End If
            strMsg = "チェーン：" & strSyaNm & vbCrLf & _
                     "利用会社：" & strTriNm & vbCrLf & _
                     "送信日時：" & strSendDate & vbCrLf & vbCrLf & _
                     "上記の入荷予定データを再送可能にします。" & vbCrLf & _
                     "よろしいですか？"
            ' Answering No returns before any backup or database change is made.
            If MsgBox(strMsg, MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "確認") = MsgBoxResult.No Then
                Exit Sub
            End If

            'データベースのバックアップ
            MDBBackup()

            ' The two steps write to separate files, quateren.mdb and then jh.mdb, with no
            ' transaction shared between them. The only way back after a partial failure is the
            ' file copy taken just above, so MDBBackup must stay ahead of both calls.
            Try
                updateOrderData()
                DeleteArrivalPlanData()
            Catch ex As Exception
                ' データベースを処理前に戻す
                MDBBackProc()
                ' Reached after MDBBackProc has copied both files back over the live ones. If the
                ' restore itself throws, this message is skipped and the outer handler reports the
                ' error instead, leaving the form open.
                MsgBox("データベース更新中にエラーが発生しました" & vbCrLf & _
                       ex.Message, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical, "入荷予定再送信ツール")
                Me.Close()
                Exit Sub
            End Try

            ' コンボボックスの再設定
            makeSendDateCombo()

            ' At this point the chosen timestamp is NULL on the matching orders, and
            ' makeSendDateCombo lists only non-null timestamps. The date just handled therefore
            ' drops out of cmbSendDate.
            strMsg = "チェーン：" & strSyaNm & vbCrLf & _
                     "利用会社：" & strTriNm & vbCrLf & _
                     "送信日時：" & strSendDate & vbCrLf & vbCrLf & _
                     "上記の入荷予定データを再送可能にしました。"
            MsgBox(strMsg, MsgBoxStyle.OKOnly Or MsgBoxStyle.Information, "完了")

        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました。" & vbCrLf & _
                   ex.Message, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical, "入荷予定再送信ツール")
        End Try

    End Sub

    'キャンセルボタンクリック
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    'コンボボックス作成処理
    Private Sub makeComboBox()
        ' Builds all three lists in cascade on one connection: chains, then the companies of the
        ' first chain, then the send timestamps of that chain and the first company. An empty
        ' company or timestamp list disables the dependent combos and returns early; an empty
        ' chain list throws so that Load can close the form.
        Dim objCn As OleDbConnection = Nothing
        Dim objCm As OleDbCommand = Nothing

        Try
            Dim objCd As OleDbDataReader
            Dim strConstr As String = String.Empty
            Dim strSyaCd As String = String.Empty
            Dim strTriCd As String = String.Empty

            ' コンボボックスクリア
            cmbChain.Items.Clear()
            cmbUser.Items.Clear()
            cmbSendDate.Items.Clear()
            ' イベントの解除
            RemoveHandler cmbChain.SelectedIndexChanged, AddressOf ComboChangeEvent
            ' Clearing items and setting SelectedIndex below both raise SelectedIndexChanged.
            ' Detaching first keeps ComboChangeEvent from running mid-build, and Finally
            ' reattaches the handlers on every exit path, including Exit Sub and exceptions.
            RemoveHandler cmbUser.SelectedIndexChanged, AddressOf ComboChangeEvent

            'データベース接続オブジェクト作成
            strConstr = Nothing
            ' Every database method builds its connection string this way, opening the Access file
            ' through the Jet 4.0 OLE DB provider.
            strConstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & QUATEREN_DB
            objCn = New OleDbConnection(strConstr)
            objCn.Open()

            ' データベースコマンドオブジェクト作成
            objCm = objCn.CreateCommand()

            ' パターンファイルから取得
            objCm.CommandText = "SELECT DISTINCT BST_SYA_CD, BST_BST_NM " & _
                                "FROM ITMBST " & _
                                "WHERE (BST_SYA_CD = '10000' OR BST_SYA_CD = '10001') AND BST_DATA_KBN = '0' " & _
                                "ORDER BY BST_SYA_CD ASC"
            ' The query admits just the two chain codes written in it, and only rows with
            ' BST_DATA_KBN '0', in ascending code order.
            objCd = objCm.ExecuteReader()
            While objCd.Read
                cmbChain.Items.Add(GetStringItem(objCd("BST_SYA_CD").ToString()) & ":" & GetStringItem(objCd("BST_BST_NM").ToString()))
            End While
            ' Having no matching chain rows is treated as a setup error: the throw reaches the
            ' Catch below, is wrapped in a new exception and rethrown to Load.
            If cmbChain.Items.Count = 0 Then
                Throw New Exception("サンプルホームまたはテスト商事のパターンファイルが登録されていません")
            Else
                cmbChain.SelectedIndex = 0
                strSyaCd = CodeListValue(CType(cmbChain.SelectedItem, String), 0)
            End If
            objCd.Close()
            objCd = Nothing

            '♯♯利用会社作成♯♯
            objCm = objCn.CreateCommand()

            ' 利用会社マスタより直接取得
            objCm.CommandText = "SELECT DISTINCT TRI_TRI_CD, TRI_TRI_NM " & _
                                "FROM ITMTRI " & _
                                "WHERE TRI_DEL_F = 0 AND TRI_SYA_CD = ? " & _
                                "ORDER BY TRI_TRI_CD ASC"
            ' OLE DB binds ? markers by position, not by name, so these parameter names are labels
            ' only, and the Add order must follow the order of the markers in the SQL.
            objCm.Parameters.Add("@TRI_SYA_CD", OleDbType.VarWChar).Value = strSyaCd

            objCd = objCm.ExecuteReader()
            While objCd.Read
                cmbUser.Items.Add(GetStringItem(objCd("TRI_TRI_CD").ToString()) & ":" & GetStringItem(objCd("TRI_TRI_NM").ToString()))
            End While

            ' With no companies, the send-date combo is disabled as well and stays empty;
            ' btnEnter_Click then stops at its cmbUser item check.
            If cmbUser.Items.Count = 0 Then
                cmbUser.Enabled = False
                cmbSendDate.Enabled = False
                Exit Sub
            Else
                cmbUser.Enabled = True
                cmbUser.SelectedIndex = 0
                strTriCd = CodeListValue(CType(cmbUser.SelectedItem, String), 0)
            End If
            objCd.Close()
            objCd = Nothing

            ' 送信日時作成
            objCm = objCn.CreateCommand()

            ' Only non-null timestamps are listed, newest first, so orders that updateOrderData
            ' has reset no longer contribute a timestamp here.
            objCm.CommandText = "SELECT DISTINCT DNH_SHS_DT " & _
                                "FROM ITTDNH " & _
                                "WHERE DNH_SYA_CD = ?" & _
                                " AND DNH_TRI_CD = ?" & _
                                " AND DNH_SHS_DT IS NOT NULL " & _
                                "ORDER BY DNH_SHS_DT DESC"
            objCm.Parameters.Add("@DNH_SYA_CD", OleDbType.VarWChar).Value = strSyaCd
            objCm.Parameters.Add("@DNH_TRI_CD", OleDbType.VarWChar).Value = strTriCd

            objCd = objCm.ExecuteReader()
            While objCd.Read
                ' The raw field value is stored as the item, not a string, so the combo shows its
                ' ToString text and GetStringItem later reads that text back.
                cmbSendDate.Items.Add(objCd("DNH_SHS_DT"))
            End While
            If cmbSendDate.Items.Count = 0 Then
                cmbSendDate.Enabled = False
                Exit Sub
            Else
                cmbSendDate.Enabled = True
                cmbSendDate.SelectedIndex = 0
            End If
            objCd.Close()
            objCd = Nothing

        Catch ex As Exception
            '  処理中止
            Throw New Exception("コンボボックス作成処理にて例外エラー" & vbCrLf & _
                                ex.Message)
        Finally

            If objCm IsNot Nothing Then objCm.Dispose()
            objCm = Nothing

            If objCn IsNot Nothing Then objCn.Dispose()
            objCn = Nothing

            ' イベントの再設定
            AddHandler cmbChain.SelectedIndexChanged, AddressOf ComboChangeEvent
            AddHandler cmbUser.SelectedIndexChanged, AddressOf ComboChangeEvent

        End Try

    End Sub

    '単体での処理(チェーンと利用会社)
    Private Sub ComboChangeEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbChain.SelectedIndexChanged, cmbUser.SelectedIndexChanged

        ' Refills the dependent lists for whichever combo raised the event. A chain change reloads
        ' the companies and then the timestamps, while a company change reloads only the
        ' timestamps. Errors are shown in a message instead of being rethrown, since the UI is the
        ' caller.
        Dim objCn As OleDbConnection = Nothing
        Dim objCm As OleDbCommand = Nothing

        Try
            Dim cb As ComboBox = CType(sender, ComboBox)
            Dim objCd As OleDbDataReader
            Dim strSyaCd As String = String.Empty
            Dim strTriCd As String = String.Empty
            Dim strConstr As String = String.Empty

            ' イベントの解除
            RemoveHandler cmbChain.SelectedIndexChanged, AddressOf ComboChangeEvent
            RemoveHandler cmbUser.SelectedIndexChanged, AddressOf ComboChangeEvent

            ' Read before the branch because both the company query and the timestamp query filter
            ' on the selected chain code.
            strSyaCd = CodeListValue(CType(cmbChain.SelectedItem, String), 0)

            'データベース接続オブジェクト作成
            strConstr = Nothing
            strConstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & QUATEREN_DB
            objCn = New OleDbConnection(strConstr)
            objCn.Open()

            ' データベースコマンドオブジェクト作成
            objCm = objCn.CreateCommand()

            ' チェーン
            If cb.Name = "cmbChain" Then

                ' 利用会社
                cmbUser.Items.Clear()
                ' 利用会社マスタより直接取得
                objCm.CommandText = "SELECT DISTINCT TRI_TRI_CD, TRI_TRI_NM " & _
                                    "FROM ITMTRI " & _
                                    "WHERE TRI_DEL_F = 0 AND TRI_SYA_CD = ? " & _
                                    "ORDER BY TRI_TRI_CD ASC"
                objCm.Parameters.Add("@TRI_SYA_CD", OleDbType.VarWChar).Value = strSyaCd

                objCd = objCm.ExecuteReader()
                While objCd.Read
                    cmbUser.Items.Add(GetStringItem(objCd("TRI_TRI_CD").ToString()) & ":" & GetStringItem(objCd("TRI_TRI_NM").ToString()))
                End While

                ' Setting SelectedIndex to 0 does not re-enter this handler, because it was
                ' detached above; the timestamp list is rebuilt further down in this same call
                ' instead.
                If cmbUser.Items.Count = 0 Then
                    cmbUser.Enabled = False
                    cmbSendDate.Enabled = False
                    Exit Sub
                Else
                    cmbUser.Enabled = True
                    cmbUser.SelectedIndex = 0
                End If

                objCd.Close()
                objCd = Nothing

                ' コマンドオブジェクト再作成
                objCm = objCn.CreateCommand()

            End If

            ' Read after the branch, so a chain change uses the company that was just selected at
            ' index 0.
            strTriCd = CodeListValue(CType(cmbUser.SelectedItem, String), 0)

            ' 送信日時
            cmbSendDate.Items.Clear()
            ' On the chain branch the command was recreated, so this query starts with no
            ' parameters; on the company branch the command created above has not been used yet.
            objCm.CommandText = "SELECT DISTINCT DNH_SHS_DT " & _
                                "FROM ITTDNH " & _
                                "WHERE DNH_SYA_CD = ?" & _
                                " AND DNH_TRI_CD = ?" & _
                                " AND DNH_SHS_DT IS NOT NULL " & _
                                "ORDER BY DNH_SHS_DT DESC"
            objCm.Parameters.Add("@DNH_SYA_CD", OleDbType.VarWChar).Value = strSyaCd
            objCm.Parameters.Add("@DNH_TRI_CD", OleDbType.VarWChar).Value = strTriCd

            objCd = objCm.ExecuteReader()
            While objCd.Read
                cmbSendDate.Items.Add(objCd("DNH_SHS_DT"))
            End While
            ' An empty timestamp list disables cmbSendDate and returns; the Finally block still
            ' disposes the connection and reattaches the handlers.
            If cmbSendDate.Items.Count = 0 Then
                cmbSendDate.Enabled = False
                Exit Sub
            Else
                cmbSendDate.Enabled = True
                cmbSendDate.SelectedIndex = 0
            End If
            objCd.Close()
            objCd = Nothing


        Catch ex As Exception
            '  処理中止
            MsgBox("コンボボックス値変更処理にて例外エラー" & vbCrLf & _
                    ex.Message, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical, "入荷予定再送信ツール")
        Finally

            If objCm IsNot Nothing Then objCm.Dispose()
            objCm = Nothing

            If objCn IsNot Nothing Then objCn.Dispose()
            objCn = Nothing

            ' イベントの再設定
            AddHandler cmbChain.SelectedIndexChanged, AddressOf ComboChangeEvent
            AddHandler cmbUser.SelectedIndexChanged, AddressOf ComboChangeEvent

        End Try

    End Sub

    '送信日時コンボの設定
    Private Sub makeSendDateCombo()

        ' Rebuilds only the timestamp list for the current chain and company after a successful
        ' update. It runs the same query as the other two builders but reports errors by message
        ' instead of throwing, so a refresh failure does not reach the restore path in
        ' btnEnter_Click.
        Dim objCn As OleDbConnection = Nothing
        Dim objCm As OleDbCommand = Nothing

        Try

            Dim objCd As OleDbDataReader
            Dim strConstr As String = String.Empty
            Dim strSyaCd As String = String.Empty
            Dim strTriCd As String = String.Empty

            ' イベントの解除
            RemoveHandler cmbChain.SelectedIndexChanged, AddressOf ComboChangeEvent
            RemoveHandler cmbUser.SelectedIndexChanged, AddressOf ComboChangeEvent

            strSyaCd = CodeListValue(CType(cmbChain.SelectedItem, String), 0)
            strTriCd = CodeListValue(CType(cmbUser.SelectedItem, String), 0)

            'データベース接続オブジェクト作成
            strConstr = Nothing
            strConstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & QUATEREN_DB
            objCn = New OleDbConnection(strConstr)
            objCn.Open()

            ' データベースコマンドオブジェクト作成
            objCm = objCn.CreateCommand()

            ' 送信日時
            cmbSendDate.Items.Clear()
            objCm.CommandText = "SELECT DISTINCT DNH_SHS_DT " & _
                                "FROM ITTDNH " & _
                                "WHERE DNH_SYA_CD = ?" & _
                                " AND DNH_TRI_CD = ?" & _
                                " AND DNH_SHS_DT IS NOT NULL " & _
                                "ORDER BY DNH_SHS_DT DESC"
            objCm.Parameters.Add("@DNH_SYA_CD", OleDbType.VarWChar).Value = strSyaCd
            objCm.Parameters.Add("@DNH_TRI_CD", OleDbType.VarWChar).Value = strTriCd

            objCd = objCm.ExecuteReader()
            While objCd.Read
                cmbSendDate.Items.Add(objCd("DNH_SHS_DT"))
            End While
            If cmbSendDate.Items.Count = 0 Then
                cmbSendDate.Enabled = False
                Exit Sub
            Else
                cmbSendDate.Enabled = True
                cmbSendDate.SelectedIndex = 0
            End If
            objCd.Close()
            objCd = Nothing


        Catch ex As Exception
            '  処理中止
            MsgBox("コンボボックス値変更処理にて例外エラー" & vbCrLf & _
                    ex.Message, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical, "入荷予定再送信ツール")
        Finally

            If objCm IsNot Nothing Then objCm.Dispose()
            objCm = Nothing

            If objCn IsNot Nothing Then objCn.Dispose()
            objCn = Nothing

            ' イベントの再設定
            AddHandler cmbChain.SelectedIndexChanged, AddressOf ComboChangeEvent
            AddHandler cmbUser.SelectedIndexChanged, AddressOf ComboChangeEvent

        End Try

    End Sub

    '=======================================
    'ＳＱＬ対象値取得処理
    '=======================================
    Private Function GetStringItem(ByVal obj As Object) As String
        ' DBNull gives an empty string, and Nothing does too, because calling ToString on Nothing
        ' raises an exception that the Catch turns into String.Empty. Any other value is converted
        ' with ToString and trimmed of surrounding spaces.
        Try
            If IsDBNull(obj) Then
                Return String.Empty
            Else
                Return obj.ToString.Trim()
            End If
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    '=======================================
    'コンボリスト対象値取得
    '=======================================
    Private Function CodeListValue(ByVal strText As String, ByVal reValue As Integer) As String
        Try
            Dim strRev As String = String.Empty
            Dim strKey As String
            Dim intStart As Integer
            ' Splits at the first colon. For "12:Foo", intStart is 2: reValue 0 takes the key
            ' "Foo" and removes ":Foo" to return "12", and any other reValue takes "12" and
            ' removes "12:" to return "Foo". Text without a colon comes back whole, and a Nothing
            ' argument fails on ToString and is rethrown wrapped.
            intStart = strText.ToString().IndexOf(":")
            If intStart <> -1 Then
                If reValue = 0 Then
                    strKey = strText.Substring(intStart + 1)
                    strRev = strText.Replace(":" & strKey, "")
                Else
                    strKey = strText.Substring(0, intStart)
                    strRev = strText.Replace(strKey & ":", "")
                End If
            Else
                strRev = strText
            End If
            CodeListValue = strRev
        Catch ex As Exception
            Throw New Exception("コンボリスト対象値取得エラー：CodeListValue" & vbCrLf & _
                                ex.Message)
        End Try
    End Function

    '--------------------------------------------------------------------------------------------------
    'DB再送信前処理
    'データベースをINSTALL_DIR\wk\backup\mdb_backupにバックアップする
    '--------------------------------------------------------------------------------------------------
    Private Sub MDBBackup()

        ' Called outside the inner Try of btnEnter_Click, so a backup failure goes to the outer
        ' handler and no update is attempted. Every exception is wrapped with a message and
        ' rethrown.
        Try

            Dim strBackupDir As String = String.Empty
            Dim strBackupQUATERENDir As String = String.Empty
            Dim strBackupJHDir As String = String.Empty

            ' バックアップディレクトリの作成
            Dim strBackupParentPath As String = Path.Combine(Path.Combine(INSTALL_DIR, "wk"), "backup")
            If Not Directory.Exists(strBackupParentPath) Then
                Directory.CreateDirectory(strBackupParentPath)
            End If
            strBackupParentPath = Path.Combine(strBackupParentPath, "mdb_backup")
            If Not Directory.Exists(strBackupParentPath) Then
                Directory.CreateDirectory(strBackupParentPath)
            End If

            ' ディレクトリの作成
            strBackupDir = Path.Combine(strBackupParentPath, Format(Now, "yyyyMMddHHmmss") & "_MDB")
            ' The folder name is the current time to the second plus "_MDB". Two runs within the
            ' same second reuse one folder, because CreateDirectory accepts an existing path and
            ' both copies below overwrite.
            Directory.CreateDirectory(strBackupDir)
            ' メンバにバックアップディレクトリを持っておく
            strBackupDirPath = strBackupDir

            strBackupQUATERENDir = Path.Combine(strBackupDir, Path.GetFileName(QUATEREN_DB))
            strBackupJHDir = Path.Combine(strBackupDir, Path.GetFileName(JH_DB))

            File.Copy(QUATEREN_DB, strBackupQUATERENDir, True)
            ' Normal clears attributes such as read-only that File.Copy carries over from the
            ' source, so the backup copies can later be overwritten or deleted.
            File.SetAttributes(strBackupQUATERENDir, FileAttributes.Normal)
            File.Copy(JH_DB, strBackupJHDir, True)
            File.SetAttributes(strBackupJHDir, FileAttributes.Normal)

        Catch ex As Exception
            ' 処理中断
            Throw New Exception("データベースバックアップ処理にて例外エラー" & vbCrLf & _
                                ex.Message)
        End Try

    End Sub

    ' DB再送信処理に失敗した時にDBを処理前に戻す
    Private Sub MDBBackProc()

        ' Relies on strBackupDirPath set by the MDBBackup call of the same click. It copies both
        ' backups over the live paths, quateren.mdb first, and wraps and rethrows any failure.
        Try
            Dim strBackupQUATEREN As String = String.Empty
            Dim strbackupDir As String = String.Empty

            strBackupQUATEREN = Path.Combine(strBackupDirPath, Path.GetFileName(QUATEREN_DB))
            Dim strBackupJH As String = Path.Combine(strBackupDirPath, Path.GetFileName(JH_DB))

            File.Copy(strBackupQUATEREN, QUATEREN_DB, True)
            File.SetAttributes(strBackupQUATEREN, FileAttributes.Normal)
            File.Copy(strBackupJH, JH_DB, True)
            File.SetAttributes(strBackupJH, FileAttributes.Normal)

        Catch ex As Exception
            ' 処理中止
            Throw New Exception("データベースを処理前に戻す処理にて例外エラー" & vbCrLf & _
                                ex.Message)
        End Try

    End Sub

    '受注データ更新処理
    Private Sub updateOrderData()

        ' Clears DNH_SHS_DT on every order in quateren.mdb whose chain, company and send timestamp
        ' match the selection. Zero matching rows passes the check below; only a negative count
        ' raises the error.
        Dim objCn As OleDbConnection = Nothing
        Dim objCm As OleDbCommand = Nothing

        Try
            Dim strConstr As String = String.Empty
            Dim strSyaCd As String = String.Empty
            Dim strTriCd As String = String.Empty
            Dim strSendDate As String = String.Empty

            strSyaCd = CodeListValue(CType(cmbChain.SelectedItem, String), 0)
            strTriCd = CodeListValue(CType(cmbUser.SelectedItem, String), 0)
            strSendDate = GetStringItem(cmbSendDate.SelectedItem)

            'データベース接続オブジェクト作成
            strConstr = Nothing
            strConstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & QUATEREN_DB
            objCn = New OleDbConnection(strConstr)
            objCn.Open()

            ' データベースコマンドオブジェクト作成
            objCm = objCn.CreateCommand()

            ' 送信日時初期化
            objCm.CommandText = "UPDATE ITTDNH " & _
                                "SET DNH_SHS_DT = NULL " & _
                                "WHERE DNH_SYA_CD = ?" & _
                                " AND DNH_TRI_CD = ?" & _
                                " AND DNH_SHS_DT = ?"
            objCm.Parameters.Add("@DNH_SYA_CD", OleDbType.VarWChar).Value = strSyaCd
            objCm.Parameters.Add("@DNH_TRI_CD", OleDbType.VarWChar).Value = strTriCd
            ' The combo text is parsed back with CDate and compared with the stored timestamp as a
            ' Date parameter, so a match depends on the round trip through that text.
            objCm.Parameters.Add("@DNH_SHS_DT", OleDbType.Date).Value = CDate(strSendDate)

            If objCm.ExecuteNonQuery < 0 Then
                ' SQL実行失敗
                Throw New Exception("受注データ更新SQL実行エラー" & vbCrLf & objCm.CommandText)
            End If

        Catch ex As Exception
            '  処理中止
            Throw New Exception("受注データ更新処理にて例外エラー" & vbCrLf & _
                                ex.Message)
        Finally

            If objCm IsNot Nothing Then objCm.Dispose()
            objCm = Nothing

            If objCn IsNot Nothing Then objCn.Dispose()
            objCn = Nothing

        End Try

    End Sub

    '入荷予定データ削除処理
    Private Sub DeleteArrivalPlanData()

        ' Deletes from jh.mdb the plan header rows and then the detail rows whose add date equals
        ' the selected send timestamp, for the same chain and company codes. Both deletes share
        ' one connection but no transaction, so if the detail delete fails the header delete
        ' stands until MDBBackProc restores the file.
        Dim objCn As OleDbConnection = Nothing
        Dim objCm As OleDbCommand = Nothing

        Try
            Dim strConstr As String = String.Empty
            Dim strSyaCd As String = String.Empty
            Dim strTriCd As String = String.Empty
            Dim strSendDate As String = String.Empty

            strSyaCd = CodeListValue(CType(cmbChain.SelectedItem, String), 0)
            strTriCd = CodeListValue(CType(cmbUser.SelectedItem, String), 0)
            strSendDate = GetStringItem(cmbSendDate.SelectedItem)

            'データベース接続オブジェクト作成
            strConstr = Nothing
            strConstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & JH_DB
            objCn = New OleDbConnection(strConstr)
            objCn.Open()

            ' データベースコマンドオブジェクト作成
            objCm = objCn.CreateCommand()

            ' 入荷予定ヘッダデータ
            objCm.CommandText = "DELETE FROM ITTNYH " & _
                                "WHERE NYH_SYA_CD = ?" & _
                                " AND NYH_TRI_CD = ?" & _
                                " AND NYH_ADD_DT = ?"
            objCm.Parameters.Add("@NYH_SYA_CD", OleDbType.VarWChar).Value = strSyaCd
            objCm.Parameters.Add("@NYH_TRI_CD", OleDbType.VarWChar).Value = strTriCd
            objCm.Parameters.Add("@NYH_ADD_DT", OleDbType.Date).Value = CDate(strSendDate)

            If objCm.ExecuteNonQuery < 0 Then
                ' SQL実行失敗
                Throw New Exception("入荷予定ヘッダデータ削除SQL実行エラー" & vbCrLf & objCm.CommandText)
            End If

            ' 入荷予定明細データ
            ' コマンドオブジェクト再作成
            objCm = objCn.CreateCommand()

            ' The new command created above gives the detail delete its own three positional
            ' parameters, in the same chain, company and date order as the markers.
            objCm.CommandText = "DELETE FROM ITTNYM " & _
                                "WHERE NYM_SYA_CD = ?" & _
                                " AND NYM_TRI_CD = ?" & _
                                " AND NYM_ADD_DT = ?"
            objCm.Parameters.Add("@NYM_SYA_CD", OleDbType.VarWChar).Value = strSyaCd
            objCm.Parameters.Add("@NYM_TRI_CD", OleDbType.VarWChar).Value = strTriCd
            objCm.Parameters.Add("@NYM_ADD_DT", OleDbType.Date).Value = CDate(strSendDate)

            If objCm.ExecuteNonQuery < 0 Then
                ' SQL実行失敗
                Throw New Exception("入荷予定明細データ削除SQL実行エラー" & vbCrLf & objCm.CommandText)
            End If

        Catch ex As Exception
            '  処理中止
            Throw New Exception("入荷予定データ削除処理にて例外エラー" & vbCrLf & _
                                ex.Message)
        Finally

            If objCm IsNot Nothing Then objCm.Dispose()
            objCm = Nothing

            If objCn IsNot Nothing Then objCn.Dispose()
            objCn = Nothing

        End Try

    End Sub

End Class

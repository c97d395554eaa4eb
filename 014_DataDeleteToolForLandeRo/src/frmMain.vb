' Deletes order header rows from a Jet database, together with their ITTDSM and ITTDSS rows, after
' the user picks a chain, a user company and a registration timestamp from three cascading combo
' boxes filled by queries. On confirmation, the database file is first copied to a timestamped
' backup folder. Then the matching ITTDSH headers are loaded and deleted, and their detail rows
' are deleted key by key. If the delete throws, the backup is copied back over the live file and
' the form closes. Combo entries are held as "code:name" text and split again by CodeListValue.
' The three combo-filling methods detach ComboChangeEvent while they set selections and reattach
' it in Finally, so that selecting an item in code does not start another reload.
Imports System.Data.OleDb
Imports System.IO
Public Class frmMain

    ''' <summary>
    ''' Full path of the Jet database file, set once in frmMain_Load from INSTALL_DIR; every
    ''' connection string, the backup and the restore read it.
    ''' </summary>
    Dim QUATEREN_DB As String = String.Empty

    ''' <summary>
    ''' Folder holding the latest pre-delete copy of the database; MDBBackup sets it and MDBBackProc
    ''' reads it, so a restore only has a source after a backup in the same run.
    ''' </summary>
    Dim strBackupDirPath As String = String.Empty

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' The path must be built before makeComboBox runs, because its queries open a
            ' connection to this file.
            QUATEREN_DB = Path.Combine(Path.Combine(INSTALL_DIR, "mdb"), "quateren.mdb")

            'コンボボックス作成でエラーはシステムエラーとする
            makeComboBox()

        Catch ex As Exception
            MsgBox("初期画面表示に失敗しました" & ControlChars.CrLf & _
                   ex.Message, MsgBoxStyle.Critical, "受注データ削除ツール")
            ' Any failure while filling the combos ends the form, since makeComboBox wraps every
            ' error in its own exception.
            Me.Close()
        End Try


    End Sub

    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click

        Try

            Dim marKey As String = String.Empty

            Dim chainCd As String = String.Empty

            Dim chainNm As String = String.Empty

            Dim userNm As String = String.Empty

            Dim selAddDate As String = String.Empty

            Dim listValue As String = String.Empty

            ' Combo entries have the form "code:name"; index 0 yields the code part and index 1
            ' the name part, so "001:Foo" gives "001" and "Foo".
            listValue = Me.CodeListValue(Me.cmbChain.SelectedItem, 0)
            chainNm = Me.CodeListValue(Me.cmbChain.SelectedItem, 1)

            ' The user and date combos can be empty when the chosen chain has no active companies
            ' or no matching orders; these checks stop before anything is backed up or deleted.
            If Me.cmbUser.Items.Count = 0 Then
                MsgBox("利用会社が登録されていません", MsgBoxStyle.Exclamation, "選択チェック")
                Exit Sub
            End If

            listValue = Me.CodeListValue(Me.cmbUser.SelectedItem, 0)
            userNm = Me.CodeListValue(Me.cmbUser.SelectedItem, 1)

            If Me.cmbAddDate.Items.Count = 0 Then
                MsgBox("削除対象受注データが存在しません", MsgBoxStyle.Exclamation, "選択チェック")
                Exit Sub
            End If

            ' The date item is the raw DSH_ADD_DT value; GetStringItem turns it into the text
            ' shown here, which DeleteOrderData later places in its SQL.
            selAddDate = GetStringItem(Me.cmbAddDate.SelectedItem)


            '処理実行ダイアログ
            If MsgBox("チェーン：" & chainNm & ControlChars.CrLf & _
                      "利用会社：" & userNm & ControlChars.CrLf & _
                      "登録日時：" & selAddDate & ControlChars.CrLf & _
                      ControlChars.CrLf & _
                      "上記の受注データを削除します。" & ControlChars.CrLf & _
                      "よろしいですか？", _
                      MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "確認") = MsgBoxResult.No Then
                ' Answering No leaves the database untouched, because the backup only runs after
                ' Yes.
                Exit Sub
            End If

            'データベースバックアップ
            MDBBackup()

            ' MDBBackup sits outside this inner Try, so a failed copy is reported by the outer
            ' handler and nothing is deleted. This handler covers only the delete and restores the
            ' copied file over the live one. If that restore throws, control passes to the outer
            ' handler and the form stays open.
            Try
                DeleteOrderData()
            Catch ex As Exception
                MsgBox("データベース更新中にエラーが発生しました" & ControlChars.CrLf & ex.Message, _
                       MsgBoxStyle.Critical, "受注データ削除ツール")
                'データベースを該当実行前に戻す
                MDBBackProc()
                Me.Close()
                Exit Sub
            End Try

            ' Reloads the date list for the same chain and user, so the deleted timestamp no
            ' longer appears.
            Me.makeSendDateCombo()
            'ダイアログ
            MsgBox("チェーン：" & chainNm & ControlChars.CrLf & _
                   "利用会社：" & userNm & ControlChars.CrLf & _
                   "登録日時：" & selAddDate & ControlChars.CrLf & _
                   ControlChars.CrLf & _
                   "上記の受注データを削除しました。", MsgBoxStyle.Information, "完了")


        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました。" & ControlChars.CrLf & _
                   ex.Message, MsgBoxStyle.Critical, "受注データ削除ツール")
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' コンボボックス作成処理
    ''' </summary>
    ''' <remarks>EVENTトラブル対策</remarks>
    Private Sub makeComboBox()

        ' con and com are declared outside Try so that Finally can dispose them whichever step
        ' failed.
        Dim con As OleDbConnection
        Dim com As OleDbCommand

        Try

            Dim dr As OleDbDataReader

            Dim conStr As String = String.Empty
            Dim chainValue As String = String.Empty
            Dim userValue As String = String.Empty

            'コンボボックス列挙
            Me.cmbChain.Items.Clear()
            Me.cmbUser.Items.Clear()
            Me.cmbAddDate.Items.Clear()

            'EVENT一時停止
            RemoveHandler cmbChain.SelectedIndexChanged, AddressOf ComboChangeEvent
            ' The handler is detached so that setting SelectedIndex below does not run
            ' ComboChangeEvent and reload the lists mid-build. Finally reattaches it, and Finally
            ' also runs on the early Exit Sub paths.
            RemoveHandler cmbUser.SelectedIndexChanged, AddressOf ComboChangeEvent

            conStr = Nothing
            conStr = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & QUATEREN_DB

            con = New OleDbConnection(conStr)
            con.Open()
            com = con.CreateCommand()

            'パターンファイルデータ読込
            com.CommandText = "SELECT DISTINCT BST_SYA_CD, BST_BST_NM FROM ITMBST WHERE BST_SYA_CD = '4560198300505' AND BST_DATA_KBN = '0' ORDER BY BST_SYA_CD ASC"
            ' The chain list is limited to one fixed BST_SYA_CD literal and BST_DATA_KBN '0'.
            dr = com.ExecuteReader()

            'チェーンコンボ
            While dr.Read()
                ' Code and name are trimmed and joined with a colon; CodeListValue splits at the
                ' first colon, so a colon inside the code would shift the split.
                Me.cmbChain.Items.Add(GetStringItem(dr("BST_SYA_CD").ToString) & ":" & GetStringItem(dr("BST_BST_NM").ToString))
            End While

            If Me.cmbChain.Items.Count = 0 Then

                ' Without a chain nothing else can be queried, so this is raised as an error and
                ' frmMain_Load closes the form.
                Throw New Exception("サンプル物流EDIのパターンファイルが登録されていません")
            Else
                Me.cmbChain.SelectedIndex = 0
            End If

            chainValue = Me.CodeListValue(Me.cmbChain.SelectedItem, 0)
            dr.Close()
            dr = Nothing

            com = con.CreateCommand()
            com.CommandText = "SELECT DISTINCT TRI_TRI_CD, TRI_TRI_NM FROM ITMTRI WHERE TRI_DEL_F = 0 AND TRI_SYA_CD = ? ORDER BY TRI_TRI_CD ASC"
            ' OleDb binds ? markers by position, in the order the parameters are added; the "@"
            ' names play no part in matching.
            com.Parameters.AddWithValue("@SYA_CD", chainValue)

            dr = com.ExecuteReader()

            '利用会社コンボ
            While dr.Read()
                Me.cmbUser.Items.Add(GetStringItem(dr("TRI_TRI_CD").ToString) & ":" & GetStringItem(dr("TRI_TRI_NM").ToString))
            End While

            ' With no companies, both dependent combos are disabled and the date list stays empty,
            ' which btnEnter_Click checks for.
            If Me.cmbUser.Items.Count = 0 Then

                Me.cmbUser.Enabled = False
                Me.cmbAddDate.Enabled = False
                Exit Sub

            Else

                Me.cmbUser.Enabled = True
                Me.cmbUser.SelectedIndex = 0

            End If

            userValue = Me.CodeListValue(Me.cmbUser.SelectedItem, 0)
            dr.Close()
            dr = Nothing

            com = con.CreateCommand()
            ' Only headers that have a registration timestamp and have both DSH_TEL_DT and
            ' DSH_SHS_DT null are offered, newest first; DeleteOrderData applies the same null
            ' conditions.
            com.CommandText = "SELECT DISTINCT DSH_ADD_DT FROM ITTDSH WHERE DSH_SYA_CD = ? AND DSH_TRI_CD = ? AND DSH_ADD_DT IS NOT NULL AND DSH_TEL_DT IS NULL AND DSH_SHS_DT IS NULL ORDER BY DSH_ADD_DT DESC"
            com.Parameters.AddWithValue("@SYA_CD", chainValue)
            com.Parameters.AddWithValue("@TRI_CD", userValue)
            dr = com.ExecuteReader()

            While dr.Read()
                ' The raw field value is added rather than a string, so the combo shows that
                ' value's own ToString text.
                Me.cmbAddDate.Items.Add(dr("DSH_ADD_DT"))
            End While
            dr.Close()
            dr = Nothing

            If Me.cmbAddDate.Items.Count = 0 Then

                Me.cmbAddDate.Enabled = False

                Exit Sub

            Else

                Me.cmbAddDate.Enabled = True
                Me.cmbAddDate.SelectedIndex = 0

            End If

        Catch ex As Exception
            ' Wrapping keeps the original message in the text but replaces the original exception
            ' type with Exception.
            Throw New Exception("コンボボックス作成処理にて例外エラー" & ControlChars.CrLf & _
                                 ex.Message)
        Finally
            If com IsNot Nothing Then com.Dispose()
            com = Nothing

            If con IsNot Nothing Then con.Dispose()
            con = Nothing
            'EVENT再開
            AddHandler cmbChain.SelectedIndexChanged, AddressOf ComboChangeEvent
            AddHandler cmbUser.SelectedIndexChanged, AddressOf ComboChangeEvent
        End Try

    End Sub

    ''' <summary>
    ''' コンボボックスIndex変更イベント
    ''' </summary>
    Private Sub ComboChangeEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbChain.SelectedIndexChanged, cmbUser.SelectedIndexChanged

        Dim con As OleDbConnection
        Dim com As OleDbCommand

        Try

            ' One handler serves both combos; the sender's Name decides whether the user list must
            ' be rebuilt as well.
            Dim myCombo As ComboBox = CType(sender, ComboBox)

            Dim dr As OleDbDataReader

            Dim chainValue As String = String.Empty
            Dim userValue As String = String.Empty
            Dim conStr As String = String.Empty

            ' Detached for the same reason as in makeComboBox, because this handler itself sets
            ' SelectedIndex on cmbUser and cmbAddDate.
            RemoveHandler cmbChain.SelectedIndexChanged, AddressOf ComboChangeEvent
            RemoveHandler cmbUser.SelectedIndexChanged, AddressOf ComboChangeEvent

            chainValue = Me.CodeListValue(Me.cmbChain.SelectedItem, 0)

            conStr = Nothing
            conStr = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & QUATEREN_DB

            con = New OleDbConnection(conStr)
            con.Open()
            com = con.CreateCommand()

            ' A chain change rebuilds the user list and then the dates; a user change goes
            ' straight to the dates for the current chain and user.
            If myCombo.Name = "cmbChain" Then

                Me.cmbUser.Items.Clear()

                com.CommandText = "SELECT DISTINCT TRI_TRI_CD, TRI_TRI_NM FROM ITMTRI WHERE TRI_DEL_F = 0 AND TRI_SYA_CD = ? ORDER BY TRI_TRI_CD ASC"
                com.Parameters.AddWithValue("@SYA_CD", chainValue)
                dr = com.ExecuteReader()

                'コンボボックス列挙
                While dr.Read()
                    Me.cmbUser.Items.Add(GetStringItem(dr("TRI_TRI_CD").ToString) & ":" & GetStringItem(dr("TRI_TRI_NM").ToString))
                End While

                If Me.cmbUser.Items.Count = 0 Then
                    Me.cmbUser.Enabled = False
                    Me.cmbAddDate.Enabled = False
                    Exit Sub
                Else
                    Me.cmbUser.Enabled = True
                    Me.cmbUser.SelectedIndex = 0
                End If

                dr.Close()
                dr = Nothing

                ' A new command is created so that the parameter bound for the user query is not
                ' left in front of the two date parameters.
                com = con.CreateCommand()

            End If

            userValue = Me.CodeListValue(Me.cmbUser.SelectedItem, 0)

            Me.cmbAddDate.Items.Clear()

            ' In the user-change path com is still the fresh command created above, so these two
            ' parameters are its only ones.
            com.CommandText = "SELECT DISTINCT DSH_ADD_DT FROM ITTDSH WHERE DSH_SYA_CD = ? AND DSH_TRI_CD = ? AND DSH_ADD_DT IS NOT NULL AND DSH_TEL_DT IS NULL AND DSH_SHS_DT IS NULL ORDER BY DSH_ADD_DT DESC"
            com.Parameters.AddWithValue("@SYA_CD", chainValue)
            com.Parameters.AddWithValue("@TRI_CD", userValue)
            dr = com.ExecuteReader()

            While dr.Read()
                Me.cmbAddDate.Items.Add(dr("DSH_ADD_DT"))
            End While

            If Me.cmbAddDate.Items.Count = 0 Then
                Me.cmbAddDate.Enabled = False
                Exit Sub
            Else
                Me.cmbAddDate.Enabled = True
                Me.cmbAddDate.SelectedIndex = 0
            End If

            dr.Close()
            dr = Nothing

        Catch ex As Exception
            MsgBox("コンボボックス値変更処理にて例外エラー" & ControlChars.CrLf & _
                   ex.Message, MsgBoxStyle.Critical, "受注データ削除ツール")
            ' Errors are shown rather than rethrown, because this runs from a UI event and has no
            ' caller to catch them.
            Exit Sub
        Finally
            If com IsNot Nothing Then com.Dispose()
            com = Nothing

            If con IsNot Nothing Then con.Dispose()
            con = Nothing
            'EVENT再開
            AddHandler cmbChain.SelectedIndexChanged, AddressOf ComboChangeEvent
            AddHandler cmbUser.SelectedIndexChanged, AddressOf ComboChangeEvent
        End Try

    End Sub

    ''' <summary>
    ''' 伝票日付コンボボックス更新処理
    ''' </summary>
    Private Sub makeSendDateCombo()

        Dim con As OleDbConnection
        Dim com As OleDbCommand

        Try

            Dim dr As OleDbDataReader

            Dim conStr As String = String.Empty

            Dim myChainCd As String = String.Empty

            Dim myUserCd As String = String.Empty

            ' Handlers are detached and restored in Finally, as in the other fill methods,
            ' although only cmbAddDate is changed here.
            RemoveHandler cmbChain.SelectedIndexChanged, AddressOf ComboChangeEvent
            RemoveHandler cmbUser.SelectedIndexChanged, AddressOf ComboChangeEvent

            myChainCd = Me.CodeListValue(Me.cmbChain.SelectedItem, 0)
            ' The chain and user still selected are read, so the refreshed list belongs to the
            ' pair that was just deleted from.
            myUserCd = Me.CodeListValue(Me.cmbUser.SelectedItem, 0)

            conStr = Nothing
            conStr = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & QUATEREN_DB

            con = New OleDbConnection(conStr)
            con.Open()
            com = con.CreateCommand()

            Me.cmbAddDate.Items.Clear()

            com.CommandText = "SELECT DISTINCT DSH_ADD_DT FROM ITTDSH WHERE DSH_SYA_CD = ? AND DSH_TRI_CD = ? AND DSH_ADD_DT IS NOT NULL AND DSH_TEL_DT IS NULL AND DSH_SHS_DT IS NULL ORDER BY DSH_ADD_DT DESC"
            com.Parameters.AddWithValue("@SYA_CD", myChainCd)
            com.Parameters.AddWithValue("@TRI_CD", myUserCd)
            dr = com.ExecuteReader()

            While dr.Read()
                Me.cmbAddDate.Items.Add(dr("DSH_ADD_DT"))
            End While

            If Me.cmbAddDate.Items.Count = 0 Then
                Me.cmbAddDate.Enabled = False
                Exit Sub
            Else
                Me.cmbAddDate.Enabled = True
                Me.cmbAddDate.SelectedIndex = 0
            End If

            dr.Close()
            dr = Nothing

        Catch ex As Exception
            MsgBox("コンボボックス値変更処理にて例外エラー" & ControlChars.CrLf & _
                   ex.Message, MsgBoxStyle.Critical, "受注データ削除ツール")
            Exit Sub
        Finally
            If com IsNot Nothing Then com.Dispose()
            com = Nothing

            If con IsNot Nothing Then con.Dispose()
            con = Nothing
            'EVENT再開
            AddHandler cmbChain.SelectedIndexChanged, AddressOf ComboChangeEvent
            AddHandler cmbUser.SelectedIndexChanged, AddressOf ComboChangeEvent
        End Try

    End Sub


    ''' <summary>
    ''' オブジェクトから文字列を取り出す
    ''' </summary>
    ''' <param name="obj">取出し対象オブジェクト</param>
    ''' <returns>文字列</returns>
    Private Function GetStringItem(ByVal obj As Object) As String

        ' A Nothing argument makes obj.ToString throw, and the Catch turns that into an empty
        ' string, so Nothing and DBNull both give "".
        Try

            'objがDBNullValueだったりNullであった時にStringへの型変換が行われないようにする
            If IsDBNull(obj) Then

                Return String.Empty

            Else

                ' Surrounding whitespace is removed, so combo text and bound parameter values
                ' carry no leading or trailing spaces.
                Return obj.ToString().Trim()

            End If

        Catch ex As Exception

            Return String.Empty

        End Try


    End Function

    ''' <summary>
    ''' コンボリスト対象値返送メソッド
    ''' </summary>
    ''' <param name="strText">文字列</param>
    ''' <param name="reValue">戻り値コード：0＝コード、1＝名称　</param>
    Private Function CodeListValue(ByVal strText As String, ByVal reValue As Integer) As String
        ' Strings without a colon are returned unchanged for either index. For "001:Foo" with
        ' reValue 0, the text after the colon is removed together with the colon, leaving "001".
        ' With any other reValue, the leading "001:" is removed, leaving "Foo".
        Try
            Dim loc As Integer = 0

            Dim myCode As String = String.Empty

            Dim myName As String = String.Empty

            ' A Nothing argument throws here and comes back wrapped in the exception below.
            loc = strText.ToString.IndexOf(":")

            If Not loc = -1 Then

                If reValue = 0 Then

                    '指定された文字列によりコードを取り出す
                    myCode = strText.Substring(loc + 1)
                    'コンボリスト対象値返送メソッド
                    myName = (strText.Replace(":" & myCode, ""))

                Else
                    '指定された文字列により名称を取り出す
                    myCode = strText.Substring(0, loc)
                    'コンボリスト対象値返送メソッド
                    myName = strText.Replace(myCode & ":", "")

                End If

            Else

                myName = strText

            End If

            Return myName

        Catch ex As Exception
            Throw New Exception("コンボリスト対象値取得エラー：CodeListValue" & ControlChars.CrLf & _
                                 ex.Message)
        End Try


    End Function

    ''' <summary>
    ''' 実行前MDBバックアップ
    ''' </summary>
    Private Sub MDBBackup()

        Try

            Dim backupPath As String = String.Empty
            Dim backupFrom As String = String.Empty

            Dim MyImportPath As String = String.Empty

            'バックアップベースディレクトリ確認
            MyImportPath = Path.Combine(Path.Combine(INSTALL_DIR, "wk"), "backup")
            ' Both folder levels are created on demand, so the first backup also works on a fresh
            ' install directory.
            If Not Directory.Exists(MyImportPath) Then
                Directory.CreateDirectory(MyImportPath)
            End If

            'mdbバックアップディレクトリ
            MyImportPath = Path.Combine(MyImportPath, "mdb_backup")

            If Not Directory.Exists(MyImportPath) Then
                Directory.CreateDirectory(MyImportPath)
            End If

            'バックアップ先ディレクトリ
            backupPath = Path.Combine(MyImportPath, Format(Now, "yyyyMMddHHmmss") & "_MDB")
            'ディレクトリ作成
            Directory.CreateDirectory(backupPath)
            '戻し処理用パス保管
            strBackupDirPath = backupPath

            'バックアップファイル
            backupFrom = Path.Combine(backupPath, Path.GetFileName(QUATEREN_DB))

            'ファイルコピー
            File.Copy(QUATEREN_DB, backupFrom, True)

            ' The copy is set to Normal, so attributes such as read-only carried over from the
            ' live file do not block a later overwrite of the backup.
            File.SetAttributes(backupFrom, FileAttributes.Normal)

        Catch ex As Exception
            Throw New Exception("データベースバックアップ処理にて例外エラー" & ControlChars.CrLf & _
                                 ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' MDBをバックアップ前に戻す処理
    ''' </summary>
    Private Sub MDBBackProc()

        Try

            Dim backupPath As String = String.Empty

            Dim backupFrom As String = String.Empty

            ' Uses the folder stored by the last MDBBackup; btnEnter_Click calls this only after a
            ' backup has succeeded, so the path is set.
            backupFrom = Path.Combine(strBackupDirPath, Path.GetFileName(QUATEREN_DB))

            ' Overwrites the live database with the pre-delete copy, undoing every statement
            ' DeleteOrderData had already completed.
            File.Copy(backupFrom, QUATEREN_DB, True)

            File.SetAttributes(backupFrom, FileAttributes.Normal)

        Catch ex As Exception
            Throw New Exception("データベースを処理前に戻す処理にて例外エラー" & ControlChars.CrLf & _
                                 ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 受注データ削除メソッド
    ''' </summary>
    Private Sub DeleteOrderData()

        Dim con As OleDbConnection
        Dim com As OleDbCommand

        Try

            Dim conStr As String = String.Empty
            Dim myChainCd As String = String.Empty

            Dim myUserCd As String = String.Empty

            Dim mySelectedDate As String = String.Empty

            Dim dr As OleDbDataReader

            ' Matching headers are loaded into memory before the DELETE, so their key columns are
            ' still available afterwards for removing the ITTDSM and ITTDSS rows.
            Dim dt As New DataTable

            myChainCd = CodeListValue(Me.cmbChain.SelectedItem, 0)
            myUserCd = CodeListValue(Me.cmbUser.SelectedItem, 0)

            mySelectedDate = GetStringItem(Me.cmbAddDate.SelectedItem)

            conStr = Nothing
            conStr = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & QUATEREN_DB

            con = New OleDbConnection(conStr)
            con.Open()
            com = con.CreateCommand()

            ' The timestamp text goes between # delimiters as a Jet date literal, so it must be
            ' text Jet can parse back to the stored value; chain and user are bound to the two ?
            ' markers.
            com.CommandText = "SELECT * FROM ITTDSH WHERE" & _
                              " DSH_SYA_CD = ?" & _
                              " AND DSH_TRI_CD = ?" & _
                              " AND DSH_ADD_DT = #" & mySelectedDate & "#" & _
                              " AND DSH_TEL_DT IS NULL" & _
                              " AND DSH_SHS_DT IS NULL"
            com.Parameters.AddWithValue("@SYA_CD", myChainCd)
            com.Parameters.AddWithValue("@TRI_CD", myUserCd)

            dr = com.ExecuteReader()
            ' DataTable.Load reads every row and leaves the reader at its end before it is closed.
            dt.Load(dr)

            dr.Close()
            dr = Nothing

            '削除処理
            com.CommandText = "DELETE FROM ITTDSH WHERE" & _
                              " DSH_SYA_CD = ?" & _
                              " AND DSH_TRI_CD = ?" & _
                              " AND DSH_ADD_DT = #" & mySelectedDate & "#" & _
                              " AND DSH_TEL_DT IS NULL" & _
                              " AND DSH_SHS_DT IS NULL"

            ' The DELETE reuses com, so the chain and user values bound for the SELECT also fill
            ' its two markers. ExecuteNonQuery returns the number of rows removed, and zero passes
            ' this check.
            If (com.ExecuteNonQuery() < 0) Then
                Throw New Exception("受注ヘッダデータ削除SQL実行エラー" & ControlChars.CrLf & _
                                     com.CommandText)
            End If

            ' A fresh command gives the child delete an empty parameter list instead of the
            ' header's two values.
            com = con.CreateCommand()

            ' Each statement here commits on its own, with no transaction; if a later step throws,
            ' the rows already deleted stay deleted until MDBBackProc copies the backup back. For
            ' each header, ITTDSM rows and then ITTDSS rows are deleted on SYA_CD, BST_CD, SEI_CD,
            ' MSE_CD, TRI_CD, NOU_DT, DEN_NO and REN_NO.
            For Each dRow As DataRow In dt.Rows
                '受注製造日情報削除処理
                com.CommandText = "DELETE FROM ITTDSM " & _
                                  " WHERE DSM_SYA_CD = ?" & _
                                  " AND   DSM_BST_CD  = ?" & _
                                  " AND   DSM_SEI_CD  = ?" & _
                                  " AND   DSM_MSE_CD  = ?" & _
                                  " AND   DSM_TRI_CD  = ?" & _
                                  " AND   DSM_NOU_DT  = " & GetStringItem(dRow("DSH_NOU_DT")) & "" & _
                                  " AND   DSM_DEN_NO  = ?" & _
                                  " AND   DSM_REN_NO  = ?"
                ' The seven values must be added in the same order as the ? markers. DSH_NOU_DT is
                ' not among them, because its text is inserted directly into the SQL without
                ' quotes or delimiters.
                com.Parameters.AddWithValue("@SYA_CD", GetStringItem(dRow("DSH_SYA_CD")))
                com.Parameters.AddWithValue("@BST_CD", GetStringItem(dRow("DSH_BST_CD")))
                com.Parameters.AddWithValue("@SEI_CD", GetStringItem(dRow("DSH_SEI_CD")))
                com.Parameters.AddWithValue("@MSE_CD", GetStringItem(dRow("DSH_MSE_CD")))
                com.Parameters.AddWithValue("@TRI_CD", GetStringItem(dRow("DSH_TRI_CD")))
                com.Parameters.AddWithValue("@DEN_NO", GetStringItem(dRow("DSH_DEN_NO")))
                com.Parameters.AddWithValue("@REN_NO", GetStringItem(dRow("DSH_REN_NO")))

                If (com.ExecuteNonQuery() < 0) Then
                    Throw New Exception("受注製造日情報削除SQL実行エラー" & ControlChars.CrLf & _
                                         com.CommandText)
                End If

                ' A new command for each statement keeps the seven parameters from piling up
                ' across deletes.
                com = con.CreateCommand()

                com.CommandText = "DELETE FROM ITTDSS " & _
                                  " WHERE DSS_SYA_CD = ?" & _
                                  " AND   DSS_BST_CD  = ?" & _
                                  " AND   DSS_SEI_CD  = ?" & _
                                  " AND   DSS_MSE_CD  = ?" & _
                                  " AND   DSS_TRI_CD  = ?" & _
                                  " AND   DSS_NOU_DT  = " & GetStringItem(dRow("DSH_NOU_DT")) & "" & _
                                  " AND   DSS_DEN_NO  = ?" & _
                                  " AND   DSS_REN_NO  = ?"
                com.Parameters.AddWithValue("@SYA_CD", GetStringItem(dRow("DSH_SYA_CD")))
                com.Parameters.AddWithValue("@BST_CD", GetStringItem(dRow("DSH_BST_CD")))
                com.Parameters.AddWithValue("@SEI_CD", GetStringItem(dRow("DSH_SEI_CD")))
                com.Parameters.AddWithValue("@MSE_CD", GetStringItem(dRow("DSH_MSE_CD")))
                com.Parameters.AddWithValue("@TRI_CD", GetStringItem(dRow("DSH_TRI_CD")))
                com.Parameters.AddWithValue("@DEN_NO", GetStringItem(dRow("DSH_DEN_NO")))
                com.Parameters.AddWithValue("@REN_NO", GetStringItem(dRow("DSH_REN_NO")))

                If (com.ExecuteNonQuery() < 0) Then
                    Throw New Exception("受注製造日情報削除SQL実行エラー" & ControlChars.CrLf & _
                                         com.CommandText)
                End If

                com = con.CreateCommand()

            Next

            dt.Dispose()

            dt = Nothing

            'GC
            GC.Collect()

        Catch ex As Exception
            ' The message reaches btnEnter_Click, which shows it and then restores the backup.
            Throw New Exception("受注データ削除処理にて例外エラー" & ControlChars.CrLf & _
                                 ex.Message)
        Finally
            If com IsNot Nothing Then com.Dispose()
            com = Nothing

            If con IsNot Nothing Then con.Dispose()
            con = Nothing
        End Try

    End Sub


End Class

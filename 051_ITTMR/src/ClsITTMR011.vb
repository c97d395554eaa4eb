' Maintains a daily schedule of receive and send file entries for one chain and one vendor, kept
' in ITTMR.xml under the folder held in ITZ99Z.p_ITZ09E.p_strXMLPath. Loading the form fills the
' chain combo from the database; choosing a chain fills the vendor combo, and choosing a vendor
' reads that pair's rows from the file into the list view as time, direction and file ID. The add
' and remove buttons change only the list view, and nothing reaches the file until the toolbar
' save. The save drops the file's rows for the current pair and appends the list view's rows. The
' chosen chain and vendor codes are shared through ITZ99Z by loading and saving, so they must be
' set before either runs.
Partial Public Class ClsITTMR011
    Inherits ITZP.ClsITZ013

    '--------------------------------------------------
    ' 定数ディクレア
    '--------------------------------------------------
    Private Const c_strSep As String = ":"

    '--------------------------------------------------
    ' 変数ディクレア
    '--------------------------------------------------
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Shared by LP_DataSaveProc and LP_DataSetProc; each clears it before reading the file again.
    ''' </summary>
    Private dsTMR As New DataSet
    ''' <summary>
    ''' File ID entries in "CODE:label" form for the receive and send directions; entry 0 is a blank
    ''' placeholder, which is why btnAdd treats index 0 as no file chosen.
    ''' </summary>
    Private objBaf_R As Object() = New Object() {"          "}
    Private objBaf_S As Object() = New Object() {"          "}
    '--------------------------------------------------
    ' クラス生成処理
    '      ITZ99Z     ☛共有情報保存用Ｃｌｓ
    '（機能説明）
    '
    '（特記事項）
    '
    '--------------------------------------------------
    Public Sub New()
        MyBase.New()

        '　この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' Must run before the Load handler, which uses ITZ99Z for every query.
        LPsubNew()

        '　InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub LPsubNew()

        ' Makes relative paths resolve against the executable's folder, whatever folder the
        ' program was started from.
        System.IO.Directory.SetCurrentDirectory(Application.StartupPath)

        '共有情報保存用Ｃｌｓ生成
        ITZ99Z = Nothing
        ITZ99Z = New ITZP.ClsITZ99Z(False)

    End Sub
    '--------------------------------------------------
    ' フォームロード処理
    '（機能説明）
    '
    '（特記事項）
    '
    '--------------------------------------------------
    Private Sub ClsITTMR011_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSQL As String

        ' Preview and print have no use on this screen, so only the display and save buttons stay
        ' visible.
        Me.tbbPreview.Visible = False
        Me.tbbPrint.Visible = False

        'チェーンコード取得 
        strSQL = "SELECT DISTINCT BST_SYA_CD,BST_BST_NM " & vbCrLf
        strSQL = strSQL + "FROM  ITMBST" & vbCrLf
        strSQL = strSQL + "WHERE BST_DATA_KBN = '0'" & vbCrLf
        strSQL = strSQL + "AND   BST_DEL_F = 0" & vbCrLf
        ITZ99Z.p_ITZ09G = Nothing
        ' A fresh query object is built with the chain and vendor codes currently held in ITZ99Z.
        ITZ99Z.p_ITZ09G = New ITZP.ClsITZ09G(ITZ99Z.p_ITZ09D, ITZ99Z.p_strChainCD, ITZ99Z.p_strVenderCD)
        Dim objReturn() As Object

        ' On a failed or empty query nothing below runs, so the file ID lists keep only their
        ' blank entry and no schedule is shown.
        If ITZ99Z.p_ITZ09G.GetCboString(objReturn, 1, strSQL, True) = False Then
        Else
            If objReturn.GetLength(0) = 0 Then
            Else
                cboChain.Items.Clear()
                cboChain.Items.AddRange(CType(objReturn.Clone, Object()))
                If cboChain.Items.Count > 1 Then
                    ' Index 0 is left unselected; setting index 1 raises
                    ' cboChain_SelectedIndexChanged at once, which loads the vendor combo.
                    cboChain.SelectedIndex = 1
                End If

                ' Shrinking to one element and then growing with Preserve gives two send entries
                ' and five receive entries, each with a blank first entry; the New Object() values
                ' are overwritten on the next lines.
                ReDim objBaf_S(0)
                ReDim objBaf_R(0)
                ReDim Preserve objBaf_S(1)
                ReDim Preserve objBaf_R(4)
                objBaf_S(0) = New Object()
                objBaf_S(0) = "          "
                objBaf_R(0) = "          "
                objBaf_S(1) = New Object()
                objBaf_R(4) = New Object()
                objBaf_S(1) = "TSYFMT:出荷情報"         '2003.02.25
                objBaf_R(1) = "TJYFMT:受注情報"         '2003.02.25
                objBaf_R(2) = "TIYFMT:仕入計上情報"     '2003.02.25
                objBaf_R(3) = "TSHFMT:商品マスタ情報"   '2003.02.25
                objBaf_R(4) = "TMSFMT:店マスタ情報"     '2003.02.25
                ' If the receive button was not already checked, this raises CheckedChanged, which
                ' fills cboFileid from objBaf_R.
                rdoReceive.Checked = True
                ' Shows the schedule for whatever chain and vendor codes the combo selections have
                ' left in ITZ99Z.
                LP_DataSetProc()
                Me.Refresh()
            End If
        End If
    End Sub

    '--------------------------------------------------
    ' ToolBarボタンクリック処理
    '
    '（機能説明）
    '   イベントプロシージャ（ClsITxxx99A.ctlToolBar_ButtonClick）
    '
    '（パラメタ説明）Object            sender: イベント発生呼元
    '                　ToolBarButtonClickEventArgs e: ボタン位置のイニシャルインデックス
    '（リターン）
    '（特記事項）
    '--------------------------------------------------
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Both toolbars share this handler, so the sending control's name decides which one was
        ' clicked.
        Select Case DirectCast(sender, Control).Name

            Case Is = "ctlToolBar_Exit"
                Me.Close()

            Case Is = "ctlToolBar"
                ' Button 0 reloads from the file and discards unsaved list edits; button 1 writes
                ' the list.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)

                    Case 0          '表示
                        LP_DataSetProc()

                    Case 1          '保存
                        'ファイルの書き込み
                        LP_DataSaveProc()
                        ' Shown after every save, since LP_DataSaveProc either returns True or
                        ' throws.
                        MsgBox("保存しました", MsgBoxStyle.Information, "iTERANスケジューラ")

                End Select
        End Select

    End Sub

    '--------------------------------------------------
    ' 終了処理（イベント）
    '
    '（機能説明）
    '
    '（パラメタ説明）e  ：イベント データを格納している EventArgs
    '（戻り値） 
    '（特記事項）
    '
    '--------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' Closes the database connection used by the combo queries before the shared object is
        ' released.
        ITZ99Z.p_ITZ09D.p_oleCon.Close()
        ITZ99Z = Nothing
        MyBase.OnClosed(e)

    End Sub

    '--------------------------------------------------
    ' listviewにアイテム追加
    '   新規にアイテムを追加します。
    '（機能説明）
    '
    '（パラメタ説明）sender:
    '（特記事項）
    '--------------------------------------------------
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        ' Holds the three list view columns: time, direction and file code.
        Dim strArray(2) As String
        Dim intI As Integer               'temp

        '指定されたファイルの存在チェック
        If cboFileid.SelectedIndex <= 0 Then
            ' Index 0 is the blank placeholder and -1 means no selection; both are rejected.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルIDを指定して下さい", Me.Text) ': iTERANエラー
            cboFileid.Focus()
            Exit Sub
        End If

        ' Gives a zero-padded "HH:mm" text, e.g. 9:05 becomes "09:05", the same form
        ' LP_DataSetProc builds, so the duplicate checks compare like with like.
        strArray(0) = Format(dtpTime.Value, "HH:mm")

        ' The first checked radio button wins; the text must be exactly 受信 for receive, because
        ' LP_DataSaveProc compares against that literal.
        Select Case True
            Case rdoReceive.Checked
                strArray(1) = rdoReceive.Text
            Case rdoSend.Checked
                strArray(1) = rdoSend.Text
        End Select

        '****** 2003.02.28 start
        With cboFileid.Text
            ' Keeps the code before the first ':', e.g. "TJYFMT:受注情報" gives "TJYFMT".
            strArray(2) = .Substring(0, .IndexOf(c_strSep))
        End With
        '****** 2003.02.28 end

        '同時刻,同受信送信,同内容,は登録できない
        For intI = 0 To ctlListView.Items.Count - 1
            ' An entry with the same time, direction and file code gets the message 登録済です.
            If ctlListView.Items.Item(intI).SubItems(0).Text = strArray(0) And _
               ctlListView.Items.Item(intI).SubItems(1).Text = strArray(1) And _
               ctlListView.Items.Item(intI).SubItems(2).Text = strArray(2) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "登録済です。", _
                                           Me.Text) ': iTERANエラー
                cboFileid.Focus()
                Exit Sub
            End If
        Next intI

        '同時刻,はピックアップ、送信指定できないため
        For intI = 0 To ctlListView.Items.Count - 1
            ' Any entry at the same time is refused whatever its direction or file, so each time
            ' appears at most once in the list.
            If ctlListView.Items.Item(intI).SubItems(0).Text = strArray(0) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "同時刻で登録済です。", _
                                           Me.Text) ': iTERANエラー
                cboFileid.Focus()
                Exit Sub
            End If
        Next intI

        ' Only the list view changes here; the file is written on save.
        ctlListView.Items.Add(New ListViewItem(strArray))
    End Sub

    '--------------------------------------------------
    ' listviewアイテム削除
    '	選択されているすべての行を１つ１つ削除する。
    '（機能説明）
    '
    '（特記事項）
    '--------------------------------------------------
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        '選択アイテムを全て削除する
        Dim Item As ListViewItem
        ' Removes the selected rows from the list view only; the file keeps them until the next
        ' save.
        For Each Item In ctlListView.SelectedItems
            Item.Remove()
        Next
    End Sub

    Private Sub cboChain_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboChain.SelectedIndexChanged
        Dim strSQL As String
        Dim strChainCd As String

        '追加/削除ボタンをグレーに
        btnAdd.Enabled = False
        ' The buttons stay disabled until a vendor is chosen, which keeps edits from being made
        ' against a stale vendor code.
        btnRemove.Enabled = False

        'チェーン再設定時、再度設定されているスケジュールをセット
        'チェーンが選択されているかチェック
        If cboChain.SelectedIndex = -1 Or Trim(cboChain.Text) = String.Empty Then
            ' With no chain, both shared codes are cleared along with the vendor combo and the
            ' list, so a later save cannot attach rows to an old pair.
            ITZ99Z.p_strChainCD = String.Empty
            ITZ99Z.p_strVenderCD = String.Empty
            cboVender.Items.Clear()
            ctlListView.Items.Clear()
            Exit Sub
        End If

        '取引先コード取得
        With cboChain.Text
            ' Splits "code:name" at the first ':', e.g. "123:ABC" gives code "123" and name "ABC";
            ' text without ':' would make Substring fail.
            strChainCd = .Substring(0, .IndexOf(c_strSep))
            ITZ99Z.p_ITZ09E.p_strChainID = strChainCd
            ITZ99Z.p_strChainCD = strChainCd
            ITZ99Z.p_strChainNM = .Substring(.IndexOf(c_strSep) + 1)
        End With

        'SQL
        strSQL = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbCrLf
        strSQL = strSQL & "FROM  ITMTRI" & vbCrLf
        ' Doubling any quote keeps the chain code inside the SQL string literal.
        strSQL = strSQL & "WHERE TRI_SYA_CD = '" & strChainCd.Replace("'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND   TRI_DEL_F = 0" & vbCrLf

        ITZ99Z.p_ITZ09G = Nothing
        ' Rebuilt with the new chain code but the vendor code still held from the previous
        ' selection.
        ITZ99Z.p_ITZ09G = New ITZP.ClsITZ09G(ITZ99Z.p_ITZ09D, ITZ99Z.p_strChainCD, ITZ99Z.p_strVenderCD)
        Dim objReturn() As Object

        If ITZ99Z.p_ITZ09G.GetCboString(objReturn, 1, strSQL, True) = False Then
        Else
            If objReturn.GetLength(0) = 0 Then
            Else
                cboVender.Items.Clear()
                cboVender.Items.AddRange(CType(objReturn.Clone, Object()))

                If cboVender.Items.Count > 1 Then
                    ' Raises cboVender_SelectedIndexChanged, which loads the schedule and enables
                    ' the add and remove buttons.
                    cboVender.SelectedIndex = 1
                End If
            End If
        End If

    End Sub


    Private Sub cboVender_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboVender.SelectedIndexChanged
        Dim strVenderCd As String

        '追加/削除ボタンをグレーに
        btnAdd.Enabled = False
        btnRemove.Enabled = False

        '取引先が選択されているかチェック
        If cboVender.SelectedIndex <= 0 Then
            ' Index 0 is the blank entry; the vendor code and list are cleared and the buttons
            ' stay disabled.
            ITZ99Z.p_strVenderCD = String.Empty
            ctlListView.Items.Clear()
            Exit Sub
        End If

        '取引先コード取得
        With cboVender.Text
            strVenderCd = .Substring(0, .IndexOf(c_strSep))
            ITZ99Z.p_strVenderCD = strVenderCd
            ITZ99Z.p_strVenderNM = .Substring(.IndexOf(c_strSep) + 1)
        End With

        ' Loads the stored rows for the new chain and vendor pair before editing is allowed.
        LP_DataSetProc()

        btnAdd.Enabled = True
        btnRemove.Enabled = True
    End Sub

    '--------------------------------------------------
    ' 受信・送信の選択処理
    '
    '（機能説明）
    '
    '（パラメタ説明）sender：イベントの発生元の Object
    '       　　　　  e  ：イベント データを格納している EventArgs
    '（戻り値） 
    '（特記事項）
    '
    '--------------------------------------------------
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoSend.CheckedChanged, rdoReceive.CheckedChanged

        ' Runs for both radio buttons, on checking and unchecking alike; each run resets the file
        ' choice, so the user must pick a file again.
        cboFileid.Items.Clear()
        If rdoReceive.Checked = True Then
            cboFileid.Items.AddRange(CType(objBaf_R.Clone, Object()))
        Else
            cboFileid.Items.AddRange(CType(objBaf_S.Clone, Object()))
        End If

    End Sub
    '--------------------------------------------------
    ' ファイル書き込み
    '(ClsITTMR001.LP_DataSaveProc)
    '（機能説明）
    '   テーブルからデータを取得しファイルへ書き込み
    '（パラメタ説明）
    '（リターン）
    '（特記事項）
    '--------------------------------------------------
    Private Function LP_DataSaveProc() As Boolean

        Dim objDataRow As DataRow
        Dim objDataTable As New DataTable
        Dim intI As Integer

        'ファイルの存在チェック
        If System.IO.File.Exists(ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, "ITTMR.xml")) = False Then
            ' With no file yet, builds an empty table of the five string columns that the rest of
            ' the method fills.
            objDataTable = dsTMR.Tables.Add(0)
            objDataTable.Columns.Add("SYA_CD")              'チェーンコード
            objDataTable.Columns.Add("TRI_CD")              '取引先コード
            objDataTable.Columns.Add("TIME")                '時間
            objDataTable.Columns.Add("SR")                  '受信or送信
            objDataTable.Columns.Add("FIL_ID")              'FIL_ID（HHMMT）
        Else

            'スキーマ取込
            dsTMR.Clear()
            ' ReadXml takes its schema from the file; the names set next are the ones the written
            ' file carries.
            dsTMR.ReadXml(ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, "ITTMR.xml"))
            dsTMR.DataSetName = "ITTMRConfiguration"
            dsTMR.Tables(0).TableName = "ITTMRConf"
            objDataTable = dsTMR.Tables(0)

        End If

        '同じチェーンと取引先が見つかった場合削除 
        With dsTMR.Tables(0)
            ' The loop bound is fixed when the loop starts, so the guard exits once intI passes
            ' the current row count; stepping intI back after a delete re-checks the same index.
            For intI = 0 To (.Rows.Count - 1)
                If .Rows.Count - 1 = -1 Or intI > .Rows.Count - 1 Then
                    Exit For
                End If

                If .Rows(intI).Item("SYA_CD") = ITZ99Z.p_strChainCD And _
                   .Rows(intI).Item("TRI_CD") = ITZ99Z.p_strVenderCD Then
                    .Rows(intI).Delete()
                    intI = intI - 1
                End If
            Next intI
        End With

        For intI = 0 To (ctlListView.Items.Count - 1)
            ' Each list row becomes one file row under the current codes; the time loses its
            ' colon, so "09:05" is stored as "0905".
            objDataRow = objDataTable.NewRow()

            'チェーンコード
            objDataRow.Item("SYA_CD") = ITZ99Z.p_strChainCD

            '取引先
            objDataRow.Item("TRI_CD") = ITZ99Z.p_strVenderCD

            '時間
            objDataRow.Item("TIME") = ctlListView.Items(intI).SubItems(0).Text.Replace(c_strSep, String.Empty)

            '受信・送信
            If ctlListView.Items(intI).SubItems(1).Text = "受信" Then
                ' 受信 is stored as "1" and any other direction as "2"; LP_DataSetProc maps them
                ' back the same way.
                objDataRow.Item("SR") = "1"
            Else
                objDataRow.Item("SR") = "2"
            End If

            'FILEID
            objDataRow.Item("FIL_ID") = ctlListView.Items(intI).SubItems(2).Text

            objDataTable.Rows.Add(objDataRow)
        Next intI

        ' Commits the deletions and new rows so the table holds only current rows when it is
        ' written.
        objDataTable.AcceptChanges()

        'ファイルへ書き込み
        dsTMR.WriteXml(ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, "ITTMR.xml"))

        ' Always True; failures surface as exceptions.
        Return True
    End Function
    '--------------------------------------------------
    ' テーブルデータをlistviewへの処理
    '（機能説明）
    '      XMLファイルからデータを読込む
    '（パラメタ説明）
    '（戻り値） 
    '（特記事項）
    '
    '--------------------------------------------------
    Private Sub LP_DataSetProc()

        Dim strArray(2) As String               'temp
        Dim intI As Integer                        'テンポラリー

        '一度listviewをクリアー
        ctlListView.Items.Clear()
        'ファイルの存在チェック(存在しない場合は呼出さない)
        If System.IO.File.Exists(ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, "ITTMR.xml")) Then

            'スキーマ取込
            dsTMR.Clear()
            ' Reads the whole file into dsTMR; rows for every chain and vendor are loaded, but
            ' only the current pair is shown.
            dsTMR.ReadXml(ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, "ITTMR.xml"))
            Dim objDataTable As New DataTable

            ' A file that yields no table gets an empty one, so Tables(0) below exists and the
            ' loop runs zero times.
            If dsTMR.Tables.Count = 0 Then
                objDataTable = dsTMR.Tables.Add(0)
                objDataTable.Columns.Add("SYA_CD")     'チェーンコード
                objDataTable.Columns.Add("TRI_CD")     '取引先コード
                objDataTable.Columns.Add("TIME")      '時間
                objDataTable.Columns.Add("SR")        '受信or送信
                objDataTable.Columns.Add("FIL_ID")    'FIL_ID（HHMMT）
            End If

            With dsTMR.Tables(0)
                For intI = 0 To (.Rows.Count - 1)
                    ' Rows for any other chain or vendor pair are skipped.
                    If .Rows(intI).Item("SYA_CD") = ITZ99Z.p_strChainCD And _
                       .Rows(intI).Item("TRI_CD") = ITZ99Z.p_strVenderCD Then
                        ' Rebuilds "HH:mm" from the four-digit TIME that LP_DataSaveProc writes,
                        ' e.g. "0905" gives "09" & ":" & "05".
                        strArray(0) = ITZ99Z.p_ITZ09A.LeftB(.Rows(intI).Item("TIME"), 2) & _
                                      c_strSep & _
                                      ITZ99Z.p_ITZ09A.RightB(.Rows(intI).Item("TIME"), 2)

                        ' "1" shows as 受信 and anything else as 送信, the reverse of the save
                        ' mapping.
                        If .Rows(intI).Item("SR") = "1" Then
                            strArray(1) = "受信"
                        Else
                            strArray(1) = "送信"
                        End If

                        strArray(2) = .Rows(intI).Item("FIL_ID")
                        ctlListView.Items.Add(New ListViewItem(strArray))
                    End If
                Next intI
            End With
        End If
    End Sub

End Class

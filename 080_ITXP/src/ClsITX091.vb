' Runs the initial setup screen. On load it saves the chain and vendor codes held by the shared
' ITZ99Z object, turning Nothing into empty strings. It then leaves one button active, labelled
' for the path that will run, and writes a start entry to the operation log. A click stamps the
' current time into strNow. If no chain code was set, AddChainProc imports a chain folder: it
' copies that folder's files into relative conf, rpt, mdb and bin folders, replaces the chain's
' ITMBST row inside one transaction, and creates a registry subkey. Otherwise AddTRIProc opens a
' vendor setup dialog chosen by version and chain module. On close the saved codes are written
' back to ITZ99Z before the end entry is logged.
Imports System.IO
Imports Microsoft.Win32
''' -----------------------------------------------------------------------------
''' Project	 : ITXP
''' Class	 : ClsITX091
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' 初期導入処理
''' </summary>
''' <remarks>
''' </remarks>
''' <history>
''' 	[System]	2006/12/19	Created
''' 	[System]	2007/05/15	NSK再送信対応
''' </history>
''' -----------------------------------------------------------------------------
Partial Public Class ClsITX091

    ''' <summary>
    ''' Shared context used for logging, message boxes, database access and the current chain and
    ''' vendor codes; whatever is changed here is seen by every holder of the same instance.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks>
    ''' 
    ''' </remarks>
    ''' <history>
    ''' 	[System]	2006/12/22	Created 
    ''' </history>
    Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z()
    End Sub
    ''' <summary>
    ''' Stores the caller's instance rather than making a new one, so code changes and open database
    ''' state are shared with the calling screen.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        Me.ITZ99Z = paraITZ99Z
    End Sub

#Region "定数定義"
#End Region

#Region "変数定義"
    ''' <summary>
    ''' Snapshot taken in OnLoad and written back in OnClosed, so code changes made by dialogs
    ''' opened from this form do not outlive it; it also decides which registration path Button1
    ''' runs.
    ''' </summary>
    Dim orgChainCD As String
    Dim orgVenderCD As String
    ''' <summary>
    ''' Set on every button click before AddChainProc runs, and used as both the add and update
    ''' timestamp of the inserted ITMBST row.
    ''' </summary>
    Dim strNow As String    'データ登録日付時刻
#End Region

    ''' <summary>
    ''' Normalises the shared codes first, because every later test compares them to String.Empty;
    ''' for example, a Nothing chain code becomes "" and selects the chain folder path.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim objInfo As New Collection

        '変数初期化
        '------------------------------------------
        'チェーン
        If IsNothing(Me.ITZ99Z.p_strChainCD) = True Then
            ' Written back to the shared object itself, so the caller also sees "" from now on,
            ' not Nothing.
            Me.ITZ99Z.p_strChainCD = String.Empty
        End If
        orgChainCD = Me.ITZ99Z.p_strChainCD
        '取引先
        If IsNothing(Me.ITZ99Z.p_strVenderCD) = True Then
            Me.ITZ99Z.p_strVenderCD = String.Empty
        End If
        orgVenderCD = Me.ITZ99Z.p_strVenderCD

        ' ﾌｫｰﾑ表示、ﾒﾆｭｰ表示
        '-------------------------------------------
        Me.Text = "初期導入処理"
        lblMenu.Text = "初期導入処理"

        ' ﾒﾆｭｰ生成
        '-------------------------------------------
        Button2.Text = ""
        Button3.Text = ""
        Button4.Text = ""
        Button5.Text = ""
        Button6.Text = ""
        Button7.Text = ""
        Button8.Text = ""
        Button9.Text = ""
        Button10.Text = ""
        Me.Button1.Enabled = True
        ' The same empty-chain test is repeated in Button_Click, which keeps the label and the
        ' action that runs in step.
        If orgChainCD = String.Empty Then
            Me.Button1.Text = "設定ファイル登録"
        Else
            Me.Button1.Text = "取引会社登録"
        End If
        ' Only Button1 stays visible and enabled; the rest of the menu is hidden for this screen.
        Me.Button2.Enabled = False
        Me.Button3.Enabled = False
        Me.Button4.Enabled = False
        Me.Button5.Enabled = False
        Me.Button2.Visible = False
        Me.Button3.Visible = False
        Me.Button4.Visible = False
        Me.Button5.Visible = False
        Me.Button6.Enabled = False
        Me.Button6.Visible = False
        Me.Button7.Enabled = False
        Me.Button8.Enabled = False
        Me.Button9.Enabled = False
        Me.Button10.Enabled = False
        Me.Button7.Visible = False
        Me.Button8.Visible = False
        Me.Button9.Visible = False
        Me.Button10.Visible = False

        ' Restores the cursor and repaints so the labels show before the start entry (kind 3, form
        ' name plus a start suffix) is logged with the current codes.
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Refresh()

        'メニュー表示のログを出力
        Me.ITZ99Z.p_ITZ09F.WriteOPHistory(3, Me.ITZ99Z.p_strChainCD, Me.ITZ99Z.p_strChainNM, Me.ITZ99Z.p_strVenderCD, Me.ITZ99Z.p_strVenderNM, Me.ITZ99Z.p_ITZ09C.GetFormName(Me), Me.ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' The snapshot is restored before logging, so the end entry records the codes as they were
    ''' when the form opened, not whatever a dialog left behind.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)

        Me.ITZ99Z.p_strChainCD = orgChainCD
        Me.ITZ99Z.p_strVenderCD = orgVenderCD

        'メニュー終了のログを出力
        Me.ITZ99Z.p_ITZ09F.WriteOPHistory(3, Me.ITZ99Z.p_strChainCD, Me.ITZ99Z.p_strChainNM, Me.ITZ99Z.p_strVenderCD, Me.ITZ99Z.p_strVenderNM, Me.ITZ99Z.p_ITZ09C.GetFormName(Me), Me.ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#Region " ボタンクリック時の処理 including sub "
    ''' <summary>
    ''' ツールバー押下時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[System]	2006/12/19	Create
    ''' </history>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Dim intIndex As Integer

        'ボタン押下とみなす
        intIndex = Me.ctlToolBar.Buttons.IndexOf(e.Button)

        Select Case intIndex
            Case 0      '終了
                ' Closing runs OnClosed, which restores the codes and writes the end log entry.
                Me.Close()
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' ボタン押下で発生するイベント
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks>
    ''' 押下されたボタンに応じて個別処理を振り分ける
    ''' </remarks>
    ''' <history>
    ''' 	[System]	2006/12/19	Created
    ''' </history>
    Private Sub Button_Click(ByVal eventSender As System.Object _
                    , ByVal eventArgs As System.EventArgs) _
                    Handles _
                     Button1.Click _
                    , Button2.Click _
                    , Button3.Click _
                    , Button6.Click _
                    , Button7.Click

        ' データ登録日付時刻取得
        ' --------------------------------------------------
        '日付妥当性チェック
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
            ' Used only when the formatted year has fewer than four characters: the date is
            ' rebuilt from a yyMMdd string through GetSeireki and the first configuration table,
            ' six characters from position 3 are taken with Mid, and EditDateSrash formats them
            ' before the time is appended.
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) _
                & " " & Format(System.DateTime.Now, "HH:mm:ss")
        Else
            ' Normal case: a full timestamp in yyyy/MM/dd HH:mm:ss form, which is later inserted
            ' as a quoted string.
            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        ' 機能+登録している場合は、店舗登録・商品登録は飛ばす
        ' --------------------------------------------------
        If orgChainCD = String.Empty Then
            AddChainProc()
        Else
            AddTRIProc()
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' チェーン登録処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[System]	2006/12/21	Created
    ''' </history>
    Private Function AddChainProc() As Boolean

        ' Folder picker dialog; its strDir field holds the chosen folder, and an empty value means
        ' nothing was chosen.
        Dim frm As New ITZP.ClsITZ015
        Dim InitDirStr As String
        Dim RptFolder As String
        Dim ConfFolder As String
        Dim BinFolder As String
        Dim MdbFolder As String
        Dim ConfFile As String

        frm.ShowDialog()

        If frm.strDir = String.Empty Then
            frm.Dispose()
            Return False
        End If

        InitDirStr = frm.strDir
        ' Disposed only after strDir has been copied out, since the value is read from the form.
        frm.Dispose()

        'チェーン選択ダイアログよりチェーンフォルダが選択された場合
        'フォルダ妥当性チェック
        'フォルダ存在チェック
        If Directory.Exists(InitDirStr) = False Then
            ' A missing folder returns False silently; the checks below show message 91 and also
            ' return before any file is touched.
            Return False
        End If
        'sysConfが含まれているか
        ConfFile = ITZ99Z.Combine(InitDirStr, "sysconf.xml")

        If File.Exists(ConfFile) = False Then
            Dim msg As String
            'sysConf.xmlが存在しない
            msg = ""
            msg = msg & "システム設定情報が見つかりません"
            msg = msg & vbNewLine
            msg = msg & "フォルダ名に誤りがないか確認してください"
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, msg, Me.Text)
            Return False
        End If

        'ITMSYAが含まれているか
        ConfFile = ITZ99Z.Combine(InitDirStr, "ITMSYA.xml")
        If File.Exists(ConfFile) = False Then
            Dim msg As String
            'ITMSYA.xmlが存在しない
            msg = ""
            msg = msg & "チェーン情報が見つかりません"
            msg = msg & vbNewLine
            msg = msg & "フォルダ名に誤りがないか確認してください"
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, msg, Me.Text)
            Return False
        End If

        '.rptがあるか
        Dim mdbFiles() As String
        mdbFiles = System.IO.Directory.GetFiles(InitDirStr, "*.rpt")
        If mdbFiles.Length = 0 Then
            Dim msg As String
            'rptがない。
            msg = ""
            msg = msg & "帳票定義体が見つかりません"
            msg = msg & vbNewLine
            msg = msg & "フォルダ名に誤りがないか確認してください"
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, msg, Me.Text)
            Return False
        End If


        '2007.05.15 NSK用入力フォーム登録対応 START
        ' 初期導入フォルダの定義を取得
        '----------------------------------------------------------
        ConfFile = ITZ99Z.Combine(InitDirStr, "ITMSYA.xml")

        Dim stlSQL As String
        Dim blnExist As Boolean
        Dim dsitMst As New DataSet
        Dim strCHainCD As String

        Try
            ' The chain code comes from the first row of the first table in ITMSYA.xml. Malformed
            ' XML, a missing table, row or column, or a DBNull value (which fails the String
            ' conversion) all land in the Catch, which logs ex.Message.
            dsitMst.ReadXml(ConfFile)
            strCHainCD = dsitMst.Tables(0).Rows(0).Item("BST_SYA_CD")
        Catch ex As Exception
            Dim msg As String
            msg = ""
            msg = msg & "チェーン情報に誤りがあります"
            msg = msg & vbNewLine
            msg = msg & "フォルダ名に誤りがないか確認してください"
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, msg, Me.Text)
            ITZ99Z.WriteLog(Me.Text, "AddChainProc", ex.Message)
            Return False
        End Try

        ' An empty code is rejected here, because it would otherwise become a conf or rpt
        ' subfolder name and the key of the ITMBST row.
        If strCHainCD = String.Empty Then
            Dim msg As String
            msg = ""
            msg = msg & "チェーン情報に誤りがあります"
            msg = msg & vbNewLine
            msg = msg & "フォルダ名に誤りがないか確認してください"
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, msg, Me.Text)
            Return False
        End If

        ' 登録すべきチェーンがすでにiMLANに登録されていないかチェック
        '----------------------------------------------------------
        blnExist = False
        stlSQL = ""
        stlSQL = stlSQL & "SELECT * FROM ITMBST " & vbNewLine
        ' Single quotes are doubled so they stay inside the SQL literal; for example a code of
        ' AB'1 becomes 'AB''1'.
        stlSQL = stlSQL & "WHERE BST_SYA_CD = '" & Replace(strCHainCD, "'", "''") & "'" & vbNewLine
        ' Data kind '0' is the same row kind that is deleted and inserted further down, so this
        ' check sees exactly the row that will be replaced.
        stlSQL = stlSQL & " AND BST_DATA_KBN = '0'" & vbNewLine

        With ITZ99Z.p_ITZ09D
            ' If the reader cannot be opened, this is treated as an invalid chain and the import
            ' stops before any files are copied.
            If .OpenReader(.p_oleRdr, stlSQL) = True Then
                If .p_oleRdr.Read = True Then
                    blnExist = True
                End If
                ' The reader is closed before the delete and insert run on the same database
                ' helper.
                .p_oleRdr.Close()
            Else
                'エラー処理
                Dim msg As String
                msg = ""
                msg = msg & "チェーン情報に誤りがあります"
                msg = msg & vbNewLine
                msg = msg & "フォルダ名に誤りがないか確認してください"
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, msg, Me.Text)
                Return False
            End If
        End With

        If blnExist = True Then
            Dim msg As String
            msg = ""
            msg = msg & "登録対象のチェーンは、すでにiTERANに登録済みです"
            msg = msg & vbNewLine
            msg = msg & "チェーン情報の登録を継続してよろしいですか？"
            msg = msg & vbNewLine
            msg = msg & "(継続した場合、既存のデータの一部が失われる可能性があります)"
            ' Message kind 94 asks the user to confirm; only vbNo stops here. Going on deletes and
            ' re-inserts the existing row.
            If ITZ99Z.p_ITZ09C.ShowMsgBox(94, msg, Me.Text) = vbNo Then
                Return False
            End If
        End If

        'フォルダが存在する場合は一旦削除
        Dim ConfFolder1 As String
        ConfFolder1 = ITZ99Z.p_strDBPath
        ' blnDebug chooses ..\..\ rather than ..\ relative to the current directory. The rpt, mdb
        ' and bin folders follow the same rule.
        If ITZ99Z.blnDebug = True Then
            ConfFolder1 = "..\..\conf"
        Else
            ConfFolder1 = "..\conf"
        End If

        ConfFolder1 = ITZ99Z.Combine(ConfFolder1, strCHainCD)

        ' The chain's conf folder is deleted recursively and recreated, so XML files no longer in
        ' the source folder do not linger.
        If Directory.Exists(ConfFolder1) = True Then
            Directory.Delete(ConfFolder1, True)
        End If

        'フォルダを作成
        If Directory.Exists(ConfFolder1) = False Then
            Directory.CreateDirectory(ConfFolder1)
        End If
        ' Every XML file in the source is copied, including sysconf.xml and ITMSYA.xml. Attributes
        ' are reset to Normal so a read-only source file does not stay read-only, which would make
        ' the next recursive Delete of this folder fail.
        mdbFiles = System.IO.Directory.GetFiles(InitDirStr, "*.xml")
        Dim iName1 As Integer
        For iName1 = 0 To mdbFiles.Length - 1
            Dim aNa As String
            aNa = Path.GetFileName(mdbFiles(iName1))
            aNa = ITZ99Z.Combine(ConfFolder1, aNa)
            File.Copy(mdbFiles(iName1), aNa, True)
            File.SetAttributes(aNa, FileAttributes.Normal)
        Next

        If ITZ99Z.blnDebug = True Then
            RptFolder = "..\..\rpt"
        Else
            RptFolder = "..\rpt"
        End If

        ' Report files go to rpt\<chain code>. This folder is not cleared first, so same-named
        ' files are overwritten and others stay.
        RptFolder = ITZ99Z.Combine(RptFolder, strCHainCD)

        'フォルダを作成
        If Directory.Exists(RptFolder) = False Then
            Directory.CreateDirectory(RptFolder)
        End If

        ConfFolder = ITZ99Z.Combine(RptFolder, strCHainCD)

        'フォルダを作成
        If Directory.Exists(RptFolder) = False Then
            Directory.CreateDirectory(RptFolder)
        End If
        mdbFiles = System.IO.Directory.GetFiles(InitDirStr, "*.rpt")
        Dim iName3 As Integer

        For iName3 = 0 To mdbFiles.Length - 1
            Dim aFile As String
            aFile = Path.GetFileName(mdbFiles(iName3))
            aFile = ITZ99Z.Combine(RptFolder, aFile)
            File.Copy(mdbFiles(iName3), aFile, True)
            File.SetAttributes(aFile, FileAttributes.Normal)
        Next
        'mdb
        If ITZ99Z.blnDebug = True Then
            MdbFolder = "..\..\mdb"
        Else
            MdbFolder = "..\mdb"
        End If

        'フォルダを作成
        If Directory.Exists(MdbFolder) = False Then
            Directory.CreateDirectory(MdbFolder)
        End If

        mdbFiles = System.IO.Directory.GetFiles(InitDirStr, "*.mdb")
        Dim iName4 As Integer

        For iName4 = 0 To mdbFiles.Length - 1
            Dim aFile As String
            aFile = Path.GetFileName(mdbFiles(iName4))
            aFile = ITZ99Z.Combine(MdbFolder, aFile)
            File.Copy(mdbFiles(iName4), aFile, True)
            File.SetAttributes(aFile, FileAttributes.Normal)
        Next

        'dll
        If ITZ99Z.blnDebug = True Then
            BinFolder = "..\..\bin"
        Else
            BinFolder = "..\bin"
        End If

        ' Only the DLL copy is guarded, because overwriting a DLL the running process has loaded
        ' throws. Any exception here shows the in-use message and returns False, but the conf, rpt
        ' and mdb files copied above stay in place.
        Try
            'フォルダを作成
            If Directory.Exists(BinFolder) = False Then
                Directory.CreateDirectory(BinFolder)
            End If

            mdbFiles = System.IO.Directory.GetFiles(InitDirStr, "*.dll")
            Dim iName5 As Integer

            For iName5 = 0 To mdbFiles.Length - 1
                Dim aFile As String
                aFile = Path.GetFileName(mdbFiles(iName5))
                aFile = ITZ99Z.Combine(BinFolder, aFile)
                File.Copy(mdbFiles(iName5), aFile, True)
                File.SetAttributes(aFile, FileAttributes.Normal)
            Next
        Catch ex As Exception
            MsgBox("登録に失敗しました。対象ファイルが使用中です。" & vbNewLine & vbNewLine & "iTERANを再起動して、再度登録作業を行ってください。", MsgBoxStyle.Exclamation, "登録")
            Return False
        End Try

        'vb
        mdbFiles = System.IO.Directory.GetFiles(InitDirStr, "*.vb")
        Dim iName6 As Integer

        For iName6 = 0 To mdbFiles.Length - 1
            Dim aFile As String
            aFile = Path.GetFileName(mdbFiles(iName6))
            aFile = ITZ99Z.Combine(RptFolder, aFile)
            File.Copy(mdbFiles(iName6), aFile, True)
        Next

        Dim aryRows() As DataRow
        ' Select() with no filter returns all rows of the first table, but only row 0 is used; the
        ' earlier read already proved it exists.
        aryRows = dsitMst.Tables(0).Select()

        ' DBNull text columns become empty strings so the CStr calls in the INSERT do not fail on
        ' a DBNull value.
        If IsDBNull(aryRows(0).Item("BST_SYA_CD")) = True Then
            aryRows(0).Item("BST_SYA_CD") = String.Empty
        End If
        ' The TRI code is always set to ten zeros, whatever the file holds; being a fixed value,
        ' it is inserted without quote escaping.
        aryRows(0).Item("BST_TRI_CD") = "0000000000"
        If IsDBNull(aryRows(0).Item("BST_BST_CD")) = True Then
            aryRows(0).Item("BST_BST_CD") = String.Empty
        End If
        If IsDBNull(aryRows(0).Item("BST_BST_NM")) = True Then
            aryRows(0).Item("BST_BST_NM") = String.Empty
        End If
        If IsDBNull(aryRows(0).Item("BST_KANA_NM")) = True Then
            aryRows(0).Item("BST_KANA_NM") = String.Empty
        End If
        If IsDBNull(aryRows(0).Item("BST_PST_CD")) = True Then
            aryRows(0).Item("BST_PST_CD") = String.Empty
        End If
        If IsDBNull(aryRows(0).Item("BST_ADD")) = True Then
            aryRows(0).Item("BST_ADD") = String.Empty
        End If
        If IsDBNull(aryRows(0).Item("BST_TEL")) = True Then
            aryRows(0).Item("BST_TEL") = String.Empty
        End If
        If IsDBNull(aryRows(0).Item("BST_FAX")) = True Then
            aryRows(0).Item("BST_FAX") = String.Empty
        End If
        If IsDBNull(aryRows(0).Item("BST_TAN_NM")) = True Then
            aryRows(0).Item("BST_TAN_NM") = String.Empty
        End If
        If IsDBNull(aryRows(0).Item("BST_FIL_CHR1")) = True Then
            aryRows(0).Item("BST_FIL_CHR1") = String.Empty
        End If
        If IsDBNull(aryRows(0).Item("BST_FIL_CHR2")) = True Then
            aryRows(0).Item("BST_FIL_CHR2") = String.Empty
        End If
        ' Non-numeric values become 0 because these two columns are written into the SQL without
        ' quotes; for example, an empty or DBNull value gives a literal 0.
        If IsNumeric(aryRows(0).Item("BST_FIL_NUM1")) = False Then
            aryRows(0).Item("BST_FIL_NUM1") = 0
        End If
        If IsNumeric(aryRows(0).Item("BST_FIL_NUM2")) = False Then
            aryRows(0).Item("BST_FIL_NUM2") = 0
        End If

        ' The delete and the insert share one transaction, so a failure in either rolls back and
        ' the previous row stays.
        ITZ99Z.p_ITZ09D.BeginTrans()

        '古い情報は削除
        stlSQL = ""
        stlSQL = stlSQL & "DELETE FROM ITMBST " & vbNewLine
        stlSQL = stlSQL & "WHERE BST_SYA_CD = '" & Replace(strCHainCD, "'", "''") & "'" & vbNewLine
        stlSQL = stlSQL & " AND  BST_DATA_KBN = '0'" & vbNewLine
        If ITZ99Z.p_ITZ09D.Execute(stlSQL) = False Then
            'エラー処理
            Dim msg As String
            msg = ""
            msg = msg & "チェーン情報の登録に失敗しました"
            ITZ99Z.p_ITZ09D.RollbackTrans()

            Return False
        Else

            '情報を内部定義に書き込む
            stlSQL = ""
            ' The column order here must match the VALUES order below: data kind, the thirteen
            ' file fields, then the add kind, add time, update kind, update time and delete flag.
            stlSQL = "INSERT INTO ITMBST (" & vbNewLine _
                            & " BST_DATA_KBN" & vbNewLine _
                            & ",BST_SYA_CD" & vbNewLine _
                            & ",BST_TRI_CD" & vbNewLine _
                            & ",BST_BST_CD" & vbNewLine _
                            & ",BST_BST_NM" & vbNewLine _
                            & ",BST_KANA_NM" & vbNewLine _
                            & ",BST_PST_CD" & vbNewLine _
                            & ",BST_ADD" & vbNewLine _
                            & ",BST_TEL" & vbNewLine _
                            & ",BST_FAX" & vbNewLine _
                            & ",BST_TAN_NM" & vbNewLine _
                            & ",BST_FIL_CHR1" & vbNewLine _
                            & ",BST_FIL_CHR2" & vbNewLine _
                            & ",BST_FIL_NUM1" & vbNewLine _
                            & ",BST_FIL_NUM2" & vbNewLine _
                            & ",BST_ADD_KBN" & vbNewLine _
                            & ",BST_ADD_DT" & vbNewLine _
                            & ",BST_UPD_KBN" & vbNewLine _
                            & ",BST_UPD_DT" & vbNewLine _
                            & ",BST_DEL_F) VALUES (" & vbNewLine

            stlSQL = stlSQL & "'0'," & vbNewLine
            stlSQL = stlSQL & "'" & Replace(CStr(aryRows(0).Item("BST_SYA_CD")), "'", "''") & "'," & vbNewLine
            stlSQL = stlSQL & "'" & aryRows(0).Item("BST_TRI_CD") & "'," & vbNewLine
            stlSQL = stlSQL & "'" & Replace(CStr(aryRows(0).Item("BST_BST_CD")), "'", "''") & "'," & vbNewLine
            stlSQL = stlSQL & "'" & Replace(CStr(aryRows(0).Item("BST_BST_NM")), "'", "''") & "'," & vbNewLine
            stlSQL = stlSQL & "'" & Replace(CStr(aryRows(0).Item("BST_KANA_NM")), "'", "''") & "'," & vbNewLine
            stlSQL = stlSQL & "'" & Replace(CStr(aryRows(0).Item("BST_PST_CD")), "'", "''") & "'," & vbNewLine
            stlSQL = stlSQL & "'" & Replace(CStr(aryRows(0).Item("BST_ADD")), "'", "''") & "'," & vbNewLine
            stlSQL = stlSQL & "'" & Replace(CStr(aryRows(0).Item("BST_TEL")), "'", "''") & "'," & vbNewLine
            stlSQL = stlSQL & "'" & Replace(CStr(aryRows(0).Item("BST_FAX")), "'", "''") & "'," & vbNewLine
            stlSQL = stlSQL & "'" & Replace(CStr(aryRows(0).Item("BST_TAN_NM")), "'", "''") & "'," & vbNewLine
            stlSQL = stlSQL & "'" & Replace(CStr(aryRows(0).Item("BST_FIL_CHR1")), "'", "''") & "'," & vbNewLine
            stlSQL = stlSQL & "'" & Replace(CStr(aryRows(0).Item("BST_FIL_CHR2")), "'", "''") & "'," & vbNewLine
            ' Numeric columns are written without quotes, which relies on the IsNumeric
            ' normalisation above.
            stlSQL = stlSQL & aryRows(0).Item("BST_FIL_NUM1") & "," & vbNewLine
            stlSQL = stlSQL & aryRows(0).Item("BST_FIL_NUM2") & "," & vbNewLine
            stlSQL = stlSQL & "1," & vbNewLine
            ' strNow was set by Button_Click just before this function ran; the same time goes
            ' into both the add and update timestamps.
            stlSQL = stlSQL & "'" & strNow & "'," & vbNewLine
            stlSQL = stlSQL & "1," & vbNewLine
            stlSQL = stlSQL & "'" & strNow & "'," & vbNewLine
            stlSQL = stlSQL & "0)"

            If ITZ99Z.p_ITZ09D.Execute(stlSQL) = True Then
                ' Committed only after the insert succeeds. The registry step below runs only on
                ' this path, since every failure above returns first.
                ITZ99Z.p_ITZ09D.CommitTrans()
            Else
                'エラー処理
                Dim msg As String
                msg = ""
                msg = msg & "チェーン情報の登録に失敗しました"
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
        End If

        ' Creates (or opens, if it already exists) a LocalMachine subkey named after the chain
        ' code and closes it at once, since only its existence is needed. Without write access to
        ' that hive, CreateSubKey throws and the exception leaves this method uncaught.
        Const RegistryKeyBase As String = "SOFTWARE\EVRIFEN\QUATEREN\"
        Dim RegistryKey As String = RegistryKeyBase & strCHainCD
        Dim regKey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.CreateSubKey(RegistryKey)
        If regKey IsNot Nothing Then
            regKey.Close()
        End If
    End Function


    ''' <summary>
    ''' 取引先登録処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 	[System]	2006/12/21	Created
    ''' </history>
    Private Function AddTRIProc() As Boolean

        Dim frm As New System.Windows.Forms.Form
        ' A new ClsITE099 instance is passed to whichever dialog opens. GetConfFile runs before
        ' the version test below, which reads p_strVersion.
        Dim ITHP10 As New ITEP.ClsITE099

        'フォーマット選択フォームを呼び出す(初期登録ならtrue、RtSndならfalse)
        'バージョン判定
        ITZ99Z.p_ITZ09E.GetConfFile("ITEP")

        'NSK判定
        If ITZ99Z.p_strVersion = "NSK" Then
            ' For version NSK the ClsITE052 dialog is used whatever the chain module is; the True
            ' argument marks an initial registration, per the comment above.
            Dim frmTeran As New ITEP.ClsITE052(ITZ99Z, ITHP10, True)
            frmTeran.ShowDialog()

            ' オブジェクト解放
            frmTeran.Close()
            ' Close and Dispose after the modal dialog returns release it, because ShowDialog does
            ' not dispose the form.
            frmTeran.Dispose()

        Else
            'チェーンモジュール判定
            '   　iTERAN生鮮  ：2
            '　    iTERAN惣菜  ：3
            '       itran酒店  ：4
            '       itran入力弁当:6
            Select Case ITZ99Z.p_intChainMod
                ' Chain module 6 gets the output format dialog ClsITE053; every other value,
                ' including the 2, 3 and 4 listed above, falls to the vendor selection dialog
                ' ClsITE051.
                Case 6
                    '出力形態選択フォームを表示
                    Dim frmTeran As New ITEP.ClsITE053(ITZ99Z, ITHP10, True)
                    frmTeran.ShowDialog()

                    'オブジェクト解放
                    frmTeran.Close()
                    frmTeran.Dispose()
                Case Else
                    '取引先選択/デフォルト設定
                    Dim frmTeran As New ITEP.ClsITE051(ITZ99Z, ITHP10, True)
                    frmTeran.ShowDialog()

                    ' オブジェクト解放
                    frmTeran.Close()
                    frmTeran.Dispose()
            End Select
        End If

    End Function
#End Region

End Class

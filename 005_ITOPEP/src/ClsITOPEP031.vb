''' <summary>
''' Exports the current chain and vendor's undeleted slip data to a file the user picks, as
''' fixed-length records or as CSV. Loading the form fills the date combo boxes from ITTSJH.
''' Submitting validates the filter, opens a Shift_JIS StreamWriter, checks the count, loads header
''' and line rows into dsTemp, and reads the layout for the chosen format into aryCol and seven
''' ClsITZ09H converters. CreateSndFile or CreateSndFileCSV then walks the rows in key order and
''' writes file header, slip header and option, line and option, slip trailer and file trailer
''' records. The writer, dsTemp and the layout fields are form-level state filled in that order.
''' </summary>
Public Class ClsITOPEP031
    Inherits ITZP.ClsITZ013

    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITOPEP098 As ClsITOPEP098

    ''' <summary>
    ''' Filled by LP_CreateDataSet with the joined header and line rows; both export methods read
    ''' Tables(0), so it must be loaded before either is called.
    ''' </summary>
    Private dsTemp As DataSet
    Private datSyori As String
    Private datEnd As DateTime
    Private objConfFH As ITZP.ClsITZ09H
    Private objConfDH As ITZP.ClsITZ09H
    Private objConfHO As ITZP.ClsITZ09H
    Private objConfDM As ITZP.ClsITZ09H
    Private objConfMO As ITZP.ClsITZ09H
    Private objConfDT As ITZP.ClsITZ09H
    Private objConfFT As ITZP.ClsITZ09H
    ''' <summary>
    ''' Path taken from txtpath on submit; the writer in objSwriter is opened on it at once.
    ''' </summary>
    Private strFileName As String
    ''' <summary>
    ''' Byte length of one fixed-length output line, read from the FILE/BASELEN row of the layout.
    ''' LP_WriteRecords compares the pending plus new record length against it and pads each written
    ''' line to it.
    ''' </summary>
    Private intBaseLen As Integer
    ''' <summary>
    ''' Read from FILE/IDTLEN; LP_GetConfigInfo only requires it to be non-zero when the format is
    ''' FIXED.
    ''' </summary>
    Private intIdtLen As Integer
    ''' <summary>
    ''' Name of the layout conf table, FSJFMT or CSJFMT, chosen in Button_Click; it is also the
    ''' table dropped after the export.
    ''' </summary>
    Private strFileID As String
    ''' <summary>
    ''' FIXED or CSV, set in Button_Click before LP_GetConfigInfo runs; that method reads this
    ''' field, not its own parameter, to decide which FIXED-only checks apply.
    ''' </summary>
    Private strFormat As String
    ''' <summary>
    ''' Read from FILE/IDTPOS; LP_GetConfigInfo rejects a layout where it stays 0, for either
    ''' format.
    ''' </summary>
    Private intIdtPos As Integer
    ''' <summary>
    ''' Read from FILE/IDTLINE; the export methods map CRLF, CR, LF and TAB to the writer's NewLine,
    ''' and any other value to an empty string, so WriteLine then adds nothing between records.
    ''' </summary>
    Private strIdtLine As String
    Private Const c_strSep As String = ":"
    ''' <summary>
    ''' One record kind of the output layout, built from all layout rows that share a KEY2. strRecID
    ''' holds that KEY2 (the export looks up FH, DH, HO, DM, MO, DT and FT). strUsage, strMultiRec
    ''' and strMixedRec are compared with "YES" or "NO", and intRecLen must be non-zero for a used
    ''' kind in FIXED format.
    ''' </summary>
    Private Structure structRec
        Dim strRecID As String
        Dim strIdent As String
        Dim strUsage As String
        Dim strMultiRec As String
        Dim strMixedRec As String
        Dim intRecLen As Integer
    End Structure
    ''' <summary>
    ''' Opened in Button_Click once the path passes its checks; the export methods close it, and
    ''' Button_Click closes it again on every later path, which StreamWriter allows.
    ''' </summary>
    Private objSwriter As System.IO.StreamWriter
    ''' <summary>
    ''' Record kinds keyed by strRecID. Reading a key that is absent gives Nothing from SortedList,
    ''' and DirectCast turns that into an empty structRec whose strUsage is not "YES", so a kind
    ''' missing from the layout is skipped rather than failing.
    ''' </summary>
    Private aryCol As SortedList
    ''' <summary>
    ''' Leaves ITZ99Z and ITO99Z unset, while OnLoad dereferences ITZ99Z at once, so the form is
    ''' only usable through the two-argument constructor.
    ''' </summary>
    Public Sub New()

        MyBase.New()
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Keeps the two shared objects that every query, message box, log entry and conf read in this
    ''' form goes through.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)

        MyBase.New()
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub


#Region " ControlArray "

    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : ﾂｰﾙﾊﾞｰｸﾘｯｸイベント
        ' 返り値    : なし
        ' 機能説明  : 利用者がツールバーをクリックする時発生
        ' 備考      :
        '------------------------------------------------------------------------------------------------------------------------------

        Dim intIndex As Integer

        ' IndexOf gives -1 for a button not in the collection, which falls to Case Else; only the
        ' first button closes the form.
        intIndex = Me.ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        Select Case intIndex
            Case 0
                '終了
                Me.Close()
            Case Else
                '処理なし
        End Select

    End Sub

#End Region

    '-------------------------------------------------------------------------------
    '   Form Events
    '-------------------------------------------------------------------------------
#Region " フォームイベント "


    ''' <summary>
    ''' Reads the ITOPEP03 screen conf, applies it to the controls, hides the toolbar, fills the
    ''' combo boxes and logs the start. When the conf cannot be read, the method returns before any
    ''' of that, so the combos stay empty and no start entry is logged.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : フォームロード
        ' 返り値    : なし
        ' 機能説明  : 画面の初期化を行う
        ' 備考      :
        '------------------------------------------------------------------------------------------------------------------------------

        '設定ファイルの読込
        If Not ITZ99Z.p_ITZ09E.GetConfFile("ITOPEP", "ITOPEP03", "ITOPEP03") Then
            Exit Sub
        End If

        '画面項目プロパティセット
        ITZ99Z.p_ITZ09E.SetFrmProp(MyBase.Name, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPEP03"))


        '画面項目の表示条件設定
        Call LP_SetDisplayStatus()

        ' The combo boxes are filled from the database after the screen properties are applied, so
        ' their item lists are not replaced by the conf step.
        LPblnSetcbobox()

        Me.Refresh()

        'ログ出力
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                            ITZ99Z.p_strChainCD, _
                                            ITZ99Z.p_strChainNM, _
                                            ITZ99Z.p_strVenderCD, _
                                            ITZ99Z.p_strVenderNM, _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : フォームのクローズ処理
        ' 返り値    : なし
        ' 機能説明  : 
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Pairs with OnLoad: drops the ITOPEP03 conf data and writes the matching end entry to the
    ''' operation history.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : フォームのクローズ処理
        ' 返り値    : なし
        ' 機能説明  : 
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------

        '設定ファイルのクローズ
        Call ITZ99Z.p_ITZ09E.DropConfData("ITOPEP", "ITOPEP03", "ITOPEP03")

        'ログ出力
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                            ITZ99Z.p_strChainCD, _
                                            ITZ99Z.p_strChainNM, _
                                            ITZ99Z.p_strVenderCD, _
                                            ITZ99Z.p_strVenderNM, _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

    ''' <summary>
    ''' Runs after SetFrmProp in OnLoad, so its Visible = False is the last setting made on
    ''' ctlToolBar.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()
        Me.ctlToolBar.Visible = False
    End Sub


    '-------------------------------------------------------------------------------
    '   受診日
    '-------------------------------------------------------------------------------

    Private Sub LPblnSetcbobox()
        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : コンボボックスセット処理
        ' 返り値    : なし
        ' 機能説明  : コンボボックスセットする
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------

        '受診日
        Call LPblnSetcboJushinDT()

        '受診日
        Call LPblnSetcboJushin()


    End Sub
    '------------------------------------------------------------------------
    Private Sub LPblnSetcboJushinDT()
        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : コンボボックス（受診日）セット処理
        ' 返り値    : なし
        ' 機能説明  : コンボボックス（受診日）セットする
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------

        Dim strSQL As String
        ' Fills both acceptance-date combos with distinct SJH_KEN_DT values. The SQL cuts the
        ' stored yyyyMMdd text with Mid and joins the parts with slashes, so a value becomes
        ' yyyy/MM/dd. Sorting that text descending puts the newest first, because every part has a
        ' fixed width. Chain and vendor codes have quotes doubled before being put into the SQL.
        Dim aryBuffer() As Object

        strSQL = " SELECT DISTINCT Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbNewLine
        strSQL = strSQL & " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbNewLine
        strSQL = strSQL & " Mid(ITTSJH.SJH_KEN_DT,7,2) AS KEN_DT " & vbNewLine
        strSQL = strSQL & " FROM ITTSJH " & vbNewLine
        strSQL = strSQL & " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_DEL_F = 0 " & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_ADD_DT IS NOT NULL " & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT IS NOT NULL " & vbNewLine
        strSQL = strSQL & " ORDER BY Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbNewLine
        strSQL = strSQL & " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbNewLine
        strSQL = strSQL & " Mid(ITTSJH.SJH_KEN_DT,7,2) DESC"

        ' GetCboString fills aryBuffer from the query. With no rows the method returns and leaves
        ' whatever items the combos already hold.
        Call Me.ITO99Z.p_ITZ09G.GetCboString(aryBuffer, 0, strSQL, True)
        If aryBuffer.GetLength(0) = 0 Then
            Exit Sub        '次の操作に制御を戻す
        End If

        Call Me.cboJushinFROM.Items.Clear()
        ' Each combo gets its own copy of the array, so the FROM and TO lists are filled
        ' independently from one result.
        Call Me.cboJushinFROM.Items.AddRange(aryBuffer.Clone)

        Call Me.cboJushinTO.Items.Clear()
        Call Me.cboJushinTO.Items.AddRange(aryBuffer.Clone)
    End Sub

    Private Sub LPblnSetcboJushin()
        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : コンボボックス（受診）セット処理
        ' 返り値    : なし
        ' 機能説明  : コンボボックス（受診）セットする
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------

        Dim strSQL As String
        ' Fills cboJushin with the distinct SJH_ADD_DT values, newest first, using the same chain,
        ' vendor and deleted-flag filter as the acceptance-date list. The chosen text is later
        ' matched to the second against SJH_ADD_DT in LP_DataCheckProc and LP_CreateDataSet.
        Dim aryBuffer() As Object

        strSQL = " SELECT DISTINCT SJH_ADD_DT" & vbNewLine
        strSQL = strSQL & " FROM ITTSJH " & vbNewLine
        strSQL = strSQL & " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_DEL_F = 0 " & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_ADD_DT IS NOT NULL " & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT IS NOT NULL " & vbNewLine
        strSQL = strSQL & " ORDER BY SJH_ADD_DT DESC" & vbNewLine

        Call Me.ITO99Z.p_ITZ09G.GetCboString(aryBuffer, 0, strSQL, True)
        If aryBuffer.GetLength(0) = 0 Then
            Exit Sub        '次の操作に制御を戻す
        End If

        Call Me.cboJushin.Items.Clear()
        Call Me.cboJushin.Items.AddRange(aryBuffer.Clone)
    End Sub
    ''' <summary>
    ''' Runs the whole export: validate the filter, check the format and path, open the writer,
    ''' count matching slips, load the rows, read the layout for the chosen format, write the file
    ''' and report the result. Each failing step returns early and closes the writer where one is
    ''' open.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        Dim colError As New Collection
        Dim blnRidam As Boolean

        ' Errors left from the previous attempt are cleared first, so only problems found in this
        ' run stay marked.
        Call LPsubReleaseAllError()

        ' Receipt mode needs a cboJushin value. Acceptance mode needs at least one of FROM and TO,
        ' and the pair must be in order. When neither radio button is checked the method returns
        ' without a message.
        If rdoJusin.Checked Then
            If Me.cboJushin.Text.Trim() = String.Empty Then
                Me.cboJushin.Tag = "受信日を選択してください"
                Call colError.Add(Me.cboJushin)
            End If
        ElseIf rdoKenshu.Checked Then
            ' Only the case with both combos empty is rejected here; with one side filled,
            ' CheckJushin passes and the query later uses a one-sided range.
            If Me.cboJushinFROM.Text.Trim = String.Empty And Me.cboJushinTO.Text.Trim = String.Empty Then
                Me.cboJushinFROM.Tag = "検収日を選択してください"
                Call colError.Add(Me.cboJushinFROM)
                Call colError.Add(Me.cboJushinTO)
            Else
                ' For the range error the message is placed only on cboJushinFROM's Tag, while
                ' both combos are put into the error collection.
                If Not CheckJushin() Then
                    Me.cboJushinFROM.Tag = "検収日は、開始日 <= 終了日で指定してください"
                    Call colError.Add(Me.cboJushinFROM)
                    Call colError.Add(Me.cboJushinTO)
                End If
            End If
        Else
            Exit Sub
        End If

        ' The format and path checks run only when the date checks found nothing. A missing format
        ' shows a message box and returns without marking any control.
        If colError.Count = 0 Then
            If Not Me.rdoFixed.Checked And Not Me.rdoCSV.Checked Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "書式を指定してください", Me.Text)
                Exit Sub
            End If
            '対象保存先
            If Not ITZ99Z.p_ITZ09C.TextInputCheck(txtpath) Then
                'エラー
                '入力なし、条件違反
                Me.txtpath.Tag = "保存先を入力してください"
                Call colError.Add(Me.txtpath)
            Else
                '保存先あり ファイル存在チェック
                strFileName = txtpath.Text
                Try
                    ' Opening with append False creates the file or empties an existing one at
                    ' this point, before any data is checked. Any exception while opening, not
                    ' only a missing folder, is reported as the path not existing.
                    objSwriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
                Catch
                    '指定した保存先が無い
                    Me.txtpath.Tag = "指定した保存先は存在しません"
                    Call colError.Add(Me.txtpath)
                End Try
            End If
        End If


        ' SetCtlError receives every control collected above; each message was placed in a
        ' control's Tag before it was added.
        If colError.Count > 0 Then
            Call ITZ99Z.p_ITZ09C.SetCtlError(colError)

            Exit Sub
        End If
        ' The count runs after the file is opened, so when it finds no data the target file is
        ' already created or emptied; the writer is closed before returning.
        If Not LP_DataCheckProc() Then
            'ファイルのクローズ
            objSwriter.Close()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        '伝票ファイルヘッダ情報オープン
        If Not LP_CreateDataSet() Then
            objSwriter.Close()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        dsTemp = dsTemp

        ' The layout table and the format both follow the radio button. The format check above
        ' makes sure one of rdoFixed and rdoCSV is checked, so Else means CSV.
        If rdoFixed.Checked Then
            strFileID = "FSJFMT"
            strFormat = "FIXED"
            ' 設定ファイルの読込および構造体への値セット
            blnRidam = LP_GetConfigInfo(strFileID, strFormat)
            If blnRidam Then
                'レコード作成メソッド
                If CreateSndFile() = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                End If
            End If
        Else
            strFileID = "CSJFMT"
            strFormat = "CSV"
            ' 設定ファイルの読込および構造体への値セット
            blnRidam = LP_GetConfigInfo(strFileID, strFormat)
            If blnRidam Then
                'レコード作成メソッド
                If CreateSndFileCSV() = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                End If
            End If
        End If

        ' The export methods close the writer themselves; this second Close covers the paths where
        ' the layout was rejected. The layout conf named by strFileID is dropped after every
        ' attempt.
        objSwriter.Close()
        Call ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Returns False only when both combos hold text and FROM parses to a later moment than TO.
    ''' Equal days pass, and so does any case with a side left empty. DateTime.Parse reads the
    ''' yyyy/MM/dd text that the combos list.
    ''' </summary>
    Private Function CheckJushin() As Boolean
        If Me.cboJushinFROM.Text.Trim <> String.Empty And Me.cboJushinTO.Text.Trim <> String.Empty Then
            Dim startDate As DateTime = DateTime.Parse(Me.cboJushinFROM.Text)
            Dim endDate As DateTime = DateTime.Parse(Me.cboJushinTO.Text)
            If DateTime.Compare(startDate, endDate) > 0 Then
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Counts undeleted slips of the current chain and vendor that match the date filter. It shows
    ''' a message and returns False when the count is 0, when no row comes back, or when the reader
    ''' cannot be opened.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean
        ' Builds the same chain, vendor and deleted-flag filter as LP_CreateDataSet but only
        ' counts ITTSJH rows; the date conditions below repeat that method's, so changing one
        ' means changing both.
        Dim strSQL As String

        strSQL = " SELECT "
        strSQL = strSQL & " COUNT(*) " & vbNewLine
        strSQL = strSQL & " FROM  ITTSJH" & vbNewLine
        strSQL = strSQL & " WHERE ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_DEL_F = 0" & vbNewLine

        ' In receipt mode the chosen text is converted to DateTime and back to text by
        ' concatenation, then parsed again by CDATE inside the SQL. Both sides are formatted to
        ' the second, so the match ignores anything finer than seconds.
        If rdoJusin.Checked Then
            If Me.cboJushin.Text.Trim() <> String.Empty Then
                strSQL = strSQL & " AND Format(SJH_ADD_DT,'yyyy/MM/dd hh:mm:ss') = "
                strSQL = strSQL & "Format(CDATE('" & CType(cboJushin.Text.Trim(), DateTime) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
            End If
        ElseIf rdoKenshu.Checked Then
            If Me.cboJushinFROM.Text.Trim <> String.Empty And Me.cboJushinTO.Text.Trim <> String.Empty Then
                ' SJH_KEN_DT is compared unquoted with an eight-digit yyyyMMdd number made from
                ' the combo text. A yyyy/MM/dd choice becomes those digits, and eight-digit values
                ' order the same way as the days they stand for.
                strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT >= " & Format(CType(cboJushinFROM.Text.Trim(), DateTime), "yyyyMMdd") & vbNewLine
                strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT <= " & Format(CType(cboJushinTO.Text.Trim(), DateTime), "yyyyMMdd") & vbNewLine
            ElseIf Me.cboJushinFROM.Text.Trim <> String.Empty And Me.cboJushinTO.Text.Trim = String.Empty Then
                strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT >= " & Format(CType(cboJushinFROM.Text.Trim(), DateTime), "yyyyMMdd") & vbNewLine
            ElseIf Me.cboJushinFROM.Text.Trim = String.Empty And Me.cboJushinTO.Text.Trim <> String.Empty Then
                strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT <= " & Format(CType(cboJushinTO.Text.Trim(), DateTime), "yyyyMMdd") & vbNewLine
            End If
        End If

        With ITO99Z.p_ITZ09D
            ' Every path that opened the reader closes it before returning. When OpenReader fails
            ' there is no reader to close and the no-data message is shown.
            If .OpenReader(.p_oleRdr, strSQL) Then
                If .p_oleRdr.Read Then
                    ' The COUNT value comes back through GetString and is turned into a number
                    ' with CDbl; zero shows message 10, while no row at all shows message 5.
                    If CDbl(.GetString(.p_oleRdr, 0)) = 0 Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        .p_oleRdr.Close()
                        Return False
                    End If
                Else
                    '取得データ無し
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    .p_oleRdr.Close()
                    Return False
                End If
            Else
                '取得データ無し
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False
            End If

            .p_oleRdr.Close()
        End With

        Return True
    End Function

    ''' <summary>
    ''' Loads one flat table, ITTSJHM, with one row per slip line, each row carrying its header
    ''' columns. Rows are limited to the current chain and vendor and the chosen date filter.
    ''' Exceptions are shown in a message box and False is returned.
    ''' </summary>
    Private Function LP_CreateDataSet() As Boolean
        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : 伝票データ取得処理
        ' 返り値    : True : 取得成功 / False : 取得失敗
        ' 機能説明  : 画面の指定条件をもとに伝票ヘッダ・明細データを取得する
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------
        Dim strSQL As String
        ' A fresh DataSet replaces the previous export's data so rows from an earlier filter
        ' cannot remain.
        dsTemp = Nothing
        dsTemp = New DataSet

        Try
            strSQL = "  SELECT "
            '伝票ヘッダテーブル
            strSQL = strSQL & " ITTSJH.SJH_SYA_CD   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_MSE_CD   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_TRI_CD   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_KEN_DT   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_DEN_NO   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_CMH_NO   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_DAT_KBN  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_BUN_CD   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_BUMON_CD " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_DEN_KBN  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_DEN_SYU  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_URI_KBN  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_BIN      " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_SYA_NM   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_MSE_NM   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_SHIKI_KBN " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_SHK_CD   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_NI_CD    " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_CENTER_CD " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_KOU_CD   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_BUTU_CD  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_HAT_DT   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_GEN_KEI  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_NEBIKI_KEI " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_BIKO       " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_FIL_CHR1  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_FIL_CHR2  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_FIL_CHR3  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_FIL_CHR4  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_FIL_CHR5  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_FIL_NUM1  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_FIL_NUM2  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_FIL_NUM3  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_FIL_NUM4  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_FIL_NUM5  " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_TEI_FLG   " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_ADD_DT    " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_UPD_DT    " & vbNewLine
            strSQL = strSQL & ",ITTSJH.SJH_DEL_F     " & vbNewLine
            '伝票明細テーブル
            strSQL = strSQL & ",ITTSJM.SJM_SYA_CD    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_MSE_CD    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_TRI_CD    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_KEN_DT    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_DEN_NO    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_GYO_NO    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_CMH_NO    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_JAN_CD    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_HSH_CD    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_SHO_CD    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_SHO_KBN   " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_SHO_NM    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_SU        " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_ZANSU     " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_HTN_SU    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_HTN_KBN   " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_TANI      " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_IRISU     " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_GEN_TAN   " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_GEN_GAK   " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_NEBIKI    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_SZI_KBN   " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_SZI_RIT   " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_BIKO      " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_FIL_CHR1  " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_FIL_CHR2  " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_FIL_CHR3  " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_FIL_CHR4  " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_FIL_CHR5  " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_FIL_NUM1  " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_FIL_NUM2  " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_FIL_NUM3  " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_FIL_NUM4  " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_FIL_NUM5  " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_ADD_DT    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_UPD_DT    " & vbNewLine
            strSQL = strSQL & ",ITTSJM.SJM_DEL_F     " & vbNewLine
            strSQL = strSQL & " FROM ITTSJM " & vbNewLine
            ' The LEFT JOIN starts from the line table, but the WHERE conditions test header
            ' columns, so line rows without a matching header drop out. Because SJM_DEL_F must
            ' equal SJH_DEL_F and SJH_DEL_F must be 0, only undeleted lines under undeleted
            ' headers stay.
            strSQL = strSQL & " LEFT JOIN ITTSJH " & vbNewLine
            strSQL = strSQL & "     ON  (ITTSJM.SJM_SYA_CD = ITTSJH.SJH_SYA_CD)" & vbNewLine
            strSQL = strSQL & "     AND (ITTSJM.SJM_MSE_CD = ITTSJH.SJH_MSE_CD)" & vbNewLine
            strSQL = strSQL & "     AND (ITTSJM.SJM_TRI_CD = ITTSJH.SJH_TRI_CD)" & vbNewLine
            strSQL = strSQL & "     AND (ITTSJM.SJM_DEN_NO = ITTSJH.SJH_DEN_NO)" & vbNewLine
            strSQL = strSQL & "     AND (ITTSJM.SJM_DEL_F  = ITTSJH.SJH_DEL_F )" & vbNewLine
            strSQL = strSQL & " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
            strSQL = strSQL & " AND   ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

            ' Same date conditions as LP_DataCheckProc, applied to the header columns of the
            ' joined rows.
            If rdoJusin.Checked Then
                If Me.cboJushin.Text.Trim() <> String.Empty Then
                    strSQL = strSQL & " AND Format(SJH_ADD_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CType(cboJushin.Text.Trim(), DateTime) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                End If
            ElseIf rdoKenshu.Checked Then
                If Me.cboJushinFROM.Text.Trim <> String.Empty And Me.cboJushinTO.Text.Trim <> String.Empty Then
                    strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT >= " & Format(CType(cboJushinFROM.Text.Trim(), DateTime), "yyyyMMdd") & vbNewLine
                    strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT <= " & Format(CType(cboJushinTO.Text.Trim(), DateTime), "yyyyMMdd") & vbNewLine
                ElseIf Me.cboJushinFROM.Text.Trim <> String.Empty And Me.cboJushinTO.Text.Trim = String.Empty Then
                    strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT >= " & Format(CType(cboJushinFROM.Text.Trim(), DateTime), "yyyyMMdd") & vbNewLine
                ElseIf Me.cboJushinFROM.Text.Trim = String.Empty And Me.cboJushinTO.Text.Trim <> String.Empty Then
                    strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT <= " & Format(CType(cboJushinTO.Text.Trim(), DateTime), "yyyyMMdd") & vbNewLine
                End If
            End If

            strSQL = strSQL & " AND ITTSJH.SJH_DEL_F = 0" & vbNewLine
            ' The export methods detect a new slip by comparing five key columns with those of the
            ' previous row. The ORDER BY keeps each slip's lines together and in line-number
            ' order; without it a slip could be split and get its header and trailer written more
            ' than once.
            strSQL = strSQL & " ORDER BY SJH_SYA_CD" & vbNewLine
            strSQL = strSQL & "         ,SJH_MSE_CD" & vbNewLine
            strSQL = strSQL & "         ,SJH_TRI_CD" & vbNewLine
            strSQL = strSQL & "         ,SJH_KEN_DT" & vbNewLine
            strSQL = strSQL & "         ,SJH_DEN_NO" & vbNewLine
            strSQL = strSQL & "         ,SJM_GYO_NO" & vbNewLine

            dsTemp = Nothing
            Return Me.ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTSJHM", strSQL)
        Catch ex As Exception
            ' Any exception while building or running the query is shown in full and reported as a
            ' failed load.
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Writes the fixed-length file. It walks the joined rows once, converts each needed record
    ''' kind with its ClsITZ09H converter and hands the result to LP_WriteRecords, which decides
    ''' what is written now and what stays pending in strRecord. Any exception is logged and
    ''' reported as False.
    ''' </summary>
    Private Function CreateSndFile()
        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : 出力ファイルのレコード作成（固定長形式）
        ' 返り値    : true  : 作成成功
        '             false : 作成失敗
        ' 機能説明  : 
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------

        Dim strBuffer As String
        Dim aryField() As DataRow
        Dim i As Integer
        Dim strRecord As String
        Dim strOldMixed As String
        Dim recData As structRec

        Try

            ' Select() with no filter returns all rows in the order they were loaded, which is the
            ' key order set by the query.
            aryField = dsTemp.Tables(0).Select()
            datEnd = Now
            '改行
            Select Case strIdtLine
                Case "CRLF"
                    'CRLF
                    objSwriter.NewLine = Chr(13) & Chr(10)
                Case "CR"
                    'CR
                    objSwriter.NewLine = Chr(13)
                Case "LF"
                    'LF
                    objSwriter.NewLine = Chr(10)
                Case "TAB"
                    'TAB
                    objSwriter.NewLine = Chr(9)
                Case Else
                    objSwriter.NewLine = ""
            End Select


            strRecord = String.Empty
            strBuffer = String.Empty
            ' The first record sees "YES" as the previous record's mixing flag, so it is not
            ' treated as following a record that forbids joining.
            strOldMixed = "YES"

            ' A file header is made once, from the first row. With no rows, reading aryField(0)
            ' throws and the catch returns False.
            recData = DirectCast(Me.aryCol("FH"), structRec)
            '************************************************************************
            'ファイルヘッダーの作成
            '************************************************************************

            If recData.strUsage = "YES" Then
                ' When the first row's SJH_FIL_NUM5 has a value, its SJH_FIL_CHR5 is set to "T" in
                ' dsTemp before the header is converted; the change stays in that row for every
                ' later conversion of it.
                If IsDBNull(aryField(0)("SJH_FIL_NUM5")) = False Then
                    aryField(0)("SJH_FIL_CHR5") = "T"
                End If
                ' ConvData formats the row by the FH layout and leaves the result in strBuffer,
                ' which is then passed on as the new record.
                objConfFH.ConvData(aryField(0), strBuffer)
                strRecord = LP_WriteRecords(strRecord, strBuffer, recData, strOldMixed)
                ' strOldMixed always holds the MIXEDREC value of the last record passed to
                ' LP_WriteRecords, which uses it to decide whether the next record may join the
                ' pending line.
                strOldMixed = recData.strMixedRec
            End If

            '************************************************************************
            '伝票ヘッダー情報の作成
            '************************************************************************
            Dim drHead As DataRow
            Dim strBefore_MsecCd As String
            Dim strBefore_SyaCd As String
            Dim StrBefore_TriCd As String
            Dim StrBefore_KenDt As Integer
            Dim StrBefore_DenNo As String

            ' The previous-key values start empty and 0, so the first row counts as a new slip and
            ' gets a header, and no trailer is written before it because drHead is still Nothing.
            drHead = Nothing
            strBefore_MsecCd = String.Empty
            strBefore_SyaCd = String.Empty
            StrBefore_TriCd = String.Empty
            StrBefore_KenDt = 0
            StrBefore_DenNo = String.Empty

            For i = aryField.GetLowerBound(0) To aryField.GetUpperBound(0)
                ' All five keys must match the previous row for the row to count as another line
                ' of the same slip; then only the line and line option are produced. Any
                ' difference starts a new slip.
                If strBefore_MsecCd = aryField(i)("SJH_MSE_CD") _
                     And strBefore_SyaCd = aryField(i)("SJH_SYA_CD") _
                     And StrBefore_TriCd = aryField(i)("SJH_TRI_CD") _
                     And StrBefore_KenDt = aryField(i)("SJH_KEN_DT") _
                     And StrBefore_DenNo = aryField(i)("SJH_DEN_NO") Then
                    '伝票ヘッダーの作成をスキップする
                Else

                    '************************************************************************
                    '伝票トレーラーレコードの作成
                    '************************************************************************
                    If drHead IsNot Nothing Then
                        ' The trailer for the slip that just ended is built from drHead, the last
                        ' row of that slip, before the new slip's header is written.
                        recData = DirectCast(Me.aryCol("DT"), structRec)
                        If recData.strUsage = "YES" Then
                            objConfDT.ConvData(drHead, strBuffer)
                            strRecord = LP_WriteRecords(strRecord, strBuffer, recData, strOldMixed)
                            strOldMixed = recData.strMixedRec
                        End If
                    End If

                    ' The slip header and header option are built from the first row of the new
                    ' slip, which carries the header columns of the join.
                    recData = DirectCast(Me.aryCol("DH"), structRec)
                    '************************************************************************
                    '伝票ヘッダー情報の作成
                    '************************************************************************
                    If recData.strUsage = "YES" Then
                        objConfDH.ConvData(aryField(i), strBuffer)
                        strRecord = LP_WriteRecords(strRecord, strBuffer, recData, strOldMixed)
                        strOldMixed = recData.strMixedRec
                    End If


                    recData = DirectCast(Me.aryCol("HO"), structRec)
                    '************************************************************************
                    '伝票ヘッダーオプション情報の作成
                    '************************************************************************
                    If recData.strUsage = "YES" Then
                        objConfHO.ConvData(aryField(i), strBuffer)
                        strRecord = LP_WriteRecords(strRecord, strBuffer, recData, strOldMixed)
                        strOldMixed = recData.strMixedRec
                    End If
                End If


                ' The line and line option are made for every row, whether or not it started a new
                ' slip.
                recData = DirectCast(Me.aryCol("DM"), structRec)
                '************************************************************************
                '伝票明細情報の作成
                '************************************************************************
                If recData.strUsage = "YES" Then
                    objConfDM.ConvData(aryField(i), strBuffer)
                    strRecord = LP_WriteRecords(strRecord, strBuffer, recData, strOldMixed)
                    strOldMixed = recData.strMixedRec
                End If

                recData = DirectCast(Me.aryCol("MO"), structRec)
                '************************************************************************
                '伝票明細オプション情報の作成
                '************************************************************************
                If recData.strUsage = "YES" Then
                    objConfMO.ConvData(aryField(i), strBuffer)
                    strRecord = LP_WriteRecords(strRecord, strBuffer, recData, strOldMixed)
                    strOldMixed = recData.strMixedRec
                End If

                ' These keys and drHead describe the row just handled; the next iteration compares
                ' against them, and drHead supplies the trailer's data when the slip changes.
                strBefore_MsecCd = aryField(i)("SJH_MSE_CD")
                strBefore_SyaCd = aryField(i)("SJH_SYA_CD")
                StrBefore_TriCd = aryField(i)("SJH_TRI_CD")
                StrBefore_KenDt = aryField(i)("SJH_KEN_DT")
                StrBefore_DenNo = aryField(i)("SJH_DEN_NO")
                drHead = aryField(i)
            Next

            ' The last slip's trailer and the file trailer are both built from the final row.
            ' Neither is written inside the loop, so they always come after the last line record.
            recData = DirectCast(Me.aryCol("DT"), structRec)
            '************************************************************************
            '伝票トレーラーレコードの作成
            '************************************************************************
            If recData.strUsage = "YES" Then
                objConfDT.ConvData(aryField(aryField.GetUpperBound(0)), strBuffer)
                strRecord = LP_WriteRecords(strRecord, strBuffer, recData, strOldMixed)
                strOldMixed = recData.strMixedRec
            End If
            recData = DirectCast(Me.aryCol("FT"), structRec)
            '************************************************************************
            'ファイルトレーラーレコードの作成
            '************************************************************************
            If recData.strUsage = "YES" Then
                objConfFT.ConvData(aryField(aryField.GetUpperBound(0)), strBuffer)
                strRecord = LP_WriteRecords(strRecord, strBuffer, recData, strOldMixed)
                strOldMixed = recData.strMixedRec
            End If

            ' Whatever LP_WriteRecords still holds pending is padded and written as the final
            ' line; a buffer of only spaces is not written.
            If Trim(strRecord) <> String.Empty Then
                strRecord = ITZ99Z.p_ITZ09A.RPadB(strRecord, intBaseLen)
                objSwriter.WriteLine(strRecord)
            End If

            objSwriter.Close()
            Return True

        Catch ex As Exception
            ' Failures are logged under this method's name with only the exception message, and
            ' False is returned; the writer may be left open, and Button_Click closes it.
            Call ITZ99Z.WriteLog(MyBase.Text, "CreateSndFile", ex.Message)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Takes the pending line text (strOld), the new formatted record (strNew), the new record's
    ''' layout and the previous record's MIXEDREC value. It writes any full lines and returns the
    ''' text that stays pending for the next call. MIXEDREC says whether the new record may share a
    ''' line with others, and MULTIREC whether it may share one when mixing is otherwise forbidden;
    ''' lengths are measured with LenB against intBaseLen.
    ''' </summary>
    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, _
                                         ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : レコードの作成処理
        ' 返り値    : 作成したレコードの文字列
        ' 機能説明  : パラメータで渡されたレコード定義情報に従ってレコードの作成を行う
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------

        Dim i As Integer

        If paraStruct.strMixedRec = "YES" Then
            '前回レコードとの混在が許される場合
            If strOldMixed = "NO" Then
                'ただし、前回レコードの最後に必ず改行する書式で作成済みは別
                If strOld <> String.Empty Then
                    '既に作成済みのレコードがある時は、埋め草処理を行った後ファイルに
                    '書き込みを行う
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    ' The previous record forbade sharing, so its pending text goes out alone. For
                    ' example, a 50-byte pending header with base 128 is padded to 128 and
                    ' written, and the new record becomes the only pending text.
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If

                '今回のレコードを作成する
                strOld = strOld & strNew

                Return strOld
            End If

            '複数レコード作成を行う場合は、基本データ長を超えない場合
            '今回レコードの作成を行う
            i = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)

            ' The combined length is taken with LenB against intBaseLen. Examples with BASELEN
            ' 128: pending 64 plus new 32 gives 96, which stays pending. Pending 64 plus new 64
            ' gives 128, which is appended, padded and written at once, and the buffer comes back
            ' empty. Pending 100 plus new 40 gives 140, so the 100 is padded to 128 and written,
            ' and the new record is returned as the pending buffer. When nothing is pending and
            ' the record alone reaches 128, control falls through to the MULTIREC handling below.
            If i > intBaseLen Then
                'まだ書き込みのある場合は、今回作成分はラインが異なるため、
                '書き込みを優先するのでには書き込み作成済みファイルへ書き込み
                If strOld <> String.Empty Then
                    '既に作成済みのレコードがある時は、埋め草処理を行った後ファイルに
                    '書き込みを行う
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = strNew
                    Return strOld
                End If

            ElseIf i = intBaseLen Then
                'ちょうどの場合は既存作成済みに今回ぶんを加え作成済みとし、
                '書き込みを行う
                If strOld <> String.Empty Then
                    '既に作成済みのレコードがある時は、埋め草処理を行った後ファイルに
                    '書き込みを行う
                    strOld = strOld & strNew
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty

                    Return strOld
                End If
            Else
                'きてないとき、作成済みに今回を加える
                strOld = strOld & strNew

                Return strOld
            End If
            '既存作成済みがない時は複数レコード作成可に従い、処理を進む

            If paraStruct.strMultiRec = "YES" Then
                '前回レコードの作成がある場合は、書き込みは必須
                If strOldMixed = "NO" Then
                    '作成済みがあるときは書き込みを行い作成済みのクリア後作成処理を行う
                    If strOld <> String.Empty Then
                        '前回作成分を書き込む
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty

                        Return strOld
                    End If
                    strOld = strOld & strNew
                Else

                    i = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                    If i > intBaseLen Then
                        '作成済みがあるときは書き込みを行い作成済みのクリア後作成処理を行う
                        If strOld <> String.Empty Then
                            '前回作成分を書き込む
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = strNew

                            Return strOld
                        End If
                    ElseIf i = intBaseLen Then
                        'ちょうどの場合は既存作成済みに今回ぶんを加え作成済みとし、
                        '書き込みを行う
                        If strOld <> String.Empty Then
                            '既に作成済みのレコードがある時は、埋め草処理を行った後ファイルに
                            '書き込みを行う
                            strOld = strOld & strNew
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty

                            Return strOld
                        End If
                    Else
                        'きてないとき、作成済みに今回を加える
                        strOld = strOld & strNew

                        Return strOld
                    End If
                End If
            End If
            ' Reached only when nothing was pending and the new record alone is at least
            ' intBaseLen bytes; it is written through RPadB on its own line and an empty buffer is
            ' returned at the end.
            If strOld = String.Empty Then objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
        Else
            '混在がゆるされない場合
            'レコード長を確認し、長ければ書き込みを行う
            'それ以外であれば書き込み作成後書き込み
            If paraStruct.strMultiRec = "YES" Then
                ' With mixing forbidden but MULTIREC YES, records of this kind may still share a
                ' line up to the base length. With base 128, pending 60 plus new 60 stays pending
                ' at 120; pending 60 plus new 68 reaches 128 and is written at once; pending 100
                ' plus new 40 writes the 100 padded and keeps the 40 pending.
                i = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)

                If i > intBaseLen Then
                    '作成済みがあるときは書き込みを行い作成済みのクリア後作成処理を行う
                    If strOld <> String.Empty Then
                        '前回作成分を書き込む
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = strNew

                        Return strOld
                    End If
                    ' Nothing was pending and the record alone is longer than the base, so it is
                    ' written on its own line through RPadB and the empty buffer is returned
                    ' below.
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                ElseIf i = intBaseLen Then
                    'ちょうどの場合は既存作成済みに今回ぶんを加え作成済みとし、
                    '書き込みを行う
                    If strOld <> String.Empty Then
                        '既に作成済みのレコードがある時は、埋め草処理を行った後ファイルに
                        '書き込みを行う
                        strOld = strOld & strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty

                        Return strOld
                    End If
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                Else
                    'きてないとき、作成済みに今回を加える
                    strOld = strOld & strNew

                    Return strOld
                End If

                Return strOld
            End If

            '複数レコード作成不可の場合
            If strOld <> String.Empty Then
                '既に作成済みのレコードがある時は、埋め草処理を行った後ファイルに
                '書き込みを行う
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                ' With mixing forbidden and MULTIREC not YES, each record gets its own line:
                ' pending text is written first, then the new record is padded and written. For
                ' example, pending 40 bytes and new 60 bytes with base 128 give two lines of 128
                ' bytes.
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
            End If
            strOld = strOld & strNew
            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
            objSwriter.WriteLine(strOld)
            strOld = String.Empty
        End If

        Return strOld
    End Function


    ''' <summary>
    ''' Loads the layout table named by strID and turns it into file-level settings and one
    ''' structRec per record kind in aryCol. Then it creates and loads the seven converters.
    ''' FIXED-only checks read the form field strFormat. Every failure ends at EXIT_PROC and returns
    ''' False, mostly after showing a message; a missing KEY3 returns False without one.
    ''' </summary>
    Private Function LP_GetConfigInfo(ByVal strID As String, ByVal strFMT As String)
        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : 設定ファイルの読込および、ファイルIO用構造体へのデータセット
        ' 返り値    : True 設定ファイル読込OK
        '             FALSE  設定ファイル読込NG
        ' 機能説明  : 
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------
        Dim blnRet As Boolean
        Dim i As Integer
        Dim aryRecDef() As DataRow
        Dim dtConfig As DataTable
        Dim strKey As String
        Dim recData As structRec
        Dim intCnt As Integer

        aryCol = Nothing

        aryCol = New SortedList

        'ファイル構成情報の取得
        If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", strID) Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", Me.Text)
            blnRet = False
            GoTo EXIT_PROC
        End If

        'レコード数のチェック
        dtConfig = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strID)
        ' Sorting by KEY1 then KEY2 puts all rows of one record kind next to each other, which the
        ' grouping loop below needs. A VALUE row of FILE kind has no KEY3 and is handled apart
        ' from the groups.
        aryRecDef = dtConfig.Select("", "KEY1 ASC,KEY2 ASC")

        ' An empty array has upper bound -1 and a single row has 0, so any layout with fewer than
        ' two rows is rejected.
        If aryRecDef.GetUpperBound(0) <= 0 Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", Me.Text)
            blnRet = False
            GoTo EXIT_PROC
        End If

        strKey = String.Empty
        ' The file-level values are form fields that outlive one export, so they are reset here
        ' before this layout is read.
        intBaseLen = 0
        intIdtPos = 0
        intIdtLen = 0
        strIdtLine = String.Empty
        intCnt = 0

        ' Defaults for a new record kind: MULTIREC and MIXEDREC count as NO unless the layout sets
        ' them, while an empty IDENT or USAGE is later treated as missing.
        recData = Nothing
        recData.strIdent = String.Empty
        recData.strUsage = String.Empty
        recData.strMultiRec = "NO"
        recData.strMixedRec = "NO"
        recData.intRecLen = 0
        recData.strRecID = String.Empty

        For i = aryRecDef.GetLowerBound(0) To aryRecDef.GetUpperBound(0)
            '必須項目のエラーチェック
            If IsDBNull(aryRecDef(i)("KUBUN")) Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", Me.Text)
                blnRet = False
                GoTo EXIT_PROC
            End If
            If IsDBNull(aryRecDef(i)("KEY1")) Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", Me.Text)
                blnRet = False
                GoTo EXIT_PROC
            End If
            If IsDBNull(aryRecDef(i)("KEY2")) Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", Me.Text)
                blnRet = False
                GoTo EXIT_PROC
            End If
            If aryRecDef(i)("KEY1") = "FILE" Then
                'ファイル基本構成
                Select Case aryRecDef(i)("KEY2")
                    ' VALUE is assigned to the Integer fields by implicit conversion, so BASELEN,
                    ' IDTPOS and IDTLEN must hold numbers.
                    Case "BASELEN"
                        '基本レコード長
                        intBaseLen = aryRecDef(i)("VALUE")
                    Case "IDTPOS"
                        '識別子位置
                        intIdtPos = aryRecDef(i)("VALUE")
                    Case "IDTLEN"
                        '識別子項目長
                        intIdtLen = aryRecDef(i)("VALUE")
                    Case "IDTLINE"
                        '識別子の後の動作
                        strIdtLine = aryRecDef(i)("VALUE")
                End Select
            Else
                If IsDBNull(aryRecDef(i)("KEY3")) Then
                    blnRet = False
                    GoTo EXIT_PROC
                End If

                'レコード構成定義情報
                '前項目定義を行ったもの？
                If strKey = String.Empty Then strKey = CType(aryRecDef(i)("KEY2"), String)

                ' A change of KEY2 means the previous kind is complete, so it is checked and
                ' stored. For example, after rows DH/IDENT, DH/USAGE and DH/RECLEN, the first DM
                ' row triggers the check of DH and its entry under "DH".
                If aryRecDef(i)("KEY2") <> strKey Then
                    '前レコード情報は保障されている？
                    If recData.strUsage = String.Empty Then
                        '利用有無設定エラー
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
                        blnRet = False
                        GoTo EXIT_PROC
                    Else
                        If recData.strUsage = "YES" Then
                            '必須項目のエラーチェック
                            If recData.strIdent = String.Empty Then
                                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                                blnRet = False
                                GoTo EXIT_PROC
                            Else
                                ' The record length is checked only for FIXED output; CSV layouts
                                ' may leave it 0.
                                If strFormat = "FIXED" And recData.intRecLen = 0 Then
                                    '利用有無上、必須な物のうち必須項目を満たさないものはいETCを返す
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                                    blnRet = False
                                    GoTo EXIT_PROC
                                End If
                            End If
                        End If

                        ' SortedList.Add throws when the key is already present, so each record ID
                        ' has to appear as one contiguous group in the sorted layout.
                        aryCol.Add(recData.strRecID, recData)
                        intCnt = intCnt + 1
                    End If
                    recData = Nothing
                    recData = Nothing
                    recData.strIdent = String.Empty
                    recData.strUsage = String.Empty
                    recData.strMultiRec = "NO"
                    recData.strMixedRec = "NO"
                    recData.intRecLen = 0
                    recData.strRecID = String.Empty

                    strKey = CType(aryRecDef(i)("KEY2"), String)
                End If

                ' Every row of a group writes its KEY2 here, so the stored ID matches the group
                ' even for its first row.
                recData.strRecID = aryRecDef(i)("KEY2")

                Select Case aryRecDef(i)("KEY3")
                    Case "IDENT"
                        '識別子
                        If IsDBNull(aryRecDef(i)("VALUE")) Then
                            recData.strIdent = String.Empty
                        Else
                            recData.strIdent = aryRecDef(i)("VALUE")
                        End If
                    Case "USAGE"
                        '利用有無
                        If IsDBNull(aryRecDef(i)("VALUE")) Then
                            recData.strUsage = String.Empty
                        Else
                            recData.strUsage = aryRecDef(i)("VALUE")
                        End If
                    Case "MULTIREC"
                        '複数レコード作成可否
                        If Not IsDBNull(aryRecDef(i)("VALUE")) Then
                            recData.strMultiRec = aryRecDef(i)("VALUE")
                        End If
                    Case "MIXEDREC"
                        '混在の許可
                        If Not IsDBNull(aryRecDef(i)("VALUE")) Then
                            recData.strMixedRec = aryRecDef(i)("VALUE")
                        End If
                    Case "RECLEN"
                        'レコード長
                        If strFormat = "FIXED" And Not IsNumeric(aryRecDef(i)("VALUE")) Then
                            recData.intRecLen = 0
                        Else
                            recData.intRecLen = aryRecDef(i)("VALUE")
                        End If
                End Select
            End If
        Next
        '最後のレコード
        If recData.strUsage = String.Empty Then
            '利用有無設定エラー
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
            blnRet = False
            GoTo EXIT_PROC
        Else
            If recData.strUsage = "YES" Then
                '必須項目のエラーチェック
                If recData.strIdent = String.Empty Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                    blnRet = False
                    GoTo EXIT_PROC
                Else
                    If strFormat = "FIXED" And recData.intRecLen = 0 Then
                        '利用有無上、必須な物のうち必須項目を満たさないものはいETCを返す
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                        blnRet = False
                        GoTo EXIT_PROC
                    End If
                End If
            End If

            aryCol.Add(recData.strRecID, recData)
            intCnt = intCnt + 1
        End If

        '後設定チェック(ファイル情報)
        If strFormat = "FIXED" And intBaseLen = 0 Then
            '利用有無上、必須な物のうち必須項目を満たさないものはいETCを返す
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", Me.Text)
            blnRet = False
            GoTo EXIT_PROC
        End If

        If intIdtPos = 0 Then
            '利用有無上、必須な物のうち必須項目を満たさないものはいETCを返す
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", Me.Text)
            blnRet = False
            GoTo EXIT_PROC
        End If

        If strFormat = "FIXED" And intIdtLen = 0 Then
            '利用有無上、必須な物のうち必須項目を満たさないものはいETCを返す
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", Me.Text)
            blnRet = False
            GoTo EXIT_PROC
        End If

        'ファイル構成情報を元にIOクラスのインスタンス化
        'ファイルレイアウト構成定義
        recData = Nothing

        If aryCol.Count = 0 Then
            '利用有無上、必須な物のうち必須項目を満たさないものはいETCを返す
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", Me.Text)
            blnRet = False
            GoTo EXIT_PROC
        End If

        'レコード定義クラスのインスタンス化
        If rdoCSV.Checked Then
            objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLFH")
            objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLDH")
            objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLHO")
            objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLDM")
            objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLMO")
            objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLDT")
            objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLFT")
        Else
            objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLFH")
            objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLDH")
            objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLHO")
            objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLDM")
            objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLMO")
            objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLDT")
            objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLFT")
        End If


        ' Only kinds marked USAGE YES load their converter's definition; a kind missing from
        ' aryCol comes back as an empty structRec and is skipped, matching how the export methods
        ' skip it.
        recData = DirectCast(Me.aryCol("FH"), structRec)

        If recData.strUsage = "YES" Then
            If Not objConfFH.GetRecordInf() Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", Me.Text)
                blnRet = False
                GoTo EXIT_PROC
            End If
        End If

        recData = DirectCast(Me.aryCol("DH"), structRec)

        If recData.strUsage = "YES" Then
            If Not objConfDH.GetRecordInf() Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", Me.Text)
                blnRet = False
                GoTo EXIT_PROC
            End If
        End If

        recData = DirectCast(Me.aryCol("HO"), structRec)

        If recData.strUsage = "YES" Then
            If Not objConfHO.GetRecordInf() Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", Me.Text)
                blnRet = False
                GoTo EXIT_PROC
            End If
        End If

        recData = DirectCast(Me.aryCol("DM"), structRec)

        If recData.strUsage = "YES" Then
            If Not objConfDM.GetRecordInf() Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", Me.Text)
                blnRet = False
                GoTo EXIT_PROC
            End If
        End If


        recData = DirectCast(Me.aryCol("MO"), structRec)

        If recData.strUsage = "YES" Then
            If Not objConfMO.GetRecordInf() Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", Me.Text)
                blnRet = False
                GoTo EXIT_PROC
            End If
        End If

        recData = DirectCast(Me.aryCol("DT"), structRec)

        If recData.strUsage = "YES" Then
            If Not objConfDT.GetRecordInf() Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", Me.Text)
                blnRet = False
                GoTo EXIT_PROC
            End If
        End If


        recData = DirectCast(Me.aryCol("FT"), structRec)

        If recData.strUsage = "YES" Then
            If Not objConfFT.GetRecordInf() Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", Me.Text)
                blnRet = False
                GoTo EXIT_PROC
            End If
        End If

        blnRet = True

' On failure all seven converters are cleared, so none are left from a partly built layout; aryCol
' keeps whatever had been added before the failure.
EXIT_PROC:
        If Not blnRet Then
            objConfFH = Nothing
            objConfDH = Nothing
            objConfHO = Nothing
            objConfDM = Nothing
            objConfMO = Nothing
            objConfDT = Nothing
            objConfFT = Nothing
        End If

        Return blnRet
    End Function


    ''' <summary>
    ''' Opens the file dialog in the WKPATH folder from the system conf, or in c:\ when that entry
    ''' is missing. The chosen name only goes into txtpath; the file is opened later, on submit.
    ''' </summary>
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkpath.Click
        Dim strWKPath As String
        Dim aryConfInfo() As DataRow
        '------------------------------------------------------------------------------------------------------------------------------
        ' クラス    : LinkLabel_Click
        ' 機能      : リンクラベルクリックイベント
        ' 返り値    : なし
        ' 機能説明  : setup.ofwで定義あり／なしでように対処
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------

        With Me.ITZ99Z.p_ITZ09E
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), aryConfInfo) Then
                strWKPath = aryConfInfo(0)("VALUE")
            Else
                strWKPath = "c:\"
            End If
        End With

        Me.ctlDlg.InitialDirectory = ITZ99Z.Combine(strWKPath, String.Empty)
        Me.ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' Filter index 2 selects the second entry, all files, so the dialog lists every file by
        ' default.
        Me.ctlDlg.FilterIndex = 2
        Me.ctlDlg.RestoreDirectory = True

        If Me.ctlDlg.ShowDialog() = DialogResult.OK Then
            Me.txtpath.Text = Me.ctlDlg.FileName
        End If
    End Sub


    ''' <summary>
    ''' Same steps as LinkLabel_Click: start folder from WKPATH or c:\, all-files filter, chosen
    ''' name copied into txtpath.
    ''' </summary>
    Private Sub lnkpath_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim strWKPath As String
        Dim aryConfInfo() As DataRow
        '------------------------------------------------------------------------------------------------------------------------------
        ' クラス    : lnkpath_LinkClicked
        ' 機能      : リンククリックイベント
        ' 返り値    : なし
        ' 機能説明  : setup.ofwで定義あり／なしでように対処
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------

        With Me.ITZ99Z.p_ITZ09E
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), aryConfInfo) Then
                strWKPath = aryConfInfo(0)("VALUE")
            Else
                strWKPath = "c:\"
            End If
        End With

        Me.ctlDlg.InitialDirectory = ITZ99Z.Combine(strWKPath, String.Empty)
        Me.ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        Me.ctlDlg.FilterIndex = 2
        Me.ctlDlg.RestoreDirectory = True

        If Me.ctlDlg.ShowDialog() = DialogResult.OK Then
            Me.txtpath.Text = Me.ctlDlg.FileName
        End If

    End Sub

    ''' <summary>
    ''' Writes the CSV file with the same row walk as CreateSndFile: file header from the first row,
    ''' header and header option on each new slip, line and line option on every row, trailers from
    ''' the last row of each slip, and a file trailer. Each converted record goes out with its own
    ''' WriteLine, with no packing. Exceptions are logged and give False.
    ''' </summary>
    Private Function CreateSndFileCSV()
        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : 出力ファイルのレコード作成（ＣＳＶ形式）
        ' 返り値    : true  : 作成成功
        '             false : 作成失敗
        ' 機能説明  : 
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------

        Dim strBuffer As String
        Dim aryField() As DataRow
        Dim i As Integer
        Dim recData As structRec


        Try

            ' Rows come back in query order. With no rows, reading aryField(0) or the last element
            ' throws and the catch returns False.
            aryField = dsTemp.Tables(0).Select()
            datEnd = Now

            '改行
            Select Case strIdtLine
                Case "CRLF"
                    'CRLF
                    objSwriter.NewLine = Chr(13) & Chr(10)
                Case "CR"
                    'CR
                    objSwriter.NewLine = Chr(13)
                Case "LF"
                    'LF
                    objSwriter.NewLine = Chr(10)
                Case "TAB"
                    'TAB
                    objSwriter.NewLine = Chr(9)
                Case Else
                    objSwriter.NewLine = ""
            End Select

            '************************************************************************
            'ヘッダ情報部の作成
            '************************************************************************

            strBuffer = String.Empty

            recData = DirectCast(Me.aryCol("FH"), structRec)
            '************************************************************************
            'ファイルヘッダーの作成
            '************************************************************************


            If recData.strUsage = "YES" Then
                ' ConvDataCSV leaves the formatted CSV line in strBuffer, which is written as one
                ' output line.
                objConfFH.ConvDataCSV(aryField(0), strBuffer)
                objSwriter.WriteLine(strBuffer)
            End If

            '************************************************************************
            '伝票ヘッダー情報の作成
            '************************************************************************
            Dim drHead As DataRow
            Dim strBefore_MsecCd As String
            Dim strBefore_SyaCd As String
            Dim StrBefore_TriCd As String
            Dim StrBefore_KenDt As Integer
            Dim StrBefore_DenNo As String

            drHead = Nothing
            strBefore_MsecCd = String.Empty
            strBefore_SyaCd = String.Empty
            StrBefore_TriCd = String.Empty
            StrBefore_KenDt = 0
            StrBefore_DenNo = String.Empty

            For i = aryField.GetLowerBound(0) To aryField.GetUpperBound(0)
                If IsDBNull(aryField(0)("SJH_FIL_NUM5")) = False Then
                    aryField(0)("SJH_FIL_CHR5") = "T"
                End If


                ' The same five-key comparison as in CreateSndFile decides whether a row starts a
                ' new slip.
                If strBefore_MsecCd = aryField(i)("SJH_MSE_CD") _
                     And strBefore_SyaCd = aryField(i)("SJH_SYA_CD") _
                     And StrBefore_TriCd = aryField(i)("SJH_TRI_CD") _
                     And StrBefore_KenDt = aryField(i)("SJH_KEN_DT") _
                     And StrBefore_DenNo = aryField(i)("SJH_DEN_NO") Then
                    '伝票ヘッダーの作成をスキップする
                Else

                    '************************************************************************
                    '伝票トレーラーレコードの作成
                    '************************************************************************
                    If Not IsNothing(drHead) Then
                        ' The previous slip's trailer is written from drHead, its last row, before
                        ' the next slip's header.
                        recData = DirectCast(Me.aryCol("DT"), structRec)

                        If recData.strUsage = "YES" Then
                            objConfDT.ConvDataCSV(drHead, strBuffer)
                            objSwriter.WriteLine(strBuffer)
                        End If
                    End If

                    '************************************************************************
                    '伝票ヘッダー情報の作成
                    '************************************************************************
                    recData = DirectCast(Me.aryCol("DH"), structRec)
                    If recData.strUsage = "YES" Then
                        objConfDH.ConvDataCSV(aryField(i), strBuffer)
                        objSwriter.WriteLine(strBuffer)
                    End If
                    '************************************************************************
                    '伝票ヘッダーオプション情報の作成
                    '************************************************************************
                    recData = DirectCast(Me.aryCol("HO"), structRec)
                    If recData.strUsage = "YES" Then
                        objConfHO.ConvDataCSV(aryField(i), strBuffer)
                        objSwriter.WriteLine(strBuffer)
                    End If
                End If

                '************************************************************************
                '伝票明細情報の作成
                '************************************************************************
                recData = DirectCast(Me.aryCol("DM"), structRec)
                If recData.strUsage = "YES" Then
                    objConfDM.ConvDataCSV(aryField(i), strBuffer)
                    objSwriter.WriteLine(strBuffer)
                End If
                '************************************************************************
                '伝票明細オプション情報の作成
                '************************************************************************
                recData = DirectCast(Me.aryCol("MO"), structRec)
                If recData.strUsage = "YES" Then
                    objConfMO.ConvDataCSV(aryField(i), strBuffer)
                    objSwriter.WriteLine(strBuffer)
                End If

                ' The keys and drHead of this row are kept for comparison with the next one.
                strBefore_MsecCd = aryField(i)("SJH_MSE_CD")
                strBefore_SyaCd = aryField(i)("SJH_SYA_CD")
                StrBefore_TriCd = aryField(i)("SJH_TRI_CD")
                StrBefore_KenDt = aryField(i)("SJH_KEN_DT")
                StrBefore_DenNo = aryField(i)("SJH_DEN_NO")
                drHead = aryField(i)
            Next

            '************************************************************************
            '伝票トレーラー情報の作成
            '************************************************************************
            recData = DirectCast(Me.aryCol("DT"), structRec)
            If recData.strUsage = "YES" Then
                ' The last slip's trailer and the file trailer both come from the final row, after
                ' all line records.
                objConfDT.ConvDataCSV(aryField(aryField.GetUpperBound(0)), strBuffer)
                objSwriter.WriteLine(strBuffer)
            End If



            '************************************************************************
            'ファイルトレーラーレコードの作成
            '************************************************************************
            recData = DirectCast(Me.aryCol("FT"), structRec)

            If recData.strUsage = "YES" Then
                objConfFT.ConvDataCSV(aryField(aryField.GetUpperBound(0)), strBuffer)
                objSwriter.WriteLine(strBuffer)
            End If

            'ファイルのクローズ
            objSwriter.Close()


            Return True

        Catch ex As Exception
            ' Failures are logged under the name CreateSndFile with the exception message only, so
            ' log entries do not show which format failed.
            Call ITZ99Z.WriteLog(MyBase.Text, "CreateSndFile", ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Clears the error state of every control that Button_Click can mark, so a control added to
    ''' those checks must also be added here.
    ''' </summary>
    Private Sub LPsubReleaseAllError()
        '------------------------------------------------------------------------------------------------------------------------------
        ' 機能      : コントロール（すべてエラー）のクリア
        ' 返り値    : なし
        ' 機能説明  : 入力画面に属するコントロールでエラーが発生しているものをクリアする
        ' 備考      : 
        '------------------------------------------------------------------------------------------------------------------------------

        'すべてのコントロールのエラーをクリア
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJushinFROM)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJushinTO)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJushin)
    End Sub
End Class

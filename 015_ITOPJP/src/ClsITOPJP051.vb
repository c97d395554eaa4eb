' Exports ITTSKH rows, left-joined to ITTSKM, for the current chain and vendor codes to a
' Shift_JIS text file in either fixed-length or CSV layout. On load, the form fills the
' billing-month and delivery-date combos with distinct ITTSKH values. Button_Click validates the
' inputs and opens objSwriter, then calls the remaining steps in order. LP_DataCheckProc builds
' the shared filter strSQLWhere and counts matching rows, and LP_CreateDataSet reuses that filter
' to fill dsTemp. LP_GetConfigInfo loads the record layout into aryCol, the file settings and
' seven converters, and CreateSndFile or CreateSndFileCSV then walks the rows writing file header,
' per-group header, detail and trailer records. Because each step depends on the state the
' previous one set, the call order must be kept.
Imports System.IO
Imports ITZP
Imports ITOP
Public Class ClsITOPJP051

    Private ITZ99Z As ClsITZ99Z
    Private ITO99Z As ClsITO99Z
    Private ITOPJP098 As ClsITOPJP098
    ''' <summary>
    ''' Filled by LP_CreateDataSet. Both writers read its first table and overwrite SKH_SKY_DT and
    ''' SKH_NTS_CD in those rows while walking them.
    ''' </summary>
    Private dsTemp As DataSet
    Private datSyori As String
    Private datEnd As Date
    ''' <summary>
    ''' Together with MyClsSubID, this is passed as the key to GetConfFile in OnLoad and to
    ''' DropConfData in OnClosed, so both constructors must set the same values.
    ''' </summary>
    Private MyClsID As String
    Private MyClsSubID As String
    Private Const Zenten As String = "全店"
    ''' <summary>
    ''' Joins the From and To texts in the range error message built in Button_Click.
    ''' </summary>
    Private Const Kara As String = "～"
    Private Const MyFileID As String = "SK"

    ''' <summary>
    ''' Holds extra WHERE clauses, each starting with " AND" and ending with a line break.
    ''' LP_DataCheckProc rebuilds it, and LP_CreateDataSet appends it unchanged, so the count check
    ''' and the exported rows use the same filter.
    ''' </summary>
    Private strSQLWhere As String
    ''' <summary>
    ''' Each of the seven converters handles one record kind: FH, DH, HO, DM, MO, DT or FT.
    ''' LP_GetConfigInfo creates them from the CSV or fixed-length definitions and sets all of them
    ''' to Nothing when it returns False.
    ''' </summary>
    Private objConfFH As ClsITZ09H
    Private objConfDH As ClsITZ09H
    Private objConfHO As ClsITZ09H
    Private objConfDM As ClsITZ09H
    Private objConfMO As ClsITZ09H
    Private objConfDT As ClsITZ09H
    Private objConfFT As ClsITZ09H
    Private strFileName As String
    ''' <summary>
    ''' Width of one fixed-length output line, in the units returned by LenB, read from the
    ''' FILE/BASELEN config row. LP_WriteRecords and CreateSndFile pad every written line to this
    ''' width with RPadB.
    ''' </summary>
    Private intBaseLen As Integer
    Private intIdtLen As Integer
    ''' <summary>
    ''' Set by Button_Click just before LP_GetConfigInfo. Button_Click also uses it afterwards to
    ''' drop the loaded config table.
    ''' </summary>
    Private strFileID As String   '// Ｆ＝File
    ''' <summary>
    ''' LP_GetConfigInfo tests this field rather than its strFMT parameter for the FIXED-only
    ''' checks, so it must be assigned before that call.
    ''' </summary>
    Private strFormat As String   '// Ｆ＝Format(FIXED,CSV...)
    Private intIdtPos As Integer
    ''' <summary>
    ''' Chooses the writer's NewLine: CRLF, CR, LF or TAB. Any other value, including an unset one,
    ''' makes WriteLine add no separator at all.
    ''' </summary>
    Private strIdtLine As String
    Private Const c_strSep As String = ":"
    ''' <summary>
    ''' Opened in Button_Click before any data is read. Both writers close it on success, and
    ''' Button_Click closes it again at the end.
    ''' </summary>
    Private objSwriter As System.IO.StreamWriter
    ''' <summary>
    ''' Maps a record ID (the KEY2 of the config rows) to its structRec. A key that is absent
    ''' returns Nothing, which CType turns into a default structRec whose strUsage is not "YES", so
    ''' an undefined record kind is simply never written.
    ''' </summary>
    Private aryCol As SortedList

    ''' <summary>
    ''' Definition of one record kind built from config rows. strUsage must be "YES" for the kind to
    ''' be written, strMultiRec and strMixedRec default to "NO" and drive line packing in
    ''' LP_WriteRecords, and intRecLen is only checked to be non-zero for FIXED output.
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
    ''' ClsITOPJP051のインスタンスを作成します
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()
        ' Sets only the config keys. The objects used by OnLoad and by the buttons are assigned
        ' only by the two-argument constructor.
        MyBase.New()

        MyClsID = "ITOPJP"
        MyClsSubID = "ITOPJP05"
        'この呼び出しは、Windows フォーム
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub


    ''' <summary>
    ''' ClsITOPJP051のインスタンスを作成します
    ''' </summary>
    ''' <param name="paraITZ99Z">ITZ99Zクラス</param>
    ''' <remarks>
    ''' </remarks>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITO99Z As ClsITO99Z)
        ' Stores the shared objects that every handler below reaches through, including the
        ' database helpers and message boxes.
        MyBase.New()
        MyClsID = "ITOPJP"
        MyClsSubID = "ITOPJP05"
        'この呼び出しは、Windows フォーム
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPJP098 = New ClsITOPJP098()
    End Sub

#Region "フォーム関数"
    ''' <summary>
    ''' 開始処理
    ''' </summary>
    ''' <remarks>
    ''' フォーム起動時に最初に実行されます
    ''' </remarks>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        '実行時引数によりメニュ－セキュリティコンフィグ情報を取得する
        If ITZ99Z.p_ITZ09E.GetConfFile(MyClsID, MyClsSubID, MyClsSubID) = True Then
            ' Form properties, combo filling and the start-history entry happen only when the
            ' module config loads. If it fails, the form shows without any of them.
            ITZ99Z.p_ITZ09E.SetFrmProp(MyBase.Name, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(MyClsSubID))
            '表示ステータス設定制御
            Call LP_SetDisplayStatus()
            Call LPblnSetcbobox()
            Me.Refresh()
            ''操作履歴開始コール
            ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

        End If
    End Sub

    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        Dim intIdx As Integer
        ' Only button index 0 does anything, and it closes the form. Any other index is ignored.
        intIdx = ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        'クリックされたボタンに応じた処理の実行
        Select Case intIdx
            Case 0 '閉じる
                MyBase.Close()
            Case Else
        End Select
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        ' Releases the config loaded in OnLoad under the same three keys, then logs the end entry.
        ' This runs whether or not OnLoad's GetConfFile succeeded.
        ITZ99Z.p_ITZ09E.DropConfData(MyClsID, MyClsSubID, MyClsSubID)
        '操作履歴終了コール
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub
    ''' <summary>
    ''' 各項目の表示制御
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub LP_SetDisplayStatus()
        ctlToolBar.Visible = False
    End Sub

    Private Sub LPblnSetcbobox()
        Call LPblnSetcbo()
    End Sub
    ''' <summary>
    ''' Runs three queries against ITTSKH for the current chain and vendor, excluding rows whose
    ''' SKH_DEL_F is not 0. The SQL text uses MID and the &amp; operator, so the database must
    ''' accept those functions. Dates are stored as digit strings and shown with slashes inserted.
    ''' </summary>
    Private Sub LPblnSetcbo()
        Dim strSelect As String

        strSelect = ""
        ' Takes characters 1–4 and 5–6 of SKH_SKY_DT to show the billing month as yyyy/mm, newest
        ' first.
        strSelect &= " SELECT DISTINCT MID(ITTSKH.SKH_SKY_DT,1,4) & '/' &  MID(ITTSKH.SKH_SKY_DT,5,2)" & vbCrLf
        strSelect &= " FROM ITTSKH " & vbCrLf
        ' Single quotes in the codes are doubled so the literal stays well-formed.
        strSelect &= " WHERE ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSelect &= " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSelect &= " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
        strSelect &= " ORDER BY MID(ITTSKH.SKH_SKY_DT,1,4) & '/' &  MID(ITTSKH.SKH_SKY_DT,5,2) DESC "
        Dim objItems() As Object = Nothing
        ' GetCboString fills objItems by reference. The same array variable is reused for each of
        ' the later queries.
        ITO99Z.p_ITZ09G.GetCboString(objItems, 0, strSelect, True)
        ' The date combos are filled only when at least one billing month exists. Otherwise all
        ' three combos keep whatever items they already had.
        If objItems.GetLength(0) <> 0 Then
            CboSkyDT.Items.Clear()
            CboSkyDT.Items.AddRange(objItems.Clone())
            strSelect = ""
            ' Characters 1–4, 5–6 and 7–8 of SKH_TNH_DT are shown as yyyy/mm/dd. Button_Click and
            ' LP_DataCheckProc later read them back by position.
            strSelect &= " SELECT DISTINCT MID(ITTSKH.SKH_TNH_DT,1,4) & '/' &  MID(ITTSKH.SKH_TNH_DT,5,2) & '/' &  MID(ITTSKH.SKH_TNH_DT,7,2)" & vbCrLf
            strSelect &= " FROM ITTSKH " & vbCrLf
            strSelect &= " WHERE ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSelect &= " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strSelect &= " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
            strSelect &= " ORDER BY MID(ITTSKH.SKH_TNH_DT,1,4) & '/' &  MID(ITTSKH.SKH_TNH_DT,5,2) & '/' &  MID(ITTSKH.SKH_TNH_DT,7,2) DESC "
            Call ITO99Z.p_ITZ09G.GetCboString(objItems, 0, strSelect, True)
            CboTnhFrom.Items.Clear()
            CboTnhFrom.Items.AddRange(objItems.Clone())
            strSelect = ""
            ' The same delivery-date query is built again, this time for CboTnhTo, where the dates
            ' are added after the fixed choices below.
            strSelect &= " SELECT DISTINCT MID(ITTSKH.SKH_TNH_DT,1,4) & '/' &  MID(ITTSKH.SKH_TNH_DT,5,2) & '/' &  MID(ITTSKH.SKH_TNH_DT,7,2)" & vbCrLf
            strSelect &= " FROM ITTSKH " & vbCrLf
            strSelect &= " WHERE ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSelect &= " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strSelect &= " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
            strSelect &= " ORDER BY MID(ITTSKH.SKH_TNH_DT,1,4) & '/' &  MID(ITTSKH.SKH_TNH_DT,5,2) & '/' &  MID(ITTSKH.SKH_TNH_DT,7,2) DESC "
            ' Each ReDim without Preserve discards the previous array, so only the last one
            ' matters: four empty slots, indices 0 to 3.
            ReDim objItems(0)
            ReDim objItems(1)
            ReDim objItems(2)
            ReDim objItems(3)
            objItems(0) = New Object
            objItems(1) = New Object
            objItems(2) = New Object
            objItems(3) = New Object
            ' The blank entry trims to "", which Button_Click and LP_DataCheckProc treat as no To
            ' value. のみ, 以前 and 以降 turn the From date into an equals, a less-or-equal or a
            ' greater-or-equal filter.
            objItems(0) = "         "
            objItems(1) = "のみ"
            objItems(2) = "以前"
            objItems(3) = "以降"
            CboTnhTo.Items.Clear()
            CboTnhTo.Items.AddRange(objItems.Clone())
            ' Called with False here, unlike the two calls above. The four fixed choices were
            ' already added, so they stay first in the list.
            ITO99Z.p_ITZ09G.GetCboString(objItems, 0, strSelect, False)
            ' Dates are appended only when the first returned element is not Nothing. In VB an
            ' empty string also compares equal to Nothing here.
            If Not objItems(0) = Nothing Then
                CboTnhTo.Items.AddRange(objItems.Clone())
            End If
        End If
    End Sub

#End Region

#Region "ボタンクリック"
    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubmit.Click
        'エラーメッセージ
        Dim objError As New Collection

        ' Clears error marks left by a previous click before re-validating.
        Call LPsubReleaseAllError()
        ' A To choice without a From date is rejected, because every To option is applied relative
        ' to the From date.
        If Trim(CboTnhFrom.Text) = "" And Trim(CboTnhTo.Text) <> "" Then
            CboTnhFrom.Tag = "実納品日を選択して下さい"
            objError.Add(CboTnhFrom)
        ElseIf (Trim(CboTnhFrom.Text) <> "" And Trim(CboTnhTo.Text) <> "") AndAlso _
               (Trim(CboTnhTo.Text) <> "のみ" And Trim(CboTnhTo.Text) <> "以降" And Trim(CboTnhTo.Text) <> "以前") AndAlso _
               Int(Mid(Trim(CboTnhFrom.Text), 1, 4) & Mid(Trim(CboTnhFrom.Text), 6, 2) & Mid(Trim(CboTnhFrom.Text), 9, 2)) > Int(Mid(Trim(CboTnhTo.Text), 1, 4) & Mid(Trim(CboTnhTo.Text), 6, 2) & Mid(Trim(CboTnhTo.Text), 9, 2)) Then
            ' The message shows both texts joined by Kara. The same Tag text is marked on both
            ' controls.
            CboTnhFrom.Tag = CboTnhFrom.Text & Kara & CboTnhTo.Text & "は適切な選択ではありません"
            objError.Add(CboTnhFrom)
            objError.Add(CboTnhTo)
        Else
            ' These radio checks run only when the date checks passed. They show a message box and
            ' return at once instead of collecting into objError.
            If rdoFixed.Checked = False And rdoCSV.Checked = False Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "形式を選択して下さい", Me.Text)
                Exit Sub
            End If

            If rdoBoth.Checked = False And rdoKakuteizumi.Checked = False And rdoMikakutei.Checked = False Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "条件を選択して下さい", Me.Text)
                Exit Sub
            End If
            ' A blank path is collected as an error. Otherwise the file is created or overwritten
            ' right away, even before it is known whether any rows match.
            If ITZ99Z.p_ITZ09C.TextInputCheck(txtpath) = False Then
                txtpath.Tag = "保存先を入力して下さい"
                objError.Add(txtpath)
            Else
                strFileName = txtpath.Text
                Try
                    ' Opening with append False truncates any existing file. The output is
                    ' Shift_JIS encoded.
                    objSwriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
                Catch ex As Exception
                    ' Any failure to open is reported with the same does-not-exist message,
                    ' whatever the underlying cause.
                    txtpath.Tag = "指定した保存先は存在しません"
                    objError.Add(txtpath)
                End Try
            End If
        End If

        '///////////////////////////////////////////////////////////
        '// エラーチェック処理
        If objError.Count > 0 Then
            ' Each collected control carries its message in Tag. When an error exists the writer
            ' was never opened, so nothing needs closing here.
            ITZ99Z.p_ITZ09C.SetCtlError(objError)
            Exit Sub
        End If


        ' The count check builds strSQLWhere as a side effect. It must run before
        ' LP_CreateDataSet, and on failure the empty output file is closed.
        If LP_DataCheckProc() = False Then
            objSwriter.Close()
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        ' The return value is ignored. dsTemp is filled using the strSQLWhere just built.
        Call LP_CreateDataSet()
        If rdoFixed.Checked = True Then
            ' The config ID picks the layout table. strFormat must be set here because
            ' LP_GetConfigInfo reads the field directly.
            strFileID = "FSKFMT" : strFormat = "FIXED"
            ' The empty branch is deliberate: LP_GetConfigInfo has already shown its own message
            ' on failure.
            If LP_GetConfigInfo(strFileID, strFormat) = False Then
            Else
                ' CreateSndFile returns an untyped value. Its True or False is compared here
                ' through late-bound conversion.
                If CreateSndFile = False Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                Else
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                End If
            End If
        Else
            strFileID = "CSKFMT" : strFormat = "CSV"
            If LP_GetConfigInfo(strFileID, strFormat) = False Then
            Else
                If CreateSndFileCSV = False Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                Else
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                End If
            End If
        End If
        ' The writers already close objSwriter on success. A second Close on a StreamWriter does
        ' not throw, and this also closes it when config loading or writing failed.
        objSwriter.Close()
        ' Drops the layout table that LP_GetConfigInfo loaded under strFileID, so the next click
        ' reloads it.
        ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "ＣＳＶ"
    ''' <summary>
    ''' DB存在性チェック処理
    ''' <para>現在の条件で実績データが存在するかをチェックする</para>
    ''' </summary>
    ''' <returns>Boolean(ExsitFlg)</returns>
    ''' <remarks></remarks>
    Private Function LP_DataCheckProc() As Boolean
        ' Builds strSQLWhere from the form inputs and runs a COUNT(*) with it. Returns True only
        ' when the count is non-zero, showing a message for no data or a read failure.
        ' LP_CreateDataSet depends on the filter this leaves behind.
        Dim strSQL As String

        ' Reset on every call so filters from a previous click do not accumulate.
        strSQLWhere = ""


        '///////////////////////////////////////////////////////////
        '// 現在の条件でデータが存在するかをチェックする

        strSQL = " SELECT "
        strSQL &= " COUNT(*) " & vbCrLf
        strSQL &= " FROM  ITTSKH" & vbCrLf

        '請求年月度
        If Trim(CboSkyDT.Text) <> "" Then
            ' The yyyy/mm text is turned into the number yyyymm by joining characters 1–4 and 6–7,
            ' and compared without quotes.
            strSQLWhere &= " AND ITTSKH.SKH_SKY_DT = " & Int(Mid(CboSkyDT.Text, 1, 4) & Mid(CboSkyDT.Text, 6, 2)) & vbCrLf
        End If

        'データ取得区分,取得日
        If Trim(CboTnhFrom.Text) <> "" Then
            If Trim(CboTnhTo.Text) <> "" Then
                ' のみ gives an equality, 以前 gives <=, and 以降 gives >=. Any other non-blank To text
                ' is taken as a date and gives an inclusive BETWEEN From AND To.
                Select Case Trim(CboTnhTo.Text)
                    Case "のみ"
                        strSQLWhere &= " AND ITTSKH.SKH_TNH_DT = " & Int(Mid(Trim(CboTnhFrom.Text), 1, 4) & Mid(Trim(CboTnhFrom.Text), 6, 2) & Mid(Trim(CboTnhFrom.Text), 9, 2)) & vbCrLf
                    Case "以前"
                        strSQLWhere &= " AND ITTSKH.SKH_TNH_DT <= " & Int(Mid(Trim(CboTnhFrom.Text), 1, 4) & Mid(Trim(CboTnhFrom.Text), 6, 2) & Mid(Trim(CboTnhFrom.Text), 9, 2)) & vbCrLf
                    Case "以降"
                        strSQLWhere &= " AND ITTSKH.SKH_TNH_DT >= " & Int(Mid(Trim(CboTnhFrom.Text), 1, 4) & Mid(Trim(CboTnhFrom.Text), 6, 2) & Mid(Trim(CboTnhFrom.Text), 9, 2)) & vbCrLf
                    Case Else
                        strSQLWhere &= " AND ITTSKH.SKH_TNH_DT BETWEEN " & Int(Mid(Trim(CboTnhFrom.Text), 1, 4) & Mid(Trim(CboTnhFrom.Text), 6, 2) & Mid(Trim(CboTnhFrom.Text), 9, 2)) & " AND " & Int(Mid(Trim(CboTnhTo.Text), 1, 4) & Mid(Trim(CboTnhTo.Text), 6, 2) & Mid(Trim(CboTnhTo.Text), 9, 2)) & vbCrLf
                End Select
            Else
                ' A From date with a blank To selects that single delivery date.
                strSQLWhere &= " AND ITTSKH.SKH_TNH_DT = " & Int(Mid(Trim(CboTnhFrom.Text), 1, 4) & Mid(Trim(CboTnhFrom.Text), 6, 2) & Mid(Trim(CboTnhFrom.Text), 9, 2)) & vbCrLf
            End If
        Else
            If Trim(CboTnhTo.Text) <> "" Then
                ' Button_Click already rejects a blank From combined with a non-blank To before
                ' this function runs.
                strSQLWhere &= " AND ITTSKH.SKH_TNH_DT = " & Int(Mid(Trim(CboTnhFrom.Text), 1, 4) & Mid(Trim(CboTnhFrom.Text), 6, 2) & Mid(Trim(CboTnhFrom.Text), 9, 2)) & vbCrLf
            End If
        End If
        '請求状態フラグ
        If rdoMikakutei.Checked = True Then
            ' rdoMikakutei excludes rows whose SKH_SKY_FLG is 2, and rdoKakuteizumi keeps only
            ' those rows. rdoBoth adds no clause.
            strSQLWhere &= " AND ITTSKH.SKH_SKY_FLG <> " & 2 & vbCrLf
        ElseIf rdoKakuteizumi.Checked = True Then
            strSQLWhere &= " AND ITTSKH.SKH_SKY_FLG = " & 2 & vbCrLf
        ElseIf rdoBoth.Checked = True Then
        End If

        ' The fixed vendor, chain and not-deleted conditions come first, so every clause in
        ' strSQLWhere can start with AND.
        strSQL &= " WHERE ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
        strSQL &= strSQLWhere
        '///////////////////////////////////////////////////////////
        '// DBからデータを参照
        With ITO99Z.p_ITZ09D
            ' Uses the helper's shared reader. Each failure path below closes it before returning
            ' False, except when OpenReader itself failed.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read Then
                    '///////////////////////////////////////////////////////////
                    '// データを読込がありました
                    If .GetString(.p_oleRdr, 0) <> 0 Then
                        '///////////////////////////////////////////////////////////
                        '// 件数が1件以上ある場合
                    Else
                        '///////////////////////////////////////////////////////////
                        '// 見つかりません()
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        ' A count of zero shows message 10 and stops the export.
                        .p_oleRdr.Close()
                        Return False
                    End If
                Else
                    '///////////////////////////////////////////////////////////
                    '// データの読み込みに失敗しました"
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    ' An empty result set, with not even a count row, is reported as a read
                    ' failure.
                    .p_oleRdr.Close()
                    Return False
                End If
            Else
                '///////////////////////////////////////////////////////////
                '// データの読み込みに失敗しました"
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False
            End If
            '///////////////////////////////////////////////////////////
            '// DISPOSE処理
            .p_oleRdr.Close()
        End With

        ' The reader is closed just before this point, leaving strSQLWhere set for
        ' LP_CreateDataSet.
        Return True


    End Function
    ''' <summary>
    ''' データセット作成処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function LP_CreateDataSet() As Boolean
        ' Fills dsTemp with every column of the joined rows under the current filter. It has no
        ' explicit return, so it yields False, and the caller ignores that value.
        Dim strSQL As String

        dsTemp = Nothing
        dsTemp = New DataSet

        strSQL = "  SELECT * " & vbCrLf
        ' The LEFT JOIN on nine key columns keeps header rows that have no ITTSKM line. Their
        ' ITTSKM columns come back null.
        strSQL &= "FROM ITTSKH LEFT JOIN ITTSKM ON (" & vbCrLf
        strSQL &= " ITTSKH.SKH_SYA_CD = ITTSKM.SKM_SYA_CD) " & vbCrLf
        strSQL &= " AND (ITTSKH.SKH_BST_CD = ITTSKM.SKM_BST_CD) " & vbCrLf
        strSQL &= " AND (ITTSKH.SKH_MSE_CD = ITTSKM.SKM_MSE_CD) " & vbCrLf
        strSQL &= " AND (ITTSKH.SKH_SEI_CD = ITTSKM.SKM_SEI_CD) " & vbCrLf
        strSQL &= " AND (ITTSKH.SKH_TRI_CD = ITTSKM.SKM_TRI_CD) " & vbCrLf
        strSQL &= " AND (ITTSKH.SKH_NOU_DT = ITTSKM.SKM_NOU_DT) " & vbCrLf
        strSQL &= " AND (ITTSKH.SKH_DEN_NO = ITTSKM.SKM_DEN_NO) " & vbCrLf
        strSQL &= " AND (ITTSKH.SKH_REN_NO = ITTSKM.SKM_REN_NO) " & vbCrLf
        strSQL &= " AND (ITTSKH.SKH_ADD_DT = ITTSKM.SKM_ADD_DT) " & vbCrLf
        ' Repeats the fixed conditions from LP_DataCheckProc so that, together with strSQLWhere,
        ' it matches the rows that were counted.
        strSQL &= " WHERE ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf

        strSQL &= strSQLWhere
        ' SKH_SKY_DT and SKH_NTS_CD must stay the leading sort keys. Both writers detect group
        ' breaks by comparing consecutive rows on exactly those two columns.
        strSQL &= " ORDER BY ITTSKH.SKH_SKY_DT, ITTSKH.SKH_NTS_CD, ITTSKH.SKH_TNH_DT, ITTSKH.SKH_DEN_NO, ITTSKM.SKM_SHO_CD" & vbCrLf

        ' dsTemp is set to Nothing again so that OpenDataSet fills it by reference from scratch.
        dsTemp = Nothing
        Call ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTSKH", strSQL)

    End Function

    ''' <summary>
    ''' 外部ファイル作成処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CreateSndFileCSV()
        ' Writes one CSV line per enabled record. FH comes once from the first row. For each group
        ' of rows sharing SKH_SKY_DT and SKH_NTS_CD it writes DH and HO, then DM and MO for every
        ' row, then DT and FT from the group's last row. Returns False after logging any
        ' exception.
        Dim objRow() As DataRow
        Dim rowOmit As DataRow
        Dim intIdx As Integer
        Dim intSKY_DT As Integer
        Dim strNTS_CD As String
        Dim strBufData As String

        Try
            ' Select() with no arguments returns all rows in the table's order, which is the ORDER
            ' BY of LP_CreateDataSet.
            objRow = dsTemp.Tables(0).Select()
            datEnd = Now()

            Select Case strIdtLine
                Case "CRLF"
                    objSwriter.NewLine = vbCrLf
                Case "CR"
                    objSwriter.NewLine = vbCr
                Case "LF"
                    objSwriter.NewLine = vbLf
                Case "TAB"
                    objSwriter.NewLine = vbTab
                Case Else
                    ' An unknown line setting makes WriteLine add nothing, so every record ends up
                    ' on one physical line.
                    objSwriter.NewLine = ""
            End Select


            'Output File Header Info
            strBufData = String.Empty
            ' objRow(0) exists because LP_DataCheckProc confirmed at least one match. If the
            ' dataset were still empty, the exception would be caught below.
            If CType(aryCol.Item("FH"), ClsITOPJP051.structRec).strUsage = "YES" Then
                Call objConfFH.ConvDataCSV(objRow(0), strBufData)

                objSwriter.WriteLine(strBufData)
            End If
            rowOmit = Nothing
            intSKY_DT = 0 : strNTS_CD = String.Empty
            For intIdx = objRow.GetLowerBound(0) To objRow.GetUpperBound(0)
                ' Keeps characters 3–6 of the stored value. A 6-digit value such as 123456 becomes
                ' "3456", and that edited text is what the converters and the break test see.
                objRow(intIdx).Item("SKH_SKY_DT") = Mid(objRow(intIdx).Item("SKH_SKY_DT"), 3, 4)
                ' Left-pads the code with zeros to ten characters, so the converters and the break
                ' test use the padded form.
                objRow(intIdx).Item("SKH_NTS_CD") = EDIT_TriCD(objRow(intIdx).Item("SKH_NTS_CD"))

                ' Compares the current row with the saved keys of the previous row. intSKY_DT
                ' starts at 0 and the edited text converts to a number for the comparison, so the
                ' first row always takes the new-group path.
                If intSKY_DT = objRow(intIdx).Item("SKH_SKY_DT") And strNTS_CD = objRow(intIdx).Item("SKH_NTS_CD") Then
                Else
                    ' Trailers for the previous group are written from rowOmit, the last row of
                    ' that group. On the first row rowOmit is Nothing, so no trailer comes before
                    ' the first header.
                    If IsNothing(rowOmit) = False Then
                        '直前伝票データ(トレーラー出力)
                        If CType(aryCol.Item("DT"), ClsITOPJP051.structRec).strUsage = "YES" Then
                            Call objConfDT.ConvDataCSV(rowOmit, strBufData)
                            objSwriter.WriteLine(strBufData)
                        End If
                    End If
                    '前に判別した請求年月度で改行が必要な場合に行う

                    If IsNothing(rowOmit) = False Then
                        'ファイルトレーラー出力
                        If CType(aryCol.Item("FT"), ClsITOPJP051.structRec).strUsage = "YES" Then
                            ' FT is written at every group break, not only at the end of the file.
                            ' FH appears only once.
                            Call objConfFT.ConvDataCSV(rowOmit, strBufData)
                            objSwriter.WriteLine(strBufData)
                        End If
                    End If

                    '伝票データ(ヘッダー出力)
                    If CType(aryCol.Item("DH"), ClsITOPJP051.structRec).strUsage = "YES" Then
                        Call objConfDH.ConvDataCSV(objRow(intIdx), strBufData)
                        objSwriter.WriteLine(strBufData)
                    End If
                    '伝票データ(ヘッダーオプション出力)
                    If CType(aryCol.Item("HO"), ClsITOPJP051.structRec).strUsage = "YES" Then
                        Call objConfHO.ConvDataCSV(objRow(intIdx), strBufData)
                        objSwriter.WriteLine(strBufData)
                    End If
                End If
                '伝票データ(明細出力)
                If CType(aryCol.Item("DM"), ClsITOPJP051.structRec).strUsage = "YES" Then
                    Call objConfDM.ConvDataCSV(objRow(intIdx), strBufData)
                    objSwriter.WriteLine(strBufData)
                End If
                '伝票データ(明細オプション出力)
                If CType(aryCol.Item("MO"), ClsITOPJP051.structRec).strUsage = "YES" Then
                    Call objConfMO.ConvDataCSV(objRow(intIdx), strBufData)
                    objSwriter.WriteLine(strBufData)
                End If

                '次行の判定の為送り元項目を保存する
                intSKY_DT = (objRow(intIdx).Item("SKH_SKY_DT"))
                strNTS_CD = (objRow(intIdx).Item("SKH_NTS_CD"))
                rowOmit = objRow(intIdx)
            Next

            '伝票データ(トレーラー出力)
            If CType(aryCol.Item("DT"), ClsITOPJP051.structRec).strUsage = "YES" Then
                ' Closes the last group with the last row, which is what rowOmit would hold at
                ' this point.
                Call objConfDT.ConvDataCSV(objRow(objRow.GetUpperBound(0)), strBufData)
                objSwriter.WriteLine(strBufData)
            End If
            'ファイルトレーラー出力
            If CType(aryCol.Item("FT"), ClsITOPJP051.structRec).strUsage = "YES" Then
                Call objConfFT.ConvDataCSV(objRow(objRow.GetUpperBound(0)), strBufData)
                objSwriter.WriteLine(strBufData)
            End If

            ' Closed here on success. On an exception the writer is left for Button_Click to
            ' close.
            objSwriter.Close()
            Return True
        Catch ex As Exception
            ' The exception message is logged and False tells Button_Click to show the failure
            ' box.
            Call ITZ99Z.WriteLog(Me.Text, "CreateSndFile", ex.Message)
            Return False
        End Try

    End Function

#End Region
#Region "送信ファイル作成処理"
    ''' <summary>
    ''' 外部ファイル作成処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CreateSndFile()

        ' Has the same group structure as CreateSndFileCSV, but each record goes through
        ' LP_WriteRecords, which packs records into lines of intBaseLen. strOld carries the
        ' pending unwritten text between calls, and strNew carries the strMixedRec flag of the
        ' record just handled.
        Dim objRow() As DataRow
        Dim rowOmit As DataRow
        Dim intIdx As Integer
        Dim strOld As String
        Dim strNew As String
        Dim intSKY_DT As Integer
        Dim strNTS_CD As String
        Dim strBufData As String

        ' Reused for each record kind. Its strMixedRec is copied into strNew after the write so
        ' that the next call knows how the previous record was flagged.
        Dim objStruct As structRec

        Try
            objRow = dsTemp.Tables(0).Select()
            datEnd = Now()

            Select Case strIdtLine
                Case "CRLF"
                    objSwriter.NewLine = vbCrLf
                Case "CR"
                    objSwriter.NewLine = vbCr
                Case "LF"
                    objSwriter.NewLine = vbLf
                Case "TAB"
                    objSwriter.NewLine = vbTab
                Case Else
                    objSwriter.NewLine = ""
            End Select

            'ファイル抽出
            strOld = String.Empty
            strBufData = String.Empty
            ' Starts as "YES", so the first record is treated as following a mixed record: it is
            ' appended to the empty buffer rather than forcing a flush.
            strNew = "YES"
            'Output File Header Info

            'File Record Process
            objStruct = CType(aryCol.Item("FH"), ClsITOPJP051.structRec)
            If objStruct.strUsage = "YES" Then
                ' ConvData fills strBufData by reference with the record's text, which is passed
                ' on as the new record.
                Call objConfFH.ConvData(objRow(0), strBufData)
                ' The returned text is whatever is still waiting to be written. Writes of full
                ' lines happen inside LP_WriteRecords.
                strOld = LP_WriteRecords(strOld, strBufData, objStruct, strNew)
                strNew = objStruct.strMixedRec
            End If
            rowOmit = Nothing
            intSKY_DT = 0 : strNTS_CD = String.Empty
            For intIdx = objRow.GetLowerBound(0) To objRow.GetUpperBound(0)

                ' Keeps characters 3–6 of the stored value, the same edit as the CSV writer, so
                ' both formats break groups identically.
                objRow(intIdx).Item("SKH_SKY_DT") = Mid(objRow(intIdx).Item("SKH_SKY_DT"), 3, 4)
                objRow(intIdx).Item("SKH_NTS_CD") = EDIT_TriCD(objRow(intIdx).Item("SKH_NTS_CD"))

                ' A new group starts when either edited key differs from the previous row. The
                ' first row always starts one because intSKY_DT begins at 0.
                If intSKY_DT = objRow(intIdx).Item("SKH_SKY_DT") And strNTS_CD = objRow(intIdx).Item("SKH_NTS_CD") Then
                Else
                    If IsNothing(rowOmit) = False Then
                        '直前伝票データ(トレーラー出力)
                        objStruct = CType(aryCol.Item("DT"), ClsITOPJP051.structRec)
                        If objStruct.strUsage = "YES" Then
                            ' The previous group's trailers use rowOmit. They are packed through
                            ' the same buffer, so they may share a line with earlier records.
                            Call objConfDT.ConvData(rowOmit, strBufData)
                            strOld = LP_WriteRecords(strOld, strBufData, objStruct, strNew)
                            strNew = objStruct.strMixedRec
                        End If
                    End If
                    '前に判別した請求年月度で改行が必要な場合に行う

                    If IsNothing(rowOmit) = False Then
                        'ファイルトレーラー出力
                        objStruct = CType(aryCol.Item("FT"), ClsITOPJP051.structRec)
                        If objStruct.strUsage = "YES" Then
                            Call objConfFT.ConvData(rowOmit, strBufData)
                            strOld = LP_WriteRecords(strOld, strBufData, objStruct, strNew)
                            strNew = objStruct.strMixedRec
                        End If
                    End If

                    '伝票データ(ヘッダー出力)
                    objStruct = CType(aryCol.Item("DH"), ClsITOPJP051.structRec)
                    If objStruct.strUsage = "YES" Then
                        Call objConfDH.ConvData(objRow(intIdx), strBufData)
                        strOld = LP_WriteRecords(strOld, strBufData, objStruct, strNew)
                        strNew = objStruct.strMixedRec
                    End If
                    '伝票データ(ヘッダーオプション出力)
                    objStruct = CType(aryCol.Item("HO"), ClsITOPJP051.structRec)
                    If objStruct.strUsage = "YES" Then
                        Call objConfHO.ConvData(objRow(intIdx), strBufData)
                        strOld = LP_WriteRecords(strOld, strBufData, objStruct, strNew)
                        strNew = objStruct.strMixedRec
                    End If
                End If
                '伝票データ(明細出力)
                objStruct = CType(aryCol.Item("DM"), ClsITOPJP051.structRec)
                If objStruct.strUsage = "YES" Then
                    Call objConfDM.ConvData(objRow(intIdx), strBufData)
                    strOld = LP_WriteRecords(strOld, strBufData, objStruct, strNew)
                    strNew = objStruct.strMixedRec
                End If
                '伝票データ(明細オプション出力)
                objStruct = CType(aryCol.Item("MO"), ClsITOPJP051.structRec)
                If objStruct.strUsage = "YES" Then
                    Call objConfMO.ConvData(objRow(intIdx), strBufData)
                    strOld = LP_WriteRecords(strOld, strBufData, objStruct, strNew)
                    strNew = objStruct.strMixedRec
                End If

                '次行の判定の為送り元項目を保存する
                intSKY_DT = (objRow(intIdx).Item("SKH_SKY_DT"))
                strNTS_CD = (objRow(intIdx).Item("SKH_NTS_CD"))
                rowOmit = objRow(intIdx)
            Next

            '伝票データ(トレーラー出力)
            objStruct = CType(aryCol.Item("DT"), ClsITOPJP051.structRec)
            If objStruct.strUsage = "YES" Then
                ' The last group's trailers use the last row after the loop. The FT record written
                ' here is the final record of the file.
                Call objConfDT.ConvData(objRow(objRow.GetUpperBound(0)), strBufData)
                strOld = LP_WriteRecords(strOld, strBufData, objStruct, strNew)
                strNew = objStruct.strMixedRec
            End If

            'ファイルトレーラー出力
            objStruct = CType(aryCol.Item("FT"), ClsITOPJP051.structRec)
            If objStruct.strUsage = "YES" Then
                Call objConfFT.ConvData(objRow(objRow.GetUpperBound(0)), strBufData)
                strOld = LP_WriteRecords(strOld, strBufData, objStruct, strNew)
                strNew = objStruct.strMixedRec
                'Write End of Name Sending File
            End If

            ' Flushes the last partially filled line padded to intBaseLen. Without this step,
            ' packed records still in strOld would never reach the file.
            If Trim(strOld) <> String.Empty Then
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
            End If

            objSwriter.Close()
            Return True
        Catch ex As Exception
            Call ITZ99Z.WriteLog(Me.Text, "CreateSndFile", ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' 外部ファイル(固定長)
    ''' </summary>
    ''' <param name="strOld"></param>
    ''' <param name="strNew"></param>
    ''' <param name="paraStruct"></param>
    ''' <param name="strOldMixed"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
        ' Decides whether the new record text goes into the pending buffer or onto a written line,
        ' and returns the new pending text. Every line written is padded to intBaseLen. Example
        ' with intBaseLen 128: a pending 60 plus a new 60 gives 120, which is appended. A further
        ' 20 makes 140, so the 120 is written padded to 128 and 20 becomes pending.
        Dim intLen As Integer

        'Multi Rec  : パラメータ構造体のフラグ（YESの場合のみ倍長レコード）
        'Mixed Rec  : パラメータ構造体のフラグ（YESの場合のみ混在レコード）
        'Mixed Rec2 : (nothingの場合）レコードが倍長出力の場合
        'レコード長がオーバーするかどうかに関わらず空のString値(string.empty)
        'でない場合にString.empty(空のstring値)が設定されていれば出力し、新しい行を設定する
        If paraStruct.strMixedRec = "YES" Then
            ' When the previous record was not mixed, any pending text is written on its own line.
            ' The new record then becomes the start of a fresh buffer without being written yet.
            If strOldMixed = "NO" Then
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld += strNew
                Return strOld
                'Mixed Rec2
                '環境に依存する形で実装しております
            Else
                'データの前回値(strOld)が設定されていて前回レコードが混在：YESの際1回にて出力される場合にレコードが倍長になった時の現在値(strNew)
                'の取り扱い
                intLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                ' Here pending and new together exceed the line width, so the pending line is
                ' written and the new record becomes the buffer.
                If intLen > intBaseLen Then
                    ' With an empty buffer and a record at least as long as the line, no branch
                    ' returns. Control falls through to the multi-record block and finally to the
                    ' single write at the end of this branch.
                    If strOld = String.Empty Then
                        '   再処理のため処理を行わない
                    Else
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = strNew
                        Return strOld
                    End If
                ElseIf intLen = intBaseLen Then
                    If strOld = String.Empty Then
                        '   再処理のため処理を行わない
                    Else
                        ' An exact fit is appended, written as one full line, and leaves the
                        ' buffer empty.
                        strOld += strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                Else
                    ' Anything shorter than the width stays in the buffer to be joined by later
                    ' mixed records.
                    strOld += strNew
                    Return strOld
                End If
            End If

            '多段レコード時のレコード長による処理
            If paraStruct.strMultiRec = "YES" Then

                If strOldMixed = "NO" Then
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    Else
                        strOld += strNew
                    End If
                Else
                    intLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                    ' This test repeats the length test above. It is reached only after the
                    ' fall-through described earlier, so the pending text is empty when it runs.
                    If intLen > intBaseLen Then
                        If strOld = String.Empty Then
                            '   再処理のため処理を行わない
                        Else
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                            Return strOld
                        End If
                    ElseIf intLen = intBaseLen Then
                        If strOld = String.Empty Then
                            '   再処理のため処理を行わない
                        Else
                            strOld += strNew
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                            Return strOld
                        End If
                    Else
                        strOld += strNew
                        Return strOld
                    End If
                End If
            End If
            ' Writes a record that could not be buffered on its own line, padded to intBaseLen.
            ' The empty string is then returned as the pending text.
            If strOld = String.Empty Then objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
        Else
            '単レコード時のレコード長による処理
            If paraStruct.strMultiRec = "YES" Then
                ' For non-mixed multi-records, the record joins the pending text while the
                ' combined LenB length stays under intBaseLen. A full or overflowing line is
                ' flushed.
                intLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                If intLen > intBaseLen Then
                    If strOld = String.Empty Then
                        ' With nothing pending, a record at least as long as the line is written
                        ' alone. The method then returns the still-empty buffer.
                        objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    Else
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = strNew
                        Return strOld
                    End If
                ElseIf intLen = intBaseLen Then
                    If strOld = String.Empty Then
                        objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    Else
                        strOld += strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                Else
                    strOld += strNew
                    Return strOld
                End If
            Else
                ' With neither flag set, each record gets its own line: any pending text is
                ' flushed first, then the record is written padded.
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld += strNew
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
            End If
        End If
        Return strOld
    End Function

    ''' <summary>
    ''' 設定ファイル情報のメモリ上への展開
    ''' </summary>
    ''' <param name="strID">ファイルID（実際の処理対象ファイル識別子）</param>
    ''' <param name="strFMT">対象データファイルフォーマット（データ項目区切り文字種類）</param>
    ''' <remarks>
    ''' <para>環境設定シートに設定されているデータを汎用データセットとして読み込み、</para>
    ''' <para>ファイル処理のための情報を生成する</para>
    ''' </remarks>
    Private Function LP_GetConfigInfo(ByVal strID As String, ByVal strFMT As String)

        ' ***** 環境設定ファイルから該当ファイル入力定義情報を取得する。 *****
        Dim strSimmerID As String
        ' Loads the layout table named strID into aryCol and the file-level settings, checks them,
        ' then creates the seven converters and loads their record information. Every failure
        ' shows a message and returns False after clearing the converters. The function has no
        ' declared type, so its Boolean comes back boxed.
        Dim intIdx As Integer
        Dim ws_idx As Integer
        Dim rowSimmer As DataRow() '#Fileシートの定義行
        Dim objStruct As structRec
        Dim blnRet As Boolean

        ' A fresh list on each call, so definitions from an earlier export never carry over.
        aryCol = Nothing
        aryCol = New SortedList

        '#ファイルの件数を把握する
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", strID) = False Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", Me.Text)
            blnRet = False
        Else
            ' Sorting by KEY1 then KEY2 keeps all rows of one record ID adjacent. The loop below
            ' closes a record as soon as KEY2 changes, so this ordering is required.
            rowSimmer = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strID).Select("", "KEY1 ASC,KEY2 ASC")
            '指定のファイルがない場合にはFalseコール
            If rowSimmer.GetUpperBound(0) <= 0 Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", Me.Text)
                blnRet = False
            Else
                strSimmerID = String.Empty
                intBaseLen = 0
                intIdtPos = 0
                intIdtLen = 0
                strIdtLine = String.Empty
                '//データファイル定義シートに一行ずつアクセスする。
                ws_idx = 0

                ' Defaults for the record under construction. Multi and mixed stay "NO" unless a
                ' row sets them, while usage and ident must be set explicitly.
                objStruct = New ClsITOPJP051.structRec
                objStruct.strIdent = String.Empty
                objStruct.strUsage = String.Empty
                objStruct.strMultiRec = "NO"
                objStruct.strMixedRec = "NO"
                objStruct.intRecLen = 0
                objStruct.strRecID = String.Empty
                blnRet = True
                For intIdx = rowSimmer.GetLowerBound(0) To rowSimmer.GetUpperBound(0)

                    '//区分がNULLの場合にはFalseコール
                    If IsDBNull(rowSimmer(intIdx).Item("KUBUN")) Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", Me.Text)
                        blnRet = False
                        Exit For
                    End If
                    '//キー１がNULLの場合にはFalseコール
                    If IsDBNull(rowSimmer(intIdx).Item("KEY1")) Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", Me.Text)
                        blnRet = False
                        Exit For
                    End If
                    '//キー２がNULLの場合にはFalseコール
                    If IsDBNull(rowSimmer(intIdx).Item("KEY2")) Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", Me.Text)
                        blnRet = False
                        Exit For
                    End If

                    ' FILE rows hold file-wide settings, converted with CInt or CStr. Any other
                    ' KEY1 holds one attribute, named by KEY3, of the record named by KEY2.
                    If rowSimmer(intIdx).Item("KEY1") = "FILE" Then
                        '//対象ファイル設定
                        Select Case rowSimmer(intIdx).Item("KEY2")
                            Case "BASELEN"
                                '//基本レコード長
                                intBaseLen = CInt(rowSimmer(intIdx).Item("VALUE"))
                            Case "IDTPOS"
                                '//識別子位置
                                intIdtPos = CInt(rowSimmer(intIdx).Item("VALUE"))
                            Case "IDTLEN"
                                '//識別子項目長
                                intIdtLen = CInt(rowSimmer(intIdx).Item("VALUE"))
                            Case "IDTLINE"
                                '//識別子改行文字
                                strIdtLine = CStr(rowSimmer(intIdx).Item("VALUE"))
                        End Select
                    Else
                        '//項目定義
                        'Define Work Area Of One Record

                        '//KEY3がNULLの場合にはFalseコール
                        If IsDBNull(rowSimmer(intIdx).Item("KEY3")) Then
                            ' A missing KEY3 fails without its own message box.
                            blnRet = False
                            Exit For
                        End If

                        '//ファイルレコードが前行のレコードと異なる場合
                        If strSimmerID = String.Empty Then
                            strSimmerID = rowSimmer(intIdx).Item("KEY2")
                        End If
                        ' A change of KEY2 closes the previous record. It must have a usage value,
                        ' and when it is in use it needs an ident and, for FIXED output, a
                        ' non-zero length. Only then is it stored.
                        If rowSimmer(intIdx).Item("KEY2") <> strSimmerID Then

                            '//使用する場合には識別子を定義なしの場合にはFalseコール
                            If objStruct.strUsage = String.Empty Then
                                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
                                blnRet = False
                                Exit For
                            End If
                            If objStruct.strUsage = "YES" Then
                                '//使用する場合には識別子を定義なしの場合にはFalseコール
                                If objStruct.strIdent = String.Empty Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                                    blnRet = False
                                    Exit For
                                End If
                                '//フォーマットが固定長の場合で且つレコード長が定義なしの場合にはFalseコール
                                If strFormat = "FIXED" And objStruct.intRecLen = 0 Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                                    blnRet = False
                                    Exit For
                                End If
                            End If
                            'StructureのコレクションオブジェクトからReadされた現在のレコードの属性情報を取得するために
                            'コレクションオブジェクトへの追加処理
                            aryCol.Add(objStruct.strRecID, objStruct)
                            ws_idx += 1
                            objStruct = Nothing
                            objStruct = New ClsITOPJP051.structRec
                            objStruct.strIdent = String.Empty
                            objStruct.strUsage = String.Empty
                            objStruct.strMultiRec = "NO"
                            objStruct.strMixedRec = "NO"
                            objStruct.intRecLen = 0
                            objStruct.strRecID = String.Empty
                            strSimmerID = rowSimmer(intIdx).Item("KEY2")
                        End If
                        ' Repeated on every row of the record, so strRecID always holds the KEY2
                        ' of the current group.
                        objStruct.strRecID = rowSimmer(intIdx).Item("KEY2")

                        Select Case rowSimmer(intIdx).Item("KEY3")
                            Case "IDENT"
                                '//レコード識別子
                                If IsDBNull(rowSimmer(intIdx).Item("VALUE")) Then
                                    objStruct.strIdent = String.Empty
                                Else
                                    objStruct.strIdent = rowSimmer(intIdx).Item("VALUE")
                                End If
                            Case "USAGE"
                                '//レコード使用有無
                                If IsDBNull(rowSimmer(intIdx).Item("VALUE")) Then
                                    objStruct.strUsage = String.Empty
                                Else
                                    objStruct.strUsage = rowSimmer(intIdx).Item("VALUE")
                                End If
                            Case "MULTIREC"
                                '//多段レコード利用
                                If Not IsDBNull(rowSimmer(intIdx).Item("VALUE")) Then
                                    objStruct.strMultiRec = rowSimmer(intIdx).Item("VALUE")
                                Else
                                End If
                            Case "MIXEDREC"
                                If Not IsDBNull(rowSimmer(intIdx).Item("VALUE")) Then
                                    objStruct.strMixedRec = rowSimmer(intIdx).Item("VALUE")
                                Else
                                End If
                            ' A non-numeric or missing length becomes 0, which the FIXED checks
                            ' then reject for any record in use.
                            Case "RECLEN"
                                '//レコード長
                                If IsNumeric(rowSimmer(intIdx).Item("VALUE")) = False Then
                                    objStruct.intRecLen = 0
                                Else
                                    objStruct.intRecLen = rowSimmer(intIdx).Item("VALUE")
                                End If
                        End Select
                    End If
                Next

                ' The last record is never closed by a KEY2 change inside the loop, so it is
                ' checked and stored here with the same rules.
                If blnRet = True Then
                    ' ===== Structureへの値設定
                    '//レコード使用有無が定義なしの場合にはFalseコール
                    If objStruct.strUsage = String.Empty Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
                        blnRet = False
                    ElseIf objStruct.strUsage = "YES" AndAlso objStruct.strIdent = String.Empty Then
                        '//使用する場合には識別子を定義なしの場合にはFalseコール
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                        blnRet = False
                    ElseIf objStruct.strUsage = "YES" AndAlso (strFormat = "FIXED" And objStruct.intRecLen = 0) Then
                        '//フォーマットが固定長の場合で且つレコード長が定義なしの場合にはFalseコール
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                        blnRet = False
                    Else
                        aryCol.Add(objStruct.strRecID, objStruct)
                        ws_idx += 1

                        ' BASELEN and IDTLEN are required only for FIXED output. IDTPOS must be
                        ' non-zero for both formats.
                        If strFormat = "FIXED" And intBaseLen = 0 Then
                            '//基本レコード長が定義なしの場合にはFalseコール
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", Me.Text)
                            blnRet = False
                        ElseIf intIdtPos = 0 Then
                            '//識別子位置が定義なしの場合にはFalseコール
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", Me.Text)
                            blnRet = False
                        ElseIf strFormat = "FIXED" And intIdtLen = 0 Then
                            '//識別子項目長が定義なしの場合にはFalseコール
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", Me.Text)
                            blnRet = False
                        Else
                            ' ===== Structureへの値設定
                            objStruct = Nothing

                            '//ファイル構成情報が未登録の場合にはFalseコール
                            If aryCol.Count = 0 Then
                                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", Me.Text)
                                blnRet = False
                            Else
                                ' ***** 出力対象データファイルフォーマット毎にヘッダ情報を準備する。 *****
                                If rdoCSV.Checked = True Then '>> CSV形式の場合
                                    objConfFH = New ClsITZ09H(ITZ99Z, "CSKRLFH")
                                    objConfDH = New ClsITZ09H(ITZ99Z, "CSKRLDH")
                                    objConfHO = New ClsITZ09H(ITZ99Z, "CSKRLHO")
                                    objConfDM = New ClsITZ09H(ITZ99Z, "CSKRLDM")
                                    objConfMO = New ClsITZ09H(ITZ99Z, "CSKRLMO")
                                    objConfDT = New ClsITZ09H(ITZ99Z, "CSKRLDT")
                                    objConfFT = New ClsITZ09H(ITZ99Z, "CSKRLFT")
                                Else                                    '>> 固定長の場合
                                    'File Header (一種類)
                                    objConfFH = New ClsITZ09H(ITZ99Z, "FSKRLFH")
                                    'Detail Header for Cover (several kinds)
                                    objConfDH = New ClsITZ09H(ITZ99Z, "FSKRLDH")
                                    'Detail Header Option for Cover (several kinds)
                                    objConfHO = New ClsITZ09H(ITZ99Z, "FSKRLHO")
                                    'Detail Data for Cover (several kinds)
                                    objConfDM = New ClsITZ09H(ITZ99Z, "FSKRLDM")
                                    'Detail Data Option for Cover (several kinds)
                                    objConfMO = New ClsITZ09H(ITZ99Z, "FSKRLMO")
                                    'Detail Trailer for Cover (several kinds)
                                    objConfDT = New ClsITZ09H(ITZ99Z, "FSKRLDT")
                                    'File Trailer for Cover  (several kinds)
                                    objConfFT = New ClsITZ09H(ITZ99Z, "FSKRLFT")
                                End If

                                '//使用する場合に情報が構成できない場合にはFalseコール
                                If CType(aryCol.Item("FH"), ClsITOPJP051.structRec).strUsage = "YES" AndAlso objConfFH.GetRecordInf = False Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", Me.Text)
                                    blnRet = False
                                ElseIf CType(aryCol.Item("DH"), ClsITOPJP051.structRec).strUsage = "YES" AndAlso objConfDH.GetRecordInf = False Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", Me.Text)
                                    blnRet = False
                                ElseIf CType(aryCol.Item("HO"), ClsITOPJP051.structRec).strUsage = "YES" AndAlso objConfHO.GetRecordInf = False Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", Me.Text)
                                    blnRet = False
                                ElseIf CType(aryCol.Item("DM"), ClsITOPJP051.structRec).strUsage = "YES" AndAlso objConfDM.GetRecordInf = False Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", Me.Text)
                                    blnRet = False
                                ElseIf CType(aryCol.Item("MO"), ClsITOPJP051.structRec).strUsage = "YES" AndAlso objConfMO.GetRecordInf = False Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", Me.Text)
                                    blnRet = False
                                ElseIf CType(aryCol.Item("DT"), ClsITOPJP051.structRec).strUsage = "YES" AndAlso objConfDT.GetRecordInf = False Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", Me.Text)
                                    blnRet = False
                                ElseIf CType(aryCol.Item("FT"), ClsITOPJP051.structRec).strUsage = "YES" AndAlso objConfFT.GetRecordInf = False Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", Me.Text)
                                    blnRet = False
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' On any failure the converters are cleared. aryCol may still hold the records stored
        ' before the failure.
        If blnRet = False Then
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
    ''' Opens the save-file dialog in the WKPATH directory from the system config, or in c:\ when
    ''' that entry is missing, and copies the chosen path into txtpath.
    ''' </summary>
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkpath.Click

        Dim strPath As String
        Dim rowConf() As DataRow

        With ITZ99Z.p_ITZ09E
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), rowConf) = True Then
                ' Uses only the first matching config row.
                strPath = rowConf(0).Item("VALUE")
            Else
                strPath = "c:\"
            End If
        End With
        ctlDlg.InitialDirectory = ITZ99Z.Combine(strPath, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' Index 2 selects the second filter entry, all files.
        ctlDlg.FilterIndex = 2
        ctlDlg.RestoreDirectory = True
        If ctlDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtpath.Text = ctlDlg.FileName
        End If

    End Sub

    ''' <summary>
    ''' Repeats LinkLabel_Click exactly. It has no Handles clause, so it runs only if attached to an
    ''' event elsewhere.
    ''' </summary>
    Private Sub lnkpath_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim strPath As String
        Dim rowConf() As DataRow

        With ITZ99Z.p_ITZ09E
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), rowConf) = True Then
                strPath = rowConf(0).Item("VALUE")
            Else
                strPath = "c:\"
            End If
        End With
        ctlDlg.InitialDirectory = ITZ99Z.Combine(strPath, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ctlDlg.FilterIndex = 2
        ctlDlg.RestoreDirectory = True
        If ctlDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtpath.Text = ctlDlg.FileName
        End If
    End Sub
    '●コントロール用関数
    Private Sub LPsubReleaseAllError()
        ITZ99Z.p_ITZ09C.ReleaseCtlError(CboSkyDT)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(CboTnhFrom)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(CboTnhTo)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)
    End Sub

    ''' <summary>
    ''' 独自納品場コード（文字変換メソッド)
    ''' </summary>
    ''' <remarks></remarks>
    Private Function EDIT_TriCD(ByVal TRI_CD As String) As String
        ' Left-pads the code with zeros to ten characters. For example, "12345" becomes
        ' "0000012345". Longer codes are cut to their first ten characters, and an empty string
        ' falls to Case Else and stays empty.
        Select Case TRI_CD.Length
            Case 1
                EDIT_TriCD = "000000000" & TRI_CD
            Case 2
                EDIT_TriCD = "00000000" & TRI_CD
            Case 3
                EDIT_TriCD = "0000000" & TRI_CD
            Case 4
                EDIT_TriCD = "000000" & TRI_CD
            Case 5
                EDIT_TriCD = "00000" & TRI_CD
            Case 6
                EDIT_TriCD = "0000" & TRI_CD
            Case 7
                EDIT_TriCD = "000" & TRI_CD
            Case 8
                EDIT_TriCD = "00" & TRI_CD
            Case 9
                EDIT_TriCD = "0" & TRI_CD
            Case 10
                EDIT_TriCD = TRI_CD
            Case Else

                ' Mid starts at character 1, so any characters beyond the tenth are dropped.
                EDIT_TriCD = Mid(TRI_CD, 1, 10)

        End Select
    End Function

#End Region
End Class

' Writes the ITTSJM detail rows and their ITTSJH header columns for the current chain and vendor
' codes to a Shift_JIS text file, in either a fixed-length or a CSV layout, filtered by one
' SJH_ADD_DT value or by an SJH_KEN_DT range. Button_Click checks the inputs and opens objSwriter,
' then calls four methods in turn: LP_DataCheckProc counts the matching rows, LP_CreateDataSet
' loads them into dsTemp, LP_GetConfigInfo reads the layout config into aryCol and the seven
' objConf objects, and CreateSndFile or CreateSndFileCSV writes the records. These steps pass
' their state through fields rather than arguments, so each one depends on the fields set by the
' steps before it. The date filter is built once for the count and once for the load, and the two
' must stay identical. OnLoad fills the date combos, and OnClosed releases the screen config that
' OnLoad loaded.
Imports ITZP
Imports ITZP.ClsITZ99Z

Imports System.ComponentModel

''' <summary>
''' Form derived from ClsITZ013; all configuration, messages, logging and database access go through
''' the ITZ99Z and ITO99Z objects held in the TEMP fields below.
''' </summary>
Public Class ClsITOPEP031
    Inherits ClsITZ013

    '======================================================================
    '機能：コンストラクタ
    '引数：
    '戻値：
    '======================================================================
    Public Sub New()
        '------------------------------------
        'Windowsフォーム デザイナ サポート
        '------------------------------------
        InitializeComponent()
    End Sub

    '======================================================================
    '機能：引数付きコンストラクタ
    '引数：なし
    '戻値：なし
    '======================================================================
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        '------------------------------------
        'Windowsフォーム デザイナ サポート
        '------------------------------------
        InitializeComponent()

        ' From OnLoad onward, ITZ99Z supplies config, message boxes, logging and the chain and
        ' vendor codes that every query filters on. ITO99Z supplies the database helpers p_ITZ09D
        ' and p_ITZ09G, so both must be set before the form loads.
        ITZ99Z = paraITZ99Z

        ITO99Z = paraITO99Z

    End Sub

#Region " TEMP "

    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z

    Private ITOPEP098 As ClsITOPEP098

    '作業用dataset
    Private dsTemp As DataSet

    Private datSyori As String 'データ処理年月日
    Private datEnd As Date

    '設定ファイル用
    Private objConfFH As ITZP.ClsITZ09H
    ''' <summary>
    ''' The objConf fields, FH on the line above and DH through FT here, are ClsITZ09H layouts.
    ''' LP_GetConfigInfo builds each one from a CSJRL or FSJRL name plus the record ID, and sets all
    ''' of them back to Nothing when it fails. The two writers call ConvData or ConvDataCSV on them.
    ''' </summary>
    Private objConfDH As ITZP.ClsITZ09H
    Private objConfHO As ITZP.ClsITZ09H
    Private objConfDM As ITZP.ClsITZ09H
    Private objConfMO As ITZP.ClsITZ09H
    Private objConfDT As ITZP.ClsITZ09H
    Private objConfFT As ITZP.ClsITZ09H

    ''' <summary>
    ''' Output path, copied from txtpath just before the StreamWriter is opened on it.
    ''' </summary>
    Private strFileName As String
    ''' <summary>
    ''' Base record length from the FILE/BASELEN config row. Every line the fixed-length writer
    ''' emits is padded by RPadB to this width, and LP_WriteRecords packs records until their
    ''' combined LenB reaches it.
    ''' </summary>
    Private intBaseLen As Integer
    ''' <summary>
    ''' From FILE/IDTLEN; LP_GetConfigInfo rejects a zero value only for the FIXED format.
    ''' </summary>
    Private intIdtLen As Integer
    ''' <summary>
    ''' Name of the format config table, "FSJFMT" or "CSJFMT". Button_Click passes it to
    ''' DropConfData after writing so the table loaded by LP_GetConfigInfo is released.
    ''' </summary>
    Private strFileID As String
    ''' <summary>
    ''' "FIXED" or "CSV". The record-length checks in LP_GetConfigInfo read this field, not its
    ''' strFMT argument, so Button_Click must set it before that call.
    ''' </summary>
    Private strFormat As String
    ''' <summary>
    ''' From FILE/IDTPOS; zero is rejected for both formats.
    ''' </summary>
    Private intIdtPos As Integer
    ''' <summary>
    ''' From FILE/IDTLINE. The writers map "CRLF", "CR", "LF" and "TAB" to the StreamWriter's
    ''' NewLine, and map anything else to an empty string, which makes WriteLine add no separator at
    ''' all.
    ''' </summary>
    Private strIdtLine As String
    Private Const c_strSep As String = ":"


    '出力ファイル
    Dim objSwriter As System.IO.StreamWriter
    ''' <summary>
    ''' SortedList of structRec keyed by record ID (config KEY2), rebuilt on every export. Looking
    ''' up an ID that is absent returns Nothing, and CType(Nothing, structRec) yields a default
    ''' structure whose strUsage is Nothing, so a missing ID behaves exactly like a record with
    ''' USAGE other than "YES".
    ''' </summary>
    Private aryCol As System.Collections.SortedList

    ''' <summary>
    ''' Settings of one record ID, gathered from its KEY3 rows IDENT, USAGE, MULTIREC, MIXEDREC and
    ''' RECLEN. Flags are compared only against the exact strings "YES" and "NO", and
    ''' LP_GetConfigInfo defaults both MULTIREC and MIXEDREC to "NO".
    ''' </summary>
    Private Structure structRec
        Dim strRecID As String
        Dim strIdent As String
        Dim strUsage As String
        ''' <summary>
        ''' strMultiRec and strMixedRec choose the branch in LP_WriteRecords. The writer also passes
        ''' each record's strMixedRec on to the next call, so it affects how the following record is
        ''' packed as well.
        ''' </summary>
        Dim strMultiRec As String
        Dim strMixedRec As String
        Dim intRecLen As Integer
    End Structure

#End Region

#Region " 初期処理 "

#Region "Form Load Event Systemcodeの情報セット処理 "
    '==========================================================
    '機能:初期処理
    '引数:なし
    '機能説明
    '   1:ファイルの読込み
    '   2:コントロールの書式設定
    '戻り値:なし
    '作成:200709_
    '==========================================================
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        '2008.2.22_팝업화-----------------→
        If ITZ99Z.p_ITZ09E.GetConfFile("ITOPEP", "ITOPEP03", "ITOPEP03") Then
            '----------------------←

            '画面プロパティの共通設定
            ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPEP03"))
            'サブルーチンにて変数の初期設定を行う
            LP_SetDisplayStatus()
            ' These steps run only when GetConfFile loaded the ITOPEP03 screen config. When it
            ' fails, the form stays open with empty combos and no start entry in the operation
            ' history.
            LPblnSetcbobox()
            ' Repaints before the history write so the filled combos are already visible.
            Me.Refresh()
            ' Start entry of type 2 tagged with the form name plus "開始"; OnClosed writes the
            ' matching "終了" entry with the same chain and vendor values.
            ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
        End If
    End Sub


#End Region

#End Region

#Region " <<<< 終了処理 >>>> "

#Region " ツールバー「 終了 」が押下された場合の処理  (private 子ﾌｫｰﾑから) "
    ''' <summary>
    ''' Only the button at index 0 of ctlToolBar_Exit closes the form; clicks on any other button of
    ''' that toolbar do nothing.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        Dim intCnt As Integer

        ' IndexOf returns -1 for a button not in the collection, which also leaves the form open.
        intCnt = ctlToolBar_Exit.Buttons.IndexOf(e.Button)
        '「終了」ボタン押下
        If intCnt = 0 Then
            '画面を閉じる
            Me.Close() '呼び出し元へ
        End If
    End Sub
#End Region

#Region " フォーム「 OnClosingイベント 」の処理  (private 子ﾌｫｰﾑから) "
    '=========================================================
    '機能：フォーム終了の確認
    '引数：
    '戻値：
    '作成：
    '=========================================================
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        '※フォームの終了確認を行う場合、「OnClosing」イベントを使用します。
        '"Form_Closing"イベントではキャンセルが効かないので注意が必要です。
    End Sub
#End Region

#Region " フォーム「 OnClosedイベント 」の処理  (private 子ﾌｫｰﾑから) "
    ''' <summary>
    ''' Releases the ITOPEP03 config loaded by OnLoad and writes the end entry. Both calls run on
    ''' every close, even when OnLoad's config load failed.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        '2008.2.22_팝업화-----------------→
        ITZ99Z.p_ITZ09E.DropConfData("ITOPEP", "ITOPEP03", "ITOPEP03")
        '----------------------←
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub
#End Region

#End Region

#Region " サブルーチン "
    ''' <summary>
    ''' Hides ctlToolBar, which leaves ctlToolBar_Exit as the only toolbar handled in this class.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()

        '-----------------------------------
        'ツールバーの表示設定
        '-----------------------------------
        ctlToolBar.Visible = False

    End Sub

    ''' <summary>
    ''' Fills the inspection-date lists and then the receive-date list; each runs its own query, so
    ''' their order does not matter.
    ''' </summary>
    Private Sub LPblnSetcbobox()

        LPblnSetcboJushinDT()
        LPblnSetcboJushin()

    End Sub

#Region " COBOX セット処理 "

    ''' <summary>
    ''' Lists each distinct SJH_KEN_DT, turned from an eight-character yyyymmdd value into
    ''' "yyyy/mm/dd" with Mid and the &amp; concatenation of the query. The slash form is what
    ''' CheckJushin parses, and what LP_DataCheckProc turns back into yyyymmdd with CDate and
    ''' Format.
    ''' </summary>
    Private Sub LPblnSetcboJushinDT()
        Dim strSQL As String

        strSQL = " SELECT DISTINCT Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbNewLine
        strSQL = strSQL & " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbNewLine
        strSQL = strSQL & " Mid(ITTSJH.SJH_KEN_DT,7,2) AS KEN_DT " & vbNewLine
        strSQL = strSQL & " FROM ITTSJH " & vbNewLine
        ' Single quotes in the code are doubled so that the value stays one string literal in the
        ' SQL text.
        strSQL = strSQL & " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        ' These three conditions match the row filter in the receive-date list, so both lists
        ' offer only dates of rows that have both dates set and are not flagged deleted.
        strSQL = strSQL & " AND ITTSJH.SJH_DEL_F = 0 " & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_ADD_DT IS NOT NULL " & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT IS NOT NULL " & vbNewLine
        ' Sorting on the formatted text is also sorting by date, because every part is fixed-width
        ' and zero-padded; newest dates come first.
        strSQL = strSQL & " ORDER BY Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbNewLine
        strSQL = strSQL & " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbNewLine
        strSQL = strSQL & " Mid(ITTSJH.SJH_KEN_DT,7,2) DESC"

        Dim cboItems() As Object
        ITO99Z.p_ITZ09G.GetCboString(cboItems, 0, strSQL, True)
        ' A non-zero length converts to True. With no rows, both combos keep the items they
        ' already had instead of being cleared.
        If cboItems.GetLength(0) Then
            Me.cboJushinFROM.Items.Clear()
            ' FROM and TO are filled with the same list, so any pair picked from the dropdowns
            ' consists of dates that exist in ITTSJH.
            Me.cboJushinFROM.Items.AddRange(cboItems.Clone)
            Me.cboJushinTO.Items.Clear()
            Me.cboJushinTO.Items.AddRange(cboItems.Clone)
        End If

    End Sub

    ''' <summary>
    ''' Lists each distinct SJH_ADD_DT, newest first, for the same chain and vendor. The chosen text
    ''' is later passed through CDate and compared by Format in both LP_DataCheckProc and
    ''' LP_CreateDataSet.
    ''' </summary>
    Private Sub LPblnSetcboJushin()

        Dim strSQL As String

        strSQL = " SELECT DISTINCT SJH_ADD_DT" & vbNewLine
        strSQL = strSQL & " FROM ITTSJH " & vbNewLine
        strSQL = strSQL & " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_DEL_F = 0 " & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_ADD_DT IS NOT NULL " & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT IS NOT NULL " & vbNewLine
        strSQL = strSQL & " ORDER BY SJH_ADD_DT DESC" & vbNewLine

        Dim cboItems() As Object
        ITO99Z.p_ITZ09G.GetCboString(cboItems, 0, strSQL, True)
        If cboItems.GetLength(0) Then
            Me.cboJushin.Items.Clear()
            Me.cboJushin.Items.AddRange(cboItems.Clone)
        End If
    End Sub

#End Region

#End Region

#Region " 外部データ出力処理 "
    '=========================================================
    '機能：外部データ出力処理
    '引数：
    '戻値：
    '作成：
    '=========================================================
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        ' Collects every control that failed validation. Each control's message is stored in its
        ' Tag before it is added, and SetCtlError shows them all at once.
        Dim ctlError As New Collection

        '-----------------------
        'エラー情報全解除
        '-----------------------
        LPsubReleaseAllError()

        '-----------------------
        'データの入力状況確認
        '-----------------------
        If Me.rdoJusin.Checked = True Then
            ' In receive mode a single SJH_ADD_DT value is required.
            If Me.cboJushin.Text.Trim = String.Empty Then
                Me.cboJushin.Tag = "受信日を選択してください"
                ctlError.Add(Me.cboJushin)
            End If

        ElseIf Me.rdoKenshu.Checked = True Then
            ' In inspection mode at least one end of the range is required; a one-sided range is
            ' allowed, and the queries then apply only >= or only <=.
            If Me.cboJushinFROM.Text.Trim = String.Empty And Me.cboJushinTO.Text.Trim = String.Empty Then
                Me.cboJushinFROM.Tag = "検収日を選択してください"
                ctlError.Add(Me.cboJushinFROM)
                ctlError.Add(Me.cboJushinTO)

                '検収日の妥当性check
            ElseIf CheckJushin() = False Then
                ' Reached only when at least one date is set; CheckJushin rejects the pair only
                ' when both are set and FROM is later than TO.
                Me.cboJushinFROM.Tag = "検収日は、開始日 <= 終了日で指定してください"
                ctlError.Add(Me.cboJushinFROM)
                ctlError.Add(Me.cboJushinTO)
            End If
        Else
            ' With neither mode radio checked, the click returns without a message, before any
            ' file is opened.
            Exit Sub
        End If

        ' Format and path are checked only after the date inputs pass, so one click reports either
        ' date errors or path errors, never both.
        If ctlError.Count = 0 Then
            ' A missing format is reported by message box and ends the click, instead of marking a
            ' control.
            If Me.rdoFixed.Checked = False And Me.rdoCSV.Checked = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "書式を指定してください", Me.Text)
                Exit Sub
            ElseIf ITZ99Z.p_ITZ09C.TextInputCheck(Me.txtpath) = False Then
                Me.txtpath.Tag = "保存先を入力してください"
                ctlError.Add(Me.txtpath)
            Else
                strFileName = Me.txtpath.Text
                Try
                    ' Append False creates or truncates the file at this point, before any row is
                    ' counted or read. Shift_JIS is the encoding for every record either writer
                    ' produces.
                    objSwriter = New System.IO.StreamWriter(strFileName, False, _
                                                                    System.Text.Encoding.GetEncoding("Shift_JIS"))
                Catch
                    ' Any exception while opening the file, such as a missing directory, an
                    ' invalid name or denied access, is reported under this one path message.
                    Me.txtpath.Tag = "指定した保存先は存在しません"
                    ctlError.Add(Me.txtpath)
                End Try
            End If
        End If

        If ctlError.Count > 0 Then
            ITZ99Z.p_ITZ09C.SetCtlError(ctlError)
        Else
            '-----------------------
            'データ存在チェク
            '-----------------------
            If LP_DataCheckProc() = False Then
                ' LP_DataCheckProc has already shown its message; closing releases the handle to
                ' the file opened above.
                objSwriter.Close()
            Else

                '-----------------------
                'データの読込み
                '-----------------------
                '2009.06.08 パフォーマンス UPD 캐쉬 START
                Me.Cursor = Cursors.WaitCursor
                ' On a load failure the writer is closed and the cursor restored, because the code
                ' after this point is skipped.
                If Not LP_CreateDataSet() Then
                    objSwriter.Close()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                Me.dsTemp = Me.dsTemp
                '2009.06.08 パフォーマンス UPD 캐쉬 END

                If Me.rdoFixed.Checked = True Then
                    ' FSJFMT is loaded by LP_GetConfigInfo and released again at the end of the
                    ' click; FIXED selects the fixed-length checks there.
                    strFileID = "FSJFMT"
                    strFormat = "FIXED"
                    ' When the config is invalid, LP_GetConfigInfo has already shown its own
                    ' message 91, so no further message is shown here.
                    If LP_GetConfigInfo(strFileID, strFormat) = True Then
                        If CreateSndFile() = False Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                        Else
                            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                        End If
                    End If

                Else
                    ' Same sequence as the fixed branch, using the CSJFMT table and the CSV
                    ' writer.
                    strFileID = "CSJFMT"
                    strFormat = "CSV"
                    If LP_GetConfigInfo(strFileID, strFormat) = True Then
                        If CreateSndFileCSV() = False Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                        Else
                            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                        End If
                    End If
                End If
                ' The writers close objSwriter themselves on success, and closing an already
                ' closed StreamWriter has no effect. This call covers the paths where the config
                ' check or the writer failed before closing it.
                objSwriter.Close()
                '-----------------------
                '解放
                '-----------------------
                ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)
                ' The exits before the dataset load never set the wait cursor.
                Me.Cursor = Cursors.Default


            End If
        End If
    End Sub

#End Region

#Region "検収日の妥当性check "
    ''' <summary>
    ''' Returns True when either date is blank. Otherwise both combo texts are parsed, and False is
    ''' returned only when the start date is later than the end date; equal dates pass.
    ''' </summary>
    Private Function CheckJushin() As Boolean

        If Trim(Me.cboJushinFROM.Text) <> String.Empty _
            And Trim(Me.cboJushinTO.Text) <> String.Empty Then
            Dim dtmStart As DateTime = DateTime.Parse(Me.cboJushinFROM.Text)
            Dim dtmEnd As DateTime = DateTime.Parse(Me.cboJushinTO.Text)

            If dtmStart > dtmEnd Then
                Return False
            End If
        End If
        Return True
    End Function
#End Region

#Region " データチェク処理 "
    '***********************************************************************************************
    '処理概要： 存在チェク
    '機能　　：　
    '戻り値　：True(データが存在する)  False(データが存在しない）
    '***********************************************************************************************
    Private Function LP_DataCheckProc() As Boolean

        ' Counts the ITTSJH rows with the same chain, vendor, delete-flag and date conditions that
        ' LP_CreateDataSet uses. When the count is 0 it shows message 10 and returns False; when
        ' the reader cannot be opened or returns no row it shows message 5 and returns False. Each
        ' of these paths closes the reader that was actually opened.
        Dim strSQL As String

        strSQL = " SELECT "
        strSQL = strSQL & " COUNT(*) " & vbNewLine
        strSQL = strSQL & " FROM  ITTSJH" & vbNewLine
        strSQL = strSQL & " WHERE ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTSJH.SJH_DEL_F = 0" & vbNewLine
        If rdoJusin.Checked = True Then
            '検索有り
            If Me.cboJushin.Text.Trim <> String.Empty Then
                ' Both sides are formatted to the same text pattern, so the stored timestamp must
                ' equal the chosen value down to the second. The same text is built in
                ' LP_CreateDataSet and has to stay identical to this one.
                strSQL = strSQL & " AND Format(SJH_ADD_DT,'yyyy/MM/dd hh:mm:ss') = "
                strSQL = strSQL & "Format(CDATE('" & CDate(cboJushin.Text.Trim) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
            End If

        ElseIf rdoKenshu.Checked = True Then

            If Me.cboJushinFROM.Text.Trim <> String.Empty And Me.cboJushinTO.Text.Trim <> String.Empty Then
                ' Each bound is written as an unquoted yyyymmdd number, made from the "yyyy/mm/dd"
                ' combo text by CDate and Format. Both bounds are inclusive.
                strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT >= " & Format(CDate(cboJushinFROM.Text.Trim), "yyyyMMdd") & vbNewLine
                strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT <= " & Format(CDate(cboJushinTO.Text.Trim), "yyyyMMdd") & vbNewLine

            ElseIf Me.cboJushinFROM.Text.Trim <> String.Empty And Me.cboJushinTO.Text.Trim = String.Empty Then
                ' Only FROM is set, so there is no upper bound.
                strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT >= " & Format(CDate(cboJushinFROM.Text.Trim), "yyyyMMdd") & vbNewLine

            ElseIf Me.cboJushinFROM.Text.Trim = String.Empty And Me.cboJushinTO.Text.Trim <> String.Empty Then
                ' Only TO is set, so there is no lower bound.
                strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT <= " & Format(CDate(cboJushinTO.Text.Trim), "yyyyMMdd") & vbNewLine
            End If

        End If
        ' The reader is held in p_ITZ09D.p_oleRdr, shared through ITO99Z, so every return path
        ' below closes it before the next query reuses it.
        With Me.ITO99Z.p_ITZ09D
            '-----------------------
            'SQLの実行
            '-----------------------
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read Then
                    ' The count arrives through GetString and is compared with 0 numerically by
                    ' Visual Basic's implicit conversion.
                    If .GetString(.p_oleRdr, 0) = 0 Then
                        'メッセージを表示
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        '終了
                        .p_oleRdr.Close()
                        Return (False)
                    End If
                Else
                    'メッセージを表示
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    '終了
                    .p_oleRdr.Close()
                    Return (False)
                End If
            Else
                'メッセージを表示
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                '終了
                Return (False)
            End If
            ' Reached only when the count is non-zero.
            .p_oleRdr.Close()
        End With
        Return (True)

    End Function
#End Region

#Region " DatasetにDataを入れる "
    '***********************************************************************************************
    '処理概要： DBからデータを読む
    '機能　　：　
    '戻り値　：
    '***********************************************************************************************
    Private Function LP_CreateDataSet() As Boolean

        ' Loads the ITTSJM detail rows joined to their ITTSJH header columns into dsTemp under the
        ' name ITTSJHM, and returns OpenDataSet's result as the success flag. The writers then
        ' read Tables(0) of dsTemp. Any exception while building or running the query is shown in
        ' a MsgBox and returns False, and Button_Click then closes the writer.
        Dim strSQL As String

        dsTemp = Nothing
        ' A new DataSet on each export, so no rows from an earlier run remain.
        dsTemp = New DataSet
        Try
            strSQL = "  SELECT "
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

            ' Detail columns follow the header columns. CreateSndFile reads the header key columns
            ' and SJH_FIL_NUM5 and SJH_FIL_CHR5 by name, so those names must stay in the select
            ' list.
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

            ' Details are matched to headers on chain, store, vendor, slip number and delete flag.
            strSQL = strSQL & " LEFT JOIN ITTSJH " & vbNewLine
            strSQL = strSQL & "     ON  (ITTSJM.SJM_SYA_CD = ITTSJH.SJH_SYA_CD)" & vbNewLine
            strSQL = strSQL & "     AND (ITTSJM.SJM_MSE_CD = ITTSJH.SJH_MSE_CD)" & vbNewLine
            strSQL = strSQL & "     AND (ITTSJM.SJM_TRI_CD = ITTSJH.SJH_TRI_CD)" & vbNewLine
            strSQL = strSQL & "     AND (ITTSJM.SJM_DEN_NO = ITTSJH.SJH_DEN_NO)" & vbNewLine
            strSQL = strSQL & "     AND (ITTSJM.SJM_DEL_F  = ITTSJH.SJH_DEL_F )" & vbNewLine

            ' Because the WHERE tests ITTSJH columns, detail rows without a matching header have
            ' NULLs there and drop out of the result.
            strSQL = strSQL & " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
            strSQL = strSQL & " AND   ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
            ' This date filter must stay identical to the one in LP_DataCheckProc, so that the
            ' count check and the export see the same headers.
            If rdoJusin.Checked = True Then
                '検索有り
                If Me.cboJushin.Text.Trim <> String.Empty Then
                    strSQL = strSQL & " AND Format(SJH_ADD_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJushin.Text.Trim) & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
                End If

            ElseIf rdoKenshu.Checked = True Then

                If Me.cboJushinFROM.Text.Trim <> String.Empty And Me.cboJushinTO.Text.Trim <> String.Empty Then
                    strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT >= " & Format(CDate(cboJushinFROM.Text.Trim), "yyyyMMdd") & vbNewLine
                    strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT <= " & Format(CDate(cboJushinTO.Text.Trim), "yyyyMMdd") & vbNewLine

                ElseIf Me.cboJushinFROM.Text.Trim <> String.Empty And Me.cboJushinTO.Text.Trim = String.Empty Then
                    strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT >= " & Format(CDate(cboJushinFROM.Text.Trim), "yyyyMMdd") & vbNewLine

                ElseIf Me.cboJushinFROM.Text.Trim = String.Empty And Me.cboJushinTO.Text.Trim <> String.Empty Then
                    strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT <= " & Format(CDate(cboJushinTO.Text.Trim), "yyyyMMdd") & vbNewLine
                End If

            End If

            ' Together with the join on the delete flag, this keeps only headers and details whose
            ' flag is 0.
            strSQL = strSQL & " AND ITTSJH.SJH_DEL_F = 0" & vbNewLine
            '-----------------------ソート順-------------------------
            strSQL = strSQL & " ORDER BY SJH_SYA_CD" & vbNewLine
            strSQL = strSQL & "         ,SJH_MSE_CD" & vbNewLine
            strSQL = strSQL & "         ,SJH_TRI_CD" & vbNewLine

            'SQLソート（伝票Ｎｏ→明細Ｎｏ順）
            strSQL = strSQL & "         ,SJH_KEN_DT" & vbNewLine
            strSQL = strSQL & "         ,SJH_DEN_NO" & vbNewLine
            strSQL = strSQL & "         ,SJM_GYO_NO" & vbNewLine
            '-----------------------SQL文(End)-------------------------

            dsTemp = Nothing


            '2009.06.08 パフォーマンス UPD 캐쉬 START
            Return ITO99Z.p_ITZ09D.OpenDataSet(Me.dsTemp, "ITTSJHM", strSQL)
            '2009.06.08 パフォーマンス UPD 캐쉬 END

        Catch ex As Exception
            '#2303 Ver.3 2015/10/09 UPDATE START-------------------------------------------------
            MsgBox(ex.ToString)
            '#2303 Ver.3 2015/10/09 UPDATE E N D-------------------------------------------------
            Return False
        End Try

    End Function
#End Region

#Region " 外部データ作成 "
    ''' <summary>
    ''' Writes the fixed-length file from dsTemp using aryCol and the objConf layouts. Records go
    ''' out in the order FH, then DH and HO for each new slip, DM and MO for every row, DT when a
    ''' slip ends, and FT last. For sorted rows A1, A2, B1 with every record used, the order is FH,
    ''' DH(A1), HO(A1), DM(A1), MO(A1), DM(A2), MO(A2), DT(A2), DH(B1), HO(B1), DM(B1), MO(B1),
    ''' DT(B1), FT. Each record goes through LP_WriteRecords, which packs it into lines of
    ''' intBaseLen.
    ''' </summary>
    Private Function CreateSndFile()
        Dim icnt As Integer
        Try

            ' Rows in the order the query sorted them.
            Dim drAll As DataRow() = Me.dsTemp.Tables(0).Select()

            datEnd = Now()

            '出力用文字列を作成
            Dim strOutData As String
            ' This local shadows the strIdtLine field. It is the buffer that ConvData fills for
            ' each record, while the Select Case below reads the field through Me.
            Dim strIdtLine As String

            ' strMulti carries the MIXEDREC of the record written last into the next
            ' LP_WriteRecords call. Starting at "YES" lets the very first record be packed as if
            ' it followed a mixable record.
            Dim strMulti As String = "YES"

            '-----------------------
            '改行コードの設定
            '-----------------------
            Select Case Me.strIdtLine
                Case "CRLF"
                    objSwriter.NewLine = Chr(13) & Chr(10)
                Case "CR"
                    objSwriter.NewLine = Chr(13)
                Case "LF"
                    objSwriter.NewLine = Chr(10)
                Case "TAB"
                    objSwriter.NewLine = Chr(9)
                Case Else
                    ' With an empty NewLine, WriteLine adds nothing, and consecutive lines of
                    ' intBaseLen run together in one stream.
                    objSwriter.NewLine = ""
            End Select

            ' strOutData is the partly filled output line passed into and returned from every
            ' LP_WriteRecords call.
            strOutData = String.Empty
            strIdtLine = String.Empty

            '-----------------------
            'ファイルヘッダの設定
            '-----------------------
            If CType(aryCol.Item("FH"), structRec).strUsage = "YES" Then

                ' When SJH_FIL_NUM5 of the first row is not null, SJH_FIL_CHR5 of that row is set
                ' to "T" before the FH conversion. Only the in-memory row changes.
                If Not IsDBNull(drAll(0)("SJH_FIL_NUM5")) Then
                    drAll(0).Item("SJH_FIL_CHR5") = "T"
                End If

                ' FH is built from the first row only; the loop then starts at that same row.
                objConfFH.ConvData(drAll(0), strIdtLine)

                strOutData = LP_WriteRecords(strOutData, strIdtLine, CType(aryCol.Item("FH"), structRec), strMulti)
                strMulti = CType(aryCol.Item("FH"), structRec).strMixedRec
            End If
            '-----------------------
            'データ行の繰返し処理
            '-----------------------
            Dim drCur As DataRow = Nothing  'ｶﾚﾝﾄ
            ' Keys start empty and 0, so the first row opens a new slip unless its codes are all
            ' empty and its SJH_KEN_DT is 0.
            Dim KeyMse As String = String.Empty '店
            Dim KeyCHN As String = String.Empty '社
            Dim KeyVEN As String = String.Empty '取引先
            Dim KeyKEN As Integer = 0 '検収日
            Dim KeyCMH As String = String.Empty '伝票No

            For icnt = drAll.GetLowerBound(0) To drAll.GetUpperBound(0)
                ' A row continues the current slip only when all five key columns equal those of
                ' the previous row. And evaluates every comparison, and CInt turns SJH_KEN_DT into
                ' the integer form held in KeyKEN.
                If KeyMse = drAll(icnt)("SJH_MSE_CD") _
                        And KeyCHN = drAll(icnt)("SJH_SYA_CD") _
                        And KeyVEN = drAll(icnt)("SJH_TRI_CD") _
                        And KeyKEN = CInt(drAll(icnt)("SJH_KEN_DT")) _
                        And KeyCMH = drAll(icnt)("SJH_DEN_NO") Then

                    'Case ヘッダ以外
                Else
                    '-----------------------
                    'レコードのDetail設定
                    '-----------------------
                    If IsNothing(drCur) = False Then
                        ' DT of the finished slip goes out before the DH of the next one.
                        If CType(aryCol.Item("DT"), structRec).strUsage = "YES" Then
                            objConfDT.ConvData(drCur, strIdtLine)
                            strOutData = LP_WriteRecords(strOutData, strIdtLine, CType(aryCol.Item("DT"), structRec), strMulti)
                            strMulti = CType(aryCol.Item("DT"), structRec).strMixedRec
                        End If
                    End If
                    '-----------------------
                    '伝票ヘッダ情報
                    '-----------------------
                    If CType(aryCol.Item("DH"), structRec).strUsage = "YES" Then
                        ' DH and HO are built from the first row of the new slip.
                        objConfDH.ConvData(drAll(icnt), strIdtLine)
                        strOutData = LP_WriteRecords(strOutData, strIdtLine, CType(aryCol.Item("DH"), structRec), strMulti)
                        strMulti = CType(aryCol.Item("DH"), structRec).strMixedRec
                    End If
                    If CType(aryCol.Item("HO"), structRec).strUsage = "YES" Then
                        objConfHO.ConvData(drAll(icnt), strIdtLine)
                        strOutData = LP_WriteRecords(strOutData, strIdtLine, CType(aryCol.Item("HO"), structRec), strMulti)
                        strMulti = CType(aryCol.Item("HO"), structRec).strMixedRec
                    End If
                End If

                'Case ヘッダｏｒ明細

                '---------------------
                '明細情報の出力
                '---------------------
                If CType(aryCol.Item("DM"), structRec).strUsage = "YES" Then
                    ' DM and MO are written for every row, whether or not it starts a slip.
                    objConfDM.ConvData(drAll(icnt), strIdtLine)
                    strOutData = LP_WriteRecords(strOutData, strIdtLine, CType(aryCol.Item("DM"), structRec), strMulti)
                    strMulti = CType(aryCol.Item("DM"), structRec).strMixedRec
                End If
                If CType(aryCol.Item("MO"), structRec).strUsage = "YES" Then
                    objConfMO.ConvData(drAll(icnt), strIdtLine)
                    strOutData = LP_WriteRecords(strOutData, strIdtLine, CType(aryCol.Item("MO"), structRec), strMulti)
                    strMulti = CType(aryCol.Item("MO"), structRec).strMixedRec
                End If

                ' The key of this row becomes the comparison key for the next one.
                KeyMse = drAll(icnt)("SJH_MSE_CD")
                KeyCHN = drAll(icnt)("SJH_SYA_CD")
                KeyVEN = drAll(icnt)("SJH_TRI_CD")
                KeyKEN = drAll(icnt)("SJH_KEN_DT")
                KeyCMH = drAll(icnt)("SJH_DEN_NO")
                drCur = drAll(icnt)

            Next
            '-----------------------
            '最後の伝票トレーラの出力
            '-----------------------
            If CType(aryCol.Item("DT"), structRec).strUsage = "YES" Then
                ' The loop writes a DT only when a following slip begins, so the last slip gets
                ' its DT here, from the last row.
                objConfDT.ConvData(drAll(drAll.GetUpperBound(0)), strIdtLine)
                strOutData = LP_WriteRecords(strOutData, strIdtLine, CType(aryCol.Item("DT"), structRec), strMulti)
                strMulti = CType(aryCol.Item("DT"), structRec).strMixedRec
            End If

            '-----------------------
            'トレーラの出力
            '-----------------------
            If CType(aryCol.Item("FT"), structRec).strUsage = "YES" Then
                ' FT is built from the last row.
                objConfFT.ConvData(drAll(drAll.GetUpperBound(0)), strIdtLine)

                strOutData = LP_WriteRecords(strOutData, strIdtLine, CType(aryCol.Item("FT"), structRec), strMulti)
                strMulti = CType(aryCol.Item("FT"), structRec).strMixedRec
            End If
            '-----------------------
            '残りバッファの出力
            '-----------------------
            If Trim(strOutData) <> String.Empty Then
                ' Whatever the packing left in the buffer is padded and written. A buffer of only
                ' spaces counts as empty and is not written.
                strOutData = ITZ99Z.p_ITZ09A.RPadB(strOutData, Me.intBaseLen)
                objSwriter.WriteLine(strOutData)
            End If

            '-----------------------
            'ファイルクローズ
            '-----------------------
            objSwriter.Close()
            ' The writer is already closed on success; Button_Click's second Close has no effect.
            Return True
        Catch ex As Exception
            ' Exceptions are logged with their message and reported as False, and Button_Click
            ' then shows message 91 and closes the writer.
            ITZ99Z.WriteLog(Me.Text, "CreateSndFile", ex.Message)
            Return False
        End Try


    End Function
#End Region

#Region " レコードをフォーマットする "
    ''' <summary>
    ''' Packs one formatted record strNew into the pending line strOld and returns the new pending
    ''' line. Full lines are written through objSwriter after RPadB pads them to intBaseLen.
    ''' strOldMixed is the MIXEDREC of the previous record, and the record's own MIXEDREC and
    ''' MULTIREC choose the branch. A returned empty string means nothing is pending.
    ''' </summary>
    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
        Dim intLen As Integer

        '-----------------------
        '複数名・混在可
        '-----------------------
        If paraStruct.strMixedRec = "YES" Then

            ' Mixing is allowed, but the previous record was not mixable: the pending line is
            ' written on its own, and this record starts a new one.
            If strOldMixed = "NO" Then
                '---------------
                'バッファ出力
                '---------------
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld = strOld & strNew

                Return strOld
            Else
                ' Example with intBaseLen 128: a pending length of 80 plus a new 40 gives 120, so
                ' the record is appended. Another 40 gives 160, so the 120 are padded to 128 and
                ' written, and the new 40 becomes the pending line.
                intLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)

                '基本レコード長を超える場合は
                If intLen > intBaseLen Then

                    ' With an empty buffer and a record that alone exceeds intBaseLen, this branch
                    ' returns nothing and control falls through to the blocks below.
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = strNew
                        Return strOld
                    End If
                    'ちょっと＝
                ElseIf intLen = intBaseLen Then
                    ' An exact fit is appended and written at once, leaving nothing pending.
                    If strOld <> String.Empty Then
                        strOld = strOld & strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                Else
                    strOld = strOld & strNew
                    Return strOld
                End If
            End If
        End If
        '-----------------------
        '複数名・混在不可可な項目
        '-----------------------
        If paraStruct.strMixedRec = "YES" Then
            If paraStruct.strMultiRec = "YES" Then
                If strOldMixed = "NO" Then
                    '---------------
                    'バッファ出力
                    '---------------
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                    strOld = strOld & strNew

                Else
                    intLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)

                    '基本レコード長を超える場合は
                    If intLen > intBaseLen Then

                        If strOld <> String.Empty Then
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = strNew
                            Return strOld
                        End If
                        'ちょっと＝
                    ElseIf intLen = intBaseLen Then
                        If strOld <> String.Empty Then
                            strOld = strOld & strNew
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                            Return strOld
                        End If
                    Else
                        strOld = strOld & strNew
                        Return strOld
                    End If
                End If
            End If
            ' Reached when mixing is allowed, the buffer is empty and the record alone is at least
            ' intBaseLen long. The record is written on its own line, padded, and the buffer stays
            ' empty.
            If strOld = String.Empty Then objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
        ElseIf paraStruct.strMultiRec = "YES" Then
            intLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)

            '基本レコード長を超える場合は
            If intLen > intBaseLen Then

                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = strNew
                    Return strOld
                End If
                ' A record longer than intBaseLen with an empty buffer is written alone, and the
                ' empty buffer is returned.
                objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                'ちょっと＝
            ElseIf intLen = intBaseLen Then
                If strOld <> String.Empty Then
                    strOld = strOld & strNew
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                    Return strOld
                End If
                ' An exact fit with an empty buffer is also written alone.
                objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
            Else
                strOld = strOld & strNew
                Return strOld
            End If

        Else
            '---------------
            'バッファ出力
            '---------------
            If strOld <> String.Empty Then
                ' With neither flag set, the record always gets a line of its own: any pending
                ' line is written first. Example: pending 60 and new 50 with base 128 give two
                ' lines, each padded to 128.
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
            End If
            strOld = strOld & strNew

            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
            objSwriter.WriteLine(strOld)
            strOld = String.Empty
        End If

        ' Only the fall-through paths reach this; on them strOld has already been written or is
        ' still empty.
        Return strOld

    End Function
#End Region

#Region " 設定情報取得 "
    ''' <summary>
    ''' Loads the strID format table and checks it. FILE rows set intBaseLen, intIdtPos, intIdtLen
    ''' and strIdtLine; every other row adds one KEY3 setting to the record named in its KEY2, and
    ''' each finished record goes into aryCol. It then builds the seven objConf layouts and loads
    ''' those whose USAGE is "YES". Every failure jumps to EXIT_PROC with a message 91, except a
    ''' missing KEY3, which fails silently. The result is True only when everything passed.
    ''' </summary>
    Private Function LP_GetConfigInfo(ByVal strID As String, ByVal strFMT As String)
        Dim rec As structRec
        Dim blnRet As Boolean = False
        ' A new SortedList on each call, so records from the other format do not remain.
        aryCol = Nothing

        '-----------------------
        '初期設定
        '-----------------------
        aryCol = New System.Collections.SortedList
        '-----------------------
        '設定マスター取得
        '-----------------------
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", strID) = False Then
            '設定ファイル不備
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", Me.Text)
            ' The format table could not be loaded.
            GoTo EXIT_PROC
        End If
        '-----------------------
        '設定マスター情報取得
        '-----------------------
        Dim drConf As DataRow()
        ' Sorting by KEY1 and then KEY2 puts the rows of each record ID next to each other, which
        ' the change-of-KEY2 grouping below depends on.
        drConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strID).Select("", "KEY1 ASC,KEY2 ASC")
        ' An upper bound of -1 or 0, meaning no rows or a single row, counts as no registered
        ' information.
        If drConf.GetUpperBound(0) <= 0 Then
            '設定ファイル不備
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", Me.Text)
            GoTo EXIT_PROC
        End If
        '-----------------------
        '設定マスタ内容チェック
        '-----------------------
        Dim strCurID As String = String.Empty
        Dim i As Integer
        ' The FILE values are reset, so a value left over from the previous export cannot satisfy
        ' the checks after the loop.
        intBaseLen = 0
        intIdtPos = 0
        intIdtLen = 0
        strIdtLine = String.Empty

        Dim cntFH As Integer = 0
        ' Defaults for the first record group: empty identifier and usage, "NO" for both flags,
        ' and length 0.
        rec = Nothing
        rec.strIdent = String.Empty
        rec.strUsage = String.Empty
        rec.strMultiRec = "NO"
        rec.strMixedRec = "NO"
        rec.intRecLen = 0
        rec.strRecID = String.Empty

        ' One pass over the sorted rows, closing a record group each time KEY2 changes.
        For i = drConf.GetLowerBound(0) To drConf.GetUpperBound(0)
            '-----------------------
            '区分、キー1-キー3は必須
            '-----------------------
            If IsDBNull(drConf(i)("KUBUN")) Then
                '設定ファイル不備
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", Me.Text)
                GoTo EXIT_PROC
            ElseIf IsDBNull(drConf(i)("KEY1")) Then
                '設定ファイル不備
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", Me.Text)
                GoTo EXIT_PROC
            ElseIf IsDBNull(drConf(i)("KEY2")) Then
                '設定ファイル不備
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", Me.Text)
                GoTo EXIT_PROC
            End If
            '-----------------------
            '基本レコード長、識別子位置・長、
            '識別子行の値を取得
            '-----------------------
            If drConf(i)("KEY1") = "FILE" Then
                Select Case drConf(i)("KEY2")
                    Case "BASELEN"
                        intBaseLen = drConf(i)("VALUE")
                    Case "IDTPOS"
                        intIdtPos = drConf(i)("VALUE")
                    Case "IDTLEN"
                        intIdtLen = drConf(i)("VALUE")
                    Case "IDTLINE"
                        strIdtLine = drConf(i)("VALUE")
                End Select

            Else
                '-----------------------
                'レコードIDごとにセット
                '-----------------------
                If IsDBNull(drConf(i)("KEY3")) Then
                    ' A record row without KEY3 ends with False and shows no message.
                    GoTo EXIT_PROC
                Else
                    ' The first record row sets the current ID, so the first group is not closed
                    ' before it has any values.
                    If strCurID = String.Empty Then
                        strCurID = drConf(i)("KEY2")
                    End If
                    ' A new KEY2 closes the previous group. A group with USAGE unset is rejected,
                    ' and a used group must have an IDENT and, for FIXED, a RECLEN.
                    If drConf(i)("KEY2") <> strCurID Then
                        If rec.strUsage = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
                            GoTo EXIT_PROC
                        ElseIf rec.strUsage = "YES" Then
                            If rec.strIdent = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                                GoTo EXIT_PROC
                            End If
                            If strFormat = "FIXED" And rec.intRecLen = 0 Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                                GoTo EXIT_PROC
                            End If
                        End If
                        ' SortedList.Add throws on a duplicate key, so each KEY2 must form one
                        ' contiguous run in the sorted rows.
                        aryCol.Add(rec.strRecID, rec)
                        cntFH = cntFH + 1

                        rec = Nothing
                        rec = Nothing
                        rec.strIdent = String.Empty
                        rec.strUsage = String.Empty
                        rec.strMultiRec = "NO"
                        rec.strMixedRec = "NO"
                        rec.intRecLen = 0
                        rec.strRecID = String.Empty
                        ' The fields of rec are reset to the defaults before the first row of the
                        ' next ID is applied.
                        strCurID = drConf(i)("KEY2")
                    End If

                    ' Set on each row of the group, so the stored ID is always the KEY2 of its
                    ' rows.
                    rec.strRecID = drConf(i)("KEY2")
                    ' KEY3 values other than these five are ignored.
                    Select Case drConf(i)("KEY3")
                        Case "IDENT"
                            ' A NULL IDENT or USAGE becomes empty and is rejected by the group
                            ' checks if the record is used; NULL MULTIREC or MIXEDREC keeps the
                            ' "NO" default.
                            If IsDBNull(drConf(i)("VALUE")) Then
                                rec.strIdent = String.Empty
                            Else
                                rec.strIdent = drConf(i)("VALUE")
                            End If
                        Case "USAGE"
                            If IsDBNull(drConf(i)("VALUE")) Then
                                rec.strUsage = String.Empty
                            Else
                                rec.strUsage = drConf(i)("VALUE")
                            End If
                        Case "MULTIREC"
                            If Not IsDBNull(drConf(i)("VALUE")) Then
                                rec.strMultiRec = drConf(i)("VALUE")
                            End If
                        Case "MIXEDREC"
                            If Not IsDBNull(drConf(i)("VALUE")) Then
                                rec.strMixedRec = drConf(i)("VALUE")
                            End If
                        Case "RECLEN"
                            ' For FIXED, a non-numeric RECLEN becomes 0 and is then rejected as
                            ' unset; for CSV the value is assigned as it stands.
                            If strFormat = "FIXED" And IsNumeric(drConf(i)("VALUE")) = False Then
                                rec.intRecLen = 0
                            Else
                                rec.intRecLen = drConf(i)("VALUE")
                            End If
                    End Select
                End If
            End If
        Next
        '-----------------------
        '最後のレコード
        '-----------------------
        If rec.strUsage = String.Empty Then
            ' The final group never sees a KEY2 change, so it is checked and added here. A table
            ' with only FILE rows reaches this point with the default rec, whose empty usage is
            ' rejected.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
            GoTo EXIT_PROC
        ElseIf rec.strUsage = "YES" Then
            If rec.strIdent = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                GoTo EXIT_PROC
            ElseIf strFormat = "FIXED" And rec.intRecLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                GoTo EXIT_PROC
            End If
        End If
        ' The final group is added to aryCol.
        aryCol.Add(rec.strRecID, rec)
        cntFH = cntFH + 1
        '-----------------------
        '基本レコード長
        '-----------------------
        If strFormat = "FIXED" And intBaseLen = 0 Then
            ' After the records, the FILE values are checked: BASELEN for FIXED, IDTPOS for both
            ' formats, and IDTLEN for FIXED.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", Me.Text)
            GoTo EXIT_PROC
        ElseIf intIdtPos = 0 Then
            '識別子項目情報
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", Me.Text)
            GoTo EXIT_PROC
        ElseIf strFormat = "FIXED" And intIdtLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", Me.Text)
            GoTo EXIT_PROC

        End If
        rec = Nothing
        '-----------------------
        '設定情報オブジェクト作成
        '-----------------------

        If aryCol.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", Me.Text)
            GoTo EXIT_PROC
        Else
            ' CSV and FIXED each build all seven layout objects. The checks below call
            ' GetRecordInf on the object of every record whose USAGE is YES.
            If rdoCSV.Checked Then
                ' CSV layouts are named "CSJRL" plus the record ID; this branch reads rdoCSV,
                ' which Button_Click keeps in step with strFormat.
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLFH")
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLDH")
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLHO")
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLDM")
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLMO")
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLDT")
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CSJRLFT")
            Else
                ' FIXED layouts use the "FSJRL" prefix with the same record IDs.
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLFH")
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLDH")
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLHO")
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLDM")
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLMO")
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLDT")
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FSJRLFT")
            End If


            ' GetRecordInf is called only for records with USAGE "YES". Unused layouts are created
            ' but never loaded, and the writers skip them through the same usage test.
            If CType(aryCol.Item("FH"), structRec).strUsage = "YES" Then
                If objConfFH.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", Me.Text)
                    GoTo EXIT_PROC
                End If
            End If

            If CType(aryCol.Item("DH"), structRec).strUsage = "YES" Then
                If objConfDH.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", Me.Text)
                    GoTo EXIT_PROC
                End If
            End If

            If CType(aryCol.Item("HO"), structRec).strUsage = "YES" Then
                If objConfHO.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", Me.Text)
                    GoTo EXIT_PROC
                End If
            End If

            If CType(aryCol.Item("DM"), structRec).strUsage = "YES" Then
                If objConfDM.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", Me.Text)
                    GoTo EXIT_PROC
                End If
            End If

            If CType(aryCol.Item("MO"), structRec).strUsage = "YES" Then
                If objConfMO.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", Me.Text)
                    GoTo EXIT_PROC
                End If
            End If

            If CType(aryCol.Item("DT"), structRec).strUsage = "YES" Then
                If objConfDT.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", Me.Text)
                    GoTo EXIT_PROC
                End If
            End If

            If CType(aryCol.Item("FT"), structRec).strUsage = "YES" Then
                If objConfFT.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", Me.Text)
                    GoTo EXIT_PROC
                End If
            End If
        End If

        blnRet = True

' On any failure all seven layouts are cleared. aryCol keeps whatever was added, but Button_Click
' writes nothing when this returns False.
EXIT_PROC:
        '-----------------------
        '失敗時は設定情報オブジェクトを解放
        '-----------------------
        If blnRet = False Then
            objConfFH = Nothing
            objConfDH = Nothing
            objConfHO = Nothing
            objConfDM = Nothing
            objConfMO = Nothing
            objConfDT = Nothing
            objConfFT = Nothing
        End If

        ' True only when the flow reached the assignment above without a jump.
        Return blnRet

    End Function

#End Region

#Region " パス指定処理 "
    '//
    '処理概要: パスを指定する
    '機能　　: パスを指定する
    '//
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkpath.Click
        'ファイルオープンダイアログ処理
        Dim iniFile As String
        ' Handles lnkpath.Click. The file dialog opens in the WKPATH directory from the system
        ' config, or in "c:\" when that key is not found, and the chosen file goes into txtpath,
        ' which Button_Click uses as the output path.
        Dim drIniPath() As DataRow

        With ITZ99Z.p_ITZ09E
            '初期パスを設定
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), drIniPath) Then
                ' The VALUE of the first matching WKPATH row is used.
                iniFile = drIniPath(0).Item("VALUE")
            Else
                ' Fallback when WKPATH is not set.
                iniFile = "c:\"
            End If
        End With

        ' 初期表示するパス、ファイルを設定する
        ctlDlg.InitialDirectory = ITZ99Z.Combine(iniFile, String.Empty)

        ' ファイルの種類を設定する
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"

        ' 初期表示するファイルの種類を設定する
        ctlDlg.FilterIndex = 2

        ' カレントディレクトリを元に戻す
        ctlDlg.RestoreDirectory = True

        ' ダイアログを表示する
        If ctlDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' 実行結果をテキストボックスに表示する
            Me.txtpath.Text = ctlDlg.FileName
        End If
    End Sub

    Private Sub lnkpath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        'ファイルオープンダイアログ処理
        Dim iniFile As String
        Dim drIniPath() As DataRow

        With ITZ99Z.p_ITZ09E
            '初期パスを設定
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), drIniPath) Then
                iniFile = drIniPath(0).Item("VALUE")
            Else
                iniFile = "c:\"
            End If
        End With

        ' 初期表示するパス、ファイルを設定する
        ctlDlg.InitialDirectory = ITZ99Z.Combine(iniFile, String.Empty)

        ' ファイルの種類を設定する
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"

        ' 初期表示するファイルの種類を設定する
        ctlDlg.FilterIndex = 2

        ' カレントディレクトリを元に戻す
        ctlDlg.RestoreDirectory = True

        ' ダイアログを表示する
        If ctlDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' 実行結果をテキストボックスに表示する
            Me.txtpath.Text = ctlDlg.FileName
        End If
    End Sub

#End Region

#Region " 外部データ作成(CSV) "
    ''' <summary>
    ''' Writes the CSV file from dsTemp. It uses the same slip grouping and record order as
    ''' CreateSndFile, but each record is converted by ConvDataCSV into strOutData and written as a
    ''' line of its own, with no packing or padding to intBaseLen. Exceptions are logged and
    ''' reported as False, and Button_Click then closes the writer.
    ''' </summary>
    Private Function CreateSndFileCSV()


        Try

            Dim icnt As Integer
            Dim drAll As DataRow() = Me.dsTemp.Tables(0).Select()

            datEnd = Now()

            '出力用文字列を作成
            Dim strOutData As String

            '-----------------------
            '改行コードの設定
            '-----------------------
            Select Case Me.strIdtLine
                ' Same NewLine mapping from strIdtLine as in the fixed-length writer.
                Case "CRLF"
                    objSwriter.NewLine = Chr(13) & Chr(10)
                Case "CR"
                    objSwriter.NewLine = Chr(13)
                Case "LF"
                    objSwriter.NewLine = Chr(10)
                Case "TAB"
                    objSwriter.NewLine = Chr(9)
                Case Else
                    objSwriter.NewLine = ""
            End Select

            strOutData = String.Empty
            '-----------------------
            'ファイルヘッダの設定
            '-----------------------
            If CType(aryCol.Item("FH"), structRec).strUsage = "YES" Then
                ' FH is converted from the first row and written as its own line.
                objConfFH.ConvDataCSV(drAll(0), strOutData)
                objSwriter.WriteLine(strOutData)
            End If

            '-----------------------
            'データ行の繰返し処理
            '-----------------------
            Dim drCur As DataRow = Nothing  'ｶﾚﾝﾄ
            Dim KeyMse As String = String.Empty '店
            Dim KeyCHN As String = String.Empty '社
            Dim KeyVEN As String = String.Empty '取引先
            Dim KeyKEN As Integer = 0 '検収日
            Dim KeyCMH As String = String.Empty '伝票No

            For icnt = drAll.GetLowerBound(0) To drAll.GetUpperBound(0)

                '//NULLでない場合はTをセット
                If Not IsDBNull(drAll(0)("SJH_FIL_NUM5")) Then
                    drAll(0).Item("SJH_FIL_CHR5") = "T"
                End If

                ' Same five-column slip key as in the fixed writer; a change writes the DT of the
                ' previous slip and then the DH and HO of the new one.
                If KeyMse = drAll(icnt)("SJH_MSE_CD") _
                        And KeyCHN = drAll(icnt)("SJH_SYA_CD") _
                        And KeyVEN = drAll(icnt)("SJH_TRI_CD") _
                        And KeyKEN = CInt(drAll(icnt)("SJH_KEN_DT")) _
                        And KeyCMH = drAll(icnt)("SJH_DEN_NO") Then
                    'Case ヘッダ以外
                Else
                    '-----------------------
                    'レコードのDetail設定
                    '-----------------------
                    If IsNothing(drCur) = False Then
                        ' The DT of the finished slip is built from drCur, the last row of that
                        ' slip.
                        If CType(aryCol.Item("DT"), structRec).strUsage = "YES" Then
                            objConfDT.ConvDataCSV(drCur, strOutData)
                            objSwriter.WriteLine(strOutData)
                        End If
                    End If

                    '-----------------------
                    '伝票ヘッダ情報
                    '-----------------------
                    If CType(aryCol.Item("DH"), structRec).strUsage = "YES" Then
                        objConfDH.ConvDataCSV(drAll(icnt), strOutData)
                        objSwriter.WriteLine(strOutData)
                    End If
                    If CType(aryCol.Item("HO"), structRec).strUsage = "YES" Then
                        objConfHO.ConvDataCSV(drAll(icnt), strOutData)
                        objSwriter.WriteLine(strOutData)
                    End If
                End If

                'Case ヘッダｏｒ明細

                '---------------------
                '明細情報の出力
                '---------------------
                If CType(aryCol.Item("DM"), structRec).strUsage = "YES" Then
                    ' DM and MO are written for every row.
                    objConfDM.ConvDataCSV(drAll(icnt), strOutData)
                    objSwriter.WriteLine(strOutData)
                End If
                If CType(aryCol.Item("MO"), structRec).strUsage = "YES" Then
                    objConfMO.ConvDataCSV(drAll(icnt), strOutData)
                    objSwriter.WriteLine(strOutData)
                End If

                ' The key of this row becomes the comparison key for the next one.
                KeyMse = drAll(icnt)("SJH_MSE_CD")
                KeyCHN = drAll(icnt)("SJH_SYA_CD")
                KeyVEN = drAll(icnt)("SJH_TRI_CD")
                KeyKEN = drAll(icnt)("SJH_KEN_DT")
                KeyCMH = drAll(icnt)("SJH_DEN_NO")
                drCur = drAll(icnt)

            Next

            '-----------------------
            '最後の伝票トレーラの出力
            '-----------------------
            If CType(aryCol.Item("DT"), structRec).strUsage = "YES" Then
                ' The last slip's DT and then the FT are both built from the final row.
                objConfDT.ConvDataCSV(drAll(drAll.GetUpperBound(0)), strOutData)
                objSwriter.WriteLine(strOutData)
            End If

            '-----------------------
            'トレーラの出力
            '-----------------------
            If CType(aryCol.Item("FT"), structRec).strUsage = "YES" Then
                objConfFT.ConvDataCSV(drAll(drAll.GetUpperBound(0)), strOutData)
                objSwriter.WriteLine(strOutData)
            End If
            '-----------------------
            'ファイルクローズ
            '-----------------------
            objSwriter.Close()
            ' The writer is closed before returning; the Close in Button_Click then has no effect.
            Return True
        Catch ex As Exception
            ITZ99Z.WriteLog(Me.Text, "CreateSndFile", ex.Message)
            Return False
        End Try


    End Function
#End Region

#Region " 全入力エラー解除 "
    '=========================================================
    '機能：全コントロールのエラー状態を解除
    '引数：
    '戻値：
    '作成：
    '=========================================================
    Private Sub LPsubReleaseAllError()
        '-----------------------
        '全コントロール(表示項目)
        '-----------------------

        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboJushinFROM)
        ' These four controls are exactly the ones Button_Click can add to ctlError, so every
        ' error mark from the previous click is cleared before the new checks run.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtpath)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboJushinTO)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboJushin)

    End Sub
#End Region

End Class

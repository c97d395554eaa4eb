' Exports the undeleted slips of the current chain and vendor whose DNH_SHK_DT is null, for one
' chosen delivery date, into a Shift_JIS file that is either fixed-length or CSV, with the layout
' read from configuration tables. Button_Click drives each run. It validates the date and path and
' opens objSwriter, then counts matching rows in LP_DataCheckProc, loads them into dsTemp in
' LP_CreateDataSet, loads the layout into aryCol and the seven objConf writers through
' LP_GetConfigInfo, and finally calls CreateSndFile or CreateSndFileCSV. Both output routines
' depend on all of that shared state being in place, and the fixed-length one passes every record
' through LP_WriteRecords, which packs records into lines of intBaseLen. Opening the form fills
' the date combo, and closing it releases the screen configuration and logs the end.
Imports System.IO

''' <summary>
''' Screen that writes an order file for the current chain and vendor and the chosen delivery date.
''' The output is fixed-length or CSV, laid out by configuration tables.
''' </summary>
Public Class ClsITA072
    Inherits ITZP.ClsITZ013

#Region "領域宣言"

    ''' <summary>
    ''' Shared session object passed in by the caller. Through it this class reaches configuration
    ''' (p_ITZ09E), messages and control marking (p_ITZ09C), queries (p_ITZ09D), operation history
    ''' (p_ITZ09F), the LenB and RPadB helpers (p_ITZ09A), Combine, and the current chain and vendor
    ''' codes and names.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z      '共通クラス
    Private ITA099 As ClsITA099          '当プロジェクト一括領域クラス

    ' DataSet
    Private dsTemp As DataSet       'データセット

    ''' <summary>
    ''' Holds the combo text in "0000/00/00" form, the same form used by the SQL date filters.
    ''' </summary>
    Private datSyori As String      '処理日付START
    Private datEnd As Date         ' 処理日付END

    ''' <summary>
    ''' The seven record writers, one for each record ID: FH, DH, HO, DM, MO, DT and FT.
    ''' LP_GetConfigInfo builds them for the chosen layout and sets all seven back to Nothing when
    ''' loading fails. The output routines call ConvData or ConvDataCSV on them to turn one data row
    ''' into one record string.
    ''' </summary>
    Private objConfFH As ITZP.ClsITZ09H     '設定ファイルクラス
    Private objConfDH As ITZP.ClsITZ09H     '設定ファイルクラス
    Private objConfHO As ITZP.ClsITZ09H     '設定ファイルクラス
    Private objConfDM As ITZP.ClsITZ09H     '設定ファイルクラス
    Private objConfMO As ITZP.ClsITZ09H     '設定ファイルクラス
    Private objConfDT As ITZP.ClsITZ09H     '設定ファイルクラス
    Private objConfFT As ITZP.ClsITZ09H     '設定ファイルクラス

    ''' <summary>
    ''' Set to the txtpath text in Button_Click, and objSwriter is opened on that path right
    ''' afterwards, so the file named here is the one that receives the output.
    ''' </summary>
    Private strFileName As String       '出力ファイル用
    ''' <summary>
    ''' Byte length that every fixed-length line is padded to, from FILE/BASELEN.
    ''' </summary>
    Private intBaseLen As Integer
    ''' <summary>
    ''' Loaded from FILE/IDTLEN and FILE/IDTPOS and reset to 0 on every layout load.
    ''' LP_GetConfigInfo rejects a layout whose IDTPOS stays 0 in every mode, and one whose IDTLEN
    ''' stays 0 for fixed-length output.
    ''' </summary>
    Private intIdtLen As Integer
    Private intIdtPos As Integer
    ''' <summary>
    ''' Record separator keyword from FILE/IDTLINE: CRLF, CR, LF or TAB.
    ''' </summary>
    Private strIdtLine As String

    ''' <summary>
    ''' Opened in Button_Click before any output routine runs. Both output routines write through
    ''' it.
    ''' </summary>
    Private objSwriter As StreamWriter  '出力ファイル用

    ''' <summary>
    ''' Record definitions keyed by record ID (KEY2), such as FH, DH, HO, DM, MO, DT and FT. Rebuilt
    ''' on every layout load.
    ''' </summary>
    Private aryCol As SortedList    '項目部用

#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' OnLoad dereferences ITZ99Z, which this constructor leaves unset.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub
    ''' <summary>
    ''' Both shared objects must be supplied; OnLoad and every handler use ITZ99Z.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099

    End Sub
#End Region

#Region "構造体"
    ''' <summary>
    ''' One record type's layout flags. strUsage, strMultiRec and strMixedRec count as set only when
    ''' they equal "YES".
    ''' </summary>
    Private Structure structRec
        ''' <summary>
        ''' Taken from KEY2 and used as the key under which the structure is stored in aryCol, so it
        ''' must match the IDs the writers look up, such as "DH".
        ''' </summary>
        Dim strRecID As String      ' レコードID
        ''' <summary>
        ''' From the IDENT row. A record with USAGE "YES" is rejected when this stays empty.
        ''' </summary>
        Dim strIdent As String      ' 識別子
        ''' <summary>
        ''' From the USAGE row. Every record group must set it or loading stops, and the output
        ''' routines build and write a record only when it is exactly "YES".
        ''' </summary>
        Dim strUsage As String      ' レコード処理有無
        ''' <summary>
        ''' Defaults to "NO". With "YES", and MIXEDREC not "YES", LP_WriteRecords appends the record
        ''' to the pending line as long as the combined length stays within intBaseLen.
        ''' </summary>
        Dim strMultiRec As String   ' 複数レコード構成時
        ''' <summary>
        ''' Defaults to "NO". With "YES" the record may share a line with the pending text, but it
        ''' is flushed first when the previous record's flag was "NO". The output routine also
        ''' passes this value to the next LP_WriteRecords call as strOldMixed.
        ''' </summary>
        Dim strMixedRec As String   ' 混在レコード構成時
        ''' <summary>
        ''' From RECLEN, or 0 when the value is not numeric. A used record needs a nonzero value for
        ''' fixed-length output, but LP_WriteRecords measures the built text with LenB instead of
        ''' reading this field.
        ''' </summary>
        Dim intRecLen As Integer    ' レコード長
    End Structure

#End Region

#Region " OnLoad/OnClosing/OnClosed "

    ''' <summary>
    ''' OnLoad()オーバーライド
    ''' </summary>
    ''' <remarks>フォームロード時の前処理</remarks>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        '初期処理
        If Me.ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ClsITA072", "ClsITA072") = False Then
            ' When the screen configuration cannot be read, the date list stays empty and no start
            ' entry is written to the operation history.
            Exit Sub
        End If

        ''画面設定処理（画面内コントロールなし）
        Call Me.ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, Me.ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ClsITA072"))

        ' Hides the work toolbar. ctlToolBar_Exit is a separate control, so the exit button stays
        ' usable.
        LP_SetDisplayStatus()
        ' Fills the date combo from the database before the form is shown, so the items
        ' Button_Click later reads are in the "0000/00/00" text form.
        LPblnSetcboDate()

        ' Repaints at once so the filled combo is visible before the start entry is written to the
        ' history.
        Me.Refresh()

        ''オペレーション履歴採取
        Me.ITZ99Z.p_ITZ09F.WriteOPHistory( _
                                           2, _
                                           Me.ITZ99Z.p_strChainCD, _
                                           Me.ITZ99Z.p_strChainNM, _
                                           Me.ITZ99Z.p_strVenderCD, _
                                           Me.ITZ99Z.p_strVenderNM, _
                                           Me.ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                           Me.ITZ99Z.p_ITZ09C.GetFormName(Me) + "開始")
    End Sub

    ''' <summary>
    ''' コントロールボタンイベントメソッド
    ''' </summary>
    ''' <remarks>終了ボタン押下時の前処理</remarks>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        Dim intIndex As Integer

        '終了ボタン 
        intIndex = ctlToolBar_Exit.Buttons.IndexOf(e.Button)
        ' Only the first button (index 0) of the exit toolbar closes the form. Any other button on
        ' that toolbar does nothing here.
        If intIndex = 0 Then

            ' Closing leads to OnClosed, which releases the screen configuration and writes the
            ' end entry to the operation history.
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' OnClosing()のオーバーライド
    ''' </summary>
    ''' <remarks>フォームクロージング時の前処理</remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    ''' <summary>
    ''' OnClosed()のオーバーライド
    ''' </summary>
    ''' <remarks>フォームクローズ時の事後処理</remarks>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        '設定ファイル用DataSet破棄
        Me.ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ClsITA072", "ClsITA072")

        '' オペレーション履歴採取
        Me.ITZ99Z.p_ITZ09F.WriteOPHistory( _
                                            2, _
                                            Me.ITZ99Z.p_strChainCD, _
                                            Me.ITZ99Z.p_strChainNM, _
                                            Me.ITZ99Z.p_strVenderCD, _
                                            Me.ITZ99Z.p_strVenderNM, _
                                            Me.ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                            Me.ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")

    End Sub

#End Region

#Region " LP_SetDisplayStatus "

    ''' <summary>
    ''' FROMボタンの使用可能状態、使用不能状態を設定する
    ''' </summary>
    ''' <remarks>このプロセスでは使用しない</remarks>
    Private Sub LP_SetDisplayStatus()

        '業務ボタン
        ctlToolBar.Visible = False

    End Sub
#End Region

#Region " LPblnSetcboDate - 処理日付"
    ''' <summary>LPblnSetcboDate - 処理日付を設定する</summary>
    Private Sub LPblnSetcboDate()

        ' Lists the distinct delivery dates that have undeleted slips for the current chain and
        ' vendor with DNH_SHK_DT still null, newest first. The format turns a stored number such
        ' as 12345678 into the text "1234/56/78".
        Dim strSelect As String
        ' GetCboString fills this with the dates from column 0 of the query below.
        Dim strOldDate() As Object

        strSelect = ""
        strSelect = strSelect & " SELECT DISTINCT format(ITTDNH.DNH_TNH_DT,'0000/00/00') " & vbCrLf
        strSelect = strSelect & " FROM ITTDNH " & vbCrLf
        ' Single quotes are doubled so the code stays inside the SQL literal.
        strSelect = strSelect & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(Me.ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSelect = strSelect & "  AND ITTDNH.DNH_TRI_CD = '" & Replace(Me.ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Zero and null dates are left out, so no "0000/00/00" entry appears.
        strSelect = strSelect & "  AND ITTDNH.DNH_TNH_DT <> 0 "
        strSelect = strSelect & "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        ' The same chain, vendor, null DNH_SHK_DT and DNH_DEL_F = 0 filters appear in
        ' LP_DataCheckProc and LP_CreateDataSet. A change here has to be made there as well, or
        ' the combo may list dates that export nothing.
        strSelect = strSelect & "  AND ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
        strSelect = strSelect & "  AND ITTDNH.DNH_DEL_F = 0" & vbCrLf
        ' The format pads every value of up to eight digits to the same width, so descending text
        ' order matches descending numeric order. For example, "1234/56/78" comes before
        ' "1234/56/77", which comes before "0234/56/78".
        strSelect = strSelect & " ORDER BY format(ITTDNH.DNH_TNH_DT,'0000/00/00') DESC"

        Call ITZ99Z.p_ITZ09G.GetCboString(strOldDate, 0, strSelect, True)

        ' When the query returns no dates, the combo is left as it is, and the empty-date check in
        ' Button_Click then stops the run.
        If strOldDate.GetLength(0) <> 0 Then
            Me.cboSyoriDate.Items.Clear()
            ' Clone gives the combo its own shallow copy of the array, so later changes to
            ' strOldDate do not reach the item list.
            Me.cboSyoriDate.Items.AddRange(CType(strOldDate.Clone, Object()))
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Handles the submit button. Validation marks every failing control at once and returns.
    ''' Otherwise the writer stays open through the data check, the dataset load, the layout load
    ''' and the chosen output routine, and the Finally closes it. The layout tables are released and
    ''' the cursor restored only when the Try block runs to its end.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        Dim objError As Microsoft.VisualBasic.Collection = New Microsoft.VisualBasic.Collection()
        ' Error marks from the previous attempt are cleared before the checks run again.
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)

        '■LM②作成対象日
        If Trim(Me.cboSyoriDate.Text) = String.Empty Then
            ' Tag holds the message for this control. All failing controls are collected and
            ' reported together below.
            Me.cboSyoriDate.Tag = "作成対象日を選択してください"
            objError.Add(Me.cboSyoriDate)
        End If

        '保存パス
        If ITZ99Z.p_ITZ09C.TextInputCheck(txtpath) = False Then
            Me.txtpath.Tag = "保存パスを入力して下さい"
            objError.Add(Me.txtpath)
        Else

            ' The file is created or truncated here, before the zero-data check. A run that stops
            ' later still leaves an empty file at this path.
            Me.strFileName = Me.txtpath.Text
            'ファイル存在確認（一度ちゃんとオープンしてみる）
            Try
                ' Opening the file for real tests the path. Output is written in Shift_JIS.
                Me.objSwriter = New StreamWriter(Me.strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Catch
                ' Any exception from the StreamWriter constructor lands here and is reported with
                ' the same path message, whatever its cause, such as a missing folder or a file
                ' that cannot be opened for writing.
                Me.txtpath.Tag = "指定したパスは存在しません。"
                objError.Add(Me.txtpath)
            End Try

        End If


        If objError.Count > 0 Then
            Call ITZ99Z.p_ITZ09C.SetCtlError(objError)
            ' The writer is open when only the date check failed, so it is closed before
            ' returning.
            If Not Me.objSwriter Is Nothing Then
                Me.objSwriter.Close()
            End If
            Exit Sub
        End If

        ' The Finally below also runs when the zero-data branch leaves with Exit Sub, so the
        ' writer closed there is closed once more.
        Try
        ' When there is no data, the writer is closed and the empty file stays.
        If Me.LP_DataCheckProc = False Then
            Me.objSwriter.Close()
            Exit Sub
        End If

        '待機カーソル表示
        Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Fills dsTemp as a side effect. Both output routines read its first table.
        Me.LP_CreateDataSet()

        Me.dsTemp = Me.dsTemp

        ' The fixed-length option uses the FJYFMT layout and CreateSndFile; the CSV option uses
        ' CJYFMT and CreateSndFileCSV. The radio state must not change between here and the
        ' output, because LP_GetConfigInfo reads it again.
        If Me.rdoKotei.Checked = True Then

            ' データ収集処理
            If LP_GetConfigInfo("FJYFMT") Then
                ' CreateSndFile returns an untyped Object holding True once all records are
                ' written, and Not turns that into False here. An exception raised while writing
                ' skips both messages and passes through the Finally to the caller.
                If Not CreateSndFile() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                               "データ出力に失敗しました。", _
                                               Me.Text)
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(93, _
                                               "データ出力完了しました。", _
                                                Me.Text)
                End If

            End If
        Else
            ' When LP_GetConfigInfo returns False it has already shown its own message (none for a
            ' null KEY3), so in either branch nothing more is shown and the run just ends.
            If LP_GetConfigInfo("CJYFMT") Then
                If Not CreateSndFileCSV() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                               "データ出力に失敗しました。", _
                                               Me.Text)
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(93, _
                                               "データ出力完了しました。", _
                                                Me.Text)
                End If

            End If
        End If

        Finally
            ' Also closes the writer when a step above throws. After a fixed-length run
            ' CreateSndFile has already closed it, and closing a closed StreamWriter again has no
            ' further effect.
            Me.objSwriter.Close()
        End Try

        '後処理
        ITZ99Z.p_ITZ09E.DropConfData("", "", "FJYFMT")
        ' The FJYFMT release on the line above and this CJYFMT release both run whichever layout
        ' was loaded in this run, and they also run after a failed layout load.
        ITZ99Z.p_ITZ09E.DropConfData("", "", "CJYFMT")

        ' Reached after the success and failure messages alike, since neither branch leaves the
        ' method early.
        Cursor = System.Windows.Forms.Cursors.Default


    End Sub
    ''' <summary>
    ''' Counts the joined header and line rows for the chosen date, using the same filter as
    ''' LP_CreateDataSet. It returns False with message 10 for zero rows, and with message 5 when
    ''' the reader cannot be opened or returns no row. As a side effect it sets datSyori.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean

        Dim cmd As String

        Me.datSyori = Me.cboSyoriDate.Text

        cmd = "SELECT "
        cmd = cmd & " COUNT(*) " & vbCrLf
        ' Uses the same LEFT JOIN and filters as LP_CreateDataSet, so rows are counted the way the
        ' writers will see them. A slip with three lines counts 3, and a slip with no lines counts
        ' 1 because the LEFT JOIN keeps the bare header.
        cmd = cmd & " FROM  ITTDNH LEFT JOIN ITTDNM ON " & vbCrLf
        cmd = cmd & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & vbCrLf
        cmd = cmd & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        cmd = cmd & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        ' All seven key columns must match for a line to join its header. A line whose DNM_NOU_DT
        ' differs from the header's does not join, and that header then stands alone.
        cmd = cmd & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        cmd = cmd & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(Me.ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        cmd = cmd & " And ITTDNH.DNH_TRI_CD = '" & Replace(Me.ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' The formatted database date is compared as text, so the combo text must match the
        ' "0000/00/00" form that LPblnSetcboDate produced.
        cmd = cmd & " And FORMAT(ITTDNH.DNH_TNH_DT,'0000/00/00') = '" & Replace(Me.datSyori, "'", "''") & "'"
        cmd = cmd & " AND ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
        cmd = cmd & " AND ITTDNH.DNH_DEL_F = 0" & vbCrLf

        With Me.ITZ99Z.p_ITZ09D
            ' The reader is the shared p_oleRdr field of the query helper. Every branch that
            ' opened it closes it before returning.
            If .OpenReader(.p_oleRdr, cmd) Then
                If .p_oleRdr.Read Then
                    ' COUNT(*) comes back through GetString, so it is converted before comparing
                    ' with 0.
                    If CDbl(.GetString(.p_oleRdr, 0)) = 0 Then
                        'データが０件の時、ファイル出力しない
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                        .p_oleRdr.Close()
                        LP_DataCheckProc = False
                        Exit Function
                    End If
                Else
                    ' A COUNT(*) query without grouping returns one row, so this branch runs only
                    ' if the reader yields nothing. It gets the same message 5 as a failed open.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                    .p_oleRdr.Close()
                    LP_DataCheckProc = False
                    Exit Function
                End If
            Else
                ' OpenReader failed, so no reader is open and nothing is closed on this path.
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                LP_DataCheckProc = False
                Exit Function
            End If
            .p_oleRdr.Close()
        End With

        ' A nonzero count matters because CreateSndFile and CreateSndFileCSV both read row 0 and
        ' the last row without checking that rows exist.
        LP_DataCheckProc = True

    End Function

    ''' <summary>
    ''' Reads every header and line column for the chosen date into dsTemp, in table "ITTDNHM",
    ''' ordered for slip grouping.
    ''' </summary>
    Private Function LP_CreateDataSet() As Boolean

        Me.dsTemp = Nothing

        Me.dsTemp = New DataSet()

        Dim datBaseDate As Date

        Dim strSelect As String
        Dim strEigCDList As String


        ' The combo text is converted to Date here and back to text at the WHERE clause. The
        ' filter depends on that round trip giving the same "0000/00/00" text as the combo item.
        datBaseDate = Me.cboSyoriDate.Text

        ' 台帳データ取得SQL編集
        strSelect = "SELECT "
        ' Each column is aliased to its own name. The output routines read the slip key columns,
        ' such as DNH_BST_CD and DNH_DEN_EDA, from the DataTable by these names.
        strSelect = strSelect & " ITTDNH.DNH_SYA_CD AS DNH_SYA_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_BST_CD AS DNH_BST_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_GRP_CD AS DNH_GRP_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_MSE_CD AS DNH_MSE_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_TRI_CD AS DNH_TRI_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_NOU_DT AS DNH_NOU_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_DEN_NO AS DNH_DEN_NO, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_DEN_EDA AS DNH_DEN_EDA, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_CMH_NO AS DNH_CMH_NO, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_DAT_KBN AS DNH_DAT_KBN, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_SYA_NM AS DNH_SYA_NM, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_GRP_NM AS DNH_GRP_NM, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_MSE_NM AS DNH_MSE_NM, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_BUN_CD AS DNH_BUN_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_DEN_KBN AS DNH_DEN_KBN, " & vbCrLf
        ' All three name aliases hold the same value: the three name parts joined.
        strSelect = strSelect & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
        strSelect = strSelect & " AS DNH_TRI_NM1, " & vbCrLf
        strSelect = strSelect & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
        strSelect = strSelect & " AS DNH_TRI_NM2, " & vbCrLf
        strSelect = strSelect & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
        strSelect = strSelect & " AS DNH_TRI_NM3, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_HAT_DT AS DNH_HAT_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_BIN AS DNH_BIN, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_URI_KBN AS DNH_URI_KBN, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_BIKO AS DNH_BIKO, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_FIL_CHR1 AS DNH_FIL_CHR1, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_FIL_CHR2 AS DNH_FIL_CHR2, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_FIL_CHR3 AS DNH_FIL_CHR3, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_FIL_CHR4 AS DNH_FIL_CHR4, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_FIL_CHR5 AS DNH_FIL_CHR5, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_FIL_NUM1 AS DNH_FIL_NUM1, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_FIL_NUM2 AS DNH_FIL_NUM2, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_FIL_NUM3 AS DNH_FIL_NUM3, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_FIL_NUM4 AS DNH_FIL_NUM4, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_FIL_NUM5 AS DNH_FIL_NUM5, " & vbCrLf
        ' The column the date filter formats. It holds the stored number that the combo shows as
        ' "0000/00/00" text.
        strSelect = strSelect & " ITTDNH.DNH_TNH_DT AS DNH_TNH_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_RCV_DT AS DNH_RCV_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_TEL_DT AS DNH_TEL_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_JTS_DT AS DNH_JTS_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_PCK_DT AS DNH_PCK_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_DHK_DT AS DNH_DHK_DT, " & vbCrLf
        ' Always null in the result, because the WHERE keeps only rows where DNH_SHK_DT is null.
        strSelect = strSelect & " ITTDNH.DNH_SHK_DT AS DNH_SHK_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_SHH_DT AS DNH_SHH_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_SHS_DT AS DNH_SHS_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_SES_DT AS DNH_SES_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_SEL_DT AS DNH_SEL_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_SED_DT AS DNH_SED_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_SEI_ID AS DNH_SEI_ID, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_ADD_KBN AS DNH_ADD_KBN, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_ADD_DT AS DNH_ADD_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_UPD_KBN AS DNH_UPD_KBN, " & vbCrLf
        strSelect = strSelect & " ITTDNH.DNH_UPD_DT AS DNH_UPD_DT, " & vbCrLf
        ' Always 0 in the result, because of the DNH_DEL_F = 0 filter.
        strSelect = strSelect & " ITTDNH.DNH_DEL_F AS DNH_DEL_F, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_SYA_CD AS DNM_SYA_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_BST_CD AS DNM_BST_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_GRP_CD AS DNM_GRP_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_MSE_CD AS DNM_MSE_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_TRI_CD AS DNM_TRI_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_NOU_DT AS DNM_NOU_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_DEN_NO AS DNM_DEN_NO, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_DEN_EDA AS DNM_DEN_EDA, " & vbCrLf
        ' Used as the last sort key, so the DM and MO records of one slip are written in
        ' line-number order.
        strSelect = strSelect & " ITTDNM.DNM_GYO_NO AS DNM_GYO_NO, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_CMH_NO AS DNM_CMH_NO, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_DAT_KBN AS DNM_DAT_KBN, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_JAN_CD AS DNM_JAN_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_SHO_CD AS DNM_SHO_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_HSH_CD AS DNM_HSH_CD, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_SHO_NM AS DNM_SHO_NM, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_SHO_KKK AS DNM_SHO_KKK, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_SHO_IRO AS DNM_SHO_IRO, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_SHO_SIZ AS DNM_SHO_SIZ, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_IRISU AS DNM_IRISU, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_HTN_SU AS DNM_HTN_SU, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_TANI AS DNM_TANI, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_SU AS DNM_SU, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_GEN_TAN AS DNM_GEN_TAN, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_BAI_TAN AS DNM_BAI_TAN, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_GEN_GAK AS DNM_GEN_GAK, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_BAI_GAK AS DNM_BAI_GAK," & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_OPT_TAN AS DNM_OPT_TAN," & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_TEI_OPT AS DNM_TEI_OPT," & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_TEI_SU AS DNM_TEI_SU, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_TEI_HTN AS DNM_TEI_HTN, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_TEI_GEN AS DNM_TEI_GEN, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_TEI_BAI AS DNM_TEI_BAI, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_TEI_GNK AS DNM_TEI_GNK, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_TEI_BIK AS DNM_TEI_BIK, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_KPN_RYU AS DNM_KPN_RYU, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_FIL_CHR1 AS DNM_FIL_CHR1, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_FIL_CHR2 AS DNM_FIL_CHR2, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_FIL_CHR3 AS DNM_FIL_CHR3, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_FIL_CHR4 AS DNM_FIL_CHR4, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_FIL_CHR5 AS DNM_FIL_CHR5, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_FIL_NUM1 AS DNM_FIL_NUM1, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_FIL_NUM2 AS DNM_FIL_NUM2, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_FIL_NUM3 AS DNM_FIL_NUM3, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_FIL_NUM4 AS DNM_FIL_NUM4, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_FIL_NUM5 AS DNM_FIL_NUM5, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_JTS_DT AS DNM_JTS_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_ADD_KBN AS DNM_ADD_KBN, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_ADD_DT AS DNM_ADD_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_UPD_KBN AS DNM_UPD_KBN, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_UPD_DT AS DNM_UPD_DT, " & vbCrLf
        strSelect = strSelect & " ITTDNM.DNM_DEL_F AS DNM_DEL_F " & vbCrLf
        ' With the LEFT JOIN, a slip header that has no lines still yields one row, with every
        ' DNM_ column null.
        strSelect = strSelect & " FROM  ITTDNH LEFT JOIN ITTDNM ON " & vbCrLf
        strSelect = strSelect & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & vbCrLf
        strSelect = strSelect & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSelect = strSelect & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSelect = strSelect & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        strSelect = strSelect & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(Me.ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSelect = strSelect & " And ITTDNH.DNH_TRI_CD = '" & Replace(Me.ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSelect = strSelect & " And FORMAT(ITTDNH.DNH_TNH_DT,'0000/00/00') = '" & datBaseDate & "'"
        strSelect = strSelect & " AND ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
        strSelect = strSelect & " AND ITTDNH.DNH_DEL_F = 0" & vbCrLf
        ' The writers compare each row with the one before it to find slip boundaries. Rows must
        ' therefore stay ordered by slip key and then by line number, or one slip would be split
        ' into several header/trailer pairs.
        strSelect = strSelect & " order by ITTDNH.DNH_BST_CD,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD, "
        strSelect = strSelect & " ITTDNH.DNH_NOU_DT,ITTDNH.DNH_DEN_NO,ITTDNH.DNH_DEN_EDA,ITTDNM.DNM_GYO_NO " & vbCrLf

        strSelect = strSelect & ""

        ' The DataSet created above is dropped, and OpenDataSet supplies dsTemp.
        Me.dsTemp = Nothing

        ' dsTemp is Nothing going in, so OpenDataSet must supply the DataSet. Both writers then
        ' read its first table, which is this result.
        Call Me.ITZ99Z.p_ITZ09D.OpenDataSet(Me.dsTemp, "ITTDNHM", strSelect)

    End Function

#Region "データ書き込み(1)"
    ''' <summary>
    ''' Buffers fixed-length records into output lines of intBaseLen bytes. strOld is the pending
    ''' unwritten text and strNew is the record just built. The return value is the new pending
    ''' text, which the caller must pass back in on the next call. strOldMixed is the MIXEDREC flag
    ''' of the previous record.
    ''' </summary>
    Private Function LP_WriteRecords(ByVal strOld As String, _
                                     ByVal strNew As String, _
                                     ByVal paraStruct As ClsITA072.structRec, _
                                     ByVal strOldMixed As String) As String

        ' ローカル変数定義
        Dim intChkLen As Integer

        ' A mixed record may share one line with other records. If the previous record was not
        ' mixed, the pending line is completed and written first, and this record starts a new
        ' line.
        If paraStruct.strMixedRec = "YES" Then
            ' 混在時処理(設定書き込み時)
            If strOldMixed = "NO" Then
                '（基本レコード)
                If strOld <> String.Empty Then
                    '前の長さに足りない場合には、0で補充
                    strOld = Me.ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    ' Example with intBaseLen 128: 60 bytes left pending by a multi record are
                    ' padded to 128 and written, and the mixed record then starts a fresh pending
                    ' line.
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                ' strOld is empty here, so the new mixed record alone becomes the pending text.
                ' This holds even when the record is already as long as intBaseLen.
                strOld = strOld & strNew
                LP_WriteRecords = strOld
            Else
                ' 前レコード長算出
                intChkLen = Me.ITZ99Z.p_ITZ09A.LenB(strOld) + Me.ITZ99Z.p_ITZ09A.LenB(strNew)

                ' レコード長以上の場合、基本レコード長超の場合を考慮 ※追加
                If intChkLen > intBaseLen Then
                    ' Too long to share. With intBaseLen 128, 100 pending plus 40 new gives 140,
                    ' so the 100 are padded to 128 and written, and the 40 become the new pending
                    ' text.
                    If strOld <> String.Empty Then
                        '前の長さに足りない場合には、0で補充
                        strOld = Me.ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                    End If
                    strOld = strOld & strNew
                    LP_WriteRecords = strOld
                Else
                    ' レコード長＝基本レコード長の場合は、出力する。
                    If intChkLen = intBaseLen Then
                        ' Exact fit. 88 pending plus 40 new gives 128, so the joined text fills
                        ' the line and is written now, and an empty pending text is returned.
                        strOld = strOld & strNew
                        If strOld <> String.Empty Then
                            '前の長さに足りない場合には、0で補充
                            strOld = Me.ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                        End If
                        LP_WriteRecords = strOld
                    Else
                        ' Still short. 40 pending plus 40 new gives 80 of 128, so the record is
                        ' appended and the line waits for the next record or the final flush in
                        ' CreateSndFile.
                        strOld = strOld & strNew
                        LP_WriteRecords = strOld
                    End If
                End If
            End If
        ElseIf paraStruct.strMultiRec = "YES" Then
            ' 複数レコード処理
            ' 前レコード長算出
            intChkLen = Me.ITZ99Z.p_ITZ09A.LenB(strOld) + _
                        Me.ITZ99Z.p_ITZ09A.LenB(strNew)

            ' レコード長以上の場合、基本レコード長超の場合を考慮 ※追加
            If intChkLen > intBaseLen Then
                ' Same overflow handling as the mixed branch: the pending text goes out padded as
                ' its own line, and the new record starts the next one.
                If strOld <> String.Empty Then
                    '前の長さに足りない場合には、0で補充
                    strOld = Me.ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld = strOld & strNew
                LP_WriteRecords = strOld
            Else
                ' レコード長＝基本レコード長の場合は、出力する。
                If intChkLen = intBaseLen Then
                    strOld = strOld & strNew
                    If strOld <> String.Empty Then
                        '前の長さに足りない場合には、0で補充
                        strOld = Me.ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                    End If
                    LP_WriteRecords = strOld
                Else
                    strOld = strOld & strNew
                    LP_WriteRecords = strOld
                End If
            End If
        Else
            ' 定型処理
            If strOld <> String.Empty Then
                '前の長さに足りない場合には、0で補充
                strOld = Me.ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                ' A record with neither flag never shares a line. Pending text from an earlier
                ' mixed or multi record is first written on its own padded line.
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
            End If
            ' The record is then padded and written alone, so this branch always returns an empty
            ' pending text. For example, 60 pending followed by a plain 100 gives two lines of
            ' 128.
            strOld = strOld & strNew
            '前の長さに足りない場合には、0で補充
            strOld = Me.ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
            objSwriter.WriteLine(strOld)
            strOld = String.Empty
            LP_WriteRecords = strOld
        End If

    End Function
#End Region

    ''' <summary>
    ''' Same loading and checks as the overload below, but with TJYFMT fixed as the table. All
    ''' checks apply regardless of the radio buttons, and all seven writers are built from the TJYRL
    ''' tables.
    ''' </summary>
    Private Function LP_GetConfigInfo() As Object

        ' ローカル変数
        Dim aryConfData As DataRow()
        Dim objStruct As ClsITA072.structRec
        Dim strWkRecID As String
        Dim intColCtr As Integer
        Dim intSaveRecCtr As Integer
        Dim blnRet As Boolean

        ' aryCol is replaced before loading starts, so a failed load leaves it holding only the
        ' groups that passed before the failure.
        aryCol = Nothing
        aryCol = New SortedList()

        '------------------------------------------------------------
        '  設定ファイル読込処理
        '------------------------------------------------------------
        If Me.ITZ99Z.p_ITZ09E.GetConfFile("", "", "TJYFMT") = False Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                          "設定ファイル不備_ファイル読込失敗", _
                                          Me.Text)
            blnRet = False
            GoTo LP_EXIT
        End If

        '------------------------------------------------------------
        '  設定ファイルチェック処理
        '------------------------------------------------------------
        ' ファイルから抽出
        aryConfData = Me.ITZ99Z.p_ITZ09E.p_dsModConf.Tables("TJYFMT").Select("", "KEY1 ASC,KEY2 ASC")
        ' Zero rows give an upper bound of -1 and one row gives 0, so fewer than two rows are
        ' rejected.
        If aryConfData.GetUpperBound(0) <= 0 Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                          "設定ファイル不備_登録情報なし", _
                                          Me.Text)
            blnRet = False
            GoTo LP_EXIT
        End If

        ' The file-part fields are reset here, so no value from an earlier load can satisfy the
        ' checks after the loop.
        strWkRecID = String.Empty
        intBaseLen = 0
        intIdtPos = 0
        intIdtLen = 0
        strIdtLine = String.Empty

        intSaveRecCtr = 0
        objStruct = Nothing
        objStruct.strIdent = String.Empty
        objStruct.strUsage = String.Empty
        objStruct.strMultiRec = "NO"
        objStruct.strMixedRec = "NO"
        objStruct.intRecLen = 0
        objStruct.strRecID = String.Empty

        ' Rows are sorted by KEY1 and then KEY2 and collected into objStruct until KEY2 changes,
        ' as in the overload that takes a table name.
        For intColCtr = 0 To aryConfData.GetUpperBound(0) Step 1

            ' default
            If IsDBNull(aryConfData(intColCtr).Item("KUBUN")) Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "設定ファイル不備_区分未設定", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If

            ' default
            If IsDBNull(aryConfData(intColCtr).Item("KEY1")) Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "設定ファイル不備_キー１未設定", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If

            ' default
            If IsDBNull(aryConfData(intColCtr).Item("KEY2")) Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "設定ファイル不備_キー２未設定", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If

            If aryConfData(intColCtr).Item("KEY1") = "FILE" Then
                ' ファイル部情報

                Select Case aryConfData(intColCtr).Item("KEY2")
                    Case "BASELEN"
                        intBaseLen = aryConfData(intColCtr).Item("VALUE")
                    Case "IDTPOS"
                        intIdtPos = aryConfData(intColCtr).Item("VALUE")
                    Case "IDTLEN"
                        intIdtLen = aryConfData(intColCtr).Item("VALUE")
                    Case "IDTLINE"
                        strIdtLine = aryConfData(intColCtr).Item("VALUE")
                End Select

            Else

                If IsDBNull(aryConfData(intColCtr).Item("KEY3")) Then
                    blnRet = False
                    GoTo LP_EXIT
                Else
                    ' レコード識別子が空の場合は、最初のレコードを当てる
                    If strWkRecID = String.Empty Then
                        strWkRecID = aryConfData(intColCtr).Item("KEY2")
                    End If

                    ' キー名が異なる場合（レコード境界で）情報格納
                    If aryConfData(intColCtr).Item("KEY2") <> strWkRecID Then
                        '  レコード使用有無が未設定の場合エラー
                        If objStruct.strUsage = String.Empty Then
                            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                          "設定ファイル不備_レコード使用有無未設定", _
                                                          Me.Text)
                            blnRet = False
                            GoTo LP_EXIT
                        Else
                            If objStruct.strUsage = "YES" Then
                                ' レコード識別子必須（ＮＵＥＬＬ設定不可）
                                If objStruct.strIdent = String.Empty Then
                                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                                  "設定ファイル不備_レコード識別子未設定", _
                                                                  Me.Text)
                                    blnRet = False
                                    GoTo LP_EXIT
                                Else
                                    If objStruct.intRecLen = 0 Then
                                        Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                                      "設定ファイル不備_レコード長未設定", _
                                                                      Me.Text)
                                        blnRet = False
                                        GoTo LP_EXIT
                                    End If
                                End If
                            End If
                            'インデックス値に０が入るのをよける処理 5/23
                            aryCol.Add(objStruct.strRecID, objStruct)

                            intSaveRecCtr = intSaveRecCtr + 1

                            ' 初期化
                            objStruct = Nothing
                            objStruct = Nothing
                            objStruct.strIdent = String.Empty
                            objStruct.strUsage = String.Empty
                            objStruct.strMultiRec = "NO"
                            objStruct.strMixedRec = "NO"
                            objStruct.intRecLen = 0
                            objStruct.strRecID = String.Empty

                            strWkRecID = aryConfData(intColCtr).Item("KEY2")

                        End If
                    End If

                    objStruct.strRecID = aryConfData(intColCtr).Item("KEY2")


                    Select Case aryConfData(intColCtr).Item("KEY3")
                        Case "IDENT"
                            If IsDBNull(aryConfData(intColCtr).Item("VALUE")) Then
                                objStruct.strIdent = String.Empty
                            Else
                                objStruct.strIdent = aryConfData(intColCtr).Item("VALUE")
                            End If
                        Case "USAGE"
                            If IsDBNull(aryConfData(intColCtr).Item("VALUE")) Then
                                objStruct.strIdent = String.Empty
                            Else
                                objStruct.strUsage = aryConfData(intColCtr).Item("VALUE")
                            End If
                        Case "MULTIREC"
                            If Not IsDBNull(aryConfData(intColCtr).Item("VALUE")) Then
                                objStruct.strMultiRec = aryConfData(intColCtr).Item("VALUE")
                            End If
                        Case "MIXEDREC"
                            If Not IsDBNull(aryConfData(intColCtr).Item("VALUE")) Then
                                objStruct.strMixedRec = aryConfData(intColCtr).Item("VALUE")
                            End If
                        Case "RECLEN"
                            If IsNumeric(aryConfData(intColCtr).Item("VALUE")) = False Then
                                objStruct.intRecLen = 0
                            Else
                                objStruct.intRecLen = aryConfData(intColCtr).Item("VALUE")
                            End If

                    End Select

                End If
            End If
        Next

        '  レコード使用有無が未設定の場合エラー
        If objStruct.strUsage = String.Empty Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                          "設定ファイル不備_レコード使用有無未設定", _
                                          Me.Text)
            blnRet = False
            GoTo LP_EXIT
        Else
            If objStruct.strUsage = "YES" Then
                ' レコード識別子必須（ＮＵＥＬＬ設定不可）
                If objStruct.strIdent = String.Empty Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "設定ファイル不備_レコード識別子未設定", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                Else
                    If objStruct.intRecLen = 0 Then
                        Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                      "設定ファイル不備_レコード長未設定", _
                                                      Me.Text)
                        blnRet = False
                        GoTo LP_EXIT
                    End If
                End If
            End If

            'インデックス値に０が入るのをよける処理 5/23
            aryCol.Add(objStruct.strRecID, objStruct)

            intSaveRecCtr = intSaveRecCtr + 1

            ' ファイル部基本レコード長最終データチェック
            If intBaseLen = 0 Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "設定ファイル不備_基本レコード長未設定", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If

            ' ファイル部識別子位置最終データチェック
            If intIdtPos = 0 Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "設定ファイル不備_識別子位置未設定", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If

            ' ファイル部識別子項目長最終データチェック
            If intIdtLen = 0 Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "設定ファイル不備_識別子項目長未設定", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If

        End If

        objStruct = Nothing

        If aryCol.Count = 0 Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                          "設定ファイル不備_ファイル構成情報未登録", _
                                          Me.Text)
            blnRet = False
            GoTo LP_EXIT
        End If

        '------------------------------------------------------------
        '   設定部情報読込結果表示
        '------------------------------------------------------------
        objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLFH")
        objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLDH")
        objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLHO")
        objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLDM")
        objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLMO")
        objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLDT")
        objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLFT")


        objStruct = aryCol.Item("FH")
        If objStruct.strUsage = "YES" Then
            If objConfFH.GetRecordInf = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "ファイルヘッダ情報を構成できません", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If
        End If

        objStruct = aryCol.Item("DH")
        If objStruct.strUsage = "YES" Then
            If objConfDH.GetRecordInf = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "伝票ヘッダ情報を構成できません", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If
        End If

        objStruct = aryCol.Item("HO")
        If objStruct.strUsage = "YES" Then
            If objConfHO.GetRecordInf = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "伝票ヘッダオプション情報を構成できません", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If
        End If

        objStruct = aryCol.Item("DM")
        If objStruct.strUsage = "YES" Then
            If objConfDM.GetRecordInf = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "伝票明細情報を構成できません", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If
        End If

        objStruct = aryCol.Item("MO")
        If objStruct.strUsage = "YES" Then
            If objConfMO.GetRecordInf = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "伝票明細オプション情報を構成できません", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If
        End If

        objStruct = aryCol.Item("DT")
        If objStruct.strUsage = "YES" Then
            If objConfDT.GetRecordInf = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "伝票トレーラ情報を構成できません", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If
        End If

        objStruct = aryCol.Item("FT")
        If objStruct.strUsage = "YES" Then
            If objConfFT.GetRecordInf = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "ファイルトレーラ情報を構成できません", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If
        End If

        ' Returned as a boxed Boolean through the Object result.
        blnRet = True

' On failure every writer is cleared, so no partial set remains.
LP_EXIT:
        If blnRet = False Then
            objConfFH = Nothing
            objConfDH = Nothing
            objConfHO = Nothing
            objConfDM = Nothing
            objConfMO = Nothing
            objConfDT = Nothing
            objConfFT = Nothing
        End If

        LP_GetConfigInfo = blnRet

    End Function

    ''' <summary>
    ''' Opens a file picker starting in the system WKPATH folder, or c:\ when that is not set. The
    ''' filter starts on all files.
    ''' </summary>
    Private Sub LinkLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkpath.Click

        Dim strPath As String
        Dim aryDialog() As DataRow
        With ITZ99Z.p_ITZ09E
            'WORK領域
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), aryDialog) = True Then
                ' The first WKPATH row's VALUE is used as the folder.
                strPath = aryDialog(0).Item("VALUE")
            Else
                ' Fallback folder when the system configuration has no WKPATH entry.
                strPath = "c:\"
            End If

        End With


        Me.ctlDlg.InitialDirectory = Me.ITZ99Z.Combine(strPath, String.Empty)

        Me.ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"

        ' FilterIndex is 1-based, so 2 selects the second filter, the all-files entry, rather than
        ' the text-file one.
        Me.ctlDlg.FilterIndex = 2
        ' RestoreDirectory puts the process's current directory back after the dialog closes, so
        ' browsing to another folder does not change how relative paths resolve elsewhere.
        Me.ctlDlg.RestoreDirectory = True

        ' Cancel leaves txtpath unchanged. The chosen path is checked only when the submit button
        ' opens it.
        If ctlDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The designer sets CheckFileExists to False, so a new file name can be chosen.
            ' MaxLength on txtpath applies only to typed input, not to text set here.
            txtpath.Text = Me.ctlDlg.FileName
        End If

    End Sub


    ''' <summary>
    ''' Writes the CSV layout in this order: an optional file header from the first row, then for
    ''' each slip a header and header option from its first row, a line and line option for every
    ''' row, and the previous slip's trailer at each boundary. It ends with the last trailer and the
    ''' file trailer from the final row. Each ConvDataCSV result goes out with WriteLine, so every
    ''' record ends with the IDTLINE separator. The writer is left open for Button_Click's Finally.
    ''' </summary>
    Private Function CreateSndFileCSV()

        Dim intRecCtr As Integer
        Dim intFlg As Integer

        Dim strRecord As String         'データレコード領域
        Dim strRecordWork As String     'データレコード領域
        Dim strSetRecord As String

        Dim objStruct As ClsITA072.structRec

        If Me.strFileName = String.Empty Then
            Dim aryConfInfo() As DataRow
            If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryConfInfo) Then
                Me.strFileName = Me.ITZ99Z.Combine(aryConfInfo(0).Item("VALUE"), txtpath.Text)
                Me.strFileName = Me.strFileName & ".csv"
            Else
                Return False
            End If
        End If


        ' ********************************************************************
        '   レコード展開処理
        ' ********************************************************************
        Dim aryUriageInfo As DataRow() = Me.dsTemp.Tables(0).Select()

        ' Set at the start of every output run.
        Me.datEnd = Now()

        ' The IDTLINE value picks the record separator. With any other value (区切無), NewLine is
        ' empty and records follow each other with no separator.
        Select Case Me.strIdtLine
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

        strRecord = String.Empty

        objStruct = aryCol.Item("FH")
        If objStruct.strUsage = "YES" Then
            ' Row 0 is read without a bounds check. This relies on LP_DataCheckProc having counted
            ' at least one row with the same filter.
            objConfFH.ConvDataCSV(aryUriageInfo(0), strRecord)
            ' Written before the loop, so when FH is used the file header is the first record in
            ' the file.
            objSwriter.WriteLine(strRecord)
        End If

        ' 売上データによりレコード構成する
        Dim drTemp As DataRow = Nothing
        Dim drWork As DataRow = Nothing
        Dim drData As DataRow = Nothing
        Dim drSession As DataRow = Nothing

        Dim strCTmriTrcd As String
        Dim strCTmriBscd As String
        Dim strCTmriTncd As String
        Dim intSaveNouhin As Integer
        Dim intDenno As Integer
        Dim strSaveDenno As String
        Dim shtDennoEda As Short
        Dim shtGyouno As Short
        Dim strSaveBscd As String
        Dim strSaveTncd As String
        Dim strSaveMsecd As String
        Dim intSaveNouhinBi As Integer
        Dim strSaveDennoNo As String
        Dim shtSaveDennoEda As Short

        strCTmriTrcd = String.Empty
        strSaveBscd = String.Empty
        strSaveTncd = String.Empty
        strSaveMsecd = String.Empty
        intSaveNouhinBi = 0
        strSaveDennoNo = String.Empty
        shtSaveDennoEda = 0


        ' One pass over all rows. Each row yields its DM and MO records, and a key change also
        ' yields the previous slip's DT and the new slip's DH and HO, in that order.
        For intRecCtr = aryUriageInfo.GetLowerBound(0) To aryUriageInfo.GetUpperBound(0) Step 1
            ' Six header key columns together mark one slip. The SQL ordering keeps each slip's
            ' rows adjacent, so a change in any key means a new slip has started. The saved values
            ' start empty or zero, so the first row always opens a slip unless its own key is all
            ' empty or zero.
            If (strSaveBscd = aryUriageInfo(intRecCtr).Item("DNH_BST_CD")) And _
                (strSaveTncd = aryUriageInfo(intRecCtr).Item("DNH_GRP_CD")) And _
                (strSaveMsecd = aryUriageInfo(intRecCtr).Item("DNH_MSE_CD")) And _
                (intSaveNouhinBi = CInt(aryUriageInfo(intRecCtr).Item("DNH_NOU_DT"))) And _
                (strSaveDennoNo = aryUriageInfo(intRecCtr).Item("DNH_DEN_NO")) And _
                (shtSaveDennoEda = CShort(aryUriageInfo(intRecCtr).Item("DNH_DEN_EDA"))) Then
            Else
                ' drWork is the last row of the previous slip. Its trailer (DT) is written from
                ' that row before the next slip's header, so every trailer carries its own slip's
                ' values.
                If Not IsNothing(drWork) Then
                    'ファイル構成情報が"0"の場合，該当レコードのフォーマット情報を作らない。
                    objStruct = aryCol.Item("DT")
                    If objStruct.strUsage = "YES" Then
                        objConfDT.ConvDataCSV(drWork, strRecord)
                        objSwriter.WriteLine(strRecord)
                    End If

                End If
                'ファイル構成情報が"0"の場合，該当レコードのフォーマット情報を作らない。
                objStruct = aryCol.Item("DH")
                ' The header and header option come from the first row of the new slip, while the
                ' trailer above used the last row of the previous slip.
                If objStruct.strUsage = "YES" Then
                    objConfDH.ConvDataCSV(aryUriageInfo(intRecCtr), strRecord)
                    objSwriter.WriteLine(strRecord)
                End If

                'ファイル構成情報が"0"の場合，該当レコードのフォーマット情報を作らない。
                objStruct = aryCol.Item("HO")
                If objStruct.strUsage = "YES" Then
                    objConfHO.ConvDataCSV(aryUriageInfo(intRecCtr), strRecord)
                    objSwriter.WriteLine(strRecord)
                End If

            End If

            'ファイル構成情報が"0"の場合，該当レコードのフォーマット情報を作らない。
            objStruct = aryCol.Item("DM")
            ' A line and line option are written for every row. This includes the single row of a
            ' slip with no lines, whose DNM_ columns are null.
            If objStruct.strUsage = "YES" Then
                objConfDM.ConvDataCSV(aryUriageInfo(intRecCtr), strRecord)
                objSwriter.WriteLine(strRecord)
            End If

            'ファイル構成情報が"0"の場合，該当レコードのフォーマット情報を作らない。
            objStruct = aryCol.Item("MO")
            If objStruct.strUsage = "YES" Then
                objConfMO.ConvDataCSV(aryUriageInfo(intRecCtr), strRecord)
                objSwriter.WriteLine(strRecord)
            End If

            ' The key is saved only after the row's records are written, so the next row is
            ' compared with this one.
            strSaveBscd = aryUriageInfo(intRecCtr).Item("DNH_BST_CD")
            strSaveTncd = aryUriageInfo(intRecCtr).Item("DNH_GRP_CD")
            strSaveMsecd = aryUriageInfo(intRecCtr).Item("DNH_MSE_CD")
            intSaveNouhinBi = aryUriageInfo(intRecCtr).Item("DNH_NOU_DT")
            strSaveDennoNo = aryUriageInfo(intRecCtr).Item("DNH_DEN_NO")
            shtSaveDennoEda = aryUriageInfo(intRecCtr).Item("DNH_DEN_EDA")

            ' For rows A1, A2 and B1 of slips A and B, the loop writes DH(A1), HO(A1), DM(A1),
            ' MO(A1), DM(A2), MO(A2), then DT(A2), DH(B1), HO(B1), DM(B1), MO(B1). After the loop
            ' it writes DT(B1) and FT(B1). Records with USAGE other than "YES" are left out of
            ' that sequence.
            drWork = aryUriageInfo(intRecCtr)

        Next intRecCtr

        'ファイル構成情報が"0"の場合，該当レコードのフォーマット情報を作らない。
        objStruct = aryCol.Item("DT")
        If objStruct.strUsage = "YES" Then
            ' After the loop the last slip still lacks its trailer. It is written from the final
            ' row, which is the row drWork holds at this point.
            objConfDT.ConvDataCSV(aryUriageInfo(aryUriageInfo.GetUpperBound(0)), strRecord)
            objSwriter.WriteLine(strRecord)
        End If

        objStruct = aryCol.Item("FT")
        If objStruct.strUsage = "YES" Then
            ' The file trailer also uses the last row, so its header fields come from the last
            ' slip in sort order, just as the file header's come from row 0.
            objConfFT.ConvDataCSV(aryUriageInfo(aryUriageInfo.GetUpperBound(0)), strRecord)
            objSwriter.WriteLine(strRecord)
        End If

        ' Returns True and leaves the writer open. An exception from a writer or a key conversion
        ' propagates to Button_Click instead of producing False.
        CreateSndFileCSV = True

    End Function
    ''' <summary>
    ''' Writes the fixed-length layout in the same record order as CreateSndFileCSV, but passes each
    ''' record built by ConvData to LP_WriteRecords instead of writing it directly. strRecord
    ''' carries the pending, not yet written line text between calls, and strSetRecord carries the
    ''' previous record's MIXEDREC flag. After the file trailer, any pending text is padded and
    ''' written, and the writer is closed here.
    ''' </summary>
    Private Function CreateSndFile()
        ' ローカル変数定義
        Dim intRecCtr As Integer
        Dim intFlg As Integer

        Dim strRecord As String         'データレコード領域
        Dim strRecordWork As String     'データレコード領域
        Dim strSetRecord As String

        Dim objStruct As ClsITA072.structRec

        ' ********************************************************************
        '   レコード展開処理
        ' ********************************************************************
        Dim aryUriageInfo As DataRow() = Me.dsTemp.Tables(0).Select()

        Me.datEnd = Now()

        ' The file-part IDTLINE value picks the record separator. With an unrecognised value,
        ' NewLine is empty and records follow each other with no separator.
        Select Case Me.strIdtLine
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

        strRecord = String.Empty
        ' strRecord is the pending line handed through LP_WriteRecords, and strRecordWork receives
        ' each newly built record from ConvData.
        strRecordWork = String.Empty
        ' Starts as "YES" so the first mixed record joins an empty buffer instead of triggering a
        ' flush.
        strSetRecord = "YES"

        objStruct = aryCol.Item("FH")
        If objStruct.strUsage = "YES" Then
            ' The file header is built from the first data row, so header fields come from the
            ' first slip in sort order.
            objConfFH.ConvData(aryUriageInfo(0), strRecordWork)

            ' The pending text is still empty. A mixed FH therefore starts the first line, a multi
            ' FH shorter than intBaseLen waits for more, and a plain FH is padded and written at
            ' once.
            strRecord = Me.LP_WriteRecords(strRecord, _
                                           strRecordWork, _
                                           objStruct, _
                                           strSetRecord)

            ' After every record, strSetRecord takes that record's MIXEDREC value. The next call
            ' to LP_WriteRecords decides whether to flush based on it.
            strSetRecord = objStruct.strMixedRec
        End If

        ' 売上データによりレコード構成する
        Dim drTemp As DataRow = Nothing
        Dim drWork As DataRow = Nothing
        Dim drData As DataRow = Nothing
        Dim drSession As DataRow = Nothing

        Dim strCTmriTrcd As String
        Dim strCTmriBscd As String
        Dim strCTmriTncd As String
        Dim intSaveNouhin As Integer
        Dim intDenno As Integer
        Dim strSaveDenno As String
        Dim shtDennoEda As Short
        Dim shtGyouno As Short
        Dim strSaveBscd As String
        Dim strSaveTncd As String
        Dim strSaveMsecd As String
        Dim intSaveNouhinBi As Integer
        Dim strSaveDennoNo As String
        Dim shtSaveDennoEda As Short

        strCTmriTrcd = String.Empty
        strSaveBscd = String.Empty
        strSaveTncd = String.Empty
        strSaveMsecd = String.Empty
        intSaveNouhinBi = 0
        strSaveDennoNo = String.Empty
        shtSaveDennoEda = 0

        For intRecCtr = aryUriageInfo.GetLowerBound(0) To aryUriageInfo.GetUpperBound(0) Step 1
            ' Same slip-boundary test as the CSV writer. On each boundary the previous slip's
            ' trailer is written first, then the new slip's header and header option.
            If (strSaveBscd = aryUriageInfo(intRecCtr).Item("DNH_BST_CD")) And _
                (strSaveTncd = aryUriageInfo(intRecCtr).Item("DNH_GRP_CD")) And _
                (strSaveMsecd = aryUriageInfo(intRecCtr).Item("DNH_MSE_CD")) And _
                (intSaveNouhinBi = CInt(aryUriageInfo(intRecCtr).Item("DNH_NOU_DT"))) And _
                (strSaveDennoNo = aryUriageInfo(intRecCtr).Item("DNH_DEN_NO")) And _
                (shtSaveDennoEda = CShort(aryUriageInfo(intRecCtr).Item("DNH_DEN_EDA"))) Then
            Else
                ' drWork is Nothing only on the first row, so no trailer comes before the first
                ' slip header.
                If Not IsNothing(drWork) Then
                    'ファイル構成情報が"0"の場合，該当レコードのフォーマット情報を作らない。
                    objStruct = aryCol.Item("DT")
                    If objStruct.strUsage = "YES" Then
                        ' The previous slip's trailer is built from drWork, its last row. It goes
                        ' through the same packing as the other records, so it can share a line
                        ' with that slip's last record when both are mixed.
                        objConfDT.ConvData(drWork, strRecordWork)

                        strRecord = Me.LP_WriteRecords(strRecord, _
                                                        strRecordWork, _
                                                        objStruct, _
                                                        strSetRecord)

                        strSetRecord = objStruct.strMixedRec
                    End If

                End If
                'ファイル構成情報が"0"の場合，該当レコードのフォーマット情報を作らない。
                objStruct = aryCol.Item("DH")
                If objStruct.strUsage = "YES" Then
                    objConfDH.ConvData(aryUriageInfo(intRecCtr), strRecordWork)

                    strRecord = Me.LP_WriteRecords(strRecord, _
                                                   strRecordWork, _
                                                   objStruct, _
                                                   strSetRecord)

                    strSetRecord = objStruct.strMixedRec
                End If

                'ファイル構成情報が"0"の場合，該当レコードのフォーマット情報を作らない。
                objStruct = aryCol.Item("HO")
                If objStruct.strUsage = "YES" Then
                    objConfHO.ConvData(aryUriageInfo(intRecCtr), strRecordWork)

                    strRecord = Me.LP_WriteRecords(strRecord, _
                                                   strRecordWork, _
                                                   objStruct, _
                                                   strSetRecord)

                    strSetRecord = objStruct.strMixedRec
                End If

            End If

            'ファイル構成情報が"0"の場合，該当レコードのフォーマット情報を作らない。
            objStruct = aryCol.Item("DM")
            If objStruct.strUsage = "YES" Then
                ' Built from every row, including a header-only row whose DNM_ columns are null.
                objConfDM.ConvData(aryUriageInfo(intRecCtr), strRecordWork)

                strRecord = Me.LP_WriteRecords(strRecord, _
                                               strRecordWork, _
                                               objStruct, _
                                               strSetRecord)

                strSetRecord = objStruct.strMixedRec
            End If

            'ファイル構成情報が"0"の場合，該当レコードのフォーマット情報を作らない。
            objStruct = aryCol.Item("MO")
            If objStruct.strUsage = "YES" Then
                objConfMO.ConvData(aryUriageInfo(intRecCtr), strRecordWork)

                strRecord = Me.LP_WriteRecords(strRecord, _
                                                strRecordWork, _
                                                objStruct, _
                                                strSetRecord)

                strSetRecord = objStruct.strMixedRec
            End If

            strSaveBscd = aryUriageInfo(intRecCtr).Item("DNH_BST_CD")
            strSaveTncd = aryUriageInfo(intRecCtr).Item("DNH_GRP_CD")
            strSaveMsecd = aryUriageInfo(intRecCtr).Item("DNH_MSE_CD")
            intSaveNouhinBi = aryUriageInfo(intRecCtr).Item("DNH_NOU_DT")
            strSaveDennoNo = aryUriageInfo(intRecCtr).Item("DNH_DEN_NO")
            shtSaveDennoEda = aryUriageInfo(intRecCtr).Item("DNH_DEN_EDA")
            ' drWork keeps the current row. It becomes the trailer's source once the key changes
            ' or the loop ends.
            drWork = aryUriageInfo(intRecCtr)

        Next intRecCtr

        'ファイル構成情報が"0"の場合，該当レコードのフォーマット情報を作らない。
        objStruct = aryCol.Item("DT")
        If objStruct.strUsage = "YES" Then
            ' Trailer of the last slip, built from the final row after the loop ends.
            objConfDT.ConvData(aryUriageInfo(aryUriageInfo.GetUpperBound(0)), strRecordWork)

            strRecord = Me.LP_WriteRecords(strRecord, _
                                           strRecordWork, _
                                           objStruct, _
                                           strSetRecord)

            strSetRecord = objStruct.strMixedRec
        End If

        objStruct = aryCol.Item("FT")
        If objStruct.strUsage = "YES" Then
            ' The file trailer uses the final row as well. A mixed FT can still share the pending
            ' line left by the last trailer.
            objConfFT.ConvData(aryUriageInfo(aryUriageInfo.GetUpperBound(0)), strRecordWork)

            strRecord = Me.LP_WriteRecords(strRecord, _
                                           strRecordWork, _
                                           objStruct, _
                                           strSetRecord)

            strSetRecord = objStruct.strMixedRec
        End If

        ' 最終処理
        If Trim(strRecord) <> String.Empty Then
            ' Whatever is still pending after the file trailer is padded and written here, such as
            ' a last mixed or multi record shorter than intBaseLen. Pending text made only of
            ' spaces fails the Trim test and is not written.
            strRecord = Me.ITZ99Z.p_ITZ09A.RPadB(strRecord, intBaseLen)
            objSwriter.WriteLine(strRecord)
        End If
        ' Closing flushes the buffered output, so the file is complete before Button_Click shows
        ' the completion message.
        objSwriter.Close()

        ' Returned as a boxed True through the untyped Object result.
        CreateSndFile = True

    End Function
    ''' <summary>
    ''' Loads the layout table named strFillName (FJYFMT or CJYFMT) into aryCol and the file-part
    ''' fields, then builds the record writers. It returns a boxed Boolean. Every failure shows its
    ''' own message except a null KEY3. The radio buttons are read again here, so they decide which
    ''' checks apply.
    ''' </summary>
    Private Function LP_GetConfigInfo(ByVal strFillName As String) As Object

        ' ローカル変数
        Dim aryConfData As DataRow()
        Dim objStruct As ClsITA072.structRec
        Dim strWkRecID As String
        Dim intColCtr As Integer
        Dim intSaveRecCtr As Integer
        Dim blnRet As Boolean

        aryCol = Nothing
        ' A new list is made for each load. On failure it keeps only the groups added before the
        ' error, while the writers are cleared at LP_EXIT.
        aryCol = New SortedList()

        '------------------------------------------------------------
        '  設定ファイル読込処理
        '------------------------------------------------------------
        If Me.ITZ99Z.p_ITZ09E.GetConfFile("", "", strFillName) = False Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                          "設定ファイル不備_ファイル読込失敗", _
                                          Me.Text)
            blnRet = False
            GoTo LP_EXIT
        End If

        '------------------------------------------------------------
        '  設定ファイルチェック処理
        '------------------------------------------------------------
        ' ファイルから抽出
        aryConfData = Me.ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFillName).Select("", "KEY1 ASC,KEY2 ASC")
        ' An empty table gives an upper bound of -1 and a single row gives 0. Both are rejected,
        ' so at least two rows are needed.
        If aryConfData.GetUpperBound(0) <= 0 Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                          "設定ファイル不備_登録情報なし", _
                                          Me.Text)
            blnRet = False
            GoTo LP_EXIT
        End If

        ' Grouping follows KEY1 and then KEY2. Rows of one record ID split across two KEY1 values
        ' therefore form two groups, and the second SortedList.Add for that ID throws an
        ' ArgumentException instead of showing a message.
        strWkRecID = String.Empty
        ' Reset for every load, so a value left from an earlier run with the other layout cannot
        ' satisfy the checks after the loop. For example, a BASELEN of 128 read from FJYFMT is
        ' gone before CJYFMT is read.
        intBaseLen = 0
        intIdtPos = 0
        intIdtLen = 0
        strIdtLine = String.Empty

        intSaveRecCtr = 0
        objStruct = Nothing
        ' The first group starts with the same defaults each later group gets after its boundary:
        ' empty IDENT and USAGE, "NO" flags and length 0.
        objStruct.strIdent = String.Empty
        objStruct.strUsage = String.Empty
        objStruct.strMultiRec = "NO"
        objStruct.strMixedRec = "NO"
        objStruct.intRecLen = 0
        objStruct.strRecID = String.Empty

        ' Rows are sorted by KEY1 and then KEY2, so the rows of one record ID are adjacent.
        ' objStruct collects them until KEY2 changes.
        For intColCtr = 0 To aryConfData.GetUpperBound(0) Step 1

            ' default
            If IsDBNull(aryConfData(intColCtr).Item("KUBUN")) Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "設定ファイル不備_区分未設定", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If

            ' default
            If IsDBNull(aryConfData(intColCtr).Item("KEY1")) Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "設定ファイル不備_キー１未設定", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If

            ' default
            If IsDBNull(aryConfData(intColCtr).Item("KEY2")) Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "設定ファイル不備_キー２未設定", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If

            ' KEY1 "FILE" rows hold file-wide settings. BASELEN, IDTPOS and IDTLEN are converted
            ' to Integer implicitly, so a non-numeric VALUE throws instead of showing a message.
            If aryConfData(intColCtr).Item("KEY1") = "FILE" Then
                ' ファイル部情報

                Select Case aryConfData(intColCtr).Item("KEY2")
                    Case "BASELEN"
                        intBaseLen = aryConfData(intColCtr).Item("VALUE")
                    Case "IDTPOS"
                        intIdtPos = aryConfData(intColCtr).Item("VALUE")
                    Case "IDTLEN"
                        intIdtLen = aryConfData(intColCtr).Item("VALUE")
                    Case "IDTLINE"
                        strIdtLine = aryConfData(intColCtr).Item("VALUE")
                End Select

            Else

                ' A record row with null KEY3 aborts loading without showing a message.
                If IsDBNull(aryConfData(intColCtr).Item("KEY3")) Then
                    blnRet = False
                    GoTo LP_EXIT
                Else
                    ' レコード識別子が空の場合は、最初のレコードを当てる
                    If strWkRecID = String.Empty Then
                        ' With sorted rows DH/IDENT, DH/RECLEN, DH/USAGE, DM/IDENT and so on,
                        ' strWkRecID becomes "DH" on the first row. The first DM row then closes
                        ' the DH group.
                        strWkRecID = aryConfData(intColCtr).Item("KEY2")
                    End If

                    ' キー名が異なる場合（レコード境界で）情報格納
                    If aryConfData(intColCtr).Item("KEY2") <> strWkRecID Then
                        '  レコード使用有無が未設定の場合エラー
                        If objStruct.strUsage = String.Empty Then
                            ' A group that reaches its boundary without a USAGE value stops the
                            ' load here, before its other values are checked.
                            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                          "設定ファイル不備_レコード使用有無未設定", _
                                                          Me.Text)
                            blnRet = False
                            GoTo LP_EXIT
                        Else
                            If objStruct.strUsage = "YES" Then
                                ' レコード識別子必須（ＮＵＥＬＬ設定不可）
                                If objStruct.strIdent = String.Empty Then
                                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                                  "設定ファイル不備_レコード識別子未設定", _
                                                                  Me.Text)
                                    blnRet = False
                                    GoTo LP_EXIT
                                Else
                                    ' Record length is required only for fixed-length output. CSV
                                    ' records have no length.
                                    If rdoKotei.Checked = True AndAlso objStruct.intRecLen = 0 Then
                                        Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                                      "設定ファイル不備_レコード長未設定", _
                                                                      Me.Text)
                                        blnRet = False
                                        GoTo LP_EXIT
                                    End If
                                End If
                            End If
                            'インデックス値に０が入るのをよける処理 5/23
                            aryCol.Add(objStruct.strRecID, objStruct)

                            intSaveRecCtr = intSaveRecCtr + 1

                            ' 初期化
                            objStruct = Nothing
                            objStruct = Nothing
                            objStruct.strIdent = String.Empty
                            objStruct.strUsage = String.Empty
                            objStruct.strMultiRec = "NO"
                            objStruct.strMixedRec = "NO"
                            objStruct.intRecLen = 0
                            objStruct.strRecID = String.Empty

                            ' The previous group is checked and stored before the current row is
                            ' read, so this row's value lands in the fresh structure.
                            strWkRecID = aryConfData(intColCtr).Item("KEY2")

                        End If
                    End If

                    ' Set on every row of the group, so the key matches KEY2 even when a row's
                    ' KEY3 is none of the cases below and sets nothing else.
                    objStruct.strRecID = aryConfData(intColCtr).Item("KEY2")


                    Select Case aryConfData(intColCtr).Item("KEY3")
                        Case "IDENT"
                            If IsDBNull(aryConfData(intColCtr).Item("VALUE")) Then
                                objStruct.strIdent = String.Empty
                            Else
                                objStruct.strIdent = aryConfData(intColCtr).Item("VALUE")
                            End If
                        Case "USAGE"
                            If IsDBNull(aryConfData(intColCtr).Item("VALUE")) Then
                                ' A null USAGE leaves strUsage empty, so the group is stopped at
                                ' its boundary with the usage message.
                                objStruct.strIdent = String.Empty
                            Else
                                objStruct.strUsage = aryConfData(intColCtr).Item("VALUE")
                            End If
                        Case "MULTIREC"
                            If Not IsDBNull(aryConfData(intColCtr).Item("VALUE")) Then
                                ' MULTIREC and MIXEDREC keep their "NO" default when the value is
                                ' null. Any text other than "YES" keeps the record out of the
                                ' mixed and multi branches of LP_WriteRecords.
                                objStruct.strMultiRec = aryConfData(intColCtr).Item("VALUE")
                            End If
                        Case "MIXEDREC"
                            If Not IsDBNull(aryConfData(intColCtr).Item("VALUE")) Then
                                objStruct.strMixedRec = aryConfData(intColCtr).Item("VALUE")
                            End If
                        Case "RECLEN"
                            ' A non-numeric RECLEN is stored as 0. For a used record in
                            ' fixed-length mode, 0 is then rejected at the next record boundary.
                            If IsNumeric(aryConfData(intColCtr).Item("VALUE")) = False Then
                                objStruct.intRecLen = 0
                            Else
                                ' IsNumeric also accepts decimals such as "12.5", which the
                                ' implicit conversion rounds to the Integer 12.
                                objStruct.intRecLen = aryConfData(intColCtr).Item("VALUE")
                            End If

                    End Select

                End If
            End If
        Next

        '  レコード使用有無が未設定の場合エラー
        If objStruct.strUsage = String.Empty Then
            ' The last group has no later KEY2 change, so its checks run after the loop. An empty
            ' strUsage here also covers a table that holds only FILE rows.
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                          "設定ファイル不備_レコード使用有無未設定", _
                                          Me.Text)
            blnRet = False
            GoTo LP_EXIT
        Else
            If objStruct.strUsage = "YES" Then
                ' レコード識別子必須（ＮＵＥＬＬ設定不可）
                If objStruct.strIdent = String.Empty Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "設定ファイル不備_レコード識別子未設定", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                Else
                    If rdoKotei.Checked = True AndAlso objStruct.intRecLen = 0 Then
                        Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                      "設定ファイル不備_レコード長未設定", _
                                                      Me.Text)
                        blnRet = False
                        GoTo LP_EXIT
                    End If
                End If
            End If

            'インデックス値に０が入るのをよける処理 5/23
            aryCol.Add(objStruct.strRecID, objStruct)

            intSaveRecCtr = intSaveRecCtr + 1

            ' ファイル部基本レコード長最終データチェック
            If rdoKotei.Checked = True AndAlso intBaseLen = 0 Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "設定ファイル不備_基本レコード長未設定", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If

            ' ファイル部識別子位置最終データチェック
            If intIdtPos = 0 Then
                ' IDTPOS is checked without the radio condition, so even a CSV layout needs a
                ' nonzero FILE/IDTPOS.
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "設定ファイル不備_識別子位置未設定", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If

            ' ファイル部識別子項目長最終データチェック
            If rdoKotei.Checked = True AndAlso intIdtLen = 0 Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                              "設定ファイル不備_識別子項目長未設定", _
                                              Me.Text)
                blnRet = False
                GoTo LP_EXIT
            End If

        End If

        objStruct = Nothing

        If aryCol.Count = 0 Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                          "設定ファイル不備_ファイル構成情報未登録", _
                                          Me.Text)
            blnRet = False
            GoTo LP_EXIT
        End If

        '------------------------------------------------------------
        '   設定部情報読込結果表示
        '------------------------------------------------------------
        If rdoCSV.Checked = True Then
            ' Each writer is bound to the rule table named by the prefix plus the record ID, so
            ' "CJYRL" and "DM" give CJYRLDM. The FJYRL set below follows the same pattern.
            objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLFH")
            objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLDH")
            objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLHO")
            objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLDM")
            objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLMO")
            objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLDT")
            objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLFT")
        Else

            objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLFH")
            objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLDH")
            objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLHO")
            objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLDM")
            objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLMO")
            objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLDT")
            objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLFT")
        End If

        ' Both branches check the same seven IDs in the same order, and only the writers built
        ' above differ. A change to one list belongs in the other as well.
        If rdoCSV.Checked = True Then

            ' Each record's writer table is checked only when its USAGE is "YES". A failed
            ' GetRecordInf stops the load with the message naming that record.
            objStruct = aryCol.Item("FH")
            If objStruct.strUsage = "YES" Then
                If objConfFH.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "ファイルヘッダ情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

            objStruct = aryCol.Item("DH")
            If objStruct.strUsage = "YES" Then
                If objConfDH.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "伝票ヘッダ情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

            objStruct = aryCol.Item("HO")
            If objStruct.strUsage = "YES" Then
                If objConfHO.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "伝票ヘッダオプション情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

            objStruct = aryCol.Item("DM")
            If objStruct.strUsage = "YES" Then
                If objConfDM.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "伝票明細情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

            objStruct = aryCol.Item("MO")
            If objStruct.strUsage = "YES" Then
                If objConfMO.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "伝票明細オプション情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

            objStruct = aryCol.Item("DT")
            If objStruct.strUsage = "YES" Then
                If objConfDT.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "伝票トレーラ情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

            objStruct = aryCol.Item("FT")
            If objStruct.strUsage = "YES" Then
                If objConfFT.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "ファイルトレーラ情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

        Else

            objStruct = aryCol.Item("FH")
            If objStruct.strUsage = "YES" Then
                If objConfFH.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "ファイルヘッダ情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

            objStruct = aryCol.Item("DH")
            If objStruct.strUsage = "YES" Then
                If objConfDH.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "伝票ヘッダ情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

            objStruct = aryCol.Item("HO")
            If objStruct.strUsage = "YES" Then
                If objConfHO.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "伝票ヘッダオプション情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

            objStruct = aryCol.Item("DM")
            If objStruct.strUsage = "YES" Then
                If objConfDM.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "伝票明細情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

            objStruct = aryCol.Item("MO")
            If objStruct.strUsage = "YES" Then
                If objConfMO.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "伝票明細オプション情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

            objStruct = aryCol.Item("DT")
            If objStruct.strUsage = "YES" Then
                If objConfDT.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "伝票トレーラ情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If

            objStruct = aryCol.Item("FT")
            If objStruct.strUsage = "YES" Then
                If objConfFT.GetRecordInf = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                  "ファイルトレーラ情報を構成できません", _
                                                  Me.Text)
                    blnRet = False
                    GoTo LP_EXIT
                End If
            End If
        End If

        blnRet = True

' On any failure all seven writers are cleared, so a partly built set is never left behind for the
' output step.
LP_EXIT:
        If blnRet = False Then
            objConfFH = Nothing
            objConfDH = Nothing
            objConfHO = Nothing
            objConfDM = Nothing
            objConfMO = Nothing
            objConfDT = Nothing
            objConfFT = Nothing
        End If

        ' Button_Click's If converts the boxed result back to Boolean.
        LP_GetConfigInfo = blnRet

    End Function

End Class

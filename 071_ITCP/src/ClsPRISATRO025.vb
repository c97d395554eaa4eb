''' <summary>
''' Supplier form that receives the shipment report file, either as a normal receive or a
''' re-receive, imports it through ClsPRISATRO026 and ClsPRISATRO027, and can print the receive proof list
''' RPTITC032 from the imported rows.
''' </summary>
Public Class ClsPRISATRO025
    Inherits ITZP.ClsITZ013

    '************************************************************************************
    '*  External Reference                                                              *
    '************************************************************************************
    '   <Common Class>
    '       ITZ99Z  : ClsITZ99Z             - システム共通クラス
    '       ITZ013  : ClsITZ013             - ベースフォーム
    '       ITZ09A  : ClsITZ09A             - Compactly Open/Close Component
    '       ITZ09B  : ClsITZ09B             - Compactly Caluculation Component
    '       ITZ09C  : ClsITZ09C             - MessageBox Display Component
    '       ITZ09D  : ClsITZ09D             - Compactly SQL Sever Access Component
    '       ITZ09E  : ClsITZ09E             - CompactXML Load Component
    '       ITZ09F  : ClsITZ09F             - 操作ログ出力コンポーネント
    '       ITZ014  : ClsITZ014             - Report Component Class
    '   <Specific Class>
    '       PRISATRO026  : ClassPRISATRO026               FTPから受信 
    '       PRISATRO027  : ClassPRISATRO027               納品データDB書込 
    '   <Windows APIs>
    '        None Call

    '--------------------------------------------------------------------------------------
    '   Purpose: Initialize
    '   Argument: as ClsPRISATRO025
    '   Return: 
    '--------------------------------------------------------------------------------------

    Public ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Passed together with ITZ99Z into the ClsPRISATRO026 and ClsPRISATRO027 instances that
    ''' btnStart_Click creates, so the download, the import and this form all work with the same
    ''' object.
    ''' </summary>
    Public PRISATRO099 As ClsPRISATRO099


    '----------------------------------------------------------------------
    ' 変数定意（ログファイル書込用）
    '----------------------------------------------------------------------
    Public strReportPath As String

    '----------------------------------------------------------------------
    ' 変数定意（帳票出力）
    '----------------------------------------------------------------------
    Private strReportID As String = "RPTITC032"

    ''' <summary>
    ''' Set from ClsPRISATRO027 before ImportData runs. The proof query and LPblnUpdSSH pass it through
    ''' CDate, so it must hold a parseable date and time.
    ''' </summary>
    Public p_STRUpdateYMD As String
    '----------------------------------------------------------------------
    ' 変数定意（SQL用）
    '----------------------------------------------------------------------
    Public strSQL As String
    ''' <summary>
    ''' Set in btnStart_Click only to check whether the system config has a SCHEMA entry for
    ''' RPTITC032. An empty value there means the lookup failed or its VALUE was null.
    ''' LP_CreateDataSetProof does the same lookup itself and does not read this field.
    ''' </summary>
    Public strSchemaPath As String     'スキーマー用(スキーマーファイル[*.xsd]のパスを格納する)
    ''' <summary>
    ''' Holds the proof rows that ITZ014.PrepareReport receives. It is replaced twice per print:
    ''' first by LP_CreateSQLProof, then by LP_CreateDataSetProof, which loads the schema and fills
    ''' it. Only that second instance reaches the report.
    ''' </summary>
    Public dsTempProof As DataSet
    Public dsTempIsan As DataSet
    Public dsTemp As New DataSet
    ''' <summary>
    ''' Row being filled for the current reader record in LP_CreateDataSetProof. Each loop pass
    ''' assigns a fresh NewRow from the schema table and adds it at the end of the pass, so no row
    ''' carries values into the next record.
    ''' </summary>
    Public tempDR As DataRow
    Private strMsgFLG As String

    '----------------------------------------------------------------------
    ' 定数定意（ファイルID & パス名）
    '----------------------------------------------------------------------
    Private Const c_ReceiveFileNM As String = "TSYFMT"

    '受信データフォーマット 
    Private Const c_Format_fix As String = "FIXED"

    '----------------------------------------------------------------------
    ' 定数定意（コンフィグファイル読込用）
    '----------------------------------------------------------------------
    Private Const c_ITCP As String = "ITCP"
    ''' <summary>
    ''' Together with c_ITCP and c_CLSITC025, these keys name the module config that OnLoad reads,
    ''' LP_ConfSaveProc writes back and OnClosed drops. c_CLSITC025 is also the name of the table
    ''' inside p_dsModConf that holds this form's settings.
    ''' </summary>
    Private Const c_PRISATRO02 As String = "PRISATRO02"
    Private Const c_CLSITC025 As String = "CLSITC025"

    '----------------------------------------------------------------------
    ' 定数定意（操作ログ＆メッセージボックス出力用）
    '----------------------------------------------------------------------
    Private Const c_Start As String = "開始"
    ''' <summary>
    ''' c_Start and c_Finish are appended to the form name in the operation log entries that OnLoad
    ''' and OnClosed write. c_Msg and c_Kakunin are the text and caption of the confirmation box
    ''' that opens btnStart_Click.
    ''' </summary>
    Private Const c_Finish As String = "終了"
    Private Const c_Kakunin As String = "確認"
    Private Const c_Msg As String = "出荷報告受信処理を開始します"


    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' The parameterless constructor builds its own ITZ99Z and PRISATRO099. The other constructor
        ' shares the caller's instances, so settings such as the chain and vendor codes come from
        ' the caller.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        PRISATRO099 = New ITCP.ClsPRISATRO099
    End Sub

    ''' <summary>
    ''' The parameters are ByRef, but the constructor only copies the references and never reassigns
    ''' them, so the caller's variables are left unchanged. From here on, this form and the caller
    ''' work with the same objects.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                   ByRef paraPRISATRO099 As ClsPRISATRO099)
        MyBase.New()

        InitializeComponent()

        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099

    End Sub

    '------------------------------------------------------------------------------------
    '   Purpose: Onload
    '   Argument: as EventArgs
    '   Return: - 
    '------------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The base form's load runs first. Only after that does the config file get read and
        ' applied to the controls.
        MyBase.OnLoad(e)
        With ITZ99Z.p_ITZ09E

            ' If GetConfFile returns False, the method leaves at once. The control properties are
            ' not applied, the toolbar stays visible and no start entry is logged. OnClosed still
            ' drops the config and writes its closing entry.
            If Not .GetConfFile(c_ITCP, c_PRISATRO02, c_CLSITC025) Then

                Exit Sub

            Else

                ' Applies the settings in the c_CLSITC025 table to the form and then to each
                ' listed control. The same table is the one LP_ConfSaveProc later writes
                ' chkProof's checked state into.
                Call .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_CLSITC025))
                Call .SetCtlProp(Me.Name, Me.grpMode, .p_dsModConf.Tables(c_CLSITC025))
                Call .SetCtlProp(Me.Name, Me.grpReport, .p_dsModConf.Tables(c_CLSITC025))
                Call .SetCtlProp(Me.Name, Me.rdoNormal, .p_dsModConf.Tables(c_CLSITC025))
                Call .SetCtlProp(Me.Name, Me.rdoRereceive, .p_dsModConf.Tables(c_CLSITC025))
                Call .SetCtlProp(Me.Name, Me.chkProof, .p_dsModConf.Tables(c_CLSITC025))
                Call .SetCtlProp(Me.Name, Me.btnStart, .p_dsModConf.Tables(c_CLSITC025))

            End If
        End With

        ' Only ctlToolBar is hidden. ctlToolBar_Exit stays as it is, and its first button is the
        ' one that saves settings and closes the form.
        ctlToolBar.Visible = False

        '************************************************************************--------
        '*  フォームの表示                                                        *
        '------------------------------------------------------------------------************

        Me.Refresh()

        '----------------------------------------------------------------------
        '   操作ログファイル書込処理 スタート
        '----------------------------------------------------------------------
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
        ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Start)

    End Sub


    ''' <summary>
    ''' Drops the module config loaded in OnLoad, then logs the finish entry. LP_ConfSaveProc runs
    ''' only from the Exit button, so closing the form any other way does not write chkProof's state
    ''' back.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        '----------------------------------------------------------------------
        ' file closed
        '----------------------------------------------------------------------
        ITZ99Z.p_ITZ09E.DropConfData(c_ITCP, c_PRISATRO02, c_CLSITC025)

        '----------------------------------------------------------------------
        '   操作ログファイル書込処理 終了
        '----------------------------------------------------------------------
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
        ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Finish)

    End Sub

    ''' <summary>
    ''' Handles clicks from both toolbars. The index is always looked up in ctlToolBar_Exit's button
    ''' collection. A button from ctlToolBar is not in that collection, so IndexOf gives -1 and the
    ''' click falls to Case Else.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, _
                                         ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                         Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Dim intIndex As Integer

        intIndex = ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        ' Case 0 is the first button of ctlToolBar_Exit. No other index does anything.
        Select Case intIndex
            Case 0
                ' Exitボタンクリック時、終了する

                Call LP_ConfSaveProc()

                ' The settings are saved before Close. Close triggers OnClosed, which calls
                ' DropConfData, so the order matters: the save has to happen while the config
                ' table is still loaded.
                Me.Close()
            Case Else
                ' 何も処理を行わない
        End Select
    End Sub

    '------------------------------------------------------------------------------------
    '   Purpose: 受信開始
    '   Argument: 
    '   Return: - 
    '------------------------------------------------------------------------------------
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' Runs the whole receive in order: confirm, download through ClsPRISATRO026, import
        ' through ClsPRISATRO027, then optionally build and print the proof list. Each stage runs
        ' only if the one before it reported success.
        Dim PRISATRO026 As ITCP.ClsPRISATRO026
        Dim PRISATRO027 As ITCP.ClsPRISATRO027
        Dim dr() As DataRow
        Dim strReportFilename As String = ""

        ' Answering No leaves before the cursor or the enabled state is touched, so there is
        ' nothing to restore.
        If ITZ99Z.p_ITZ09C.ShowMsgBox(94, c_Msg, c_Kakunin) = MsgBoxResult.No Then
            Exit Sub
        End If

        '----------------------------------------------------------------------
        ' ファイル受信処理
        '----------------------------------------------------------------------
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False

        ' Each click creates a new downloader. It shares ITZ99Z and PRISATRO099, so it uses the
        ' same chain and vendor settings as this form.
        PRISATRO026 = New ClsPRISATRO026(ITZ99Z, PRISATRO099)
        ' The same file ID is given to both the downloader and the importer. This ties the
        ' downloaded file to the import that reads it.
        PRISATRO026.strFileID = c_ReceiveFileNM
        ' When re-receive is selected, ClsPRISATRO026 is told to fetch again rather than do a first
        ' receive.
        PRISATRO026.p_blnSaiJyushin = rdoRereceive.Checked
        ' If BiginDownload returns False, the import, the proof list and all messages from this
        ' handler are skipped. Control goes straight to restoring the cursor and the form.
        If PRISATRO026.BiginDownload Then
            PRISATRO027 = New ClsPRISATRO027(ITZ99Z, PRISATRO099)
            PRISATRO027.p_strFileID = c_ReceiveFileNM
            ' The importer is told the file is in the fixed-width layout named by c_Format_fix.
            PRISATRO027.p_strFormat = c_Format_fix
            ' The file downloaded by ClsPRISATRO026 and its number become the input for the import.
            PRISATRO027.p_strFilePath = PRISATRO026.strOutfileName
            ' A Long is assigned to an Integer property here. At run time, a download number
            ' outside the Integer range would raise an overflow at this line.
            PRISATRO027.p_intCMHNO = PRISATRO026.lngCMHNO
            ' LP_CreateSQLProof and LPblnUpdSSH both select headers whose SSH_SHS_DT equals this
            ' value to the second. So the proof list shows only headers stamped with exactly the
            ' time taken from the importer here.
            p_STRUpdateYMD = PRISATRO027.p_STRUpdateTime

            ' If ImportData returns False, or p_blnContainsData is False, no proof list is built
            ' and the form is simply restored.
            If PRISATRO027.ImportData Then
                If PRISATRO027.p_blnContainsData Then
                    ' All of these must hold before a proof list is printed: the import succeeded,
                    ' the file held data, the box is ticked and ClsPRISATRO027 reports blnPrinted. If
                    ' any one fails, nothing is printed.
                    If chkProof.Checked And PRISATRO027.blnPrinted Then
                        '----------------------------------------------------------------------
                        ' 帳票処理
                        '----------------------------------------------------------------------
                        '***********************************************************************
                        '*  帳票出力用    | add 06.01.12 -------------------------------------  *
                        '***********************************************************************
                        strSchemaPath = String.Empty            '初期化
                        'コンフィグファイルからスキーマーファイル名を取得
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, _
                                                        "SCHEMA", _
                                                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr) Then
                            ' Only the first returned row is read. A null VALUE leaves
                            ' strSchemaPath empty, which the check below reports as a missing
                            ' schema.
                            If Not IsDBNull(dr(0)("VALUE")) Then
                                strReportFilename = dr(0)("VALUE")
                                'スキーマーパス生成
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strReportFilename)
                            End If
                        End If

                        ' strSchemaPath was reset to empty just before the lookup. So empty here
                        ' means the lookup returned False or VALUE was null, and in either case
                        ' only a message is shown.
                        If strSchemaPath = String.Empty Then
                            'スキーマーファイルなし
                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                        Else
                            '帳票処理

                            If LP_CreateDataSetProof(LP_CreateSQLProof) Then
                                ' The form is already disabled from the start of the handler.
                                ' Setting it again keeps it disabled through the report lookup and
                                ' printing.
                                Me.Enabled = False

                                'コンフィグファイルからレポートファイル名を取得
                                strReportPath = String.Empty            '初期化
                                ' Same lookup pattern as for the schema, with the key REPORT. The
                                ' file name found is combined with p_strReportPath to give the
                                ' report file path.
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, _
                                                                "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr) Then
                                    If Not IsDBNull(dr(0)("VALUE")) Then
                                        strReportFilename = dr(0)("VALUE")
                                        strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strReportFilename)
                                    End If
                                End If
                                ' This is the only early exit after the form was disabled. That is
                                ' why it restores the cursor and re-enables the form itself: Exit
                                ' Sub skips the restore at the end of the handler.
                                If strReportPath = String.Empty Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                                    Me.Cursor = Cursors.Default
                                    Me.Enabled = True
                                    Exit Sub
                                Else
                                    '帳票印刷 =====================================
                                    Dim ITZ014 As New ITZP.ClsITZ014(ITZ99Z)

                                    ' dsTempProof at this point is the dataset that
                                    ' LP_CreateDataSetProof filled. Prepare, print and dispose run
                                    ' in that order on one ITZ014 instance.
                                    Call ITZ014.PrepareReport(strReportPath, strReportID, dsTempProof)
                                    Call ITZ014.PrintReport()
                                    Call ITZ014.Dispose()
                                    '帳票印刷 =====================================
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Reached after every outcome except the missing report file. This covers failed downloads
        ' and imports, files with no data, an unticked box, and a False result from
        ' LP_CreateDataSetProof.
        Me.Cursor = Cursors.Default
        Me.Enabled = True

    End Sub

    '------------------------------------------------------------------------------------
    '   Purpose: コンフィグファイル書き込み
    '   Argument: 
    '   Return: - 
    '------------------------------------------------------------------------------------
    Private Sub LP_ConfSaveProc()
        ' Writes chkProof's state into every row of the c_CLSITC025 table where KUBUN is CONTROL,
        ' Key3 is CHECKED and Key2 is chkProof, then saves the file. CStr(True).ToUpper gives TRUE
        ' and False gives FALSE. If no row matches, the file is still written, unchanged.
        Dim i As Integer

        '----------------------------------------------------------------------
        ' 出力区分を設定する
        '----------------------------------------------------------------------

        '-------------------------------------------------------------------
        ' チェックボックス設定
        '-------------------------------------------------------------------
        With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_CLSITC025)

            For i = 0 To .Rows.Count - 1
                ' With And, both comparisons are always evaluated, even when the first one fails.
                If .Rows(i).Item("KUBUN") = "CONTROL" And .Rows(i).Item("Key3") = "CHECKED" Then
                    If .Rows(i).Item("Key2") = "chkProof" Then
                        .Rows(i).Item("VALUE") = CStr(chkProof.Checked).ToUpper
                    End If
                End If
            Next i

            ' Commits the edited VALUE cells in the DataTable, so the rows are in the Unchanged
            ' state when PutConfFile writes the config.
            Call .AcceptChanges()
            ' ワーク内容をコンフィグファイルに書き込む
            Call ITZ99Z.p_ITZ09E.PutConfFile(c_ITCP, c_PRISATRO02, c_CLSITC025)
        End With
    End Sub

    '------------------------------------------------------------------------------------
    '   Purpose: SQL編集
    '   Argument: 
    '   Return: - 
    '------------------------------------------------------------------------------------
    Private Function LPstrEditSQL(ByRef objCol As Object, _
                        ByVal blnString As Boolean, _
                        Optional ByVal blnReplace As Boolean = False, _
                        Optional ByVal txtDefault As String = "") As String

        If IsDBNull(objCol) Then
            If blnReplace Then
                If blnString Then
                    LPstrEditSQL = "'" & txtDefault & "'"
                Else
                    If txtDefault = String.Empty Then txtDefault = "0"
                    LPstrEditSQL = txtDefault
                End If
            Else
                LPstrEditSQL = "NULL"
            End If
        Else
            Dim strTemp As String = CStr(objCol)
            If blnString Then
                LPstrEditSQL = "'" & ITZ99Z.p_ITZ09A.ReSNGL(strTemp) & "'"
            Else
                LPstrEditSQL = strTemp
            End If
        End If
    End Function
    '------------------------------------------------------------------------------------
    '   Purpose: Update用SQL編集
    '   Argument: 
    '   Return: - 
    '------------------------------------------------------------------------------------
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, ByVal strColName As String, ByVal strColName2 As String, ByRef dr As DataRow, _
                            ByVal blnString As Boolean, _
                            Optional ByVal blnComma As Boolean = True) As String

        If IsDBNull(dr.Item(strColName)) Then
            LPstrEditUpdSQL = String.Empty
        Else
            If blnString Then
                If Trim(dr.Item(strColName)) = String.Empty Then
                    LPstrEditUpdSQL = String.Empty
                    Exit Function
                End If
            Else
                If Val(dr.Item(strColName)) = 0 Then
                    LPstrEditUpdSQL = String.Empty
                    Exit Function
                End If
            End If
            Dim strWork As String = vbCrLf

            If blnComma Then
                strWork = strWork & ","
            End If
            strWork = strWork & strColName2 & " = "
            strWork = strWork & LPstrEditSQL(dr.Item(strColName), blnString)
            blnUpdated = True
            LPstrEditUpdSQL = strWork
        End If
    End Function

    '------------------------------------------------------------------------------------
    '        名称   ：納品データ（帳票処理）
    '------------------------------------------------------------------------------------
    Public Function LP_CreateDataSetProof(ByVal strSQL As String) As Boolean

        '**********************************************************************
        '*  パラメータ  | 内容        * Initial                               *
        '----------------------------------------------------------------------
        '  IN             SQL文
        '
        '  Out            TRUE        ・・・ 読込成功
        '                 FALSE       ・・・ 読込失敗
        '----------------------------------------------------------------------
        '*  機能概要     |
        '                 SQL・・・納品データ取得(発注データ）
        '----------------------------------------------------------------------
        '*  備考         |
        '**********************************************************************


        '**********************************************************************
        '*  スキーマ用   | add 06.01.12 --* Initial                           *
        '**********************************************************************
        '  帳票ID
        Dim strReportID As String = "RPTITC032"
        ' Counts the rows added to dsTempProof. If it is still zero after the loop, a message is
        ' shown and the method returns False, so nothing is printed.
        Dim intCnt As Integer = 0
        ' Last shipment date-time seen. It starts empty, so the first record always counts as a
        ' new shipment and clears the grouping keys below.
        Dim strBufSHSDATE As String = ""
        Dim intPage As Integer = 0                  'ページ数
        Dim intSeq As Integer = 0                   'シーケンス数
        Dim intCase As Integer = 0
        Dim intRec As Integer = 0
        ' These keys hold the header values of the previous record. Header columns are filled only
        ' when at least one of them differs from the current record.
        Dim strOkrNo As String = ""
        Dim strUsoRen As String = ""
        Dim intShuDt As Integer = 0
        Dim strHsiCD As String = ""
        Dim strMseCD As String = ""
        Dim strNosCD As String = ""

        Dim strSeiNM As String = ""
        Dim strMseNM As String = ""
        Dim strNosNM As String = ""

        ' Slip number, serial number and line number of the previous record. They decide whether
        ' the slip and line columns are filled or left blank.
        Dim strRenNO As String = ""
        Dim strDenNO As String = ""
        Dim intGyoNo As Integer = 0

        '***********************************************************************
        '*  帳票出力用    | add 06.01.12 -------------------------------------  *
        '***********************************************************************
        Dim dr() As DataRow                         'レポート/スキーマー用
        Dim strSchema As String                     'スキーマーファイル名格納用
        Dim strNm As String                         '格納データ(REPORT/SCHEMA名)格納用

        ' Repeats the SCHEMA lookup from btnStart_Click. This method builds its own schema path
        ' and does not depend on strSchemaPath.
        strSchema = String.Empty            '初期化
        '● レポートファイルオープン

        ' コンフィグファイルからスキーマーファイル名を取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, _
                                        "SCHEMA", _
                                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr) Then
            If Not IsDBNull(dr(0)("VALUE")) Then
                strNm = dr(0)("VALUE")
                'スキーマーパス生成
                strSchema = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strNm)
            End If
        End If

        ' 印刷用データセットインスタンス生成
        dsTempProof = Nothing
        ' The schema read next defines Tables(0). Every row added below is created from that
        ' table, so its columns must match the RC033 names used here.
        dsTempProof = New DataSet

        'スキーマーファイル読込み
        dsTempProof.ReadXmlSchema(strSchema)


        ' p_oleRdr is the reader held by ITZ09D. It is opened with the query text passed in and
        ' closed after the loop.
        With ITZ99Z.p_ITZ09D
            Try
                If .OpenReader(.p_oleRdr, strSQL) Then

                    ' Each reader record becomes exactly one row of dsTempProof.Tables(0). Header,
                    ' slip and line values are blanked on rows that repeat the previous record's
                    ' values.
                    Do While .p_oleRdr.Read

                        'イメージテーブルclone
                        tempDR = dsTempProof.Tables(0).NewRow()

                        '出荷日　＋　出荷時刻
                        If Format(.p_oleRdr("SSH_SHS_DT"), "yyyy").Length < 4 Then
                            tempDR("RC033_SHS_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(.p_oleRdr("SSH_SHS_DT"), "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " _
                                                    & Format(.p_oleRdr("SSH_SHS_DT"), "HH:mm")
                        Else
                            tempDR("RC033_SHS_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_SHS_DT"), "yyMMdd")) & " " _
                                                    & Format(.p_oleRdr("SSH_SHS_DT"), "HH:mm")

                        End If

                        ' 取引先コード・名称
                        tempDR("RC033_TRI_CD") = ITZ99Z.p_strVenderCD
                        tempDR("RC033_TRI_NM") = ITZ99Z.p_strVenderNM

                        ' 出荷元コード・名称
                        tempDR("RC033_SYA_CD") = .GetString(.p_oleRdr, "SSH_SYA_CD")
                        tempDR("RC033_SYA_NM") = .GetString(.p_oleRdr, "SSH_SYA_NM")
                        '**********************************************************************

                        If strBufSHSDATE <> .GetString(.p_oleRdr, "SSH_SHS_DT") Then
                            '出荷日時が異なれば、
                            '伝票グルーピング変数初期化
                            strBufSHSDATE = .GetString(.p_oleRdr, "SSH_SHS_DT")
                            intRec = 0
                            strOkrNo = ""
                            strUsoRen = ""
                            intShuDt = 0
                            strHsiCD = ""
                            strMseCD = ""
                            strNosCD = ""
                            strSeiNM = ""
                            strMseNM = ""
                            strNosNM = ""
                            strDenNO = ""
                            strRenNO = ""
                            intGyoNo = 0
                        End If
                        ' Header columns print only when any of these ten values changes from the
                        ' previous record. The query sorts by TNH_DT, SHU_DT, HSI_CD, MSE_CD and
                        ' NOS_CD first, so records sharing those keys come together.
                        If intRec <> .GetInt(.p_oleRdr, "SSH_TNH_DT") Or _
                           strOkrNo <> .GetString(.p_oleRdr, "SSH_OKR_NO") Or _
                           strUsoRen <> .GetString(.p_oleRdr, "SSH_USO_REN") Or _
                           intShuDt <> .GetInt(.p_oleRdr, "SSH_SHU_DT") Or _
                           strHsiCD <> .GetString(.p_oleRdr, "SSH_HSI_CD") Or _
                           strMseCD <> .GetString(.p_oleRdr, "SSH_MSE_CD") Or _
                           strNosCD <> .GetString(.p_oleRdr, "SSH_NOS_CD") Or _
                           strSeiNM <> .GetString(.p_oleRdr, "SSH_SEI_NM") Or _
                           strMseNM <> .GetString(.p_oleRdr, "SSH_MSE_NM") Or _
                           strNosNM <> .GetString(.p_oleRdr, "SSH_NOS_NM") Then

                            intRec = .GetInt(.p_oleRdr, "SSH_TNH_DT")
                            strOkrNo = .GetString(.p_oleRdr, "SSH_OKR_NO")
                            strUsoRen = .GetString(.p_oleRdr, "SSH_USO_REN")
                            intShuDt = .GetInt(.p_oleRdr, "SSH_SHU_DT")
                            strHsiCD = .GetString(.p_oleRdr, "SSH_HSI_CD")
                            strMseCD = .GetString(.p_oleRdr, "SSH_MSE_CD")
                            strNosCD = .GetString(.p_oleRdr, "SSH_NOS_CD")
                            strSeiNM = .GetString(.p_oleRdr, "SSH_SEI_NM")
                            strMseNM = .GetString(.p_oleRdr, "SSH_MSE_NM")
                            strNosNM = .GetString(.p_oleRdr, "SSH_NOS_NM")

                            ' The delivery date column is taken from SSH_TNH_DT. A null gives an
                            ' empty string. Otherwise the value is padded to eight digits with the
                            ' 00000000 pattern, so 1234 becomes 00001234, before EditDateSrash
                            ' formats it.
                            If IsDBNull(.p_oleRdr("SSH_TNH_DT")) Then
                                tempDR("RC033_NOU_DT") = String.Empty
                            Else
                                tempDR("RC033_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_TNH_DT"), "00000000"))
                            End If
                            tempDR("RC033_OKR_NO") = .GetString(.p_oleRdr, "SSH_OKR_NO")
                            tempDR("RC033_USO_REN") = .GetString(.p_oleRdr, "SSH_USO_REN")
                            If IsDBNull(.p_oleRdr("SSH_SHU_DT")) Then
                                tempDR("RC033_SHU_DT") = String.Empty
                            Else
                                tempDR("RC033_SHU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("SSH_SHU_DT"), "00000000"))
                            End If
                            tempDR("RC033_HSI_CD") = .GetString(.p_oleRdr, "SSH_HSI_CD")
                            tempDR("RC033_MSE_CD") = .GetString(.p_oleRdr, "SSH_MSE_CD")
                            ' An empty SSH_NOS_CD falls back to SSH_SEI_CD for the code. The name
                            ' below falls back to SSH_MSE_NM.
                            If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                tempDR("RC033_NOS_CD") = .GetString(.p_oleRdr, "SSH_SEI_CD")
                            Else
                                tempDR("RC033_NOS_CD") = .GetString(.p_oleRdr, "SSH_NOS_CD")
                            End If
                            tempDR("RC033_SEI_NM") = .GetString(.p_oleRdr, "SSH_SEI_NM")
                            tempDR("RC033_MSE_NM") = .GetString(.p_oleRdr, "SSH_MSE_NM")
                            If .GetString(.p_oleRdr, "SSH_NOS_CD") = "" Then
                                tempDR("RC033_NOS_NM") = .GetString(.p_oleRdr, "SSH_MSE_NM")
                            Else
                                tempDR("RC033_NOS_NM") = .GetString(.p_oleRdr, "SSH_NOS_NM")
                            End If
                        Else
                            ' For a record in the same header group as the one before, every
                            ' header column is blanked, so the report shows those values only once
                            ' per group.
                            tempDR("RC033_NOU_DT") = ""
                            tempDR("RC033_OKR_NO") = ""
                            tempDR("RC033_USO_REN") = ""
                            tempDR("RC033_SHU_DT") = ""
                            tempDR("RC033_HSI_CD") = ""
                            tempDR("RC033_MSE_CD") = ""
                            tempDR("RC033_NOS_CD") = ""
                            tempDR("RC033_SEI_NM") = ""
                            tempDR("RC033_MSE_NM") = ""
                            tempDR("RC033_NOS_NM") = ""
                        End If

                        '■納品データ情報 (1レコード目のみ設定; 2レコード目以降 is ""  )

                        If strRenNO <> .GetString(.p_oleRdr, "SSH_REN_NO") Or _
                           strDenNO <> .GetString(.p_oleRdr, "SSH_DEN_NO") Then
                            ' A new slip is detected against the previous record's slip values.
                            ' These are updated only at the end of the pass, so this check and the
                            ' line check below compare against the same previous record.
                            intSeq += 1
                            '連続番号読込み
                            tempDR("RC033_DEN_NO") = .GetString(.p_oleRdr, "SSH_DEN_NO")           ' 伝票番号
                            tempDR("RC033_REN_NO") = .GetString(.p_oleRdr, "SSH_REN_NO")           '連続番号
                            ' RC033_DNK_KBN is filled from SSH_DNH_KBN.
                            tempDR("RC033_DNK_KBN") = .GetString(.p_oleRdr, "SSH_DNH_KBN")         '伝区
                        Else
                            tempDR("RC033_DEN_NO") = ""           ' 伝票番号
                            tempDR("RC033_REN_NO") = ""           '連続番号
                            tempDR("RC033_DNK_KBN") = ""           '伝区
                        End If


                        '■納品明細データ情報 (1レコード目のみ設定; 2レコード目以降 is ""  )
                        If strRenNO <> .GetString(.p_oleRdr, "SSH_REN_NO") Or _
                          strDenNO <> .GetString(.p_oleRdr, "SSH_DEN_NO") Or _
                          intGyoNo <> .GetInt(.p_oleRdr, "SSM_GYO_NO") Then
                            ' A line counts as new when the slip changes or the line number
                            ' changes. Rows that repeat the same line, such as several ITTSSS rows
                            ' joined to one ITTSSM line, get a blank line number and keep the same
                            ' intCase.
                            intGyoNo = .GetInt(.p_oleRdr, "SSM_GYO_NO")
                            intCase += 1
                            tempDR("RC033_GYO_NO") = .GetString(.p_oleRdr, "SSM_GYO_NO")          ' 行№
                        Else
                            tempDR("RC033_GYO_NO") = ""          ' 行№
                        End If

                        tempDR("RC033_JAN_CD") = .GetString(.p_oleRdr, "SSM_JAN_CD")          'JANコード
                        tempDR("RC033_HSH_CD") = .GetString(.p_oleRdr, "SSM_HSH_CD")          '品種コード
                        tempDR("RC033_SHO_CD") = .GetString(.p_oleRdr, "SSM_SHO_CD")          '商品コード
                        tempDR("RC033_SHO_KANA") = .GetString(.p_oleRdr, "SSM_SHO_KANA")       '商品名カナ
                        ' Numeric columns are read with GetInt or GetDouble, while codes and names
                        ' are read with GetString.
                        tempDR("RC033_IRISU") = .GetInt(.p_oleRdr, "SSM_IRISU")          '入数
                        tempDR("RC033_HTN_KBN") = .GetString(.p_oleRdr, "SSM_HTN_KBN")       '発注単位
                        '抑止時
                        If .GetString(.p_oleRdr, "SSM_SEI_GYO") = "0" Then
                            ' When SSM_SEI_GYO is 0, quantity and dates come from the ITTSSM line.
                            ' Otherwise each joined ITTSSS row supplies its own quantity and
                            ' dates, so one detail line can print as several rows.
                            tempDR("RC033_HTN_SU") = .GetInt(.p_oleRdr, "SSM_HTN_SU")        '配送数
                            tempDR("RC033_SU") = .GetDouble(.p_oleRdr, "SSM_SU")            '数量
                            '製造日付
                            tempDR("RC033_SEI_DT") = Format(.p_oleRdr("SSM_SEI_DT"), "00000000")
                            '賞味期限
                            tempDR("RC033_SHO_DT") = Format(.p_oleRdr("SSM_SHO_DT"), "00000000")

                        Else
                            tempDR("RC033_HTN_SU") = .GetInt(.p_oleRdr, "SSS_STN_SU")        '配送数
                            tempDR("RC033_SU") = .GetDouble(.p_oleRdr, "SSS_SU")            '数量
                            '製造日付
                            tempDR("RC033_SEI_DT") = Format(.p_oleRdr("SSS_SEI_DT"), "00000000")
                            '賞味期限
                            tempDR("RC033_SHO_DT") = Format(.p_oleRdr("SSS_SHO_DT"), "00000000")
                        End If

                        ' RC033_HUT_KBN is filled from SSM_HTK_KBN.
                        tempDR("RC033_HUT_KBN") = .GetString(.p_oleRdr, "SSM_HTK_KBN")     '発注単位区分
                        tempDR("RC033_KPN_RYU") = .GetString(.p_oleRdr, "SSM_KPN_RYU")     '欠品理由


                        tempDR("RC033_GEN_TAN") = .GetDouble(.p_oleRdr, "SSM_GEN_TAN")    '原単価
                        tempDR("RC033_GEN_GAK") = .GetDouble(.p_oleRdr, "SSM_GEN_GAK")    '原価金額

                        tempDR("RC033_YOBI1") = ""          '予備１
                        tempDR("RC033_YOBI2") = ""          '予備２
                        tempDR("RC033_YOBI3") = ""          '予備３

                        ' GRP2 and GRP3 carry the running slip and line counters. Rows of one slip
                        ' share a GRP2 value, and rows of one detail line share a GRP3 value.
                        tempDR("RC033_GRP1_KBN") = intPage
                        tempDR("RC033_GRP2_KBN") = intSeq
                        tempDR("RC033_GRP3_KBN") = intCase


                        ' The slip keys are stored only after both the slip check and the line
                        ' check have used the previous values.
                        strRenNO = .GetString(.p_oleRdr, "SSH_REN_NO")          '連続番号
                        strDenNO = .GetString(.p_oleRdr, "SSH_DEN_NO")           ' 伝票番号

                        intCnt += 1

                        ' The row is added only once every column has been set for this record.
                        dsTempProof.Tables(0).Rows.Add(tempDR)

                    Loop
                    ' The shared reader is closed and cleared before the empty check, so ITZ09D is
                    ' not left holding an open reader when this method returns False.
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                    ' No matching records means the proof is not printed. btnStart_Click goes
                    ' straight to restoring the form.
                    If intCnt = 0 Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        Return False
                    End If
                Else
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If
            Catch ex As Exception
                ' Any exception while reading shows its full text, writes a log line naming this
                ' method, and returns False.
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
                ITZ99Z.WriteLog(New String() {Me.Text, "LP_CreateDataSetProof", ex.Message})
                Return False
            End Try
        End With
        Return True

    End Function
    ''' <summary>
    ''' Called as the argument of LP_CreateDataSetProof, so it runs first, and the dsTempProof it
    ''' creates is replaced there. The query joins ITTSSH headers to ITTSSM lines on eight keys, and
    ''' to ITTSSS rows on those keys plus GYO_NO. It filters by chain, vendor, SSH_SHS_DT to the
    ''' second, SSH_DEL_F 0, and ITTSSM product and JAN codes that are neither empty nor null.
    ''' </summary>
    Public Function LP_CreateSQLProof() As String

        dsTempProof = Nothing
        dsTempProof = New DataSet

        LP_CreateSQLProof = "SELECT " & _
                            " ITTSSH.SSH_SYA_CD   AS SSH_SYA_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_BST_CD   AS SSH_BST_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_MSE_CD   AS SSH_MSE_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_SEI_CD   AS SSH_SEI_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_TRI_CD   AS SSH_TRI_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_NOU_DT   AS SSH_NOU_DT   " & vbCrLf & _
                            ",ITTSSH.SSH_DEN_NO   AS SSH_DEN_NO   " & vbCrLf & _
                            ",ITTSSH.SSH_REN_NO   AS SSH_REN_NO   " & vbCrLf & _
                            ",ITTSSH.SSH_CMH_NO   AS SSH_CMH_NO   " & vbCrLf & _
                            ",ITTSSH.SSH_DAT_KBN  AS SSH_DAT_KBN  " & vbCrLf & _
                            ",ITTSSH.SSH_SOU_CD   AS SSH_SOU_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_NYT_NO   AS SSH_NYT_NO   " & vbCrLf & _
                            ",ITTSSH.SSH_GYO_MSG  AS SSH_GYO_MSG  " & vbCrLf & _
                            ",ITTSSH.SSH_DAT_DT   AS SSH_DAT_DT   " & vbCrLf & _
                            ",ITTSSH.SSH_TCY_DT   AS SSH_TCY_DT   " & vbCrLf & _
                            ",ITTSSH.SSH_SHU_DT   AS SSH_SHU_DT   " & vbCrLf & _
                            ",ITTSSH.SSH_BUN_CD   AS SSH_BUN_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_DEN_KBN  AS SSH_DEN_KBN  " & vbCrLf & _
                            ",ITTSSH.SSH_KTO_CD   AS SSH_KTO_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_URI_CD   AS SSH_URI_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_NBA_CD   AS SSH_NBA_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_MSG      AS SSH_MSG      " & vbCrLf & _
                            ",ITTSSH.SSH_TOK_KBN  AS SSH_TOK_KBN  " & vbCrLf & _
                            ",ITTSSH.SSH_KIK_CD   AS SSH_KIK_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_HAT_DT   AS SSH_HAT_DT   " & vbCrLf & _
                            ",ITTSSH.SSH_DNH_KBN  AS SSH_DNH_KBN  " & vbCrLf & _
                            ",ITTSSH.SSH_SYA_KANA AS SSH_SYA_KANA " & vbCrLf & _
                            ",ITTSSH.SSH_SYA_NM   AS SSH_SYA_NM   " & vbCrLf & _
                            ",ITTSSH.SSH_MSE_KANA AS SSH_MSE_KANA " & vbCrLf & _
                            ",ITTSSH.SSH_MSE_NM   AS SSH_MSE_NM   " & vbCrLf & _
                            ",ITTSSH.SSH_HSI_CD   AS SSH_HSI_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_NOS_CD   AS SSH_NOS_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_SEI_KANA AS SSH_SEI_KANA " & vbCrLf & _
                            ",ITTSSH.SSH_SEI_NM   AS SSH_SEI_NM   " & vbCrLf & _
                            ",ITTSSH.SSH_NOS_KANA AS SSH_NOS_KANA " & vbCrLf & _
                            ",ITTSSH.SSH_NOS_NM   AS SSH_NOS_NM   " & vbCrLf & _
                            ",ITTSSH.SSH_JCK_CD   AS SSH_JCK_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_SSB_CD   AS SSH_SSB_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_NTS_CD   AS SSH_NTS_CD   " & vbCrLf & _
                            ",ITTSSH.SSH_KAG_NO   AS SSH_KAG_NO   " & vbCrLf & _
                            ",ITTSSH.SSH_OKR_NO   AS SSH_OKR_NO   " & vbCrLf & _
                            ",ITTSSH.SSH_USO_NM   AS SSH_USO_NM   " & vbCrLf & _
                            ",ITTSSH.SSH_USO_REN  AS SSH_USO_REN  " & vbCrLf & _
                            ",ITTSSH.SSH_BUT_MSG  AS SSH_BUT_MSG  " & vbCrLf & _
                            ",ITTSSH.SSH_NDN_KBN  AS SSH_NDN_KBN  " & vbCrLf & _
                            ",ITTSSH.SSH_ROT_KBN  AS SSH_ROT_KBN  " & vbCrLf & _
                            ",ITTSSH.SSH_NGK_GOU  AS SSH_NGK_GOU  " & vbCrLf & _
                            ",ITTSSH.SSH_TNH_DT   AS SSH_TNH_DT   " & vbCrLf & _
                            ",ITTSSH.SSH_FIL_CHR1 AS SSH_FIL_CHR1 " & vbCrLf & _
                            ",ITTSSH.SSH_FIL_CHR2 AS SSH_FIL_CHR2 " & vbCrLf & _
                            ",ITTSSH.SSH_FIL_CHR3 AS SSH_FIL_CHR3 " & vbCrLf & _
                            ",ITTSSH.SSH_FIL_CHR4 AS SSH_FIL_CHR4 " & vbCrLf & _
                            ",ITTSSH.SSH_FIL_CHR5 AS SSH_FIL_CHR5 " & vbCrLf & _
                            ",ITTSSH.SSH_FIL_NUM1 AS SSH_FIL_NUM1 " & vbCrLf & _
                            ",ITTSSH.SSH_FIL_NUM2 AS SSH_FIL_NUM2 " & vbCrLf & _
                            ",ITTSSH.SSH_FIL_NUM3 AS SSH_FIL_NUM3 " & vbCrLf & _
                            ",ITTSSH.SSH_FIL_NUM4 AS SSH_FIL_NUM4 " & vbCrLf & _
                            ",ITTSSH.SSH_FIL_NUM5 AS SSH_FIL_NUM5 " & vbCrLf & _
                            ",ITTSSH.SSH_STS_DT   AS SSH_STS_DT   " & vbCrLf & _
                            ",ITTSSH.SSH_PRF_DT   AS SSH_PRF_DT   " & vbCrLf & _
                            ",ITTSSH.SSH_SHH_DT   AS SSH_SHH_DT   " & vbCrLf & _
                            ",ITTSSH.SSH_SJN_DT   AS SSH_SJN_DT   " & vbCrLf & _
                            ",ITTSSH.SSH_SHO_KBN  AS SSH_SHO_KBN  " & vbCrLf & _
                            ",ITTSSH.SSH_SHS_DT   AS SSH_SHS_DT   " & vbCrLf & _
                            ",ITTSSM.SSM_GYO_NO   AS SSM_GYO_NO   " & vbCrLf & _
                            ",ITTSSM.SSM_CMH_NO   AS SSM_CMH_NO   " & vbCrLf & _
                            ",ITTSSM.SSM_MHD_NO   AS SSM_MHD_NO   " & vbCrLf & _
                            ",ITTSSM.SSM_ITF_CD   AS SSM_ITF_CD   " & vbCrLf & _
                            ",ITTSSM.SSM_JAN_CD   AS SSM_JAN_CD   " & vbCrLf & _
                            ",ITTSSM.SSM_KJN_CD   AS SSM_KJN_CD   " & vbCrLf & _
                            ",ITTSSM.SSM_HSH_CD   AS SSM_HSH_CD   " & vbCrLf & _
                            ",ITTSSM.SSM_SHO_CD   AS SSM_SHO_CD   " & vbCrLf & _
                            ",ITTSSM.SSM_SHO_KANA AS SSM_SHO_KANA " & vbCrLf & _
                            ",ITTSSM.SSM_SHO_NM   AS SSM_SHO_NM   " & vbCrLf & _
                            ",ITTSSM.SSM_SIZ_CD   AS SSM_SIZ_CD   " & vbCrLf & _
                            ",ITTSSM.SSM_IRO_CD   AS SSM_IRO_CD   " & vbCrLf & _
                            ",ITTSSM.SSM_SIZ_KANA AS SSM_SIZ_KANA " & vbCrLf & _
                            ",ITTSSM.SSM_IRO_KANA AS SSM_IRO_KANA " & vbCrLf & _
                            ",ITTSSM.SSM_SU       AS SSM_SU       " & vbCrLf & _
                            ",ITTSSM.SSM_HTN_SU   AS SSM_HTN_SU   " & vbCrLf & _
                            ",ITTSSM.SSM_HTN_KBN  AS SSM_HTN_KBN  " & vbCrLf & _
                            ",ITTSSM.SSM_IRISU    AS SSM_IRISU    " & vbCrLf & _
                            ",ITTSSM.SSM_TEI_SU   AS SSM_TEI_SU   " & vbCrLf & _
                            ",ITTSSM.SSM_TEI_TAN  AS SSM_TEI_TAN  " & vbCrLf & _
                            ",ITTSSM.SSM_TEI_GNK  AS SSM_TEI_GNK  " & vbCrLf & _
                            ",ITTSSM.SSM_TEI_BIK  AS SSM_TEI_BIK  " & vbCrLf & _
                            ",ITTSSM.SSM_BAN_SU   AS SSM_BAN_SU   " & vbCrLf & _
                            ",ITTSSM.SSM_SEI_GEN  AS SSM_SEI_GEN  " & vbCrLf & _
                            ",ITTSSM.SSM_GEN_TAN  AS SSM_GEN_TAN  " & vbCrLf & _
                            ",ITTSSM.SSM_BAI_TAN  AS SSM_BAI_TAN  " & vbCrLf & _
                            ",ITTSSM.SSM_SEI_GAK  AS SSM_SEI_GAK  " & vbCrLf & _
                            ",ITTSSM.SSM_GEN_GAK  AS SSM_GEN_GAK  " & vbCrLf & _
                            ",ITTSSM.SSM_BAI_GAK  AS SSM_BAI_GAK  " & vbCrLf & _
                            ",ITTSSM.SSM_LOT_NO   AS SSM_LOT_NO   " & vbCrLf & _
                            ",ITTSSM.SSM_SBR_CD   AS SSM_SBR_CD   " & vbCrLf & _
                            ",ITTSSM.SSM_PAR_MSU  AS SSM_PAR_MSU  " & vbCrLf & _
                            ",ITTSSM.SSM_PAR_DSU  AS SSM_PAR_DSU  " & vbCrLf & _
                            ",ITTSSM.SSM_KPN_SU   AS SSM_KPN_SU   " & vbCrLf & _
                            ",ITTSSM.SSM_KPN_RYU  AS SSM_KPN_RYU  " & vbCrLf & _
                            ",ITTSSM.SSM_FIL_CHR1 AS SSM_FIL_CHR1 " & vbCrLf & _
                            ",ITTSSM.SSM_FIL_CHR2 AS SSM_FIL_CHR2 " & vbCrLf & _
                            ",ITTSSM.SSM_FIL_CHR3 AS SSM_FIL_CHR3 " & vbCrLf & _
                            ",ITTSSM.SSM_FIL_CHR4 AS SSM_FIL_CHR4 " & vbCrLf & _
                            ",ITTSSM.SSM_FIL_CHR5 AS SSM_FIL_CHR5 " & vbCrLf & _
                            ",ITTSSM.SSM_FIL_NUM1 AS SSM_FIL_NUM1 " & vbCrLf & _
                            ",ITTSSM.SSM_FIL_NUM2 AS SSM_FIL_NUM2 " & vbCrLf & _
                            ",ITTSSM.SSM_FIL_NUM3 AS SSM_FIL_NUM3 " & vbCrLf & _
                            ",ITTSSM.SSM_FIL_NUM4 AS SSM_FIL_NUM4 " & vbCrLf & _
                            ",ITTSSM.SSM_FIL_NUM5 AS SSM_FIL_NUM5 " & vbCrLf & _
                            ",ITTSSM.SSM_STS_DT   AS SSM_STS_DT   " & vbCrLf & _
                            ",ITTSSM.SSM_SEI_DT   AS SSM_SEI_DT   " & vbCrLf & _
                            ",ITTSSM.SSM_SHO_DT   AS SSM_SHO_DT   " & vbCrLf & _
                            ",ITTSSM.SSM_HTK_KBN  AS SSM_HTK_KBN  " & vbCrLf & _
                            ",ITTSSM.SSM_HDK_KBN  AS SSM_HID_KBN  " & vbCrLf & _
                            ",ITTSSM.SSM_USE_DT   AS SSM_USE_DT   " & vbCrLf & _
                            ",ITTSSM.SSM_SEI_GYO  AS SSM_SEI_GYO  " & vbCrLf & _
                            ",ITTSSS.SSS_SEI_DT   AS SSS_SEI_DT   " & vbCrLf & _
                            ",ITTSSS.SSS_SHO_DT   AS SSS_SHO_DT   " & vbCrLf & _
                            ",ITTSSS.SSS_STN_SU   AS SSS_STN_SU   " & vbCrLf & _
                            ",ITTSSS.SSS_SU       AS SSS_SU       " & vbCrLf & _
                            " FROM ( ITTSSH " & vbCrLf & _
                            " LEFT JOIN ITTSSM " & vbCrLf & _
                            "     ON  (ITTSSM.SSM_SYA_CD = ITTSSH.SSH_SYA_CD)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_BST_CD = ITTSSH.SSH_BST_CD)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_MSE_CD = ITTSSH.SSH_MSE_CD)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_SEI_CD = ITTSSH.SSH_SEI_CD)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_TRI_CD = ITTSSH.SSH_TRI_CD)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_NOU_DT = ITTSSH.SSH_NOU_DT)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_DEN_NO = ITTSSH.SSH_DEN_NO)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_REN_NO = ITTSSH.SSH_REN_NO)) " & vbCrLf & _
                            " LEFT JOIN ITTSSS " & vbCrLf & _
                            "     ON  (ITTSSM.SSM_SYA_CD = ITTSSS.SSS_SYA_CD)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_BST_CD = ITTSSS.SSS_BST_CD)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_MSE_CD = ITTSSS.SSS_MSE_CD)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_SEI_CD = ITTSSS.SSS_SEI_CD)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_TRI_CD = ITTSSS.SSS_TRI_CD)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_NOU_DT = ITTSSS.SSS_NOU_DT)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_DEN_NO = ITTSSS.SSS_DEN_NO)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_REN_NO = ITTSSS.SSS_REN_NO)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_REN_NO = ITTSSS.SSS_REN_NO)  " & vbCrLf & _
                            "     AND (ITTSSM.SSM_GYO_NO = ITTSSS.SSS_GYO_NO)  " & vbCrLf & _
                            " WHERE ITTSSH.SSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf & _
                            " AND   ITTSSH.SSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf & _
                            " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateYMD), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf & _
                            " AND   ITTSSH.SSH_DEL_F  = 0 " & vbCrLf & _
                            " AND   (ITTSSM.SSM_SHO_CD <> '' AND NOT ITTSSM.SSM_SHO_CD IS NULL) " & vbCrLf & _
                            " AND   (ITTSSM.SSM_JAN_CD <> '' AND NOT ITTSSM.SSM_JAN_CD IS NULL) " & vbCrLf & _
                            " ORDER BY ITTSSH.SSH_TNH_DT  " & vbCrLf & _
                            "         ,ITTSSH.SSH_SHU_DT  " & vbCrLf & _
                            "         ,ITTSSH.SSH_HSI_CD  " & vbCrLf & _
                            "         ,ITTSSH.SSH_MSE_CD  " & vbCrLf & _
                            "         ,ITTSSH.SSH_NOS_CD  " & vbCrLf & _
                            "         ,ITTSSH.SSH_DEN_NO  " & vbCrLf & _
                            "         ,ITTSSH.SSH_REN_NO  " & vbCrLf & _
                            "         ,ITTSSM.SSM_GYO_NO  " & vbCrLf & _
                            "         ,ITTSSS.SSS_SEI_GYO " & vbCrLf

    End Function
    ''' <summary>
    ''' Stamps SSH_PRF_DT with the text of p_STRUpdateYMD, with single quotes doubled. It applies to
    ''' the headers of this chain and vendor, whose shipment time matches that value to the second,
    ''' and which are not flagged deleted. The SET uses the raw text, while the WHERE compares a
    ''' CDate-normalised form. The result is whatever Execute returns.
    ''' </summary>
    Public Function LPblnUpdSSH() As Boolean
        Dim strSQL As String

        strSQL = "UPDATE ITTSSH SET "
        strSQL = strSQL & " ITTSSH.SSH_PRF_DT = '" & Replace(p_STRUpdateYMD, "'", "''") & "'"
        strSQL = strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateYMD), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTSSH.SSH_DEL_F  = 0 " & vbCrLf

        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            Return True
        Else
            Return False
        End If
    End Function
End Class

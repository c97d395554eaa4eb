' Windows form that prints order-slip reports, either from the ITTDNH/ITTDNM slip tables or from a
' Shift_JIS package text file. OnLoad loads the "ITAP"/"ITA04" form configuration, applies it to
' the controls and calls LP_InitForm, which fills the receive-date, delivery-date and package-file
' combos. A preview or print toolbar click in slip mode validates the dates and captures strNow.
' It then builds SQL, fills dsTemp against an XML schema looked up in system config, and hands
' dsTemp to ClsITZ014. In package mode it reads the same file again, keeping only the chosen
' block. dsTemp, strSchemaPath, strNow and FilePath are shared between these steps, so the schema
' path must be set before a builder runs. strNow must be captured before LPblnUpdDNH stamps
' DNH_PCK_DT on unissued slips once they have been printed.
Option Strict Off
Option Explicit On 

Imports ITZP
Imports ITZP.clsITZ09A
Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09F
Imports ITZP.ClsITZ09G
Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ013

''' <summary>
''' The form's state lives in the fields below. Each LPblnCreateDS* builder replaces dsTemp
''' outright, and the toolbar handler or PrintReport passes it on to ClsITZ014.PrepareReport.
''' </summary>
Public Class ClsITA043

#Region "定数宣言"


#End Region

#Region "変数宣言"

    'クラス．モジュール使用
    Private ITZ99Z As ClsITZ99Z
    Private ITA099 As clsITA099
    ''' <summary>
    ''' Report file path, recomputed before every PrepareReport call. An empty value means the
    ''' "REPORT" config lookup failed or returned DBNull, and the handler then shows a message
    ''' instead of opening a report.
    ''' </summary>
    Private strReportPath As String
    ''' <summary>
    ''' These four IDs are the keys used for both the "SCHEMA" and "REPORT" config lookups. ID1 and
    ''' ID2 are the shop and product reports built from RA042 rows, ID3 is the RA044 horizontal
    ''' layout, and ID4 is the RA045 package-file report.
    ''' </summary>
    Private strReportID1 As String = "RptITA042"
    Private strReportID2 As String = "RptITA043"
    Private strReportID3 As String = "RptITA044"
    Private strReportID4 As String = "RptITA045"
    ''' <summary>
    ''' XML schema file read by each LPblnCreateDS* builder into a fresh dsTemp. It must be set
    ''' right before the builder runs, and it is reset to empty first so that a failed lookup can be
    ''' detected.
    ''' </summary>
    Private strSchemaPath As String
    ''' <summary>
    ''' Report data for the current click. Each builder sets it to a new DataSet, so rows from an
    ''' earlier preview never carry over, and its Tables(0) columns come only from the schema file.
    ''' </summary>
    Public dsTemp As New DataSet
    ''' <summary>
    ''' Row being filled. In LPblnCreateDS_YOKO it survives from one loop pass to the next and is
    ''' added to the table only when the next output row starts or after the loop ends.
    ''' </summary>
    Public tempDR As DataRow
    ''' <summary>
    ''' Package file path from the "PKGDATA" system config row. LPblnSetcboDatePKG sets it and
    ''' LPblnCreateDS_PKG rereads the same file, so the combo numbers line up with the header order
    ''' in the file.
    ''' </summary>
    Private FilePath As String
    ''' <summary>
    ''' Timestamp taken when preview or print is clicked in slip mode. LPblnUpdDNH later writes it
    ''' into DNH_PCK_DT, so every slip printed by one click gets the same value.
    ''' </summary>
    Private strNow As String

#End Region

    ''' <summary>
    ''' Stand-alone constructor that builds its own ClsITZ99Z and clsITA099. blnReadWrite is never
    ''' assigned, so the ClsITZ99Z constructor receives False.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim blnReadWrite As Boolean
        ITZ99Z = New ClsITZ99Z(blnReadWrite)
        ITA099 = New clsITA099
    End Sub
    ''' <summary>
    ''' Constructor for callers that already hold the shared objects. Config, database access and
    ''' the chain and vendor codes used in every WHERE clause then come from the caller's ClsITZ99Z.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITA099 As clsITA099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.ITZ99Z = paraITZ99Z
        Me.ITA099 = paraITA099
    End Sub

#Region "フォーム起動"

    ''' <summary>
    ''' MyBase.OnLoad runs first. Everything after the GetConfFile test, including filling the
    ''' combos and logging the start, happens only when the configuration loads.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        With Me
            'タンデム用のツールバーを出す      2004/02/09
            .tbbHome.Enabled = False
            .tbbHome.ToolTipText = ""

            .tbbSave.Visible = False
            Dim clsITZ09E As ClsITZ09E = ITZ99Z.p_ITZ09E
            ' GetConfFile fills p_dsFuncConf. The SetFrmProp/SetCtlProp calls read Tables(0) from
            ' it, and the SQL builders later read its "ITA04" table for the TARGET option, so none
            ' of the later steps have settings unless this returns True.
            If clsITZ09E.GetConfFile("ITAP", "ITA04") Then

                'フォーム初期設定値の取得 
                clsITZ09E.SetFrmProp(.Name, Me, clsITZ09E.p_dsFuncConf.Tables(0))
                clsITZ09E.SetCtlProp(.Name, .grpCriteria, clsITZ09E.p_dsFuncConf.Tables(0))
                clsITZ09E.SetCtlProp(.Name, .grpSyubetsu, clsITZ09E.p_dsFuncConf.Tables(0))
                clsITZ09E.SetCtlProp(.Name, .grpReissue, clsITZ09E.p_dsFuncConf.Tables(0))

                clsITZ09E.SetCtlProp(.Name, .rdoJyusin, clsITZ09E.p_dsFuncConf.Tables(0))
                clsITZ09E.SetCtlProp(.Name, .rdoNouhin, clsITZ09E.p_dsFuncConf.Tables(0))
                clsITZ09E.SetCtlProp(.Name, .rdoMise, clsITZ09E.p_dsFuncConf.Tables(0))
                clsITZ09E.SetCtlProp(.Name, .rdoShohin, clsITZ09E.p_dsFuncConf.Tables(0))
                clsITZ09E.SetCtlProp(.Name, .rdoUnissue, clsITZ09E.p_dsFuncConf.Tables(0))
                clsITZ09E.SetCtlProp(.Name, .rdoReissue, clsITZ09E.p_dsFuncConf.Tables(0))
                clsITZ09E.SetCtlProp(.Name, .rdoMseyoko, clsITZ09E.p_dsFuncConf.Tables(0))

                'タンデム用のツールバーを出す 2004/02/07
                .tbbHome.Visible = False

                'データ設定 
                LP_InitForm()

                ' Repaints after the combos are filled, then writes the start of this form to the
                ' operation history with the current chain and vendor codes and names.
                .Refresh()
                'ログ出力 
                ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                                ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                                ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
            End If
        End With

    End Sub

#End Region

#Region "画面初期化処理"

    ''' <summary>
    ''' Fills the date combos from the database first, then the package-file combo from disk. The
    ''' two steps share no state.
    ''' </summary>
    Private Sub LP_InitForm()
        Call LPblnSetcboDate()
        Call LPblnSetcboDatePKG()
    End Sub

    ''' <summary>
    ''' Lists one combo entry per "A" header record in the package file, numbered from 1 after a
    ''' leading "0:すべて" entry. LPblnCreateDS_PKG later uses the number before the first colon to
    ''' choose which block to print.
    ''' </summary>
    Private Sub LPblnSetcboDatePKG()
        Dim strConfRow() As DataRow
        ' If no "PKGDATA" row is found, FilePath keeps its earlier value, which is Nothing on the
        ' first load, and File.Exists then returns False.
        If ITZ99Z.p_ITZ09E.GetConfInfo("PKGDATA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), strConfRow) Then
            FilePath = CType(strConfRow(0)("VALUE"), String)
        End If
        ' With no file, the combo is cleared and nothing is added, so package mode cannot pass the
        ' empty-text check in the toolbar handler.
        If System.IO.File.Exists(FilePath) = False Then
            CboPGKFile.Items.Clear()
            Exit Sub
        End If
        '作成日取得 2006.6.8

        Dim strReportPackDay As String
        ' The file's last write time, converted with CStr in the current culture's format, is
        ' appended to every entry as its date.
        strReportPackDay = CStr(System.IO.File.GetLastWriteTime(FilePath))

        Dim stmReader As System.IO.StreamReader
        Try
            ' Decoded as Shift_JIS; the MidB positions used below are applied to lines decoded
            ' this way, both here and in LPblnCreateDS_PKG.
            stmReader = New System.IO.StreamReader(FilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ' On an open failure the combo is left unchanged, and the error is shown and logged
            ' with the file name.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルが存在しません。ファイル名 '" & FilePath & "'", "CLSITA013")
            ITZ99Z.WriteLog("CLSITA013", "ImportData", ex.Message, "ファイル名 = " & FilePath & "'")
            Return
        End Try

        Dim strBuf As String
        ' i counts headers from 1, the same way intPKGNum counts them in LPblnCreateDS_PKG. Entry
        ' "0:すべて" stands for every block, because that builder treats 0 as select all.
        Dim i As Integer = 1
        CboPGKFile.Items.Add("0:すべて")
        While stmReader.Peek > -1

            strBuf = stmReader.ReadLine

            ' Reading stops at the first empty line. LPblnCreateDS_PKG stops at the same place, so
            ' both walks see the same headers.
            If strBuf = String.Empty Then
                Exit While
            End If

            ' The first character is the record type, and only "A" headers become entries. For
            ' example, the third "A" line yields "3:" followed by the 16 characters starting at
            ' position 95, then ":" and the file date.
            Select Case ITZ99Z.p_ITZ09A.MidB(strBuf, 1, 1)
                Case "A"
                    CboPGKFile.Items.Add(i & ":" & ITZ99Z.p_ITZ09A.MidB(strBuf, 95, 16) & ":" & strReportPackDay)
                    i += 1
                Case Else
            End Select
        End While
        stmReader.Close()
        '伝票リストコンボボックス設定      2006.6.8

        CboPGKFile.Refresh()
    End Sub

#End Region

#Region "終了処理"

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

    End Sub

    ''' <summary>
    ''' Releases the "ITAP"/"ITA04" configuration loaded in OnLoad, then logs that the form has
    ''' ended, mirroring the start entry.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        'フォーム設定の更新 
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA04")
        'ログ出力 
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region "ツールバーボタンクリック処理"

    '********************************************************** 
    '*  処理概要   : ツールバーをクリックすると 
    '*                 本プロシジャが呼ばれボタン別処理分岐する 
    '**********************************************************
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Config rows returned by each GetConfInfo lookup below; each lookup overwrites the
        ' previous result.
        Dim strConfRow() As DataRow

        Dim strReportID As String
        Dim strPath As String = ""

        ' Both toolbars are wired to this handler. A click on the exit toolbar only closes the
        ' form and never reaches the report logic.
        If CType(sender, ToolBar).Name = "ctlToolBar_Exit" Then
            Me.Close()
            Exit Sub
        End If

        With ctlToolBar
            '----- ツールバーのクリックイベントをさばく 
            Select Case .Buttons.IndexOf(e.Button)
                ' Button indexes 2 and 3 share one path. Index 3 opens ClsITZ014 with ShowDialog
                ' and index 2 calls PrintReport directly; clicks on other indexes fall through to
                ' re-enabling the form.
                Case 2, 3 'プレビューか印刷
                    ' rdoDenpo selects slip data from the database; otherwise the report comes
                    ' from the package file chosen in CboPGKFile.
                    If rdoDenpo.Checked Then
                        ' If the year formats to fewer than four digits, the two-digit yyMMdd date
                        ' is converted by GetSeireki against the iTeran config table, and
                        ' characters 3 to 8 of the result are slash-edited. Otherwise the plain
                        ' yyyy/MM/dd HH:mm:ss form is used.
                        If Format(Now, "yyyy").Length < 4 Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Now, "HH:mm:ss")
                        Else
                            strNow = Format(Now, "yyyy/MM/dd HH:mm:ss")
                        End If
                        'データチェック処理 
                        If Not LPblnDataCheck() Then
                            Exit Sub
                        End If

                        '出力対象の確認(0件だとエラーとする) 
                        If rdoMseyoko.Checked Then
                            strReportID = strReportID3
                        Else
                            strReportID = strReportID1
                        End If
                        strSchemaPath = String.Empty
                        ' A missing row or a DBNull VALUE leaves strSchemaPath empty, and the
                        ' empty-path test below then stops before any data is read. A found value
                        ' is combined with p_strSchemaPath.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), strConfRow) Then
                            If Not IsDBNull(strConfRow(0)("VALUE")) Then
                                strPath = CType(strConfRow(0)("VALUE"), String)
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strPath)
                            End If
                        End If
                        If strSchemaPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                            Exit Sub
                        End If

                        ' Each builder shows its own message on failure or when no rows are found,
                        ' so the handler only returns here.
                        If rdoMseyoko.Checked Then
                            If Not LPblnCreateDS_YOKO(LPstrMakeSQL_YOKO) Then
                                Return
                            End If
                        Else
                            If Not LPblnCreateDS(LPstrMakeSQL()) Then
                                Exit Sub
                            End If
                        End If

                        ' The form is disabled only after the data is built. Every early exit
                        ' above leaves it enabled, and the assignment after End Select turns it
                        ' back on for the remaining paths.
                        Enabled = False

                        '対象帳票のキー情報
                        If rdoMise.Checked Then
                            strReportID = strReportID1
                        ElseIf rdoShohin.Checked Then
                            strReportID = strReportID2
                        Else
                            strReportID = strReportID3
                        End If

                        strReportPath = String.Empty
                        ' Same lookup as for the schema but with the "REPORT" item, combined with
                        ' p_strReportPath.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), strConfRow) Then
                            If Not IsDBNull(strConfRow(0)("VALUE")) Then
                                strPath = CType(strConfRow(0)("VALUE"), String)
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strPath)
                            End If
                        End If

                        If strReportPath = String.Empty Then
                            'レポート名が取得できません
                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text) 'msg
                        Else
                            ' A new ClsITZ014 is created for each click and receives the freshly
                            ' built dsTemp.
                            Dim frmITA019 As New ClsITZ014(ITZ99Z)

                            frmITA019.PrepareReport(strReportPath, strReportID, dsTemp)
                            ' After ShowDialog, ITZ99Z.p_ITZ014_IsPrinted tells whether printing
                            ' happened. Only unissued slips (rdoUnissue) are then stamped with
                            ' strNow; a reprint leaves DNH_PCK_DT as it was.
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                frmITA019.ShowDialog()
                                If ITZ99Z.p_ITZ014_IsPrinted = True And rdoUnissue.Checked Then
                                    ' The report has already printed by this point, so a failed
                                    ' stamp is only reported and the same slips will still be
                                    ' listed as unissued next time.
                                    If Not LPblnUpdDNH() Then
                                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                                    End If
                                End If
                            Else
                                '印刷
                                frmITA019.PrintReport()
                                ' Direct printing applies the same stamping rule as the dialog
                                ' path.
                                If ITZ99Z.p_ITZ014_IsPrinted = True And rdoUnissue.Checked Then
                                    If Not LPblnUpdDNH() Then
                                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' The package report needs a combo entry; "0:すべて" counts as a valid
                        ' choice.
                        If CboPGKFile.Text = "" Then
                            MsgBox("印刷対象が選択されていません", MsgBoxStyle.Exclamation, Me.Text)
                            Exit Sub
                        End If
                        ' ID4 is used for both the schema and the report in package mode. No
                        ' DNH_PCK_DT update follows in this mode.
                        strReportID = strReportID4
                        strSchemaPath = String.Empty
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), strConfRow) Then
                            If Not IsDBNull(strConfRow(0)("VALUE")) Then
                                strPath = CType(strConfRow(0)("VALUE"), String)
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strPath)
                            End If
                        End If
                        If strSchemaPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                            Exit Sub
                        End If

                        ' The builder reports read errors and empty selections itself.
                        If Not LPblnCreateDS_PKG() Then
                            Exit Sub
                        End If

                        Enabled = False
                        strReportID = strReportID4
                        strReportPath = String.Empty
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), strConfRow) Then
                            If Not IsDBNull(strConfRow(0)("VALUE")) Then
                                strPath = CType(strConfRow(0)("VALUE"), String)
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strPath)
                            End If
                        End If

                        If strReportPath = String.Empty Then
                            'レポート名が取得できません
                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text) 'msg
                        Else
                            ' Same preview-or-print split as slip mode, with no stamping
                            ' afterwards.
                            Dim frmITA019 As New ClsITZ014(ITZ99Z)

                            frmITA019.PrepareReport(strReportPath, strReportID, dsTemp)
                            If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                frmITA019.ShowDialog()
                            Else
                                '印刷
                                frmITA019.PrintReport()
                            End If
                        End If
                    End If
            End Select
            ' Re-enables the form for every path that reaches the end of the Select, including a
            ' missing report path.
            Enabled = True

        End With
Last:
    End Sub

#End Region

#Region "印刷処理"
    ''' <summary>
    ''' Builds RA045 rows from the package file. Each "A" header opens a block, and detail lines are
    ''' copied only while the current block is selected. For example, with "2:..." chosen, only
    ''' lines after the second "A" header and before the third are used. The return is False when no
    ''' rows result or reading fails.
    ''' </summary>
    Public Function LPblnCreateDS_PKG() As Boolean
        Dim intCnt As Integer = 0
        ' dsTemp is replaced, and its Tables(0) gets the RA045_* columns from the schema at
        ' strSchemaPath, which the caller sets to RptITA045's schema.
        dsTemp = Nothing
        dsTemp = New DataSet()
        dsTemp.ReadXmlSchema(strSchemaPath)

        Dim stmReader As System.IO.StreamReader
        Dim strBuf As String
        Dim intPKGNum As Integer = 0
        Dim intPrtOK As Integer = 0
        Dim intMIfg As Boolean = False
        Dim intPKGPrint As Integer
        Dim intMisuBins As Integer
        Dim strMsuBins As String

        ' The set number starts at 1 and goes up before each "P" line. Bin rows that appear before
        ' the first "P" share break value "1", and the first "P" row gets "2".
        Dim intSetNo As Integer = 1          'セットナンバー用(AutoIncrement)
        ' Takes the number before the first colon of the combo text: "0:すべて" gives 0 (every block)
        ' and "3:..." gives 3. Text without a leading integer throws outside the Try.
        intPrtOK = CInt(Split(CboPGKFile.Text, ":")(0))

        With ITZ99Z.p_ITZ09D
            Try
                stmReader = New System.IO.StreamReader(FilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
                While stmReader.Peek > -1

                    strBuf = stmReader.ReadLine

                    If strBuf = String.Empty Then
                        Exit While
                    End If

                    Select Case ITZ99Z.p_ITZ09A.MidB(strBuf, 1, 1)
                        Case "A"
                            intPKGNum += 1
                            ' intMIfg is recomputed at every header, so a later non-matching
                            ' header ends the chosen block.
                            If intPrtOK = 0 Then '全部抽出 
                                intMIfg = True
                            ElseIf intPKGNum = intPrtOK Then
                                intMIfg = True
                            Else
                                intMIfg = False
                            End If
                        Case Else
                            ' Details that come before the first header are skipped even in "all"
                            ' mode, because intMIfg starts False.
                            If Not intMIfg Then
                                Continue While
                            End If
                            ' Characters 2 and 3, trimmed, decide the output. Blank means skip,
                            ' "P" means one row, and any other value must be an integer count.
                            strMsuBins = Trim(ITZ99Z.p_ITZ09A.MidB(strBuf, 2, 2))
                            If strMsuBins = "" Then
                                Continue While
                            Else
                                ' A "P" line starts a new set number and adds exactly one row
                                ' carrying the line's data.
                                If strMsuBins = "P" Then ' ピレットの場合 
                                    intSetNo += 1
                                    tempDR = dsTemp.Tables(0).NewRow()
                                    tempDR("RA045_BREAK") = CStr(intSetNo) ' 2006.06.09 intPKGNum を intSetNo に変更
                                    tempDR("RA045_RETURN") = ""
                                    tempDR("RA045_DATA") = ITZ99Z.p_ITZ09A.MidB(strBuf, 4, 0)
                                    intCnt += 1
                                    dsTemp.Tables(0).Rows.Add(tempDR)
                                Else ' ビンの場合 
                                    ' A count n adds n rows with the current set number, and only
                                    ' the last holds the data. For example, "3" gives blank,
                                    ' blank, data. A non-numeric value makes CInt throw into the
                                    ' Catch, and zero or a negative count adds nothing.
                                    intMisuBins = CInt(strMsuBins)
                                    For intPKGPrint = 1 To intMisuBins
                                        tempDR = dsTemp.Tables(0).NewRow()
                                        tempDR("RA045_BREAK") = CStr(intSetNo) ' 2006.06.09 intPKGNum を intSetNo に変更
                                        tempDR("RA045_RETURN") = ""
                                        If intPKGPrint = intMisuBins Then
                                            tempDR("RA045_DATA") = ITZ99Z.p_ITZ09A.MidB(strBuf, 4, 0)
                                        Else
                                            tempDR("RA045_DATA") = ""
                                        End If
                                        intCnt += 1
                                        dsTemp.Tables(0).Rows.Add(tempDR)
                                    Next
                                End If
                            End If
                    End Select
                End While

                stmReader.Close()
                ' Zero rows shows the no-data message and returns False, so the caller never opens
                ' a report.
                If intCnt = 0 Then
                    'データがありません
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                    Return False
                End If
            Catch ex As Exception
                ' Closes the file on an error before showing the full exception text and logging
                ' it.
                If Not stmReader Is Nothing Then stmReader.Close()
                MsgBox(ex.ToString())
                ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", ex.Message)
                Return False
            End Try
        End With
        Return True
    End Function
    ''' <summary>
    ''' Fills RA042 rows, one per result row of the detail query from LPstrMakeSQL, using the shared
    ''' OLE reader p_oleRdr on ITZ99Z.p_ITZ09D. The caller sets strSchemaPath to RptITA042's schema
    ''' first.
    ''' </summary>
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        Dim intCnt As Integer = 0
        dsTemp = Nothing
        dsTemp = New DataSet()
        dsTemp.ReadXmlSchema(strSchemaPath)

        With ITZ99Z.p_ITZ09D
            Try
                ' When OpenReader succeeds, the reader is closed and cleared inside this block,
                ' and Exit Try skips the second close below.
                If .OpenReader(.p_oleRdr, strSQL) Then
                    While .p_oleRdr.Read()
                        tempDR = dsTemp.Tables(0).NewRow()
                        tempDR("RA042_RCV_DT") = .GetDate(.p_oleRdr, "DNH_RCV_DT")
                        tempDR("RA042_TRI_CD") = .GetString(.p_oleRdr, "DNH_TRI_CD")
                        tempDR("RA042_TRI_NM") = .GetString(.p_oleRdr, "DNH_TRI_NM")
                        tempDR("RA042_SYA_CD") = .GetString(.p_oleRdr, "DNH_SYA_CD")
                        tempDR("RA042_SYA_NM") = .GetString(.p_oleRdr, "DNH_SYA_NM")
                        ' Chain mode 2 takes the delivery date from DNH_NOU_DT and the other modes
                        ' from DNH_TNH_DT. DBNull or 0 gives an empty string; any other number is
                        ' passed to EditDateSrash as text.
                        Select Case ITZ99Z.p_intChainMod
                            Case 2
                                If IsDBNull(.p_oleRdr("DNH_NOU_DT")) OrElse .p_oleRdr("DNH_NOU_DT") = 0 Then
                                    tempDR("RA042_NOU_DT") = ""
                                Else
                                    tempDR("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash _
                                        (CType(.p_oleRdr("DNH_NOU_DT"), String))
                                End If
                            Case Else
                                If IsDBNull(.p_oleRdr("DNH_TNH_DT")) OrElse .p_oleRdr("DNH_TNH_DT") = 0 Then
                                    tempDR("RA042_NOU_DT") = ""
                                Else
                                    tempDR("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash _
                                        (CType(.p_oleRdr("DNH_TNH_DT"), String))
                                End If
                        End Select
                        tempDR("RA042_HAT_DT") = .GetDate(.p_oleRdr, "DNH_HAT_DT")
                        tempDR("RA042_MSE_CD") = .GetString(.p_oleRdr, "DNH_MSE_CD")
                        tempDR("RA042_MSE_NM") = .GetString(.p_oleRdr, "DNH_MSE_NM")
                        tempDR("RA042_DEN_KBN") = .GetString(.p_oleRdr, "DNH_DEN_KBN")
                        tempDR("RA042_BUN_CD") = .GetString(.p_oleRdr, "DNH_BUN_CD")
                        tempDR("RA042_DEN_NO") = .GetString(.p_oleRdr, "DNH_DEN_NO")
                        tempDR("RA042_GYO_NO") = .GetString(.p_oleRdr, "DNM_GYO_NO")
                        tempDR("RA042_JAN_CD") = .GetString(.p_oleRdr, "DNM_JAN_CD")
                        tempDR("RA042_SHO_CD") = .GetString(.p_oleRdr, "DNM_SHO_CD")
                        tempDR("RA042_SHO_NM") = .GetString(.p_oleRdr, "DNM_SHO_NM")
                        tempDR("RA042_SHO_KKK") = .GetString(.p_oleRdr, "DNM_SHO_KKK")
                        ' RA042_SHO_HIN is always blank because the query selects no matching
                        ' column.
                        tempDR("RA042_SHO_HIN") = ""
                        tempDR("RA042_SHO_IRO") = .GetString(.p_oleRdr, "DNM_SHO_IRO")
                        tempDR("RA042_SHO_SIZ") = .GetString(.p_oleRdr, "DNM_SHO_SIZ")
                        tempDR("RA042_IRISU") = .GetDouble(.p_oleRdr, "DNM_IRISU")
                        tempDR("RA042_TANI") = .GetString(.p_oleRdr, "DNM_TANI")
                        tempDR("RA042_SU") = .GetDouble(.p_oleRdr, "DNM_SU")
                        tempDR("RA042_GEN_TAN") = .GetDouble(.p_oleRdr, "DNM_GEN_TAN")
                        tempDR("RA042_GEN_GAK") = .GetDouble(.p_oleRdr, "DNM_GEN_GAK")
                        tempDR("RA042_BAI_TAN") = .GetDouble(.p_oleRdr, "DNM_BAI_TAN")
                        tempDR("RA042_BAI_GAK") = .GetDouble(.p_oleRdr, "DNM_BAI_GAK")
                        tempDR("RA042_YOBI3") = .GetString(.p_oleRdr, "DNM_FIL_CHR3")
                        tempDR("RA042_YOBI2") = .GetString(.p_oleRdr, "DNM_FIL_CHR2")
                        ' Mode 2 fills HSH_CD, takes YOBI1 from the header's DNH_GRP_CD, and sets
                        ' HTN_SU and TEI_SU from the TEI columns. Other modes take HTN_SU from
                        ' DNM_HTN_SU, blank HSH_CD, take YOBI1 from DNM_FIL_CHR1, and leave TEI_SU
                        ' unset.
                        Select Case ITZ99Z.p_intChainMod
                            Case 2
                                tempDR("RA042_HSH_CD") = .GetString(.p_oleRdr, "DNM_HSH_CD")
                                tempDR("RA042_YOBI1") = .GetString(.p_oleRdr, "DNH_GRP_CD")
                                tempDR("RA042_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_TEI_HTN")
                                tempDR("RA042_TEI_SU") = .GetDouble(.p_oleRdr, "DNM_TEI_SU")
                            Case Else
                                tempDR("RA042_HTN_SU") = .GetDouble(.p_oleRdr, "DNM_HTN_SU")
                                tempDR("RA042_HSH_CD") = ""
                                tempDR("RA042_YOBI1") = .GetString(.p_oleRdr, "DNM_FIL_CHR1")
                        End Select
                        intCnt += 1
                        dsTemp.Tables(0).Rows.Add(tempDR)
                    End While

                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                    ' Zero rows shows the no-data message and returns False; the reader is already
                    ' closed by then.
                    If intCnt = 0 Then
                        'データがありません
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                        Return False
                    End If
                    Exit Try
                End If

                ' Reached only when OpenReader returned False.
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            Catch ex As Exception
                MsgBox(ex.ToString())
                ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", ex.Message)
                Return False
            End Try
        End With

        Return True
    End Function

    ''' <summary>
    ''' Builds horizontal RA044 rows: each output row holds one product key plus up to intMSEGyoMax
    ''' shops in numbered columns. It relies on LPstrMakeSQL_YOKO ordering its rows so that rows
    ''' with the same key are consecutive. A key that spans more shops than fit continues on extra
    ''' rows whose product fields are blank.
    ''' </summary>
    Public Function LPblnCreateDS_YOKO(ByVal strSQL As String) As Boolean

        Dim intCnt As Integer = 0
        Dim intMSECD As Integer = 0
        Dim strBeforeKey As String = String.Empty
        Dim strAfterKey As String = String.Empty
        Dim strColMSECD, strColMSENM, strColSU As String

        Dim emptydsTemp As New DataSet
        Dim i As Integer
        Dim dtTemp As New DataTable
        Dim dsRr(), dsRr2() As DataRow
        Dim strColDEN_NO, strColTEI_HTN As String
        ' The initial 16 is overwritten on every pass: 4 shop slots per row for chain modes 2 and
        ' 3, 16 otherwise.
        Dim intMSEGyoMax As Integer = 16
        Dim strColTEI_HTN2 As String
        ' Totals are fetched before dsTemp is reset. If the query fails, LPdtSUM_SU returns
        ' Nothing and RA044_SUM_SU is never filled.
        Dim tmpdtSum_SU As DataTable = LPdtSUM_SU()

        dsTemp = Nothing
        dsTemp = New DataSet
        dsTemp.ReadXmlSchema(strSchemaPath)

        With ITZ99Z.p_ITZ09D
            Try
                ' Results go into table "DENPYO", and a copy is taken so the rows are read from a
                ' table independent of emptydsTemp.
                ITZ99Z.p_ITZ09D.OpenDataSet(emptydsTemp, "DENPYO", strSQL)
                dtTemp = emptydsTemp.Tables("DENPYO").Copy()
                dsRr = dtTemp.Select()
                For i = 0 To dsRr.GetUpperBound(0)
                    intMSECD += 1
                    ' The previous row's key is kept so that a change in product key can be
                    ' detected.
                    strBeforeKey = strAfterKey
                    ' The break key is built from the same fields the ORDER BY groups together.
                    ' Mode 2 uses GRP_CD, NOU_DT, SHO_NM and HSH_CD; mode 3 uses NOU_DT, JAN_CD,
                    ' SHO_KKK and SHO_NM; other modes use SHO_CD in place of JAN_CD.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            strAfterKey = GetString(dsRr(i)("GRP_CD")) & _
                                          GetString(dsRr(i)("NOU_DT")) & _
                                          GetString(dsRr(i)("SHO_NM")) & _
                                          GetString(dsRr(i)("HSH_CD"))
                        Case 3
                            strAfterKey = GetString(dsRr(i)("NOU_DT")) & _
                                          GetString(dsRr(i)("JAN_CD")) & _
                                          GetString(dsRr(i)("SHO_KKK")) & _
                                          GetString(dsRr(i)("SHO_NM"))
                        Case Else
                            strAfterKey = GetString(dsRr(i)("NOU_DT")) & _
                                          GetString(dsRr(i)("SHO_CD")) & _
                                          GetString(dsRr(i)("SHO_KKK")) & _
                                          GetString(dsRr(i)("SHO_NM"))
                    End Select
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            intMSEGyoMax = 4
                        Case 3
                            intMSEGyoMax = 4
                        Case Else
                            intMSEGyoMax = 16
                    End Select
                    ' A new output row starts when the key changes or when the slot counter wraps.
                    ' With 4 slots, rows 1 to 4 fill slots 1 to 4; the fifth gives 5 Mod 4 = 1, so
                    ' a new row starts and the counter resets to 1. The first row always starts
                    ' one, because 1 Mod n = 1.
                    If intMSECD Mod intMSEGyoMax = 1 Or strAfterKey <> strBeforeKey Then
                        ' The row that is ending is added before a new one replaces tempDR. intCnt
                        ' counts output rows, not source rows.
                        If intCnt > 0 Then
                            dsTemp.Tables(0).Rows.Add(tempDR)
                        End If
                        intCnt += 1
                        intMSECD = 1
                        tempDR = dsTemp.Tables(0).NewRow
                        tempDR("RA044_SYA_CD") = GetString(dsRr(i)("SYA_CD"))
                        tempDR("RA044_TRI_CD") = GetString(dsRr(i)("TRI_CD"))
                        tempDR("RA044_TRI_NM") = GetString(dsRr(i)("TRI_NM"))
                        ' Zero gives an empty delivery date; any other value is slash-edited from
                        ' its string form.
                        If dsRr(i)("NOU_DT") = 0 Then
                            tempDR("RA044_NOU_DT") = String.Empty
                        Else
                            tempDR("RA044_NOU_DT") = ITZ99Z.p_ITZ09B.
                                        EditDateSrash(CStr(dsRr(i)("NOU_DT")))
                        End If
                        Select Case ITZ99Z.p_intChainMod
                            Case 2
                                tempDR("RA044_YOBI1") = GetString(dsRr(i)("GRP_CD"))
                        End Select
                        ' Product columns are written only on a real key change. Overflow rows
                        ' with the same key fall to the Else branch and get blank text and zero
                        ' amounts.
                        If strAfterKey <> strBeforeKey Then
                            ' Looks up the all-shop total for this key in the LPdtSUM_SU table.
                            ' Mode 2 matches on date, GRP_CD, SHO_NM and HSH_CD; other modes match
                            ' on date, SHO_CD, SHO_KKK and SHO_NM. Text values go through ReSNGL
                            ' before being placed inside quotes.
                            If Not tmpdtSum_SU Is Nothing Then
                                With ITZ99Z.p_ITZ09A
                                    Select Case ITZ99Z.p_intChainMod
                                        Case 2
                                            dsRr2 = tmpdtSum_SU.Select("NOU_DT_SUM = " & dsRr(i)("NOU_DT") _
                                                     & "AND GRP_CD_SUM = '" & .ReSNGL(GetString(dsRr(i)("GRP_CD"))) _
                                                     & "' AND SHO_NM_SUM = '" & .ReSNGL(GetString(dsRr(i)("SHO_NM"))) _
                                                     & "' AND HSH_CD_SUM = '" & .ReSNGL(GetString(dsRr(i)("HSH_CD"))) & "'")
                                        Case Else
                                            dsRr2 = tmpdtSum_SU.Select("NOU_DT_SUM = " & dsRr(i)("NOU_DT") _
                                                     & "AND SHO_CD_SUM = '" & .ReSNGL(GetString(dsRr(i)("SHO_CD"))) _
                                                     & "' AND SHO_KKK_SUM = '" & .ReSNGL(GetString(dsRr(i)("SHO_KKK"))) _
                                                     & "' AND SHO_NM_SUM = '" & .ReSNGL(GetString(dsRr(i)("SHO_NM"))) & "'")
                                    End Select
                                End With
                                ' The first matching total is used: DNM_TEI_SU in mode 2, DNM_SU
                                ' otherwise. With no match, RA044_SUM_SU stays unset.
                                If dsRr2.GetLength(0) <> 0 Then
                                    Select Case ITZ99Z.p_intChainMod
                                        Case 2
                                            tempDR("RA044_SUM_SU") = dsRr2(0)("DNM_TEI_SU")
                                        Case Else
                                            tempDR("RA044_SUM_SU") = dsRr2(0)("DNM_SU")
                                    End Select
                                End If
                            End If
                            tempDR("RA044_JAN_CD") = GetString(dsRr(i)("JAN_CD"))
                            tempDR("RA044_SHO_CD") = GetString(dsRr(i)("SHO_CD"))
                            tempDR("RA044_SHO_NM") = GetString(dsRr(i)("SHO_NM"))
                            tempDR("RA044_SHO_KKK") = GetString(dsRr(i)("SHO_KKK"))
                            tempDR("RA044_SHO_IRO") = GetString(dsRr(i)("SHO_IRO"))
                            tempDR("RA044_SHO_SIZ") = GetString(dsRr(i)("SHO_SIZ"))
                            tempDR("RA044_GEN_TAN") = GetDouble(dsRr(i)("GEN_TAN"))
                            tempDR("RA044_GEN_GAK") = GetDouble(dsRr(i)("GEN_GAK"))
                            tempDR("RA044_BAI_TAN") = GetDouble(dsRr(i)("BAI_TAN"))
                            tempDR("RA044_BAI_GAK") = GetDouble(dsRr(i)("BAI_GAK"))
                            tempDR("RA044_YOBI3") = GetString(dsRr(i)("FIL_CHR3"))
                            ' Mode 2 puts IRISU into YOBI2 and sets HSH_CD, mode 3 puts IRISU into
                            ' YOBI2, and other modes copy FIL_CHR1 and FIL_CHR2 into YOBI1 and
                            ' YOBI2.
                            Select Case ITZ99Z.p_intChainMod
                                Case 2
                                    tempDR("RA044_YOBI2") = GetDouble(dsRr(i)("IRISU"))
                                    tempDR("RA044_HSH_CD") = GetString(dsRr(i)("HSH_CD"))
                                Case 3
                                    tempDR("RA044_YOBI2") = GetDouble(dsRr(i)("IRISU"))
                                Case Else
                                    tempDR("RA044_YOBI1") = GetString(dsRr(i)("FIL_CHR1"))
                                    tempDR("RA044_YOBI2") = GetString(dsRr(i)("FIL_CHR2"))
                            End Select
                        Else
                            ' On overflow rows RA044_HSH_CD is always blanked. YOBI1 is kept in
                            ' mode 2 because it already holds GRP_CD from the row start.
                            tempDR("RA044_JAN_CD") = String.Empty
                            tempDR("RA044_SHO_CD") = String.Empty
                            tempDR("RA044_HSH_CD") = String.Empty
                            tempDR("RA044_SHO_NM") = String.Empty
                            tempDR("RA044_SHO_KKK") = String.Empty
                            tempDR("RA044_SHO_IRO") = String.Empty
                            tempDR("RA044_SHO_SIZ") = String.Empty
                            If ITZ99Z.p_intChainMod = 2 Then
                            Else
                                tempDR("RA044_YOBI1") = String.Empty
                            End If
                            tempDR("RA044_YOBI2") = String.Empty
                            tempDR("RA044_YOBI3") = String.Empty
                            tempDR("RA044_GEN_TAN") = 0.0
                            tempDR("RA044_GEN_GAK") = 0.0
                            tempDR("RA044_BAI_TAN") = 0.0
                            tempDR("RA044_BAI_GAK") = 0.0
                        End If
                    End If
                    ' The slot number picks the column names. For example, the third shop on a row
                    ' writes RA044_MSE_CD3, RA044_MSE_NM3 and RA044_SU3, so the schema must define
                    ' columns up to the slot limit.
                    strColMSECD = "RA044_MSE_CD" & CStr(intMSECD)
                    strColMSENM = "RA044_MSE_NM" & CStr(intMSECD)
                    strColSU = "RA044_SU" & CStr(intMSECD)
                    tempDR(strColMSECD) = GetString(dsRr(i)("MSE_CD"))
                    tempDR(strColMSENM) = GetString(dsRr(i)("MSE_NM"))
                    ' Quantity per shop is DNM_TEI_SU in mode 2 and DNM_SU otherwise.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            tempDR(strColSU) = GetDouble(dsRr(i)("DNM_TEI_SU"))
                        Case Else
                            tempDR(strColSU) = GetDouble(dsRr(i)("DNM_SU"))
                    End Select
                    ' Mode 2 also records the slip number and TEI_HTN per slot, mode 3 the slip
                    ' number and HTN_SU. Other modes write only shop and quantity.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            strColDEN_NO = "RA044_DEN_NO" & CStr(intMSECD)
                            strColTEI_HTN = "RA044_TEI_HTN" & CStr(intMSECD)
                            tempDR(strColDEN_NO) = GetString(dsRr(i)("DEN_NO"))
                            tempDR(strColTEI_HTN) = GetDouble(dsRr(i)("TEI_HTN"))
                        Case 3
                            strColDEN_NO = "RA044_DEN_NO" & CStr(intMSECD)
                            strColTEI_HTN2 = "RA044_HTN_SU" & CStr(intMSECD)
                            tempDR(strColDEN_NO) = GetString(dsRr(i)("DEN_NO"))
                            tempDR(strColTEI_HTN2) = GetDouble(dsRr(i)("HTN_SU"))
                    End Select
                Next i
                dtTemp = Nothing

                ' With no source rows nothing was started, so the no-data message is shown and
                ' False returned before the final add.
                If intCnt = 0 Then
                    'データがありません
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                    Return False
                End If

                ' Adds the last row still held in tempDR; intCnt > 0 means the loop created it.
                dsTemp.Tables(0).Rows.Add(tempDR)
            Catch ex As Exception
                MsgBox(ex.ToString())
                ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS_YOKO", ex.Message)
                Return False
            End Try
        End With

        Return True
    End Function

    ''' <summary>
    ''' Prints the current dsTemp directly, without preview and without stamping DNH_PCK_DT.
    ''' intSyubetsu 1, 2 and 4 pick ID1, ID2 and ID4, and any other value picks ID3. dsTemp must
    ''' already hold rows built against the matching schema.
    ''' </summary>
    Public Function PrintReport(ByVal intSyubetsu As Integer) As Boolean

        Dim strReportID As String
        Dim strPath As String = ""
        Dim strConfRow() As DataRow

        If Not IsNothing(dsTemp) Then
            '対象帳票のキー情報
            If intSyubetsu = 1 Then
                strReportID = strReportID1
            ElseIf intSyubetsu = 2 Then
                strReportID = strReportID2
            ElseIf intSyubetsu = 4 Then
                strReportID = strReportID4
            Else
                strReportID = strReportID3
            End If

            strReportPath = String.Empty
            ' Same "REPORT" lookup as in the toolbar handler; an empty path shows a message and
            ' returns False.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), strConfRow) Then
                If Not IsDBNull(strConfRow(0)("VALUE")) Then
                    strPath = CType(strConfRow(0)("VALUE"), String)
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strPath)
                End If
            End If

            If strReportPath = String.Empty Then
                'レポート名が取得できません
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text) 'msg
                Return False
            End If

            Dim frmITA014 As New ClsITZ014(ITZ99Z)

            frmITA014.PrepareReport(strReportPath, strReportID, dsTemp)

            ' The result of ClsITZ014.PrintReport is passed straight back to the caller.
            If frmITA014.PrintReport() = False Then
                Return False
            Else
                Return True
            End If
        End If
    End Function
#End Region

#Region "データチェック処理"

    ''' <summary>
    ''' Checks only that the date combo matching the selected date mode has non-blank text. It
    ''' returns True when no control was flagged, and a date that is not blank but cannot be parsed
    ''' still reaches CDate later.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean

        Dim ctl As New Collection 'エラー対象コントロール 

        ' Error marks on both combos are cleared first, so a flag from an earlier check disappears
        ' when the user switches date mode.
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouhin) '納品日
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJyusin) '受信日

        '-----------------------------------
        '１．入力チェック 
        '-----------------------------------
        If rdoNouhin.Checked Then
            If Trim(cboNouhin.Text) = String.Empty Then
                ' The message travels in the control's Tag, which SetCtlError receives through the
                ' collection.
                cboNouhin.Tag = "納品日を指定して下さい"
                ctl.Add(cboNouhin)
            End If
        Else
            If Trim(cboJyusin.Text) = String.Empty Then
                cboJyusin.Tag = "受信日を指定して下さい"
                ctl.Add(cboJyusin)
            End If
        End If

        ' Called even with an empty collection; the result depends only on the count.
        ITZ99Z.p_ITZ09C.SetCtlError(ctl)

        If ctl.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

#End Region

#Region "ＳＱＬ文作成処理"

    ''***********************************************************
    ''** 処理概要　：　SQL文字列リテラル用に単一引用符を重ねる
    ''***********************************************************
    Private Function LPstrSQLText(ByVal strValue As String) As String
        ' Example: a'b becomes a''b, so a chain or vendor code can sit inside the quoted literals
        ' below.
        Return Replace(strValue, "'", "''")
    End Function

    ''***********************************************************
    ''** 処理概要　：　ＳＱＬ文を作成する処理
    ''***********************************************************
    Private Function LPstrMakeSQL() As String

        ' Detail query for LPblnCreateDS: headers left-joined to details on seven key columns, so
        ' a header without details still returns one row with null DNM fields. It is limited to
        ' the logged-in chain and vendor, undeleted rows with DNH_SHK_DT null, and the chosen
        ' issue state and date.
        Dim strSQL As String
        strSQL = "select "
        strSQL = strSQL & " ITTDNH.DNH_RCV_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TEL_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD, " & vbCrLf
        ' The three vendor name parts are joined with single spaces into DNH_TRI_NM, the name
        ' LPblnCreateDS reads.
        strSQL = strSQL & " ITTDNH.DNH_TRI_NM1 & ' ' & ITTDNH.DNH_TRI_NM2 & ' ' & ITTDNH.DNH_TRI_NM3 as DNH_TRI_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SYA_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SYA_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_HAT_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BUN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GYO_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_IRO, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_SIZ, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_IRISU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HTN_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TANI, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SU , " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GEN_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GEN_GAK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_BAI_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_BAI_GAK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR3 " & vbCrLf
        ' The mode-2 columns are always selected, so LPblnCreateDS can read them whichever chain
        ' mode is active.
        strSQL = strSQL & " , " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_GRP_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HSH_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_HTN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_NOU_DT " & vbCrLf
        strSQL = strSQL & " from ITTDNH left join ITTDNM " & vbCrLf
        strSQL = strSQL & " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        ' Reissue lists headers already stamped with DNH_PCK_DT; otherwise only unstamped ones.
        ' LPblnUpdDNH uses the same test, so the rows it updates are the ones printed here.
        If rdoReissue.Checked Then
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NOT NULL " & vbCrLf
        Else
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NULL " & vbCrLf
        End If
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf

        ' The TARGET option in the "ITA04" function config decides the receive-date match. A value
        ' of 1 matches either DNH_RCV_DT or DNH_TEL_DT; any other value matches DNH_RCV_DT only,
        ' the same columns LPblnSetcboDate lists.
        If rdoJyusin.Checked Then
            Dim strConfrow() As DataRow
            If ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "ClsITA043", "TARGET", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA04"), strConfrow) Then
                If CStr(strConfrow(0)("Value")) = 1 Then

                    ' Both sides are formatted to the same pattern, so the match is exact to the
                    ' second. The combo text is parsed with CDate and placed inside quotes for the
                    ' query's CDATE.
                    strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf

                    strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf

                Else

                    strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                End If
            End If
        Else
            ' The delivery date is compared as an unquoted yyyyMMdd number, against DNH_NOU_DT in
            ' mode 2 and DNH_TNH_DT otherwise, matching the column LPblnCreateDS prints.
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
                Case Else
                    strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
            End Select
        End If

        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' The row order sets the report's order. Mode 2 sorts by delivery date, group, shop and
        ' HSH_CD; mode 3 by vendor, date, shop, JAN and slip; other modes by shop, product and
        ' slip.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " order by ITTDNH.DNH_NOU_DT,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_HSH_CD" & vbCrLf
            Case 3
                strSQL = strSQL & " order by ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TNH_DT,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_JAN_CD,ITTDNH.DNH_DEN_NO " & vbCrLf
            Case Else
                strSQL = strSQL & " order by ITTDNH.DNH_MSE_CD,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_DEN_NO " & vbCrLf
        End Select

        Return strSQL
    End Function

    ''' <summary>
    ''' Aggregated query for LPblnCreateDS_YOKO: one row per group of date, product fields, shop and
    ''' DNH_FIL_NUM2, plus slip number in modes 2 and 3 and more fields in mode 2. Quantities are
    ''' summed and descriptive columns taken with MAX. The filters are identical to LPstrMakeSQL.
    ''' </summary>
    Private Function LPstrMakeSQL_YOKO() As String

        'SQL文格納変数の宣言 
        Dim strSQL As String

        strSQL = "select "
        strSQL = strSQL & " MAX(ITTDNH.DNH_SYA_CD) AS SYA_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_CD) AS TRI_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM1) & ' ' & MAX(ITTDNH.DNH_TRI_NM2) & ' ' & MAX(ITTDNH.DNH_TRI_NM3)as TRI_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD AS MSE_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_MSE_NM) AS MSE_NM, " & vbCrLf

        ' The delivery date column is aliased NOU_DT in every mode, so the builder and the totals
        ' lookup use one name.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " ITTDNH.DNH_NOU_DT AS NOU_DT, " & vbCrLf
            Case Else
                strSQL = strSQL & " ITTDNH.DNH_TNH_DT AS NOU_DT, " & vbCrLf
        End Select

        strSQL = strSQL & " MAX(ITTDNM.DNM_JAN_CD) AS JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD AS SHO_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM AS SHO_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK AS SHO_KKK, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_IRO) AS SHO_IRO, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_SIZ) AS SHO_SIZ, " & vbCrLf
        strSQL = strSQL & " SUM(ITTDNM.DNM_SU) AS DNM_SU , " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_GEN_TAN) AS GEN_TAN, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_GEN_GAK) AS GEN_GAK, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_BAI_TAN) AS BAI_TAN, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_BAI_GAK) AS BAI_GAK," & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR1) AS FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR2) AS FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR3) AS FIL_CHR3 " & vbCrLf

        ' Modes 2 and 3 add their extra columns after a separating comma; other modes end the
        ' select list at FIL_CHR3.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " , " & vbCrLf
                strSQL = strSQL & " SUM(ITTDNM.DNM_TEI_SU) AS DNM_TEI_SU , " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNH.DNH_GRP_CD) AS GRP_CD, " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNM.DNM_HSH_CD) AS HSH_CD, " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbCrLf
                strSQL = strSQL & " SUM(ITTDNM.DNM_TEI_HTN) AS TEI_HTN, " & vbCrLf
                strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DEN_NO " & vbCrLf
            Case 3
                strSQL = strSQL & " , " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbCrLf
                strSQL = strSQL & " MAX(ITTDNM.DNM_HTN_SU) AS HTN_SU, " & vbCrLf
                strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DEN_NO " & vbCrLf
        End Select

        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM " & vbCrLf
        strSQL = strSQL & " ON  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        If rdoReissue.Checked Then
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NOT NULL " & vbCrLf
        Else
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NULL " & vbCrLf
        End If
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf

        If rdoJyusin.Checked Then
            Dim strConfrow() As DataRow
            If ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "ClsITA043", "TARGET", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA04"), strConfrow) Then
                If CStr(strConfrow(0)("Value")) = 1 Then

                    strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf

                    strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf

                Else

                    strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                End If
            End If
        Else
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
                Case Else
                    strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
            End Select
        End If

        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' Modes 2 and 3 group by DNH_DEN_NO as well, so one shop can take more than one slot when
        ' it has several slips for a product.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_NOU_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbCrLf
                strSQL = strSQL & " ,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_TEI_HTN,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD " & vbCrLf
            Case 3
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbCrLf
                strSQL = strSQL & " ,ITTDNH.DNH_DEN_NO " & vbCrLf
            Case Else
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbCrLf
        End Select
        ' The ORDER BY keeps all rows of one break key together. Mode 2 sorts by date, group,
        ' HSH_CD and name; other modes by date, KKK, name, code and DNH_FIL_NUM2; shops are
        ' ordered within each key.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_NOU_DT,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD,ITTDNM.DNM_SHO_NM,ITTDNH.DNH_MSE_CD " & vbCrLf
            Case Else
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,DNH_FIL_NUM2,ITTDNH.DNH_MSE_CD " & vbCrLf
        End Select

        Return strSQL
    End Function
    ''' <summary>
    ''' Per-product totals across all shops, with the same filters as the horizontal query, used to
    ''' fill RA044_SUM_SU. It returns a copy of table "DEN_SUM", or Nothing after showing a message
    ''' when the query throws.
    ''' </summary>
    Private Function LPdtSUM_SU() As DataTable
        Dim emptydsTemp As New DataSet
        Dim strSQL As String ''SQL文格納変数の宣言 

        strSQL = "SELECT "

        strSQL = strSQL & " SUM(ITTDNM.DNM_SU) AS DNM_SU, " & vbCrLf

        ' The date column is aliased NOU_DT_SUM so that LPblnCreateDS_YOKO can filter on it
        ' whichever column the mode uses.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " ITTDNH.DNH_NOU_DT AS NOU_DT_SUM, " & vbCrLf
            Case Else
                strSQL = strSQL & " ITTDNH.DNH_TNH_DT AS NOU_DT_SUM, " & vbCrLf
        End Select

        strSQL = strSQL & " ITTDNM.DNM_SHO_CD AS SHO_CD_SUM, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM AS SHO_NM_SUM, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK AS SHO_KKK_SUM " & vbCrLf
        ' Only mode 2 adds GRP_CD, HSH_CD and the DNM_TEI_SU total, the columns its filter and
        ' total read.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " , " & vbCrLf
                strSQL = strSQL & " ITTDNH.DNH_GRP_CD AS GRP_CD_SUM, " & vbCrLf
                strSQL = strSQL & " ITTDNM.DNM_HSH_CD AS HSH_CD_SUM, " & vbCrLf
                strSQL = strSQL & " SUM(ITTDNM.DNM_TEI_SU) AS DNM_TEI_SU " & vbCrLf
        End Select
        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM " & vbCrLf
        strSQL = strSQL & " ON  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        If rdoReissue.Checked Then
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NOT NULL " & vbCrLf
        Else
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NULL " & vbCrLf
        End If
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf


        '受信日を選択した場合
        If rdoJyusin.Checked Then
            Dim dsRow() As DataRow
            If ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "ClsITA043", "TARGET", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA04"), dsRow) Then
                If CStr(dsRow(0)("Value")) = 1 Then

                    strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf

                    strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf

                Else

                    strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                End If
            End If
        Else '納品日を選択した場合
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
                Case Else
                    strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
            End Select
        End If

        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' The grouping matches the lookup keys, so each filter in LPblnCreateDS_YOKO finds at most
        ' the totals for one product and date (plus group and HSH_CD in mode 2).
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_NOU_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD " & vbCrLf
                strSQL = strSQL & " ,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD " & vbCrLf
            Case Else
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD " & vbCrLf
        End Select
        'SELECT文の実行 
        Try
            ITZ99Z.p_ITZ09D.OpenDataSet(emptydsTemp, "DEN_SUM", strSQL)
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "発注数合計の算出取得に失敗しました。", Me.Text)
            ITZ99Z.WriteLog(Me.Text, "LPdtSUM_SU", ex.Message)
            Return Nothing
        End Try

        Return emptydsTemp.Tables("DEN_SUM").Copy()
    End Function

    ''' <summary>
    ''' Stamps DNH_PCK_DT with strNow on every header that matches the same chain, vendor,
    ''' issue-state, date and delete conditions used to select the printed data. strNow is written
    ''' as a quoted string. It returns the success flag from Execute.
    ''' </summary>
    Private Function LPblnUpdDNH() As Boolean
        Dim strSQL As String

        strSQL = "update ITTDNH set "
        strSQL = strSQL & "DNH_PCK_DT = '" & strNow & "'"

        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        If rdoReissue.Checked Then
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NOT NULL " & vbCrLf
        Else
            strSQL = strSQL & " and ITTDNH.DNH_PCK_DT IS NULL " & vbCrLf
        End If

        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf

        ' The TARGET option is re-read here, so the update covers the same receive-date columns
        ' the select used.
        If rdoJyusin.Checked Then
            Dim strConfrow() As DataRow

            If ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "ClsITA043", "TARGET", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA04"), strConfrow) Then
                If CStr(strConfrow(0)("Value")) = 1 Then

                    strSQL = strSQL & " and (Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf

                    strSQL = strSQL & " or Format(ITTDNH.DNH_TEL_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss'))" & vbCrLf

                Else

                    strSQL = strSQL & " and Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
                    strSQL = strSQL & "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
                End If
            End If

        Else
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf

                Case Else
                    strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
            End Select

        End If

        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        'SQL文の実行 
        With ITZ99Z.p_ITZ09D
            ' Execute's result is returned as is; no row count is checked.
            If .Execute(strSQL) Then
                Return True
            Else
                Return False
            End If
        End With
    End Function

#End Region

#Region "コンボボックスに値をセットする処理(納品・受信共通)"

    ''' <summary>
    ''' Fills cboJyusin with distinct receive timestamps, adding phone order timestamps when TARGET
    ''' is 1, and fills cboNouhin with distinct delivery dates as yyyy/MM/dd text. Only undeleted
    ''' rows for the current chain and vendor with DNH_SHK_DT null are listed.
    ''' </summary>
    Private Sub LPblnSetcboDate()

        '--------------------------
        '受信日 
        '--------------------------

        Dim strConfrow() As DataRow
        Dim strSQL As String

        '----------------------------------------------------
        ' 電話受注日をオプションに依り受信日に統合
        '----------------------------------------------------
        strSQL = " SELECT DISTINCT ITTDNH.DNH_RCV_DT as RCV_DT " & vbCrLf
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_RCV_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
        strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        ' Slot 0 holds a string of spaces as the first combo entry. If it is chosen, Trim in
        ' LPblnDataCheck makes it blank and the check fails.
        Dim strBufRcv(0) As Object
        strBufRcv(0) = New Object
        strBufRcv(0) = "         "

        Dim cnt As Integer = 0
        Dim i As Integer

        'SQL文の実行（データセット生成） 
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                While .p_oleRdr.Read()
                    cnt += 1
                    ' The array grows by one per value with ReDim Preserve, so real entries occupy
                    ' indexes 1 to cnt.
                    ReDim Preserve strBufRcv(cnt)
                    strBufRcv(cnt) = New Object
                    strBufRcv(cnt) = .GetString(.p_oleRdr, "RCV_DT")
                End While
            End If
            .p_oleRdr.Close()
        End With
        '----------------------------------------------------
        ' 電話受注日をオプションに依り受信日に統合
        '----------------------------------------------------
        If ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "ClsITA043", "TARGET", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA04"), strConfrow) Then
            If CStr(strConfrow(0)("Value")) = 1 Then
                strSQL = " SELECT DISTINCT ITTDNH.DNH_TEL_DT as TEL_DT " & vbCrLf
                strSQL = strSQL & " FROM ITTDNH " & vbCrLf
                strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strChainCD) & "'" & vbCrLf
                strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
                strSQL = strSQL & " and ITTDNH.DNH_TEL_DT IS NOT NULL " & vbCrLf
                strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
                strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & vbCrLf

                With ITZ99Z.p_ITZ09D
                    If .OpenReader(.p_oleRdr, strSQL) Then
                        While .p_oleRdr.Read()
                            ' A TEL_DT value that already appears among the collected entries is
                            ' skipped through Next_Record. DISTINCT in each query removes
                            ' duplicates within that query only.
                            For i = 1 To cnt
                                If strBufRcv(i) = .GetString(.p_oleRdr, "TEL_DT") Then
                                    GoTo Next_Record
                                End If
                            Next
                            cnt += 1
                            ReDim Preserve strBufRcv(cnt)
                            strBufRcv(cnt) = New Object
                            strBufRcv(cnt) = .GetString(.p_oleRdr, "TEL_DT")
Next_Record:
                        End While
                    End If
                    .p_oleRdr.Close()
                End With
            End If
        End If

        cboJyusin.Items.Clear()
        ' A clone is added because strBufRcv is reused for the delivery-date list below.
        cboJyusin.Items.AddRange(strBufRcv.Clone())


        '--------------------------
        '納品日 
        '--------------------------
        Select Case ITZ99Z.p_intChainMod
            ' Builds yyyy/MM/dd text from the numeric yyyyMMdd column with Mid: DNH_NOU_DT in mode
            ' 2 and DNH_TNH_DT otherwise, the same columns the SQL builders filter on.
            Case 2
                strSQL = ""
                strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_NOU_DT,1,4) & '/' &" & vbCrLf
                strSQL = strSQL & " Mid(ITTDNH.DNH_NOU_DT,5,2) & '/' &" & vbCrLf
                strSQL = strSQL & " Mid(ITTDNH.DNH_NOU_DT,7,2) as NOU_DT " & vbCrLf
                strSQL = strSQL & " FROM ITTDNH " & vbCrLf
                strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strChainCD) & "'" & vbCrLf
                strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
                strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
                strSQL = strSQL & " AND ITTDNH.DNH_NOU_DT IS NOT NULL " & vbCrLf
                strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
            Case Else
                strSQL = ""
                strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
                strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
                strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
                strSQL = strSQL & " FROM ITTDNH " & vbCrLf
                strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strChainCD) & "'" & vbCrLf
                strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = " & "'" & LPstrSQLText(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
                strSQL = strSQL & " and ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
                strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
                strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        End Select

        ' strBufRcv is handed to GetCboString with the delivery-date query. Whatever it holds
        ' afterwards is loaded into cboNouhin, and an empty array leaves the combo's items
        ' untouched.
        ITZ99Z.p_ITZ09G.GetCboString(strBufRcv, 0, strSQL, True)

        If strBufRcv.GetLength(0) <> 0 Then
            cboNouhin.Items.Clear()
            cboNouhin.Items.AddRange(strBufRcv.Clone())
        End If

    End Sub


#End Region

#Region "数値の取り扱い"

    ''' <summary>
    ''' DBNull gives 0; otherwise Val reads the leading number, so "12abc" gives 12 and "abc" gives
    ''' 0.
    ''' </summary>
    Public Function GetDouble(ByVal objTarget As Object) As Double
        If IsDBNull(objTarget) Then
            Return 0
        Else
            Return Val(objTarget)
        End If
    End Function
    ''' <summary>
    ''' DBNull gives an empty string; otherwise trailing spaces are removed. Break keys and filter
    ''' values built from these strings therefore carry no trailing blanks.
    ''' </summary>
    Public Function GetString(ByVal objTarget As Object) As String
        If IsDBNull(objTarget) Then
            Return String.Empty
        Else
            Return RTrim(CType(objTarget, String))
        End If
    End Function

#End Region

#Region "ピッキングデータ使用・未使用"
    ''' <summary>
    ''' Fires whenever rdoDenpo's state changes. The package combo is usable only in package mode,
    ''' but the toolbar handler decides the mode from rdoDenpo.Checked.
    ''' </summary>
    Private Sub rdoDenpo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDenpo.CheckedChanged
        CboPGKFile.Enabled = False
    End Sub

    ''' <summary>
    ''' Enables the package combo when the package option changes; with a radio pair, checking it
    ''' also unchecks rdoDenpo.
    ''' </summary>
    Private Sub rdoPKG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoPKG.CheckedChanged
        CboPGKFile.Enabled = True
    End Sub
#End Region

End Class

''' <summary>
''' Runs a receive-and-import of purchase results and prints optional reports on the imported rows.
''' btnStart_Click asks for confirmation unless sche_flg is set. It then has ClsITOPEP012 download
''' to an OUT file and hands that file's path and number to ClsITOPEP013 to import. When NeoJudg is
''' true, it moves the file into a "backup" subfolder. If data came in, a proof report is filled by
''' LPstrMakeSQL and LPblnCreateDS, and a second report by ClsITOPEP051 from the same SQL text.
''' OnLoad and OnClosed load and drop the form's config and write operation history, and
''' sche_dateGet drives the same receive path without a user click.
''' </summary>
Public Class ClsITOPEP011

#Region "定数定義"
    ''// 送受信結果ファイル名
    Private Const c_ReceiveFileNM As String = "TSJFMT"

    ''' <summary>
    ''' Passed to ClsITOPEP013 as p_strFormat for every import started from this form.
    ''' </summary>
    Private Const c_Format_fix As String = "FIXED"

    ''// Load, Closing Closed用
    Private Const c_ITOPEP As String = "ITOPEP"
    Private Const c_ITOPEP01 As String = "ITOPEP01"
    ''' <summary>
    ''' Appended to the form name in the operation history on load and on close.
    ''' </summary>
    Private Const c_Start As String = "開始"
    Private Const c_Finish As String = "終了"
    ''' <summary>
    ''' Title of the confirmation box that btnStart_Click shows before a manual run.
    ''' </summary>
    Private Const c_Kakunin As String = "確認"
    Private Const c_Msg As String = "仕入実績受信処理を開始します"

    ''' <summary>
    ''' Filled in btnStart_Click from the REPORT entry of the system config. It stays empty when
    ''' that entry is missing, and empty means no report is printed.
    ''' </summary>
    Public strReportPath As String
    Private strReportID As String = "RPTOPE001"
    Private strReportID2 As String = "RPTOPE002"
    ''' <summary>
    ''' Set in btnStart_Click before LPblnCreateDS runs, because LPblnCreateDS reads its table
    ''' layout from this path.
    ''' </summary>
    Public strSchemaPath As String
    Public dsTempProof As DataSet
    Public dsTempIsan As DataSet
    ''' <summary>
    ''' Replaced by LPblnCreateDS on each call and then handed to the proof report.
    ''' </summary>
    Public dsTemp As New DataSet
    ''' <summary>
    ''' Holds the row that LPblnCreateDS is filling. It is shared form state, not a local.
    ''' </summary>
    Public tempDR As DataRow
    Private strMsgFLG As String

    ''' <summary>
    ''' Set to True only by sche_dateGet. While it is True, btnStart_Click starts without asking for
    ''' confirmation.
    ''' </summary>
    Private sche_flg As Boolean = False
    Private Const c_STRSSH As String = "ITTSJHM"

    Private Array_Sai() As String
    Private Array_Itti() As String

#End Region

#Region "宣言部"
    ''' <summary>
    ''' Supplies config, message boxes, history writing, and the data object that GET_TRI_NM uses.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' LPblnCreateDS reads through this object's p_ITZ09D. Only the third constructor or
    ''' sche_dateGet sets it.
    ''' </summary>
    Public ITO99Z As ITOP.ClsITO99Z

    Public ITOPEP098 As ClsITOPEP098
    ''' <summary>
    ''' Captured from ITOPEP013 before ImportData is called. LPstrMakeSQL later passes it through
    ''' CDate, so it must parse as a date.
    ''' </summary>
    Public p_STRUpdateYMD As String
    ''' <summary>
    ''' Built by LPstrMakeSQL and read by both report branches of btnStart_Click.
    ''' </summary>
    Public strSQL As String

#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Creates its own ITZ99Z and leaves ITO99Z unset.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ''// この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        ''// InitializeComponent() 呼び出しの後で初期化を追加します。

        ITZ99Z = New ITZP.ClsITZ99Z()
        ITOPEP098 = New ClsITOPEP098()

    End Sub
    ''' <summary>
    ''' Shares the caller's ITZ99Z so that config and settings are common with the caller. ITO99Z is
    ''' left unset.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()

        ''// この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        ''// InitializeComponent() 呼び出しの後で初期化を追加します。

        ''// ITZ99Zの設定を行う
        ITZ99Z = paraITZ99Z
        ITOPEP098 = New ClsITOPEP098()

    End Sub

    ''' <summary>
    ''' Takes both shared objects from the caller, which is the setup the proof report path needs.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        ''// この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        ''// InitializeComponent() 呼び出しの後で初期化を追加します。

        ''// ITZ99Z、ITO99Zの設定を行う
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPEP098 = New ClsITOPEP098()

    End Sub

#End Region

#Region "Form Load"

    ''' <summary>
    ''' When GetConfFile fails, the controls keep their designer state and no start history is
    ''' written.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyBase.OnLoad(e)

        ' The config loaded here is the same data that LP_ConfSaveProc later edits and that
        ' OnClosed drops.
        With ITZ99Z.p_ITZ09E
            If .GetConfFile(c_ITOPEP, c_ITOPEP01) Then
                ''// コントロールプロパティのセット
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.grpMode, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.grpReport, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.rdoNormal, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.rdoRereceive, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.chkProof, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.chkIsan, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.btnStart, .p_dsFuncConf.Tables(0))

                ''// ツールバーを非表示
                Me.ctlToolBar.Visible = False
                ' Hides the re-receive choice for stores where NeoJudg is true, so users there can
                ' only start a normal receive.
                If Me.NeoJudg() = True Then
                    Me.rdoRereceive.Visible = False
                End If
                ''// ラベル設定のため、Refresh()を発生する
                Me.Refresh()

                ''// 操作履歴書込み
                ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Start)
            End If
        End With

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Drops the config loaded in OnLoad and logs the finish entry, mirroring the start entry
    ''' written on load.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ''// フォームのプロパティを解放する
        ITZ99Z.p_ITZ09E.DropConfData(c_ITOPEP, c_ITOPEP01)

        ''// 操作履歴書込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
        ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Finish)

    End Sub
#End Region
#Region " EventProc "

    ''' <summary>
    ''' ﾂｰﾙﾎﾞﾀﾝ押下イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        ' The index is always looked up in ctlToolBar_Exit's buttons, even when the event comes
        ' from ctlToolBar. IndexOf gives -1 for a button not in that collection, so only the first
        ' exit button saves and closes.
        Dim clickButtonIndex As Integer
        clickButtonIndex = ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        If clickButtonIndex = 0 Then
            ' Must run before Close, because Close leads to OnClosed, which drops the config that
            ' this method writes back.
            LP_ConfSaveProc()
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' 開始
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        ' AndAlso stops the message box from being shown at all when sche_flg is True. Answering
        ' No leaves the form unlocked and unchanged.
        If Not sche_flg AndAlso ITZ99Z.p_ITZ09C.ShowMsgBox(94, c_Msg, c_Kakunin) = MsgBoxResult.No Then Return

        ''「開始」後は「処理を行っています」というメッセージを表示
        Me.Cursor = Cursors.WaitCursor
        ''// フォームのロック
        Me.Enabled = False

        ''// 送受信結果ファイル取込処理クラスを作成
        Dim ITOPEP012 As New ClsITOPEP012(ITZ99Z, ITOPEP098)
        ' Selects which receive file the download handles.
        ITOPEP012.strFileID = c_ReceiveFileNM
        ''// 続行処理
        ITOPEP012.p_blnSaiJyushin = Me.rdoRereceive.Checked
        ''// データの取得依頼（OUTファイルの作成含む）
        If ITOPEP012.BiginDownload() = True Then

            '' ファイル取込処理クラスを作成

            Dim ITOPEP013 As New ClsITOPEP013(ITZ99Z, ITO99Z)
            ITOPEP013.p_strFileID = c_ReceiveFileNM
            ITOPEP013.p_strFormat = c_Format_fix
            ' The OUT file written by the download becomes the input of the import.
            ITOPEP013.p_strFilePath = ITOPEP012.strOutfileName

            ' Carries the download's number over to the import.
            ITOPEP013.p_intCMHNO = ITOPEP012.lngCMHNO


            ' Read before ImportData, and used afterwards by LPstrMakeSQL to pick the rows to
            ' report.
            p_STRUpdateYMD = ITOPEP013.p_STRUpdateTime

            ' On a failed import, the file is archived and both reports are skipped. The jump
            ' still restores the cursor and unlocks the form.
            If ITOPEP013.ImportData() = False Then
                ' 失敗時ファイル移動
                If NeoJudg() AndAlso System.IO.File.Exists(ITOPEP012.strOutfileName) Then
                    ' For example, dir\name becomes dir\backup\name. The backup folder must
                    ' already exist and must not hold a file of the same name, because File.Move
                    ' raises an exception otherwise.
                    Dim destFileName As String
                    destFileName = _
            System.IO.Path.Combine( _
                 System.IO.Path.Combine(System.IO.Path.GetDirectoryName(ITOPEP012.strOutfileName), "backup"), _
                 System.IO.Path.GetFileName(ITOPEP012.strOutfileName) _
            )
                    System.IO.File.Move(ITOPEP012.strOutfileName, destFileName)
                End If
                GoTo EXIT_BUTTON_CLICK
            End If
            ' The file is also archived after a successful import, so under NeoJudg it leaves the
            ' download folder either way.
            If NeoJudg() AndAlso System.IO.File.Exists(ITOPEP012.strOutfileName) Then
                Dim destFileName As String
                destFileName = _
            System.IO.Path.Combine( _
                 System.IO.Path.Combine(System.IO.Path.GetDirectoryName(ITOPEP012.strOutfileName), "backup"), _
                 System.IO.Path.GetFileName(ITOPEP012.strOutfileName) _
            )
                System.IO.File.Move(ITOPEP012.strOutfileName, destFileName)
            End If


            ''データが存在するとき
            If ITOPEP013.p_blnContainsData = True Then
                ''// プルーフ出力
                If chkProof.Checked And ITOPEP013.blnPrinted = True Then

                    ''SQL文作成
                    LPstrMakeSQL()

                    ''スキーマファイルパスの取得
                    strSchemaPath = String.Empty

                    ' Receives the rows that match the config lookups below and is reused for the
                    ' REPORT lookup.
                    Dim r() As DataRow = Nothing
                    Dim str As String = ""

                    ''// レポート定義ファイルの取得チェック
                    If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), r) Then
                        ' Only the first matching row is read. A True result from GetConfInfo is
                        ' taken to mean at least one row came back.
                        If Not IsDBNull(r(0).Item("VALUE")) Then
                            str = r(0).Item("VALUE")
                            ''// レポート定義ファイルの取得
                            strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, str)
                        End If
                    End If

                    ''スキーマパスが取得できない場合、システムエラー
                    If strSchemaPath = String.Empty Then
                        ' A missing schema skips only the proof report. The second report is still
                        ' attempted.
                        ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                    Else
                        ''レポート用DataSetを作成
                        If LPblnCreateDS(strSQL) = True Then

                            ''フォームのロック
                            Me.Enabled = False

                            ''帳票のスキーマファイルの取得チェック
                            strReportPath = String.Empty
                            ' Same lookup as above, but for the "REPORT" key, which gives the
                            ' report definition file rather than the schema.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), r) Then
                                If Not IsDBNull(r(0).Item("VALUE")) Then
                                    str = r(0).Item("VALUE")
                                    ''// 帳票定義ファイルの取得
                                    strReportPath = Me.ITZ99Z.Combine(Me.ITZ99Z.p_strReportPath, str)
                                End If
                            End If

                            ''// プルーフデータのスキーマパスがない場合エラー
                            If strReportPath = String.Empty Then
                                ' Unlike the second report branch, a missing report path here
                                ' jumps to the exit and skips the second report too.
                                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                                GoTo EXIT_BUTTON_CLICK
                            End If

                            ''レポートクラス呼び出し
                            Dim ITZ014 As New ITZP.ClsITZ014(ITZ99Z) ''// 印刷機能拡張

                            ' dsTemp was just filled by LPblnCreateDS with rows whose columns
                            ' follow the schema read from strSchemaPath.
                            ITZ014.PrepareReport(strReportPath, strReportID, dsTemp)

                            ' A failed print also skips the second report.
                            If ITZ014.PrintReport = False Then
                                GoTo EXIT_BUTTON_CLICK
                            End If

                        End If
                    End If
                End If

                ' Rebuilds the same SQL text, so this branch works even when the proof branch did
                ' not run.
                If chkIsan.Checked And ITOPEP013.blnPrinted = True Then

                    ''SQL文作成
                    LPstrMakeSQL()

                    ''// 取込データがチェックされている時
                    Dim ClsITOPEP051 As New ClsITOPEP051(ITZ99Z, ITO99Z)

                    ''レポート出力区分=Trueの場合、帳票定義ファイルを作成
                    ClsITOPEP051.GET_DEN_FLG(strSQL)

                    ''スキーマファイルパスの取得
                    strSchemaPath = String.Empty
                    ' Fresh locals for this branch, using the second report's ID for both lookups.
                    Dim r() As DataRow = Nothing
                    Dim str As String = ""

                    ''// レポート定義ファイルの取得チェック
                    If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID2, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), r) Then
                        If Not IsDBNull(r(0).Item("VALUE")) Then
                            str = r(0).Item("VALUE")
                            ''// レポート定義ファイルの取得
                            strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, str)
                        End If
                    End If

                    ''スキーマパスが取得できない場合、システムエラー
                    If strSchemaPath = String.Empty Then
                        ' A missing schema shows the system error and ends both reports, since
                        ' nothing follows this branch.
                        ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                    Else

                        ' Handed over before LPblnCreateDS is called, because that call takes no
                        ' arguments.
                        ClsITOPEP051.strSchemaPath = strSchemaPath

                        ''レポート用DataSetを作成 
                        If ClsITOPEP051.LPblnCreateDS() = True Then

                            ''フォームのロック
                            Me.Enabled = False

                            ''帳票のスキーマファイルの取得チェック
                            strReportPath = String.Empty
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID2, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), r) Then
                                If Not IsDBNull(r(0).Item("VALUE")) Then
                                    str = r(0).Item("VALUE")
                                    ''// 帳票定義ファイルの取得
                                    strReportPath = Me.ITZ99Z.Combine(Me.ITZ99Z.p_strReportPath, str)
                                End If
                            End If

                            ''// 差異データのスキーマパスがない場合エラー
                            If strReportPath = String.Empty Then
                                ' Here a missing report path only shows the message, and flow
                                ' falls through to the exit label.
                                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                            Else
                                ''レポートクラス呼び出し
                                Dim ITZ014 As New ITZP.ClsITZ014(ITZ99Z) ''// 印刷機能拡張
                                ' Prints from the DataSet built inside ClsITOPEP051, not from this
                                ' form's dsTemp.
                                ITZ014.PrepareReport(strReportPath, strReportID2, ClsITOPEP051.dsTemp)
                                If ITZ014.PrintReport = False Then
                                    GoTo EXIT_BUTTON_CLICK
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        End If
' Every normal path, including the early GoTo jumps, ends here and undoes the wait cursor and the
' lock. An exception thrown above skips this.
EXIT_BUTTON_CLICK:

        Me.Cursor = Cursors.Default

        ''// フォームのロックを解除
        Me.Enabled = True

    End Sub
    ''' <summary>
    ''' [内部処理]画面制御情報の画面状態を格納・ファイルへのセーブ処理
    ''' </summary>
    ''' <remarks>画面制御情報の格納・ファイルへのセーブ</remarks>
    Private Sub LP_ConfSaveProc()

        ' Writes the two checkbox states back into the loaded form config and saves it to file.
        ' OnLoad and sche_dateGet apply these saved states again through SetCtlProp.
        With ITZ99Z.p_ITZ09E
            ''//コントロールプロパティのセット
            Dim i As Integer
            Dim dT As DataTable = .p_dsFuncConf.Tables(0)

            ' Only rows of kind CONTROL whose Key3 is CHECKED are touched, and only when Key2
            ' names one of the two checkboxes.
            For i = 0 To dT.Rows.Count - 1
                If dT.Rows(i).Item("KUBUN") = "CONTROL" _
                    And dT.Rows(i).Item("Key3") = "CHECKED" Then

                    Select Case dT.Rows(i).Item("Key2")
                        Case "chkProof"
                            ' CStr(True) gives "True", which is stored as "TRUE". False is stored
                            ' as "FALSE".
                            dT.Rows(i).Item("VALUE") = CStr(chkProof.Checked).ToUpper
                        Case "chkIsan"
                            dT.Rows(i).Item("VALUE") = CStr(chkIsan.Checked).ToUpper
                    End Select
                End If
            Next i
            ' Marks the edits as accepted before the config is written out by PutConfFile.
            dT.AcceptChanges()
            .PutConfFile(c_ITOPEP, c_ITOPEP01)
        End With

    End Sub

    ''' <summary>
    ''' Leaves its result in the strSQL field and returns nothing. Callers must read strSQL after
    ''' calling it.
    ''' </summary>
    Function LPstrMakeSQL()

        strSQL = ""
        strSQL = "   SELECT             " & vbCrLf
        strSQL &= "  ITTSJH.SJH_SYA_CD  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_MSE_CD  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_TRI_CD  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_KEN_DT  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_DEN_NO  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_GEN_KEI " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_MSE_NM  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_TEI_FLG  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_FIL_CHR1  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_BUMON_CD  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_KOU_CD  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_URI_KBN  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_ADD_DT  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_SHIKI_KBN  " & vbCrLf
        strSQL &= " ,ITTSJM.SJM_SU      " & vbCrLf
        strSQL &= " ,ITTSJM.SJM_GEN_TAN " & vbCrLf
        strSQL &= " ,ITTSJM.SJM_GEN_GAK " & vbCrLf
        strSQL &= " ,ITTSJM.SJM_GYO_NO  " & vbCrLf
        strSQL &= " ,ITTSJM.SJM_JAN_CD " & vbCrLf
        strSQL &= " ,ITTSJM.SJM_SHO_KBN " & vbCrLf
        strSQL &= " ,ITTNYH.NYH_SYA_CD  " & vbCrLf
        strSQL &= " ,ITTNYH.NYH_MSE_CD  " & vbCrLf
        strSQL &= " ,ITTNYH.NYH_TRI_CD  " & vbCrLf
        strSQL &= " ,ITTNYH.NYH_DEN_NO  " & vbCrLf
        strSQL &= " ,ITTNYH.NYH_GEN_KEI " & vbCrLf
        strSQL &= " ,ITTNYH.NYH_MSE_NM  " & vbCrLf
        strSQL &= " ,ITTNYH.NYH_FIL_CHR1  " & vbCrLf
        strSQL &= " ,ITTNYM.NYM_SU      " & vbCrLf
        strSQL &= " ,ITTNYM.NYM_GEN_TAN " & vbCrLf
        strSQL &= " ,ITTNYM.NYM_GEN_GAK " & vbCrLf
        strSQL &= " ,ITTNYM.NYM_SHO_KKK " & vbCrLf
        strSQL &= " ,ITTNYM.NYM_SHO_NM  " & vbCrLf
        strSQL &= " ,ITTNYM.NYM_GYO_NO  " & vbCrLf
        strSQL &= " ,ITTSJH.SJH_FIL_NUM4  " & vbCrLf
        ' Result headers outer-join their detail lines on the five key columns. The second table's
        ' headers join on the same header keys, and its lines join on the detail keys plus the
        ' line number, so missing matches come back as nulls.
        strSQL &= " FROM ((ITTSJH LEFT JOIN ITTSJM" & vbCrLf
        strSQL &= " ON  ITTSJM.SJM_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
        strSQL &= " AND ITTSJM.SJM_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
        strSQL &= " AND ITTSJM.SJM_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
        strSQL &= " AND ITTSJM.SJM_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
        strSQL &= " AND ITTSJM.SJM_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf
        strSQL &= " LEFT JOIN ITTNYH" & vbCrLf
        strSQL &= " ON  ITTNYH.NYH_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
        strSQL &= " AND ITTNYH.NYH_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
        strSQL &= " AND ITTNYH.NYH_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
        strSQL &= " AND ITTNYH.NYH_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
        strSQL &= " AND ITTNYH.NYH_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf
        strSQL &= " LEFT JOIN ITTNYM" & vbCrLf
        strSQL &= " ON  ITTNYM.NYM_SYA_CD = ITTSJM.SJM_SYA_CD" & vbCrLf
        strSQL &= " AND ITTNYM.NYM_MSE_CD = ITTSJM.SJM_MSE_CD" & vbCrLf
        strSQL &= " AND ITTNYM.NYM_TRI_CD = ITTSJM.SJM_TRI_CD" & vbCrLf
        strSQL &= " AND ITTNYM.NYM_DEN_NO = ITTSJM.SJM_DEN_NO" & vbCrLf
        strSQL &= " AND ITTNYM.NYM_GYO_NO = ITTSJM.SJM_GYO_NO" & vbCrLf
        strSQL &= " AND ITTNYM.NYM_FIL_CHR1 = ITTSJM.SJM_FIL_CHR1" & vbCrLf
        ' Single quotes in the chain code are doubled so that the value stays one SQL string
        ' literal.
        strSQL &= " WHERE  ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
        strSQL &= " AND    ITTSJH.SJH_DEL_F = 0 " & vbCrLf
        ' The IS NULL test keeps headers that have no match in ITTNYH, which the left join returns
        ' as nulls.
        strSQL &= " AND    (ITTNYH.NYH_DEL_F = 0 OR ITTNYH.NYH_DEL_F IS NULL ) " & vbCrLf
        ' Selects rows whose add time or update time, formatted to the second, equals the captured
        ' p_STRUpdateYMD. CDate raises an exception when that value is empty or not a date.
        strSQL &= " AND    (FORMAT(ITTSJH.SJH_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateYMD), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        strSQL &= " OR     FORMAT(ITTSJH.SJH_UPD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateYMD), "yyyy/MM/dd HH:mm:ss") & "')" & vbCrLf
        ' The ordering groups lines by vendor, then company, store and slip, so the report reads
        ' slip by slip in line order.
        strSQL &= " ORDER BY ITTSJH.SJH_TRI_CD ASC " & vbCrLf
        strSQL &= "         ,ITTSJH.SJH_SYA_CD ASC " & vbCrLf
        strSQL &= "         ,ITTSJH.SJH_MSE_CD ASC " & vbCrLf
        strSQL &= "         ,ITTSJH.SJH_DEN_NO ASC " & vbCrLf
        strSQL &= "         ,ITTSJM.SJM_GYO_NO ASC " & vbCrLf

    End Function

    ''' <summary>
    ''' Rebuilds dsTemp from the schema at strSchemaPath and adds one row per reader row. It returns
    ''' False when the reader cannot open, or when there are no rows, in which case message 10 is
    ''' shown first. The parameter hides the strSQL field of the same name.
    ''' </summary>
    Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        Dim intCnt As Integer = 0

        dsTemp = Nothing
        dsTemp = New DataSet
        ' The schema defines Tables(0) and its RA032_ columns. Every column assigned below must
        ' exist there, or the assignment raises an exception.
        dsTemp.ReadXmlSchema(strSchemaPath)

        Dim str_TRI_CD As String

        With Me.ITO99Z.p_ITZ09D
            ' Reads through ITO99Z's data object, so ITO99Z must be set before this runs.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read = True
                    tempDR = dsTemp.Tables(0).NewRow()
                    tempDR("RA032_RCV_DT") = .GetString(.p_oleRdr, "SJH_ADD_DT")
                    tempDR("RA032_TRI_CD") = .GetString(.p_oleRdr, "SJH_TRI_CD")
                    tempDR("RA032_SYA_CD") = .GetString(.p_oleRdr, "SJH_SHIKI_KBN")
                    tempDR("RA032_MSE_CD") = .GetString(.p_oleRdr, "SJH_MSE_CD")
                    tempDR("RA032_DEN_NO") = .GetString(.p_oleRdr, "SJH_DEN_NO")

                    ' Turns an eight-digit value into slashed form, for example "12345678" into
                    ' "1234/56/78". An empty value stays empty.
                    If .GetString(.p_oleRdr, "SJH_KEN_DT") <> String.Empty Then
                        tempDR("RA032_KEN_DT") = Mid(.GetString(.p_oleRdr, "SJH_KEN_DT"), 1, 4) & "/" & Mid(.GetString(.p_oleRdr, "SJH_KEN_DT"), 5, 2) & "/" & Mid(.GetString(.p_oleRdr, "SJH_KEN_DT"), 7, 2)
                    Else
                        tempDR("RA032_KEN_DT") = ""
                    End If

                    tempDR("RA032_BUMON_CD") = .GetString(.p_oleRdr, "SJH_BUMON_CD")
                    tempDR("RA032_URI_KBN") = .GetString(.p_oleRdr, "SJH_URI_KBN")
                    tempDR("RA032_MSE_NM") = .GetString(.p_oleRdr, "SJH_MSE_NM")
                    tempDR("RA032_KOU_CD") = .GetString(.p_oleRdr, "SJH_KOU_CD")
                    tempDR("RA032_FIL_CHR1") = .GetString(.p_oleRdr, "SJH_FIL_CHR1")
                    ' Amount and quantity columns go through GetDouble. Code and name columns go
                    ' through GetString.
                    tempDR("RA032_SJH_GEN_KEI") = .GetDouble(.p_oleRdr, "SJH_GEN_KEI")
                    tempDR("RA032_TEI_FLG") = .GetString(.p_oleRdr, "SJH_TEI_FLG")
                    tempDR("RA032_GYO_NO") = .GetString(.p_oleRdr, "SJM_GYO_NO")
                    tempDR("RA032_JAN_CD") = .GetString(.p_oleRdr, "SJM_JAN_CD")
                    tempDR("RA032_SHO_KBN") = .GetString(.p_oleRdr, "SJM_SHO_KBN")


                    tempDR("RA032_SHO_NM") = .GetString(.p_oleRdr, "NYM_SHO_NM")
                    tempDR("RA032_SJM_SU") = .GetDouble(.p_oleRdr, "SJM_SU")
                    tempDR("RA032_SJM_GEN_TAN") = .GetDouble(.p_oleRdr, "SJM_GEN_TAN")
                    tempDR("RA032_SJM_GEN_GAK") = .GetDouble(.p_oleRdr, "SJM_GEN_GAK")
                    tempDR("RA032_NYH_GEN_KEI") = .GetDouble(.p_oleRdr, "NYH_GEN_KEI")
                    tempDR("RA032_NYM_SU") = .GetDouble(.p_oleRdr, "NYM_SU")
                    tempDR("RA032_NYM_GEN_TAN") = .GetDouble(.p_oleRdr, "NYM_GEN_TAN")
                    tempDR("RA032_NYM_GEN_GAK") = .GetDouble(.p_oleRdr, "NYM_GEN_GAK")
                    tempDR("RA032_SHO_KKK") = .GetString(.p_oleRdr, "NYM_SHO_KKK")
                    tempDR("RA032_NYH_DEN_NO") = .GetString(.p_oleRdr, "NYH_DEN_NO")
                    tempDR("RA032_NYM_GYO_NO") = .GetString(.p_oleRdr, "NYM_GYO_NO")
                    ' Every row gets the fixed value 3 in this column.
                    tempDR("RA032_FIL_NUM3") = 3    '' 実績TR
                    str_TRI_CD = .GetString(.p_oleRdr, "SJH_TRI_CD")
                    ' Runs one extra query per row through GET_TRI_NM to look up the vendor name.
                    tempDR("RA032_TRI_NM") = GET_TRI_NM(str_TRI_CD).ToString

                    intCnt += 1
                    dsTemp.Tables(0).Rows.Add(tempDR)

                Loop

                ' The reader is closed and cleared so the data object can open another reader
                ' later.
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                ' An empty result counts as failure, so the proof report is skipped after message
                ' 10 is shown.
                If intCnt = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                    LPblnCreateDS = False
                Else
                    LPblnCreateDS = True
                End If

            Else
                ' Closing is wrapped in Try because the reader may not have been opened. Any error
                ' is swallowed and False is returned.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception
                End Try
                LPblnCreateDS = False

            End If

        End With
    End Function

    ''' <summary>
    ''' Looks up the vendor name for the current chain code and the given vendor code. It returns
    ''' the last matching row's name, or an empty string when there is no match. It runs on
    ''' ITZ99Z.p_ITZ09D, while LPblnCreateDS reads through ITO99Z.p_ITZ09D.
    ''' </summary>
    Function GET_TRI_NM(ByVal TRI_CD As String) As String

        ''取引先マスタから取得
        Dim str = vbCrLf
        Dim strSQL = ""
        strSQL = "SELECT"
        strSQL &= str & "TRI_TRI_NM "
        strSQL &= str & "FROM ITMTRI"
        strSQL &= str & " WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
        strSQL &= str & " AND   TRI_TRI_CD = '" & Replace(TRI_CD, "'", "''") & "' " & vbCrLf

        Dim str_TRI_NM As String = ""
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read = True
                    str_TRI_NM = .GetString(.p_oleRdr, "TRI_TRI_NM")
                Loop

                ''CLOSE
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            Else
                ''CLOSE
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                Catch oExcept As Exception

                    ' A failed close is reported in a message box, and the function still returns
                    ' what it has, which is an empty string.
                    MsgBox(oExcept.ToString)
                End Try

            End If

        End With

        Return str_TRI_NM
    End Function

    ''' <summary>
    ''' Turns a column value into SQL text. A DBNull value gives "NULL", unless blnReplace is True;
    ''' then a string gives the quoted txtDefault, and a number gives txtDefault or "0" when
    ''' txtDefault is empty. Other values are quoted through ReSNGL for strings, or returned as
    ''' plain text for numbers, so 12 gives "12".
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, _
                              Optional ByVal blnReplace As Boolean = False, _
                              Optional ByVal txtDefault As String = "") As String
        If IsDBNull(objCol) Then

            If blnReplace Then

                If blnString Then
                    LPstrEditSQL = "'" & txtDefault & "'"

                Else
                    If txtDefault = String.Empty Then
                        LPstrEditSQL = "0"
                    Else
                        LPstrEditSQL = txtDefault
                    End If
                End If
            Else
                LPstrEditSQL = "NULL"

            End If

        Else
            Dim objTemp As Object
            objTemp = CStr(objCol)

            If blnString Then
                LPstrEditSQL = "'" & ITZ99Z.p_ITZ09A.ReSNGL(objTemp) & "'"
            Else
                LPstrEditSQL = objTemp
            End If
        End If

    End Function
    ''' <summary>
    ''' Builds one "name = value" fragment for an update from dr(strColName), written under
    ''' strColName2. DBNull, blank text and numeric zero all give an empty string. Otherwise it
    ''' returns a new line, an optional leading comma and the pair, and it sets blnUpdated.
    ''' blnUpdated is never reset to False, so it can gather results across several calls.
    ''' </summary>
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, ByVal strColName As String, ByVal strColName2 As String, _
                                 ByRef dr As DataRow, _
                                 ByVal blnString As Boolean, _
                                 Optional ByVal blnComma As Boolean = True) As String
        Dim strWork As String

        If IsDBNull(dr.Item(strColName)) Then
            Return String.Empty
        End If

        If blnString Then
            If Trim(dr.Item(strColName)) = String.Empty Then
                Return String.Empty
            End If
        Else
            ' Val gives 0 for text that does not start with a number, so such values are skipped
            ' as well.
            If Val(dr.Item(strColName)) = 0 Then
                Return String.Empty
            End If
        End If

        strWork = vbCrLf

        If blnComma Then strWork = strWork & ","

        strWork = strWork & strColName2 & " = " _
                    & LPstrEditSQL(dr.Item(strColName), blnString)
        blnUpdated = True

        Return strWork

    End Function

    ''' <summary>
    ''' Runs the receive without a user click. It loads the saved checkbox states, builds ITO99Z
    ''' from ITZ99Z's settings on the OUT_DBPATH database, then calls btnStart_Click, which skips
    ''' the confirmation for this run.
    ''' </summary>
    Function sche_dateGet() As String
        ' Stays True for the rest of this instance's life, so later starts on this instance also
        ' skip the confirmation.
        sche_flg = True

        ' The return value is ignored. The next two calls apply the saved states to the
        ' checkboxes, which decide which reports get printed.
        ITZ99Z.p_ITZ09E.GetConfFile(c_ITOPEP, c_ITOPEP01)
        ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.chkProof, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0))
        ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.chkIsan, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0))

        '' FUNCCONF情報を取得
        ITO99Z = New ITOP.ClsITO99Z
        ' Copies the settings and shared helpers of ITZ99Z into the new ITO99Z so that both see
        ' the same environment.
        ITO99Z.p_ITZ09A = ITZ99Z.p_ITZ09A
        ITO99Z.p_ITZ09B = ITZ99Z.p_ITZ09B
        ITO99Z.p_ITZ09C = ITZ99Z.p_ITZ09C
        ITO99Z.p_ITZ09E = ITZ99Z.p_ITZ09E
        ITO99Z.blnDebug = ITZ99Z.blnDebug
        ITO99Z.blnITTMR = ITZ99Z.blnITTMR
        ITO99Z.BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
        ITO99Z.MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED
        ITO99Z.p_intChainMod = ITZ99Z.p_intChainMod
        ITO99Z.p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted
        ITO99Z.p_strChainCD = ITZ99Z.p_strChainCD
        ITO99Z.p_strChainNM = ITZ99Z.p_strChainNM
        ITO99Z.p_strReportPath = ITZ99Z.p_strReportPath
        ITO99Z.p_strSchemaPath = ITZ99Z.p_strSchemaPath
        ITO99Z.p_strSysEnv = ITZ99Z.p_strSysEnv
        ITO99Z.p_strVenderCD = ITZ99Z.p_strVenderCD
        ITO99Z.p_strVenderNM = ITZ99Z.p_strVenderNM
        ITO99Z.p_strVerNo = ITZ99Z.p_strVerNo
        ITO99Z.p_strVersion = ITZ99Z.p_strVersion
        ITO99Z.REPORTFLD = ITZ99Z.REPORTFLD
        ITO99Z.SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY

        ' Closes the connection of the data object that the new ITO99Z starts with, before that
        ' object is replaced below.
        ITO99Z.p_ITZ09D.p_oleCon.Close()

        Dim dr() As DataRow = Nothing, strWhere, strDBPath As String
        ''検索条件作成
        strWhere = "KUBUN='OUT_DBPATH'"

        ' Finds the OUT_DBPATH entry in the system config. Only the first row found is used.
        dr = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strWhere)

        Dim strNewValue As String
        ' When there is no row, or the value is blank, strNewValue stays Nothing and is passed on
        ' as it is.
        If dr.Length > 0 Then
            strDBPath = dr(0).Item("VALUE")
            If Trim(strDBPath) <> String.Empty Then
                strNewValue = strDBPath
            End If
        End If

        ITO99Z.p_ITZ09D = Nothing
        ' From here on, LPblnCreateDS reads through this object, which was built on the OUT_DBPATH
        ' value.
        ITO99Z.p_ITZ09D = New ITOP.ClsITO09D(strNewValue, False)

        ITO99Z.p_strDBPath = strNewValue

        ' Built on the same new data object, so that ITO99Z's helpers work on the OUT_DBPATH
        ' database.
        ITO99Z.p_ITZ09G = New ITOP.ClsITO09G(CType(ITO99Z.p_ITZ09D, ITOP.ClsITO09D), ITO99Z.p_strChainCD, ITO99Z.p_strVenderCD)

        Try
            ' Calls the click handler directly with a placeholder sender. It runs the same receive
            ' and printing as a manual start.
            btnStart_Click(New Object(), New System.EventArgs())
        Finally
            ' Closes the connection opened for the OUT_DBPATH database after the receive ends,
            ' whether it returns or fails.
            ITO99Z.p_ITZ09D.p_oleCon.Close()
        End Try

    End Function

    '' 新グロサリーの加盟店か判定する
    Private Function NeoJudg() As Boolean
        ' Loads the ITBP/ITB02 module config and finds the CFTRN row for the current chain and
        ' vendor. It returns True only when that row's CF010_PRT_NO is 5 or 9. A missing config
        ' shows message 91 and returns False, and so does a missing row. btnStart_Click may call
        ' this several times per run, and each call reloads the config.
        Try
            Dim sysrow() As DataRow = Nothing       '' 送受信設定情報
            Dim strWhere As String = String.Empty   '' 抽出条件
            '// --送信設定を取得
            If ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFTRN") = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "送受信設定情報が見つかりません", "ClsITB011")
                Return False
            End If

            strWhere = "CF010_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
            strWhere = strWhere & "CF010_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"

            ' Only the first matching row is used.
            sysrow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Select(strWhere)
            If sysrow.Length = 0 Then
                Return False
            End If

            ' The comparison runs on the stored value against 5 and 9, so any other number,
            ' including 0, gives False.
            Select Case sysrow(0).Item("CF010_PRT_NO")
                Case 5, 9  'ITB210:5＝新グロサリー
                    Return True
                Case Else
                    Return False
            End Select

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region


End Class

''' <summary>
''' Runs one online receive for this form: a button press or a scheduled call downloads the received
''' data, imports it, and prints the reports chosen with the check boxes. btnStart_Click guards each
''' run with a receive flag file. It then picks a downloader class and one of three import routines,
''' based on the chain mode and the version setting. Each import routine builds a DataSet through
''' the importer, hands it to a report class, and records the print time. The form-level DataSets
''' and numbering fields carry data between these steps, and the check box states are saved to and
''' restored from the common configuration table.
''' </summary>
Public Class ClsITA011

#Region "処理概要"

    '機能：オンライン受信処理

#End Region

#Region "宣言"
    '内部参照
    Private ITZ99Z As ITZP.ClsITZ99Z

    ''' <summary>
    ''' Shared receive helper, passed on to every downloader, importer and report class this form
    ''' creates.
    ''' </summary>
    Private ITA099 As ClsITA099     '直EDI受信共通クラス

    ''' <summary>
    ''' Filled by the importer's proof builder and then read by the proof report; the same field is
    ''' reused for every proof list printed in a run.
    ''' </summary>
    Public dsTempProof As DataSet       '受信プルーフリスト
    ''' <summary>
    ''' Holds whichever picking, delivery or receipt list was built last; each builder is given this
    ''' field and the matching report reads it straight after.
    ''' </summary>
    Public dsTempPicking As DataSet     'ピッキングリスト
    ''' <summary>
    ''' Slip data built by the importer's slip builder and then read by the slip report class.
    ''' </summary>
    Public dsTempDenpyo As DataSet      '伝票発行

    ''' <summary>
    ''' Slip numbering values that Check_DenNo reads from the ITMSAI row, where the string and Long
    ''' versions come from the same columns. They are only loaded when the chain mode is 8, and only
    ''' passed to the importer in that mode.
    ''' </summary>
    Public strDenNo As String
    Public strDenMax As String
    Public strDenMin As String
    Public strDenFmt As String
    Public lngDenNo As Long
    Public lngDenMax As Long
    Public lngDenMin As Long


#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    'フォームから参照する場合はNewしておく。
    Public Sub New()
        ' With no arguments the form creates its own ITZ99Z (built with False) and its own ITA099,
        ' so it can be opened on its own.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = New ITZP.ClsITZ99Z(False)

        ITA099 = New ClsITA099()

    End Sub

    'スケジュール・フォームベース・画面遷移先から呼ぶからこっちだけどその場合は外から行う。
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        ' This overload keeps the caller's ITZ99Z and ITA099 instead of creating new ones, so
        ' settings, database access and the receive helper are the same objects the caller holds.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z

        ITA099 = paraITA099

    End Sub

#End Region


#Region "フォーム 初期処理・イベントプロシージャ"

    ''' <summary>
    ''' Restores the form and control settings stored under ITAP/ITA01. Everything below, including
    ''' hiding the toolbar and writing the start entry to the operation history, runs only when that
    ''' configuration loads.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        Dim objCmnEtc As ITZP.ClsITZ09E = ITZ99Z.p_ITZ09E

        '共通設定のコントロール設定値を復元する
        If objCmnEtc.GetConfFile("ITAP", "ITA01") = True Then

            '個々のコントロールの復元

            'フォームどうしの復元
            objCmnEtc.SetFrmProp(Me.Name, Me, objCmnEtc.p_dsFuncConf.Tables(0))

            ' Each control is restored by name from the first table of the loaded function
            ' configuration, so a control left out of this list keeps its designer settings.
            objCmnEtc.SetCtlProp(Me.Name, grpMode, objCmnEtc.p_dsFuncConf.Tables(0))
            objCmnEtc.SetCtlProp(Me.Name, grpReport, objCmnEtc.p_dsFuncConf.Tables(0))
            objCmnEtc.SetCtlProp(Me.Name, rdoNormal, objCmnEtc.p_dsFuncConf.Tables(0))
            objCmnEtc.SetCtlProp(Me.Name, rdoRereceive, objCmnEtc.p_dsFuncConf.Tables(0))
            objCmnEtc.SetCtlProp(Me.Name, chkProof, objCmnEtc.p_dsFuncConf.Tables(0))
            objCmnEtc.SetCtlProp(Me.Name, chkPicking_M, objCmnEtc.p_dsFuncConf.Tables(0))
            objCmnEtc.SetCtlProp(Me.Name, chkPicking_S, objCmnEtc.p_dsFuncConf.Tables(0))
            objCmnEtc.SetCtlProp(Me.Name, chkPicking_Yoko, objCmnEtc.p_dsFuncConf.Tables(0))
            objCmnEtc.SetCtlProp(Me.Name, chkNouhin, objCmnEtc.p_dsFuncConf.Tables(0))
            objCmnEtc.SetCtlProp(Me.Name, chkBuppin, objCmnEtc.p_dsFuncConf.Tables(0))
            objCmnEtc.SetCtlProp(Me.Name, chkDenpyo, objCmnEtc.p_dsFuncConf.Tables(0))
            objCmnEtc.SetCtlProp(Me.Name, btnStart, objCmnEtc.p_dsFuncConf.Tables(0))

            ' Only the local reference is cleared; the configuration object stays reachable
            ' through ITZ99Z.
            objCmnEtc = Nothing

            '表示されていないチェックボタンを見えないようにっする
            '（フォームデザイナー上は見える状態にしておかないと、チェック状態が保存できない）

            If chkPicking_Yoko.Visible = False Then
                ' When the side-by-side picking box is hidden, the slip box moves up to Top 95 so
                ' no gap is left where the hidden box sat.
                chkDenpyo.Top = 95
            End If

            '2011/01/06 スクール班サーバの場合のコントロール設定
            If Me.ITZ99Z.p_strChainCD = "4902220000005" Then
                ' Only when the current chain code equals this value are the server labels filled
                ' and shown.
                setTaltanoServerText()
            End If

            'ToolBarを非表示にする。  'modified 2009/10/05
            Me.ctlToolBar.Visible = False

            '画面再表示 2007.12.6
            Refresh()

            '操作履歴(Formの状態取得
            Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "開始")

        End If

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)


    End Sub

    ''' <summary>
    ''' Runs after every close, whatever triggered it. It calls DropConfData for ITAP/ITA01 and
    ''' writes the end entry to the operation history. The check box values are copied into the
    ''' configuration only by LP_ConfSaveProc, which only the toolbar close path calls.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '共通設定のコントロール設定の保存
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA01")

        '操作履歴
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")
    End Sub



    'ツールバーボタンクリックイベント
    Protected Shadows Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Handles clicks from both toolbars but looks the button up only in ctlToolBar_Exit's
        ' collection. IndexOf returns -1 for a button that is not in it, and -1 matches no case.
        Select Case ctlToolBar_Exit.Buttons.IndexOf(e.Button)

            Case 0      '閉じる

                ' The check box states are copied into the configuration table and written out
                ' before the form closes.
                Call LP_ConfSaveProc()

                Me.Close()

        End Select

    End Sub

    'スタートボタンクリック
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        ' In chain mode 8 the slip numbering row must exist and match the required range before
        ' anything is downloaded. The values it loads are later passed to the importer in
        ' LPblnImportData_STD.
        If Me.ITZ99Z.p_intChainMod = 8 Then
            If Check_DenNo() = False Then Exit Sub
        End If

        ' The array is replaced by the one fileCheckRecvCtlFile returns: index 0 is the company
        ' ID, 1 the receive time, 2 the file ID.
        Dim strRcv(2) As String '0会社ID,1時間,2ファイルID
        strRcv = Me.ITZ99Z.fileCheckRecvCtlFile("TJYFMT") '会社コードを取得するため２バイトのファイルIDを渡す。
        ' A flag file left over means an earlier run never reached its cleanup. The user is
        ' warned, the flag is deleted, and no receive runs on this click, so a second click is
        ' needed. VB treats Nothing as an empty string in String comparisons, so an empty company
        ' ID also counts as no leftover flag.
        If strRcv(0) <> Nothing Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(92, "前回受信が正常に終了していない可能性があります" & vbCrLf & _
                                                     "サポートセンターに確認をして下さい" & vbCrLf & vbCrLf & _
                                                     "取引先コード：" & strRcv(0) & vbCrLf & _
                                                     "受信時間：" & strRcv(1), "確認")
            Me.ITZ99Z.deleteRecvCtlFile("TJYFMT")
        Else

            ' Prompts appear only for manual runs; schedule mode 1 goes straight to receiving. If
            ' any list box is both ticked and visible, the user is asked for stock forms;
            ' otherwise a ticked, visible slip box asks for slip paper. Answering No to any prompt
            ' stops before the flag file is made.
            If Me.ITZ99Z.p_intScheduleMode <> 1 Then '手動時
                If (chkPicking_M.Checked = True And chkPicking_M.Visible = True) Or _
                 (chkPicking_S.Checked = True And chkPicking_S.Visible = True) Or _
                 (chkPicking_Yoko.Checked = True And chkPicking_Yoko.Visible = True) Or _
                 (chkProof.Checked = True And chkProof.Visible = True) Or _
                 (chkBuppin.Checked = True And chkBuppin.Visible = True) Or _
                 (chkNouhin.Checked = True And chkNouhin.Visible = True) Then
                    If Me.ITZ99Z.p_ITZ09C.ShowMsgBox(94, "ストックフォームをセットしてください", "用紙セット要求") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                ElseIf chkDenpyo.Checked = True And chkDenpyo.Visible = True Then
                    If Me.ITZ99Z.p_ITZ09C.ShowMsgBox(94, "伝票をセットしてください", "用紙セット要求") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                If Me.ITZ99Z.p_ITZ09C.ShowMsgBox(94, "オンライン受信処理を開始します", "確認") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            'Applするまで消さないファイル
            Me.ITZ99Z.makeRecvCtlFile("TJYFMT") ' ⇒　受信作成フラグファイル作成

            ' The flag file was created before the download and is deleted at L0. It therefore
            ' stays on disk only if the run stops somewhere between the two, which the check above
            ' reports on the next click. Disabling the form blocks a second start while the
            ' receive runs.
            Me.Cursor = Cursors.WaitCursor

            '受信処理中画面が起動可能になる。
            Me.Enabled = False

            Dim cls012 As ClsITA012
            Dim cls015 As ClsITA015


            ' Mode 2 uses ClsITA015's BiginDownload_cnet, mode 3 its BiginDownload, and every
            ' other mode uses ClsITA012. All of them get the same file ID and the re-receive
            ' option. A failed download jumps to L0, which skips the import but still deletes the
            ' flag and re-enables the form.
            Select Case Me.ITZ99Z.p_intChainMod 'システムコンフィグ
                Case 2 '標準
                    cls015 = New ClsITA015(Me.ITZ99Z, Me.ITA099)
                    cls015.strFileID = "TJYFMT"
                    cls015.p_blnSaiJyushin = rdoRereceive.Checked
                    If cls015.BiginDownload_cnet = False Then : GoTo L0 : End If
                Case 3 '複数倉庫
                    cls015 = New ClsITA015(Me.ITZ99Z, Me.ITA099)
                    cls015.strFileID = "TJYFMT"
                    cls015.p_blnSaiJyushin = rdoRereceive.Checked
                    If cls015.BiginDownload = False Then : GoTo L0 : End If
                Case Else
                    cls012 = New ClsITA012(Me.ITZ99Z, Me.ITA099)
                    cls012.strFileID = "TJYFMT"
                    cls012.p_blnSaiJyushin = rdoRereceive.Checked
                    If cls012.BiginDownload = False Then : GoTo L0 : End If
            End Select


            ' For the NSK version, the downloader that was actually created supplies the output
            ' file and receive number. cls012 is Nothing exactly when mode 2 or 3 created cls015
            ' instead.
            If Me.ITZ99Z.p_strVersion = "NSK" Then
                If cls012 Is Nothing Then
                    If LPblnImportData_NSK(cls015.strOutfileName, cls015.lngCMHNO) = False Then

                    End If
                ElseIf LPblnImportData_NSK(cls012.strOutfileName, cls012.lngCMHNO) = False Then

                End If
            Else

                ' Other versions choose the import by the same mode. Mode 3 passes the arrays of
                ' split output files, file IDs and MDB paths produced by the multi-warehouse
                ' download.
                Select Case Me.ITZ99Z.p_intChainMod 'システムコンフィグ
                    Case 2 '標準
                        If LPblnImportData_STD(cls015.strOutfileName, cls015.lngCMHNO) = False Then

                        End If
                    Case 3 '複数倉庫
                        If LPblnImportData_STD_MULTI(cls015.strFuriOutFileName, cls015.strMlFileID, cls015.strMDB, cls015.lngCMHNO) = False Then

                        End If
                    Case Else

                        If LPblnImportData_STD(cls012.strOutfileName, cls012.lngCMHNO) = False Then

                        End If

                End Select

            End If

' Reached both after the import and after a failed download, so cleanup always happens once the
' flag exists.
L0:

            Me.ITZ99Z.deleteRecvCtlFile("TJYFMT")

            Me.Cursor = Cursors.Default

            Me.Enabled = True

        End If

    End Sub

    '標準課ファイルインポート制御　返品先、返品場所、返品が無いので他と仕切り直し
    Private Function LPblnImportData_STD(ByVal paraOutfile As String,
                                         ByVal paraCmhno As Long) As Boolean

        ' Imports the single TJYFMT file with ClsITA013. It then prints, in order, the proof list,
        ' store picking list, product picking list, side-by-side picking list and slips, each only
        ' when its step applies. The first failing step returns False and skips the later prints,
        ' while anything already printed stays printed. The list steps test only Checked, not
        ' Visible.
        Dim cls013 As ClsITA013
        Dim clsProof As ClsITA031
        Dim clsPicking As ClsITA041
        Dim clsDenpyo As ClsITA051


        cls013 = New ClsITA013(Me.ITZ99Z, Me.ITA099)

        cls013.p_strFileID = "TJYFMT"

        cls013.p_strFormat = "FIXED"
        cls013.p_strFilePath = paraOutfile
        cls013.p_intCMHNO = CInt(paraCmhno)

        '''独自採番 ピッキングリストのバーコード出力のため
        If Me.ITZ99Z.p_intChainMod = 8 Then
            ' These fields hold values only when btnStart_Click ran Check_DenNo for mode 8, which
            ' is the only mode that passes them here.
            cls013.p_strDenNo = Me.strDenNo
            cls013.p_lngDenNo = Me.lngDenNo
            cls013.p_lngDenMAX = Me.lngDenMax
            cls013.p_lngDenMIN = Me.lngDenMin
            cls013.p_strDenFmt = Me.strDenFmt
        End If

        If cls013.ImportData = False Then
            Return False
        End If

        ' An import that succeeds but finds no rows also returns False, so nothing is printed. The
        ' proof list that follows prints whenever the import flagged error rows, even if its box
        ' is unticked.
        If cls013.p_blnContainsData = False Then
            '取り込みデータなし
            Return False
        End If

        '取り込み中にエラーデータが存在するか（プルーフリストに違いこまれるマークが記録されている場合？）
        If cls013.p_blnContainError = True Or chkProof.Checked = True Then
            'プルーフリスト出力
            If cls013.CreateDSProof(dsTempProof) = False Then
                Return False
            End If

            clsProof = New ClsITA031(Me.ITZ99Z, Me.ITA099)
            clsProof.dsTemp = dsTempProof

            If clsProof.PrintReport() = False Then
                clsProof.Dispose()
                Return False
            End If

            clsProof.Dispose()

        End If

        If Me.chkPicking_M.Checked = True Then

            ' The store picking builder is chosen by mode: modes 1, 7 and 8 each have their own
            ' builder, and all other modes use CreateDSPicking.
            Select Case Me.ITZ99Z.p_intChainMod 'システムコンフィグ

                Case 1 'ボジョレーの発注を再現
                    If cls013.CreateDSPicking_V2(dsTempPicking) = False Then

                        Return False
                    End If

                Case 7 '店舗商品対比
                    If cls013.CreateDSPicking_PLANT(dsTempPicking) = False Then

                        Return False
                    End If

                Case 8

                    If cls013.CreateDSPicking_Joyful(dsTempPicking) = False Then

                        Return False
                    End If

                Case Else
                    If cls013.CreateDSPicking(dsTempPicking) = False Then

                        Return False
                    End If

            End Select

            clsPicking = New ClsITA041(Me.ITZ99Z, Me.ITA099)

            clsPicking.dsTemp = dsTempPicking   '2009/04/02 メンバUp

            ' Report kind 1 is the store list, 2 the product list and 3 the side-by-side list,
            ' matching the three boxes. The picking print time is recorded under "PICK" only after
            ' the report printed, and the report object is disposed on each way out.
            If clsPicking.PrintReport(1) = False Then
                clsPicking.Dispose()
                Return False
            End If

            '2009/06/17
            If cls013.LPblnUpdDNH("PICK") = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                clsPicking.Dispose()
                Return False
            End If
            '2009/06/17

            clsPicking.Dispose()

        End If

        If Me.chkPicking_S.Checked = True Then

            ' Same mode split as the store list, except that mode 7 uses the product-based PLANT
            ' builder.
            Select Case Me.ITZ99Z.p_intChainMod 'システムコンフィグ

                Case 1 'ボジョレーの発注を再現
                    If cls013.CreateDSPicking_V2(dsTempPicking) = False Then

                        Return False
                    End If

                Case 7 '店舗商品対比
                    If cls013.CreateDSPicking_PLANT_SHO(dsTempPicking) = False Then

                        Return False
                    End If

                Case 8

                    If cls013.CreateDSPicking_Joyful(dsTempPicking) = False Then

                        Return False
                    End If

                Case Else
                    If cls013.CreateDSPicking(dsTempPicking) = False Then

                        Return False

                    End If

            End Select

            clsPicking = New ClsITA041(Me.ITZ99Z, Me.ITA099)

            clsPicking.dsTemp = dsTempPicking   '2009/04/02 メンバUp

            If clsPicking.PrintReport(2) = False Then
                clsPicking.Dispose()
                Return False
            End If

            '2009/06/17
            If cls013.LPblnUpdDNH("PICK") = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                clsPicking.Dispose()
                Return False
            End If
            '2009/06/17

            clsPicking.Dispose()

        End If

        If Me.chkPicking_Yoko.Checked = True Then

            ' The side-by-side list uses one builder for every mode.
            If cls013.CreateDSPicking_Yoko(dsTempPicking) = False Then

                Return False
            End If

            clsPicking = New ClsITA041(Me.ITZ99Z, Me.ITA099)

            clsPicking.dsTemp = dsTempPicking   '2009/04/02 メンバUp

            If clsPicking.PrintReport(3) = False Then
                clsPicking.Dispose()
                Return False
            End If

            '2009/06/17
            If cls013.LPblnUpdDNH("PICK") = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                clsPicking.Dispose()
                Return False
            End If
            '2009/06/17

            clsPicking.Dispose()

        End If

        If Me.chkDenpyo.Checked = True Then


            ' Only mode 7 has its own slip builder; every other mode uses CreateDSDenpyo.
            Select Case Me.ITZ99Z.p_intChainMod 'システムコンフィグ


                Case 7 '官品の分類を流用
                    'ディスカウント、御進物を別に発行
                    If cls013.CreateDSDenpyo_PRANT(dsTempDenpyo) = False Then
                        Return False
                    End If


                Case Else

                    If cls013.CreateDSDenpyo(dsTempDenpyo) = False Then
                        Return False
                    End If

            End Select



            clsDenpyo = New ClsITA051(Me.ITZ99Z, Me.ITA099)

            clsDenpyo.dsTemp = dsTempDenpyo

            If clsDenpyo.PrintReport() = False Then
                clsDenpyo.Dispose()
                Return False
            End If

            ' "DEN" records the slip print time, in the same way "PICK" does for the picking
            ' lists.
            If cls013.LPblnUpdDNH("DEN") = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                clsDenpyo.Dispose()
                Return False
            End If

            clsDenpyo.Dispose()

        End If

        Return True

    End Function

    '標準課複数倉庫版
    Private Function LPblnImportData_STD_MULTI(ByVal paraOutfile() As String, ByVal paraFileID() As String, ByVal paraMDB() As String, _
                                        ByVal paraCmhno As Long) As Boolean

        ' Multi-warehouse import. ClsITA016 receives parallel arrays of output files, file IDs and
        ' MDB paths from the download. Proof lists are then printed per file ID, while picking
        ' lists and slips are printed as in the single-file routine. Any failing step returns
        ' False at once.
        Dim cls016 As ClsITA016
        Dim clsProof As ClsITA031
        Dim clsPicking As ClsITA041
        Dim clsDenpyo As ClsITA051

        cls016 = New ClsITA016(Me.ITZ99Z, Me.ITA099)

        cls016.p_strFormat = "FIXED"
        cls016.p_strFileID = paraFileID
        cls016.p_strFilePath = paraOutfile
        cls016.p_strMDB = paraMDB
        cls016.p_intCMHNO = CInt(paraCmhno)


        If cls016.ImportData = False Then : Return False : End If

        ' When intDATAcnt is 4 and p_blnSeigousei is False, the import is treated as empty: a
        ' message is shown and False is returned.
        If cls016.intDATAcnt = 4 And cls016.p_blnSeigousei = False Then ' DATAテーブルの件数で判断　誤差０
            Dim msgNo As String = "取り込むデータがありません"
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(93, msgNo, "ClsITA016")
            Return False
        End If
        '取り込み中にエラーデータが存在するか（プルーフリストに振り分けられるマークが記録されている場合）

        If cls016.p_blnContainError = True Or chkProof.Checked = True Then
            ' The per-file loop runs only when the import flagged an error overall or the proof
            ' box is ticked.
            Dim j As Integer
            For j = 0 To paraFileID.Length - 1
                ' Each file ID has its own skip flag, proof builder and report. TJYFMT uses the
                ' default report, TJRFMT uses RptITA033, THPFMT uses RptITA034 and TSHFMT uses
                ' RptITA035. An ID not listed here is passed over.
                Select Case paraFileID(j)
                    Case "TJYFMT"
                        If cls016.p_blnHATCHK Then Continue For
                        If cls016.CreateDSProof(dsTempProof) = False Then
                            Return False
                        End If
                        ' And binds tighter than Or, so this reads as (int_dsCHK_HAT is 0 and the
                        ' box is ticked) or this file has errors. A file with errors is therefore
                        ' printed even when the box is unticked.
                        If cls016.int_dsCHK_HAT = 0 And chkProof.Checked = True Or cls016.p_blnContainError_HAT = True Then
                            'プルーフリスト出力

                            clsProof = New ClsITA031(Me.ITZ99Z, Me.ITA099)
                            clsProof.dsTemp = dsTempProof
                            If clsProof.PrintReport() = False Then
                                clsProof.Dispose()
                                Return False
                            End If
                            clsProof.Dispose()
                        End If

                    Case "TJRFMT"
                        If cls016.p_blnJRYCHK Then Continue For
                        If cls016.CreateDSProof_Jyuryo(dsTempProof) = False Then
                            Return False
                        End If
                        If cls016.int_dsCHK_JRY = 0 And chkProof.Checked = True Or cls016.p_blnContainError_JRY = True Then
                            'プルーフリスト出力

                            clsProof = New ClsITA031(Me.ITZ99Z, Me.ITA099)
                            clsProof.dsTemp = dsTempProof
                            If clsProof.PrintReport("RptITA033") = False Then
                                clsProof.Dispose()
                                Return False
                            End If
                            clsProof.Dispose()
                        End If

                    Case "THPFMT"
                        If cls016.p_blnHENCHK Then Continue For
                        If cls016.CreateDSProof_Henpin(dsTempProof) = False Then
                            Return False
                        End If
                        If cls016.int_dsCHK_HEN = 0 And chkProof.Checked = True Or cls016.p_blnContainError_HEN = True Then
                            'プルーフリスト出力

                            clsProof = New ClsITA031(Me.ITZ99Z, Me.ITA099)
                            clsProof.dsTemp = dsTempProof
                            If clsProof.PrintReport("RptITA034") = False Then
                                clsProof.Dispose()
                                Return False
                            End If
                            clsProof.Dispose()
                        End If
                    Case "TSHFMT"
                        ' Same pattern as the other IDs, written as If/Else; a set skip flag moves
                        ' on to the next file ID before either the dataset or the report.
                        If cls016.p_blnSHCHK Then
                            Continue For
                        Else
                            If cls016.CreateDSProof_Shiharai(dsTempProof) = False Then
                                Return False
                            End If
                        End If
                        If cls016.int_dsCHK_SHR = 0 And chkProof.Checked = True Or cls016.p_blnContainError_SHR = True Then
                            'プルーフリスト出力

                            clsProof = New ClsITA031(Me.ITZ99Z, Me.ITA099)
                            clsProof.dsTemp = dsTempProof
                            If clsProof.PrintReport("RptITA035") = False Then
                                clsProof.Dispose()
                                Return False
                            End If
                            clsProof.Dispose()
                        End If

                End Select
            Next
        End If

        ' The store list is built and printed without looking at p_blnHATCHK.
        If Me.chkPicking_M.Checked = True Then

            '店舗別の発注はTJYからしか来ない
            If cls016.CreateDSPicking(dsTempPicking) = False Then
                Return False
            End If

            clsPicking = New ClsITA041(Me.ITZ99Z, Me.ITA099)

            clsPicking.dsTemp = dsTempPicking   '2009/04/02 メンバUp

            If clsPicking.PrintReport(1) = False Then
                clsPicking.Dispose()
                Return False
            End If

            '2009/06/17
            If cls016.LPblnUpdDNH("PICK") = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                clsPicking.Dispose()
                Return False
            End If
            '2009/06/17

            clsPicking.Dispose()

        End If

        If Me.chkPicking_S.Checked = True Then
            ' The product dataset is always built, but it is printed and time-stamped only when
            ' p_blnHATCHK is False.
            If cls016.CreateDSPicking(dsTempPicking) = False Then
                Return False
            End If
            If cls016.p_blnHATCHK = False Then
                clsPicking = New ClsITA041(Me.ITZ99Z, Me.ITA099)

                clsPicking.dsTemp = dsTempPicking   '2009/04/02 メンバUp

                If clsPicking.PrintReport(2) = False Then
                    clsPicking.Dispose()
                    Return False
                End If

                '2009/06/17
                If cls016.LPblnUpdDNH("PICK") = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                    clsPicking.Dispose()
                    Return False
                End If
                '2009/06/17

                clsPicking.Dispose()
            End If
        End If

        If Me.chkPicking_Yoko.Checked = True Then
            ' The side-by-side list and the slips follow the single-file routine, using
            ' ClsITA016's builders.
            If cls016.CreateDSPicking_Yoko(dsTempPicking) = False Then
                Return False
            End If
            clsPicking = New ClsITA041(Me.ITZ99Z, Me.ITA099)

            clsPicking.dsTemp = dsTempPicking   '2009/04/02 メンバUp

            If clsPicking.PrintReport(3) = False Then
                clsPicking.Dispose()
                Return False
            End If

            '2009/06/17
            If cls016.LPblnUpdDNH("PICK") = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                clsPicking.Dispose()
                Return False
            End If
            '2009/06/17

            clsPicking.Dispose()
        End If

        If Me.chkDenpyo.Checked = True Then
            If cls016.CreateDSDenpyo(dsTempDenpyo) = False Then
                Return False
            End If

            clsDenpyo = New ClsITA051(Me.ITZ99Z, Me.ITA099)

            clsDenpyo.dsTemp = dsTempDenpyo

            If clsDenpyo.PrintReport() = False Then
                clsDenpyo.Dispose()
                Return False
            End If

            If cls016.LPblnUpdDNH("DEN") = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                clsDenpyo.Dispose()
                Return False
            End If

            '2009/06/17
            clsDenpyo.Dispose()
            '2009/06/17

        End If

        Return True

    End Function

    'NSK版のファイルインポート
    Private Function LPblnImportData_NSK(ByVal paraOutfile As String, ByVal paraCmhno As Long) As Boolean

        ' NSK import using ClsITA014. ClsITA091 prints the proof, picking, delivery and receipt
        ' reports, and ClsITA052 prints the slips. Print times are recorded through LPblnUpdDSH
        ' with one key per report. Unlike the other routines, a step with no data does not fail
        ' the run for the delivery, receipt and slip steps; instead it clears a flag, and one
        ' message at the end names those steps.
        Dim cls014 As ClsITA014
        Dim clsProof As ClsITA091
        Dim clsPicking As ClsITA091
        Dim clsDenpyo As ClsITA052

        ' Each flag starts True and turns False only when its step ran and found no data, so
        ' unticked steps never appear in the closing message.
        Dim blnDenmode As Boolean = True
        Dim blnNouhinmode As Boolean = True
        Dim blnBuppinmode As Boolean = True

        cls014 = New ClsITA014(Me.ITZ99Z, Me.ITA099)

        cls014.p_strFileID = "TJYFMT"

        cls014.p_strFormat = "FIXED"
        cls014.p_strFilePath = paraOutfile
        cls014.p_intCMHNO = CInt(paraCmhno)


        ' ImportData takes a False argument in this routine. An import that succeeds without rows
        ' returns False, as in the standard routine. Unlike that routine, the proof print time is
        ' recorded too, under "PROOF".
        If cls014.ImportData(False) = False Then
            Return False
        End If

        If cls014.p_blnContainsData = False Then
            '取り込みデータなし
            Return False
        End If

        '取り込み中にエラーデータが存在するか（プルーフリストに違いこまれるマークが記録されている場合？）
        If cls014.p_blnContainError = True Or chkProof.Checked = True Then
            'プルーフリスト出力
            If cls014.CreateDSProof(dsTempProof) = False Then
                Return False
            End If

            clsProof = New ClsITA091(Me.ITZ99Z, Me.ITA099)
            clsProof.dsTemp = dsTempProof

            If clsProof.PrintReport(1) = False Then
                clsProof.Dispose()
                Return False
            End If

            '2009/06/17
            If cls014.LPblnUpdDSH("PROOF") = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "受信プルーフリスト発行日時の更新に失敗しました。", Me.Text)
                clsProof.Dispose()
                Return False
            End If
            '2009/06/17

            clsProof.Dispose()

        End If

        If Me.chkPicking_M.Checked = True Then

            If cls014.CreateDSPicking_M(dsTempPicking) = False Then
                Return False
            End If

            clsPicking = New ClsITA091(Me.ITZ99Z, Me.ITA099)

            clsPicking.dsTemp = dsTempPicking   '2009/04/02 メンバUp

            ' ClsITA091 report numbers are 1 for the proof, 3 for store picking, 2 for product
            ' picking, 4 for the delivery note and 5 for the goods receipt. Each is stamped under
            ' its own key: MSE, SHO, NOUHIN or BUPPIN.
            If clsPicking.PrintReport(3) = False Then
                clsPicking.Dispose()
                Return False
            End If

            '2009/06/17
            If cls014.LPblnUpdDSH("MSE") = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "店別ピッキングリスト発行日時の更新に失敗しました。", Me.Text)
                clsPicking.Dispose()
                Return False
            End If
            '2009/06/17

            clsPicking.Dispose()

        End If

        If Me.chkPicking_S.Checked = True Then

            If cls014.CreateDSPicking_S(dsTempPicking) = False Then

                Return False
            End If

            clsPicking = New ClsITA091(Me.ITZ99Z, Me.ITA099)

            clsPicking.dsTemp = dsTempPicking   '2009/04/02 メンバUp

            If clsPicking.PrintReport(2) = False Then
                clsPicking.Dispose()
                Return False
            End If

            '2009/06/17
            If cls014.LPblnUpdDSH("SHO") = False Then
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "商品別ピッキングリスト発行日時の更新に失敗しました。", Me.Text)
                clsPicking.Dispose()
                Return False
            End If
            '2009/06/17

            clsPicking.Dispose()


        End If

        If Me.chkNouhin.Checked = True Then

            ' CreateDSNouhin_Buppin returns 0 when there is data to print, 1 when there is none
            ' and 2 on error. Any other value prints nothing and moves on.
            Dim intRec As Integer = cls014.CreateDSNouhin_Buppin(dsTempPicking, "Nouhin")

            Select Case intRec
                Case Is = 0


                    clsPicking = New ClsITA091(Me.ITZ99Z, Me.ITA099)

                    clsPicking.dsTemp = dsTempPicking   '2009/04/02 メンバUp

                    If clsPicking.PrintReport(4) = False Then
                        clsPicking.Dispose()
                        Return False
                    End If

                    '2009/06/17
                    If cls014.LPblnUpdDSH("NOUHIN") = False Then
                        Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "納品明細書発行日時の更新に失敗しました。", Me.Text)
                        clsPicking.Dispose()
                        Return False
                    End If
                    '2009/06/17

                    clsPicking.Dispose()

                Case Is = 1 '    0件即終了
                    blnNouhinmode = False

                Case Is = 2 ' エラーによる異常終了
                    Return False

            End Select

        End If

        If Me.chkBuppin.Checked = True Then


            ' Same builder as the delivery note, with "Buppin" selecting the goods receipt, and
            ' the same return codes.
            Dim intRec As Integer = cls014.CreateDSNouhin_Buppin(dsTempPicking, "Buppin")

            Select Case intRec
                Case Is = 0

                    clsPicking = New ClsITA091(Me.ITZ99Z, Me.ITA099)

                    clsPicking.dsTemp = dsTempPicking   '2009/04/02 メンバUp

                    If clsPicking.PrintReport(5) = False Then
                        clsPicking.Dispose()
                        Return False
                    End If

                    '2009/06/17
                    If cls014.LPblnUpdDSH("BUPPIN") = False Then
                        Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "物品受領書発行日時の更新に失敗しました。", Me.Text)
                        clsPicking.Dispose()
                        Return False
                    End If
                    '2009/06/17

                    clsPicking.Dispose()

                Case Is = 1 '0件即終了
                    blnBuppinmode = False

                Case Is = 2 ' エラーによる異常終了

                    Return False

            End Select

        End If

        If Me.chkDenpyo.Checked = True Then

            ' A False result from the slip builder counts as no data rather than failure, so the
            ' run continues and the slip step is named in the closing message.
            If cls014.CreateDSDenpyo(dsTempDenpyo) = True Then

                clsDenpyo = New ClsITA052(Me.ITZ99Z, Me.ITA099)

                clsDenpyo.dsTemp = dsTempDenpyo

                If clsDenpyo.PrintReport() = False Then
                    clsDenpyo.Dispose()
                    Return False
                End If

                If cls014.LPblnUpdDSH("DEN") = False Then
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                    clsDenpyo.Dispose()
                    Return False
                End If


                clsDenpyo.Dispose()

            Else

                blnDenmode = False

            End If

        End If


        ' Example: if the slip and receipt steps found no data, the message is the heading
        ' followed by two new lines reading 伝票発行 and 物品受領書. When every ticked step had data, no
        ' message is shown.
        Dim strMsg As String = String.Empty

        If blnDenmode = False Then strMsg &= vbNewLine & "伝票発行"
        If blnNouhinmode = False Then strMsg &= vbNewLine & "納品明細書"
        If blnBuppinmode = False Then strMsg &= vbNewLine & "物品受領書"

        If strMsg <> String.Empty Then

            strMsg = "以下の項目は該当データがありません。" & strMsg

            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)                  '2010/03/12

        End If

        ' True is returned even when some steps found no data.
        Return True

    End Function


    '//**************************************************
    '   処理　　：FDによるコンフィグ情報の保存プロシージャ
    '   機能説明：設定されたコンフィグ情報を汎用構造体変数に
    '　　　　　：格納して終了する
    '**************************************************
    Private Sub LP_ConfSaveProc()
        ' Copies the check box states into the function configuration rows where KUBUN is CONTROL
        ' and Key3 is CHECKED, matching each row to a control by the name in Key2, and then writes
        ' the file. Values are stored as "TRUE" or "FALSE", the upper-cased text of the Boolean.
        ' For the side-by-side, delivery and receipt boxes, a hidden box leaves its stored value
        ' unchanged.
        Dim intF As Integer
        Dim dt As DataTable = Me.ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0)

        For intF = 0 To dt.Rows.Count - 1
            '該当コードで検索
            If dt.Rows(intF).Item("KUBUN") = "CONTROL" And dt.Rows(intF).Item("Key3") = "CHECKED" Then
                Select Case dt.Rows(intF).Item("Key2")
                    Case "chkProof" '受信プルーフリスト
                        dt.Rows(intF).Item("VALUE") = CStr(chkProof.Checked).ToUpper
                    Case "chkPicking_M" 'ピッキングリスト（店別）
                        dt.Rows(intF).Item("VALUE") = CStr(chkPicking_M.Checked).ToUpper
                    Case "chkPicking_S" 'ピッキングリスト（商品別）
                        dt.Rows(intF).Item("VALUE") = CStr(chkPicking_S.Checked).ToUpper
                    Case "chkPicking_Yoko" 'ピッキングリスト（商品別店横）
                        If chkPicking_Yoko.Visible = True Then
                            dt.Rows(intF).Item("VALUE") = CStr(chkPicking_Yoko.Checked).ToUpper
                        End If
                    Case "chkDenpyo" '伝票発行
                        dt.Rows(intF).Item("VALUE") = CStr(chkDenpyo.Checked).ToUpper
                    Case "chkNouhin" '納品明細書
                        If chkNouhin.Visible = True Then
                            dt.Rows(intF).Item("VALUE") = CStr(chkNouhin.Checked).ToUpper
                        End If
                    Case "chkBuppin" '物品受領書

                        If chkBuppin.Visible = True Then
                            dt.Rows(intF).Item("VALUE") = CStr(chkBuppin.Checked).ToUpper
                        End If
                End Select
            End If
        Next

        ' Rows are marked unchanged before PutConfFile writes the ITAP/ITA01 configuration.
        dt.AcceptChanges()

        Me.ITZ99Z.p_ITZ09E.PutConfFile("ITAP", "ITA01")

        dt = Nothing
    End Sub

    'スケジュール稼動と同時に受信開始（オンライン起動と同時に受信開始するため）
    Public Function outsideButtonClk() As Boolean

        ' Acts only in schedule mode 1; in any other mode nothing happens and True is still
        ' returned.
        If Me.ITZ99Z.p_intScheduleMode = 1 Then '自動時

            Dim intF As Integer
            Dim dt As DataTable = Me.ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0)

            ' Sets the check boxes from the same rows that LP_ConfSaveProc writes, so a scheduled
            ' run prints what was last saved. CBool turns the stored "TRUE"/"FALSE" text back into
            ' a Boolean. The side-by-side box is set even when hidden, while the delivery and
            ' receipt boxes are set only when visible.
            For intF = 0 To dt.Rows.Count - 1
                '該当コードで検索
                If dt.Rows(intF).Item("KUBUN") = "CONTROL" And dt.Rows(intF).Item("Key3") = "CHECKED" Then
                    Select Case dt.Rows(intF).Item("Key2")
                        Case "chkProof" '受信プルーフリスト
                            chkProof.Checked = CBool(dt.Rows(intF).Item("VALUE"))
                        Case "chkPicking_M" 'ピッキングリスト（店別）
                            chkPicking_M.Checked = CBool(dt.Rows(intF).Item("VALUE"))
                        Case "chkPicking_S" 'ピッキングリスト（商品別）
                            chkPicking_S.Checked = CBool(dt.Rows(intF).Item("VALUE"))
                        Case "chkPicking_Yoko" 'ピッキングリスト（商品別店横）
                            chkPicking_Yoko.Checked = CBool(dt.Rows(intF).Item("VALUE"))
                        Case "chkDenpyo" '伝票発行
                            chkDenpyo.Checked = CBool(dt.Rows(intF).Item("VALUE"))
                        Case "chkNouhin" '納品明細書
                            If chkNouhin.Visible = True Then
                                chkNouhin.Checked = CBool(dt.Rows(intF).Item("VALUE"))
                            End If
                        Case "chkBuppin" '物品受領書

                            If chkBuppin.Visible = True Then
                                chkBuppin.Checked = CBool(dt.Rows(intF).Item("VALUE"))
                            End If
                    End Select
                End If
            Next

            dt = Nothing

            ' Calls the start handler directly. In schedule mode the handler skips every prompt,
            ' and True is returned whatever the receive result.
            Call btnStart_Click(New Object, New System.EventArgs)

        End If


        Return True

    End Function

    ''' <summary>
    ''' Loads the ITMSAI numbering row for the current chain and vendor codes into the strDen/lngDen
    ''' fields. It returns True only if the row exists with minimum 1, maximum 899999 and format
    ''' "0000000". A missing row or other values show a message and return False; a failed open
    ''' returns False without a message.
    ''' </summary>
    Public Function Check_DenNo() As Boolean

        Dim strSQL As String

        strSQL = "SELECT * "
        strSQL &= " FROM ITMSAI"
        ' Single quotes in the codes are doubled so each code stays inside its SQL string literal.
        strSQL &= " WHERE SAI_SYA_CD = '" & Replace(Me.ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND SAI_TRI_CD = '" & Replace(Me.ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        With Me.ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read = True Then
                    ' Only the first row read is used.
                    strDenNo = .GetString(.p_oleRdr, "SAI_DEN_NO")
                    strDenMax = .GetString(.p_oleRdr, "SAI_DEN_MAX")
                    strDenMin = .GetString(.p_oleRdr, "SAI_DEN_MIN")
                    strDenFmt = .GetString(.p_oleRdr, "SAI_DEN_FMT")
                    ' The numeric columns are read as Double and then converted with CLng, which
                    ' rounds to a whole number.
                    lngDenNo = CLng(.GetDouble(.p_oleRdr, "SAI_DEN_NO"))
                    lngDenMax = CLng(.GetDouble(.p_oleRdr, "SAI_DEN_MAX"))
                    lngDenMin = CLng(.GetDouble(.p_oleRdr, "SAI_DEN_MIN"))
                    ' Example: a row with minimum 1, maximum 899999 and format 0000000 passes,
                    ' while a maximum of 999999 fails and shows the required settings. The fields
                    ' are already filled before this check, even when it fails.
                    If lngDenMax = 899999 And lngDenMin = 1 And strDenFmt = "0000000" Then
                    Else
                        Me.ITZ99Z.p_ITZ09C.ShowMsgBox(90, "採番マスタは" & vbCrLf & _
                                                          "最小値「1」" & vbCrLf & _
                                                          "最大値「899999」(6桁)" & vbCrLf & _
                                                          "フォーマット「0000000」(7桁)" & vbCrLf & _
                                                          "で設定して下さい。", Me.Text)
                        .p_oleRdr.Close()
                        Return False
                    End If
                Else
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(90, "採番マスタの登録が行われていません。" & vbCrLf & _
                                                      "自動採番の登録を行って下さい。", Me.Text)

                    .p_oleRdr.Close()
                    Return False
                End If
                ' The reader is closed on each path before the function returns.
                .p_oleRdr.Close()
            Else
                .p_oleRdr.Close()
                Return False
            End If
        End With
        Return True
    End Function

    '2011/01/06 スクール班のサーバの場合コントロール
    Private Sub setTaltanoServerText()

        ' Shows which of two servers is configured. The first CONIP row's Value is compared with a
        ' fixed server address: an equal value shows 西サーバ, and anything else shows 東サーバ.
        Dim dsReadData As DataRow() = Nothing
        Dim strWestServerUrl As String = "https://edi-west.example/fl340_http//HttpMainControlServlet"

        If ITZ99Z.p_ITZ09E.GetConfInfo("CONIP", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dsReadData) = True Then
            If strWestServerUrl = dsReadData(0).Item("Value") Then
                Me.lblServer.Text = "西サーバ"
            Else
                Me.lblServer.Text = "東サーバ"
            End If
        End If

        ' The labels are made visible even when the CONIP lookup fails; in that case lblServer
        ' keeps its current text.
        Me.lblServerTitle.Visible = True
        Me.lblServer.Visible = True

    End Sub


#End Region


End Class

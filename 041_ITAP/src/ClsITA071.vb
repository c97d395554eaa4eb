Imports ITOP.ClsITO01
Imports ITOP.ClsITO16_Util
Imports ITOP.ClsITO16
Imports System.IO

Public Class ClsITA071
    Inherits ITZP.ClsITZ013

#Region " Windows フォーム デザイナによって生成されたコード "
    ''' <summary>
    ''' Shared with every helper and report object the form creates. Its p_ITZ09E member holds the
    ''' settings table that OnLoad applies and LP_ConfSaveProc updates.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITA099 As ClsITA099
    ''' <summary>
    ''' Passed to ImportData.CreateDSProof and then set as the proof report's dsTemp. Like the other
    ''' two DataSet fields, it keeps its last value between clicks of btnStart.
    ''' </summary>
    Private dsTempProof As DataSet
    ''' <summary>
    ''' One field serves all three picking lists, so it is rebuilt by CreateDSPicking or
    ''' CreateDSPicking_Yoko before each list is printed.
    ''' </summary>
    Private dsTempPicking As DataSet
    Private dsTempDenpyo As DataSet


    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' The parameterless constructor builds its own ITZ99Z (with False) and ITA099 instead of
        ' sharing a caller's.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITA099 = New ClsITA099
        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Only the references are stored, so the form and its caller work on the same ITZ99Z and
    ''' ITA099 instances.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
#End Region

#Region " フォーム終了処理 "
    '============================================================================
    'システム  ：ITA
    'サブシステム  ：ITAP
    '機能 　　 ：終了処理を行う
    '関数名    ：OnClosed
    '機能      ：終了処理を行う
    '戻り値    ：
    '備考      ：
    '----------------------------------------------------------------------------
    '変更履歴
    '日時      ：
    '更新者    ：
    '内容      ：新規作成
    '============================================================================
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'コントロールをデフォルト状態に保存
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA07")

        ' Logs the form name plus "終了", the closing pair of the "開始" entry written at the end of
        ' OnLoad. This runs after the settings data for ITAP/ITA07 has been dropped.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
            ITZ99Z.p_strChainCD, _
            ITZ99Z.p_strChainNM, _
            ITZ99Z.p_strVenderCD, _
            ITZ99Z.p_strVenderNM, _
            ITZ99Z.p_ITZ09C.GetFormName(Me), _
            ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")


    End Sub
    '----------------------------------------------------------------------------
    '終了処理 End
    '============================================================================

#End Region

#Region "フォームロード時処理"
    '============================================================================
    'システム  ：ITA
    'サブシステム  ：ITAP
    '機能      ：フォームロード時処理を行う
    '関数名    ：OnLoad
    '機能      ：
    '引数      ：なし
    '戻り値    ：なし
    '備考      ：
    '----------------------------------------------------------------------------
    '変更履歴
    '日時      ：
    '更新者    ：
    '内容      ：新規作成
    '============================================================================
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim oITZ09E As ITZP.ClsITZ09E

        ' The base class load runs first, before any settings are applied to the controls.
        MyBase.OnLoad(e)

        '変数初期化
        oITZ09E = ITZ99Z.p_ITZ09E

        'コントロールの状態をデフォルト値に戻す（ファンクション設定情報を読み込む）
        If oITZ09E.GetConfFile("ITAP", "ITA07") = False Then
            ' If the settings cannot be read, no control properties are applied, the toolbar stays
            ' visible and no start history is written.
            Exit Sub
        End If

        'ファンクション設定情報を各コントロールに反映
        oITZ09E.SetFrmProp(Me.Name, Me, oITZ09E.p_dsFuncConf.Tables(0))

        ' Each group box is configured before the controls inside it, and every call reads the
        ' same first table of p_dsFuncConf.
        oITZ09E.SetCtlProp(Me.Name, Me.grpPath, oITZ09E.p_dsFuncConf.Tables(0))
        oITZ09E.SetCtlProp(Me.Name, Me.grpReport, oITZ09E.p_dsFuncConf.Tables(0))

        oITZ09E.SetCtlProp(Me.Name, Me.txtPath, oITZ09E.p_dsFuncConf.Tables(0))
        oITZ09E.SetCtlProp(Me.Name, Me.lklRef, oITZ09E.p_dsFuncConf.Tables(0))
        oITZ09E.SetCtlProp(Me.Name, Me.rdoFixed, oITZ09E.p_dsFuncConf.Tables(0))
        oITZ09E.SetCtlProp(Me.Name, Me.rdoCSV, oITZ09E.p_dsFuncConf.Tables(0))
        oITZ09E.SetCtlProp(Me.Name, Me.chkProof, oITZ09E.p_dsFuncConf.Tables(0))
        oITZ09E.SetCtlProp(Me.Name, Me.chkPicking_M, oITZ09E.p_dsFuncConf.Tables(0))
        oITZ09E.SetCtlProp(Me.Name, Me.chkPicking_S, oITZ09E.p_dsFuncConf.Tables(0))
        oITZ09E.SetCtlProp(Me.Name, Me.chkPicking_Yoko, oITZ09E.p_dsFuncConf.Tables(0))
        oITZ09E.SetCtlProp(Me.Name, Me.chkDenpyo, oITZ09E.p_dsFuncConf.Tables(0))

        oITZ09E.SetCtlProp(Me.Name, Me.btnStart, oITZ09E.p_dsFuncConf.Tables(0))

        oITZ09E = Nothing

        'ピッキングリスト（商品別店横）の表示制御
        If chkPicking_Yoko.Visible = False Then
            ' Settings can hide the picking (store across) checkbox. When they do, chkDenpyo moves
            ' up to Top 95 to fill the gap.
            chkDenpyo.Top = 95
        End If

        'ツールバーのボタンの状態をセット
        ctlToolBar.Visible = False

        'フォームの再描画
        Me.Refresh()

        '操作履歴を記録
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
            ITZ99Z.p_strChainCD, _
            ITZ99Z.p_strChainNM, _
            ITZ99Z.p_strVenderCD, _
            ITZ99Z.p_strVenderNM, _
            ITZ99Z.p_ITZ09C.GetFormName(Me), _
            ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub
    '----------------------------------------------------------------------------
    'フォームロード時処理 End
    '============================================================================
#End Region

#Region "フォームクローズ時処理"
    '============================================================================
    'システム  ：ITA
    'サブシステム  ：ITAP
    '機能      ：フォームクローズ時処理を行う
    '関数名    ：OnClosing
    '機能      ：
    '引数      ：
    '戻り値    ：なし
    '備考      ：
    '----------------------------------------------------------------------------
    '変更履歴
    '日時      ：
    '更新者    ：
    '内容      ：新規作成
    '============================================================================
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        '何もしない

    End Sub
    '----------------------------------------------------------------------------
    'フォームクローズ時処理 End
    '============================================================================
#End Region

#Region "ツールバーイベント処理"
    '============================================================================
    'システム  ：ITA
    'サブシステム  ：ITAP
    '機能      ：ツールバーのボタンが押されたときのイベント処理用関数
    '関数名    ：ctlToolBar_ButtonClick
    '機能      ：
    '引数      ：sender
    '        ：e
    '戻り値    ：なし
    '備考      ：
    '----------------------------------------------------------------------------
    '変更履歴
    '日時      ：
    '更新者    ：
    '内容      ：新規作成
    '============================================================================
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        Dim iIndex As Integer
        '変数初期化
        iIndex = ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        ' Only button index 0 is handled. A click on any other button, or one that IndexOf cannot
        ' find (-1), does nothing.
        Select Case iIndex
            Case 0  ' 「終了」ボタン

                Me.Close()

        End Select

    End Sub
#End Region

    '============================================================================
    '機能名    ：btnStart_Click
    '機能概要  ：img-netFtp取込開始
    '戻り値    ：なし
    '----------------------------------------------------------------------------
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click

        ' The form is disabled with a wait cursor while work runs. Every early stop jumps to
        ' lblExit so that both are restored.
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False

        If LP_DataCheckProc() = False Then
            GoTo lblExit
        End If

        ' Any state other than rdoFixed being checked gives CSV, including the case where neither
        ' radio button is checked.
        Dim strFileID, strFormat As String
        If rdoFixed.Checked = True Then
            strFileID = "FJYFMT"
            strFormat = "FIXED"
        Else
            strFileID = "CJYFMT"
            strFormat = "CSV"
        End If

        'run-net改行コードプログラム
        Dim oITA012 As New ITAP.ClsITA012(ITZ99Z, ITA099)
        With oITA012
            .strFileID = strFileID
            .strInFileName = Trim(txtPath.Text)
            .strFormat = strFormat
            ' If the split fails, nothing is imported. On success, strOutfileName becomes the file
            ' path that the import reads.
            If .SplitData(True) = False Then GoTo lblExit
        End With

        '-------------------------------------------
        '取込処理
        '-------------------------------------------
        Dim ImportData As ITAP.ClsITA013 = New ITAP.ClsITA013(ITZ99Z, ITA099)
        With ImportData
            .p_strFileID = strFileID
            .p_strFormat = strFormat
            .p_strFilePath = oITA012.strOutfileName
            .p_intCMHNO = 0
            If .ImportData = False Then GoTo lblExit
            ' When the import succeeds but finds no data, no report is printed and the settings
            ' are not saved.
            If .p_blnContainsData = False Then GoTo lblExit
        End With

        'プルーフリストｈ発行--------------------------------------------------------------
        Dim oITA031 As ITAP.ClsITA031
        ' The proof list also prints when the import reported errors, even if chkProof is
        ' unchecked.
        If ImportData.p_blnContainError = True Or chkProof.Checked = True Then
            If ImportData.CreateDSProof(dsTempProof) = False Then GoTo lblExit
            oITA031 = New ITAP.ClsITA031(ITZ99Z, ITA099)
            oITA031.dsTemp = dsTempProof
            If oITA031.PrintReport = False Then
                oITA031.Dispose()
                GoTo lblExit
            End If

            oITA031.Dispose()
        End If

        'ピッキングリスト（店別）
        Dim oITA041 As ITAP.ClsITA041
        ' PrintReport(1) is the by-store list, 2 the by-item list and 3 the store-across list.
        ' Each printed list is followed by its own LPblnUpdDNH("PICK") call. Ticking two lists
        ' therefore updates the picking date twice.
        If chkPicking_M.Checked = True Then
            If ImportData.CreateDSPicking(dsTempPicking) = False Then GoTo lblExit
            oITA041 = New ITAP.ClsITA041(ITZ99Z, ITA099)
            oITA041.dsTemp = dsTempPicking
            If oITA041.PrintReport(1) = False Then
                oITA041.Dispose()
                GoTo lblExit
            End If
            ' A failed date update shows message 91, disposes the report and skips every report
            ' that follows.
            If ImportData.LPblnUpdDNH("PICK") = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                oITA041.Dispose()
                GoTo lblExit
            End If
            oITA041.Dispose()
        End If

        'ピッキングリスト（商品別）
        If chkPicking_S.Checked = True Then
            ' dsTempPicking is rebuilt here, so this list does not reuse the data from the
            ' by-store list.
            If ImportData.CreateDSPicking(dsTempPicking) = False Then GoTo lblExit
            oITA041 = New ITAP.ClsITA041(ITZ99Z, ITA099)
            oITA041.dsTemp = dsTempPicking
            If oITA041.PrintReport(2) = False Then
                oITA041.Dispose()
                GoTo lblExit
            End If
            If ImportData.LPblnUpdDNH("PICK") = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                oITA041.Dispose()
                GoTo lblExit
            End If
            oITA041.Dispose()
        End If

        'ピッキングリスト（商品別店横）２
        If chkPicking_Yoko.Checked = True Then
            ' The store-across list is built by a separate method, CreateDSPicking_Yoko, but still
            ' goes into dsTempPicking.
            If ImportData.CreateDSPicking_Yoko(dsTempPicking) = False Then GoTo lblExit
            oITA041 = New ITAP.ClsITA041(ITZ99Z, ITA099)
            oITA041.dsTemp = dsTempPicking
            If oITA041.PrintReport(3) = False Then
                oITA041.Dispose()
                GoTo lblExit
            End If
            If ImportData.LPblnUpdDNH("PICK") = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ピッキング発行日時の更新に失敗しました。", Me.Text)
                oITA041.Dispose()
                GoTo lblExit
            End If
            oITA041.Dispose()
        End If

        '伝票発行--------------------------------------------------------------
        If chkDenpyo.Checked = True Then
            If ImportData.CreateDSDenpyo(dsTempDenpyo) = False Then GoTo lblExit
            Dim oITA051 As New ITAP.ClsITA051(ITZ99Z, ITA099)
            oITA051.dsTemp = dsTempDenpyo
            If oITA051.PrintReport = False Then
                oITA051.Dispose()
                GoTo lblExit
            End If
            ' The slip print is recorded with "DEN", while the three picking lists use "PICK".
            If ImportData.LPblnUpdDNH("DEN") = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)
                oITA051.Dispose()
                GoTo lblExit
            End If
            oITA051.Dispose()
        End If

        ' Only reached when every selected step succeeded. Any jump to lblExit leaves the stored
        ' checkbox settings unchanged.
        LP_ConfSaveProc()

lblExit:

        Me.Cursor = Cursors.Default
        Me.Enabled = True

        Exit Sub

    End Sub
#Region "入力チェック"
    ''' <summary>
    ''' Clears any earlier error mark on txtPath. Each failing control is collected with its message
    ''' in Tag and passed to SetCtlError. The function returns True only when nothing was collected.
    ''' Example: a blank path gives "入力ファイルを指定して下さい。" and False. A path to a missing file gives
    ''' "指定したファイルは実在しません。" and False.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean
        Dim strINPUTFILE As String = String.Empty
        Dim objCol As New Collection
        Dim objCtl As Control = Nothing

        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtPath)

        '入力ファイルの存在チェック
        strINPUTFILE = Trim(txtPath.Text)
        If strINPUTFILE = String.Empty Then
            '入力ファイル名が入力されていません。
            objCtl = txtPath
            objCtl.Tag = "入力ファイルを指定して下さい。"
            objCol.Add(objCtl)
        Else
            ' FileInfo.Exists is also False for a directory path, so choosing a folder fails this
            ' check.
            If New System.IO.FileInfo(strINPUTFILE).Exists = False Then
                '入力ファイルが存在しません。
                objCtl = txtPath
                objCtl.Tag = "指定したファイルは実在しません。"
                objCol.Add(objCtl)
            End If
        End If

        ' Called even with an empty collection, which leaves txtPath without an error mark.
        ITZ99Z.p_ITZ09C.SetCtlError(objCol)

        If objCol.Count = 0 Then
            Return True
        Else
            Return False
        End If


    End Function
#End Region

#Region "リンクラベルイベント処理"
    '============================================================================
    'システム  ：ITA
    'サブシステム  ：ITAP
    '機能      ：リンクラベルをクリックした時の処理
    '関数名    ：lklRef_LinkClicked
    '機能      ：
    '引数      ：
    '戻り値    ：なし
    '備考      ：
    '----------------------------------------------------------------------------
    '変更履歴
    '日時      ：
    '更新者    ：
    '内容      ：新規作成
    '============================================================================

    Private Sub lklRef_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklRef.LinkClicked
        With Me.ctlDlg
            .InitialDirectory = "c:\"
            .Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
            ' FilterIndex is 1-based, so 2 selects the "すべてのファイル (*.*)" entry. RestoreDirectory
            ' returns the process's current directory to where it was after the dialog closes.
            .FilterIndex = 2
            .RestoreDirectory = True

            ' Cancelling the dialog leaves txtPath unchanged.
            If .ShowDialog() = DialogResult.OK Then
                Me.txtPath.Text = .FileName
            End If
        End With
    End Sub
#End Region

#Region "LP_ConfSaveProc"
    ''' <summary>
    ''' Updates rows in the in-memory settings table and then writes them out under the same
    ''' "ITAP"/"ITA07" keys that OnLoad reads.
    ''' </summary>
    Private Sub LP_ConfSaveProc()
        Dim dt As DataTable = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0)
        Dim i As Integer
        For i = 0 To dt.Rows.Count - 1
            ' Only rows with KUBUN "CONTROL" and Key3 "CHECKED" are touched. Within those, Key2
            ' names the checkbox, and rows naming any other control keep their value. And
            ' evaluates both comparisons against the row's Object values.
            If dt.Rows(i)("KUBUN") = "CONTROL" And dt.Rows(i)("Key3") = "CHECKED" Then
                Select Case dt.Rows(i)("Key2")
                    Case "chkProof"
                        ' Boolean.ToString gives "True" or "False", so the stored VALUE is "TRUE"
                        ' or "FALSE". For example, a checked chkProof stores "TRUE".
                        dt.Rows(i)("VALUE") = chkProof.Checked.ToString.ToUpper
                    Case "chkPicking_M"
                        dt.Rows(i)("VALUE") = chkPicking_M.Checked.ToString.ToUpper
                    Case "chkPicking_S"
                        dt.Rows(i)("VALUE") = chkPicking_S.Checked.ToString.ToUpper
                    Case "chkPicking_Yoko" 'ピッキングリスト（商品別店横）
                        ' While the checkbox is hidden, its stored value is left as it was, so
                        ' hiding it does not reset it to FALSE.
                        If chkPicking_Yoko.Visible = True Then
                            dt.Rows(i)("VALUE") = chkPicking_Yoko.Checked.ToString.ToUpper
                        End If
                    Case "chkDenpyo" '伝票発行
                        dt.Rows(i)("VALUE") = chkDenpyo.Checked.ToString.ToUpper
                End Select
            End If
        Next
        ' AcceptChanges runs before PutConfFile, so the table is saved with no pending changes.
        dt.AcceptChanges()
        ITZ99Z.p_ITZ09E.PutConfFile("ITAP", "ITA07")
        dt = Nothing
    End Sub
#End Region

End Class

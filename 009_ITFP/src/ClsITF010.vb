''' <summary>
''' Edits one receive/send settings row per vendor code and chain code pair, held in the CFTRN table
''' of the shared settings DataSet reached through ITZ99Z.p_ITZ09E. On load the form reads its own
''' layout settings and the CFTRN table, and records the CFTRN row count in intXML. LP_InitForm then
''' fills the controls from the matching row or, failing that, from the chain's DUMMY row. Saving,
''' from the toolbar or from btnPRT, runs LP_DataCheckProc and then LP_DataSaveProc, which updates
''' or appends the row and writes the table back with PutConfFile. btnPRT then opens one of four
''' protocol forms chosen by cbo_PRT_NO, and start and end are logged through WriteOPHistory.
''' </summary>
Public Class ClsITF010

    '============================================================================
    '   クラス変数定義
    '============================================================================
    '*** プロパティ定義 ***
    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' ITZPのメンバー取得プロパティ
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    ''' <hisitory>
    ''' </hisitory>
    ''' -------------------------------------------------------------------------
    Public ITZ99Z As ITZP.ClsITZ99Z


    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' ITF099のメンバー取得プロパティ
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    ''' <hisitory>
    ''' </hisitory>
    ''' -------------------------------------------------------------------------
    Public ITF099 As ClsITF099

    '*** ローカル変数宣言 ***
    Dim intXML As Integer = -1
    ''' <summary>
    ''' intXML, declared just above, is -1 while the CFTRN table has not been read and otherwise
    ''' holds its row count. LP_InitForm skips the lookup on -1, and LP_DataSaveProc uses it both as
    ''' its loop bound and to decide whether to create the table. c_XmlNM names that table in every
    ''' GetConfFile, PutConfFile and DropConfData call.
    ''' </summary>
    Dim c_XmlNM As String = "CFTRN"

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Parameterless overload for running the form on its own: it creates fresh ITZ99Z and ITF099
    ''' instances instead of sharing a caller's.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' blnDummy is handed to the ClsITZ99Z constructor at its default False and is not read
        ' again in this constructor.
        Dim blnDummy As Boolean

        '------------------------------------------------------------------------
        '   クラス変数の作成
        '------------------------------------------------------------------------
        ITZ99Z = New ITZP.ClsITZ99Z(blnDummy)
        ITF099 = New ClsITF099

        StartPosition = FormStartPosition.CenterScreen

    End Sub

    ''' <summary>
    ''' Overload for callers that already hold the session objects: the form keeps the passed
    ''' references, so chain code, vendor code and loaded settings are shared with the caller, as
    ''' Button_Click relies on when it opens the protocol forms.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        MyBase.New()

        'Windows フォーム デザイナで必要です。
        InitializeComponent()

        '------------------------------------------------------------------------
        '   クラス変数の作成
        '------------------------------------------------------------------------
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
        StartPosition = FormStartPosition.CenterScreen

    End Sub

#End Region

#Region " コントロールイベント "
    ' ''' <summary>
    ' ''' ロードイベントです
    ' ''' </summary>
    ' ''' <param name="e"></param>
    ' ''' <remarks></remarks>
    ' ''' -----------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '* 共通宣言 **********************************************************
        '親共通クラスの初期処理を行います
        '********************************************************************
        Dim ITZ09E As ITZP.ClsITZ09E

        '設定情報を取得します
        ITZ09E = ITZ99Z.p_ITZ09E
        ' If the form's own settings cannot be read, the form closes before any control is filled
        ' and no start entry is logged.
        If ITZ09E.GetConfFile("ITFP", "ITF01", "CLSITF010") = False Then
            Me.Close()
            MyBase.Dispose()
            Exit Sub
        End If

        '共通クラスを生成します
        ITZ09E.SetFrmProp(Me.Name, Me, ITZ09E.p_dsModConf.Tables("CLSITF010"))

        ITZ09E = Nothing

        '設定情報を取得します
        ITZ09E = ITZ99Z.p_ITZ09E
        ' The CFTRN table is read separately and a failure here is not fatal: it only leaves
        ' intXML at -1, so the form opens blank.
        If ITZ09E.GetConfFile("", "", c_XmlNM) = False Then
        Else
            intXML = ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows.Count
        End If

        ITZ09E = Nothing

        ' LP_InitForm reads intXML, so it has to run after the CFTRN load above.
        LP_InitForm()

        Me.Refresh()

        ' Logs the start of this screen with the current chain and vendor; OnClosed writes the
        ' matching end entry.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                       ITZ99Z.p_strChainCD, _
                                       ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, _
                                       ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    ' ''' <summary>
    ' ''' クローズイベントです
    ' ''' </summary>
    ' ''' <param name="e"></param>
    ' ''' <remarks></remarks>
    ' ''' -----------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    ' ''' <summary>
    ' ''' クローズドイベントです
    ' ''' </summary>
    ' ''' <param name="e"></param>
    ' ''' <remarks></remarks>
    ' ''' -----------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)


        'クラスの終了処理
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF01", "CLSITF010")
        ' Both settings sets loaded in OnLoad, the form's own and CFTRN, are released before the
        ' end entry is logged.
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                       ITZ99Z.p_strChainCD, _
                                       ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, _
                                       ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region " ファンクション "

    ' ''' <summary>
    ' ''' フォームを初期化します
    ' ''' </summary>
    Private Sub LP_InitForm()

        Dim ctlObj As Control
        Dim wOPTBL As DataRow()


        ' Only controls whose names start with txt or cbo are cleared and have earlier error marks
        ' released; other controls in the group are left as they are.
        For Each ctlObj In grp_RCV.Controls
            If Mid(ctlObj.Name, 1, 3) = "txt" Or Mid(ctlObj.Name, 1, 3) = "cbo" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlObj)
                ctlObj.Text = String.Empty
            End If
        Next

        For Each ctlObj In grp_SND.Controls
            If Mid(ctlObj.Name, 1, 3) = "txt" Or Mid(ctlObj.Name, 1, 3) = "cbo" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlObj)
                ctlObj.Text = String.Empty
            End If
        Next


        ' In environment T the protocol is fixed to index 1 and locked; in environment G it is
        ' taken from the stored row below and unlocked.
        If ITZ99Z.p_strSysEnv = "T" Then
            cbo_PRT_NO.SelectedIndex = 1
            cbo_PRT_NO.Enabled = False
        End If
        ' When the CFTRN data could not be read, the other fields stay blank and the first save
        ' creates the table.
        If intXML = -1 Then
            Exit Sub
        End If


        ' Single quotes in the codes are doubled so the DataTable.Select filter stays a valid
        ' string literal; for example a code O'K becomes 'O''K'.
        wOPTBL = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select( _
                            "CF010_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' AND " & _
                            "CF010_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'")

        If wOPTBL.Length > 0 Then
            ' Stored KBN values are one less than the combo index because LP_DataSaveProc writes
            ' SelectedIndex - 1: a stored 1 selects index 2, the choice that makes the kana and
            ' phone fields mandatory. Only the first matching row is used.
            cbo_RCV_KBN.SelectedIndex = CInt((wOPTBL(0)("CF010_RCV_KBN"))) + 1
            txt_RCV_KANA.Text = CStr(wOPTBL(0)("CF010_RCV_KANA"))
            txt_RCV_TEL1.Text = CStr(wOPTBL(0)("CF010_RCV_TEL1"))
            txt_RCV_TEL2.Text = CStr(wOPTBL(0)("CF010_RCV_TEL2"))

            cbo_SND_KBN.SelectedIndex = CInt((wOPTBL(0)("CF010_SND_KBN"))) + 1
            txt_SND_KANA.Text = CStr(wOPTBL(0)("CF010_SND_KANA"))
            txt_SND_TEL1.Text = CStr(wOPTBL(0)("CF010_SND_TEL1"))
            txt_SND_TEL2.Text = CStr(wOPTBL(0)("CF010_SND_TEL2"))
            If ITZ99Z.p_strSysEnv = "G" Then
                ' PRT_NO is stored as the raw combo index, so no offset is applied here.
                cbo_PRT_NO.SelectedIndex = CInt((wOPTBL(0)("CF010_PRT_NO")))
                cbo_PRT_NO.Enabled = True
            End If
        End If

        ' Blank receive combo text here, as when no vendor row matched, makes the chain's row with
        ' vendor code DUMMY supply the defaults.
        If cbo_RCV_KBN.Text.Trim = String.Empty Then
            wOPTBL = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select( _
                                            "CF010_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' AND " & _
                                            "CF010_TRI_CD = 'DUMMY'")

            If wOPTBL.Length > 0 Then
                cbo_RCV_KBN.SelectedIndex = CInt((wOPTBL(0)("CF010_RCV_KBN"))) + 1
                txt_RCV_KANA.Text = CStr(wOPTBL(0)("CF010_RCV_KANA"))
                txt_RCV_TEL1.Text = CStr(wOPTBL(0)("CF010_RCV_TEL1"))
                txt_RCV_TEL2.Text = CStr(wOPTBL(0)("CF010_RCV_TEL2"))

                cbo_SND_KBN.SelectedIndex = CInt((wOPTBL(0)("CF010_SND_KBN"))) + 1
                txt_SND_KANA.Text = CStr(wOPTBL(0)("CF010_SND_KANA"))
                txt_SND_TEL1.Text = CStr(wOPTBL(0)("CF010_SND_TEL1"))
                txt_SND_TEL2.Text = CStr(wOPTBL(0)("CF010_SND_TEL2"))
                If ITZ99Z.p_strSysEnv = "G" Then
                    ' With DUMMY defaults the protocol is set to index 1 in environment G rather
                    ' than taken from the row, and the combo's Enabled state is left unchanged.
                    cbo_PRT_NO.SelectedIndex = 1
                End If
            End If
        End If

        cbo_RCV_KBN.Focus()

    End Sub

#End Region

#Region " ボタンクリックイベント "

    ''' <summary>
    ''' ツールバーのボタンクリックを制御します
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">ItemClickイベントパラメータ</param>
    ''' <remarks></remarks>
    ''' <hisitory>
    ''' </hisitory>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Dim ctlTool As Control

        ' One handler serves two toolbars: the exit toolbar closes the form at once, the main
        ' toolbar falls through to the button dispatch below, and any other sender is ignored.
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
                Exit Sub
            Case "ctlToolBar"
                ' 処理なし
            Case Else
                Exit Sub
        End Select

        ' Buttons are identified by their position on the toolbar, so reordering them changes
        ' which action runs.
        Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                ' 「リセット」ボタン
            Case 0
                LP_InitForm()

                ' 「保存」ボタン
            Case 1
                ' Validation in save mode (True) lets the protocol stay unselected when both KBN
                ' combos are at index 1.
                If LP_DataCheckProc(True) = False Then Exit Sub

                ' The settings are written only on a Yes answer, after which the form closes; on
                ' any other answer the entries stay on screen unsaved.
                If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を設定ファイルに保存します。宜しいですか", Me.Text) = vbYes Then
                    '情報を設定します
                    LP_DataSaveProc()
                    Me.Close()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Writes the screen values into the CFTRN row for the current vendor and chain code, appends a
    ''' row if none matches, and creates the table with its eleven columns (string-typed, as
    ''' Columns.Add by name gives) when it was never loaded, then persists it with PutConfFile. Its
    ''' only return is True, and both callers ignore it.
    ''' </summary>
    Private Function LP_DataSaveProc() As Boolean

        Dim wOPTBL As DataTable
        Dim intRow As Integer
        Dim blnFlg As Boolean = False
        Dim wNR As DataRow

        With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
            ' The bound is intXML, not Rows.Count; at -1 the loop runs no times, so a table that
            ' was never loaded is not indexed here. Only the first row matching both codes is
            ' updated.
            For intRow = 0 To intXML - 1
                If .Rows(intRow).Item("CF010_TRI_CD") <> ITZ99Z.p_strVenderCD Or _
                   .Rows(intRow).Item("CF010_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    Continue For
                Else
                    ' KBN values are saved as index minus one (index 2 becomes 1), the inverse of
                    ' the +1 in LP_InitForm; PRT_NO is saved unchanged.
                    .Rows(intRow).Item("CF010_RCV_KBN") = cbo_RCV_KBN.SelectedIndex - 1
                    .Rows(intRow).Item("CF010_RCV_KANA") = txt_RCV_KANA.Text
                    .Rows(intRow).Item("CF010_RCV_TEL1") = txt_RCV_TEL1.Text
                    .Rows(intRow).Item("CF010_RCV_TEL2") = txt_RCV_TEL2.Text
                    .Rows(intRow).Item("CF010_SND_KBN") = cbo_SND_KBN.SelectedIndex - 1
                    .Rows(intRow).Item("CF010_SND_KANA") = txt_SND_KANA.Text
                    .Rows(intRow).Item("CF010_SND_TEL1") = txt_SND_TEL1.Text
                    .Rows(intRow).Item("CF010_SND_TEL2") = txt_SND_TEL2.Text
                    .Rows(intRow).Item("CF010_PRT_NO") = cbo_PRT_NO.SelectedIndex
                    blnFlg = True
                    Exit For
                End If
            Next
        End With

        ' intXML is -1 only when CFTRN was not read at load time, so the table is added to the
        ' shared DataSet with the same columns LP_InitForm reads.
        If intXML = -1 Then
            wOPTBL = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(c_XmlNM)

            wOPTBL.Columns.Add("CF010_TRI_CD")
            wOPTBL.Columns.Add("CF010_SYA_CD")
            wOPTBL.Columns.Add("CF010_RCV_KBN")
            wOPTBL.Columns.Add("CF010_RCV_KANA")
            wOPTBL.Columns.Add("CF010_RCV_TEL1")
            wOPTBL.Columns.Add("CF010_RCV_TEL2")
            wOPTBL.Columns.Add("CF010_SND_KBN")
            wOPTBL.Columns.Add("CF010_SND_KANA")
            wOPTBL.Columns.Add("CF010_SND_TEL1")
            wOPTBL.Columns.Add("CF010_SND_TEL2")
            wOPTBL.Columns.Add("CF010_PRT_NO")
        Else
            wOPTBL = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
        End If

        ' blnFlg stays False when no row matched, including the new-table case, so a row keyed by
        ' vendor and chain code is appended.
        If blnFlg = False Then
            wNR = wOPTBL.NewRow

            wNR("CF010_TRI_CD") = ITZ99Z.p_strVenderCD
            wNR("CF010_SYA_CD") = ITZ99Z.p_strChainCD
            wNR("CF010_RCV_KBN") = cbo_RCV_KBN.SelectedIndex - 1
            wNR("CF010_RCV_KANA") = txt_RCV_KANA.Text
            wNR("CF010_RCV_TEL1") = txt_RCV_TEL1.Text
            wNR("CF010_RCV_TEL2") = txt_RCV_TEL2.Text
            wNR("CF010_SND_KBN") = cbo_SND_KBN.SelectedIndex - 1
            wNR("CF010_SND_KANA") = txt_SND_KANA.Text
            wNR("CF010_SND_TEL1") = txt_SND_TEL1.Text
            wNR("CF010_SND_TEL2") = txt_SND_TEL2.Text
            wNR("CF010_PRT_NO") = cbo_PRT_NO.SelectedIndex

            wOPTBL.Rows.Add(wNR)
        End If

        ' After AcceptChanges marks the edits as committed, intXML is refreshed so a second save
        ' in the same session finds the row just added instead of appending a duplicate.
        wOPTBL.AcceptChanges()
        intXML = wOPTBL.Rows.Count

        ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)

        Return True

    End Function

    ''' <summary>
    ''' 入力内容チェックを行います
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LP_DataCheckProc(ByVal blnMode As Boolean) As Boolean
        ' Errors are collected in objErrCol, with each control carrying its message in Tag, and
        ' passed to SetCtlError in one call; the result is True only when nothing was collected.
        Dim objErrCol As New Collection
        Dim ctlObj As Control

        '現在発生しているエラーをすべてクリアします
        For Each ctlObj In grp_RCV.Controls
            ' Marks left by an earlier check are released first, so a field that has since been
            ' corrected no longer shows an error.
            If Mid(ctlObj.Name, 1, 3) = "txt" Or Mid(ctlObj.Name, 1, 3) = "cbo" Then ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlObj)
        Next
        For Each ctlObj In grp_SND.Controls
            If Mid(ctlObj.Name, 1, 3) = "txt" Or Mid(ctlObj.Name, 1, 3) = "cbo" Then ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlObj)
        Next
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_PRT_NO)

        '------------------------------------------------------------------------
        '   受信情報チェック
        '------------------------------------------------------------------------
        If cbo_RCV_KBN.SelectedIndex <= 0 Then
            cbo_RCV_KBN.Tag = "受信可否区分を選択して下さい"
            objErrCol.Add(cbo_RCV_KBN)
        End If

        ' Only index 2 makes the kana name and both phone numbers mandatory; index 1 needs no
        ' further receive input. The send check below follows the same rule.
        If cbo_RCV_KBN.SelectedIndex = 2 Then

            If ITZ99Z.p_ITZ09C.TextInputCheck(txt_RCV_KANA) = False Then
                txt_RCV_KANA.Tag = "受信側カナ名を入力して下さい"
                objErrCol.Add(txt_RCV_KANA)
            End If
            If ITZ99Z.p_ITZ09C.TextInputCheck(txt_RCV_TEL1) = False Then
                txt_RCV_TEL1.Tag = "受信ＡＰ電話番号を入力して下さい"
                objErrCol.Add(txt_RCV_TEL1)
            End If
            If ITZ99Z.p_ITZ09C.TextInputCheck(txt_RCV_TEL2) = False Then
                txt_RCV_TEL2.Tag = "受信代用ＡＰ電話番号を入力して下さい"
                objErrCol.Add(txt_RCV_TEL2)
            End If

        End If

        '------------------------------------------------------------------------
        '   送信情報チェック
        '------------------------------------------------------------------------
        If cbo_SND_KBN.SelectedIndex <= 0 Then
            cbo_SND_KBN.Tag = "送信可否区分を選択して下さい"
            objErrCol.Add(cbo_SND_KBN)
        End If

        If cbo_SND_KBN.SelectedIndex = 2 Then

            If ITZ99Z.p_ITZ09C.TextInputCheck(txt_SND_KANA) = False Then
                txt_SND_KANA.Tag = "送信側カナ名を入力して下さい"
                objErrCol.Add(txt_SND_KANA)
            End If
            If ITZ99Z.p_ITZ09C.TextInputCheck(txt_SND_TEL1) = False Then
                txt_SND_TEL1.Tag = "送信ＡＰ電話番号を入力して下さい"
                objErrCol.Add(txt_SND_TEL1)
            End If
            If ITZ99Z.p_ITZ09C.TextInputCheck(txt_SND_TEL2) = False Then
                txt_SND_TEL2.Tag = "送信代用ＡＰ電話番号を入力して下さい"
                objErrCol.Add(txt_SND_TEL2)
            End If

        End If
        ' The protocol may stay unselected only when saving from the toolbar (blnMode True) with
        ' both KBN combos at index 1. btnPRT passes False, so a protocol is always required before
        ' a protocol form opens.
        If blnMode = True And cbo_RCV_KBN.SelectedIndex = 1 And cbo_SND_KBN.SelectedIndex = 1 Then
        Else
            If cbo_PRT_NO.SelectedIndex <= 0 Then
                cbo_PRT_NO.Tag = "既定プロトコルを選択して下さい"
                objErrCol.Add(cbo_PRT_NO)
            End If
        End If

        ITZ99Z.p_ITZ09C.SetCtlError(objErrCol)

        If objErrCol.Count = 0 Then
            LP_DataCheckProc = True
        Else
            LP_DataCheckProc = False
        End If

    End Function

    ''' <summary>
    ''' Validates with blnMode False, then saves without asking or closing, then opens the protocol
    ''' form matching cbo_PRT_NO as a modal dialog that shares this form's ITZ99Z and ITF099.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPRT.Click
        Dim objFrm As Windows.Forms.Form

        If LP_DataCheckProc(False) = False Then Exit Sub

        'データを設定ファイルに登録します
        LP_DataSaveProc()

        ' Indexes 1 to 4 map to ClsITF011 to ClsITF014. Validation has already rejected index 0 or
        ' below, and any index outside 1 to 4 opens nothing and leaves objFrm Nothing.
        Select Case cbo_PRT_NO.SelectedIndex
            Case 1
                objFrm = New ClsITF011(ITZ99Z, ITF099)
                objFrm.ShowDialog()
            Case 2
                objFrm = New ClsITF012(ITZ99Z, ITF099)
                objFrm.ShowDialog()
            Case 3
                objFrm = New ClsITF013(ITZ99Z, ITF099)
                objFrm.ShowDialog()
            Case 4
                objFrm = New ClsITF014(ITZ99Z, ITF099)
                objFrm.ShowDialog()
        End Select

        ' The dialog is disposed once it returns, because a form shown with ShowDialog is not
        ' disposed when it closes.
        If Not objFrm Is Nothing Then
            objFrm.Dispose()
        End If

    End Sub
#End Region

    Private Sub ctlPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ctlPanel.Paint

    End Sub

    ''' <summary>
    ''' Selecting a protocol triggers nothing here; the choice is read only when saving or when
    ''' btnPRT is clicked.
    ''' </summary>
    Private Sub cbo_PRT_NO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_PRT_NO.SelectedIndexChanged

    End Sub
End Class

' Lets the user choose a send or receive file definition for the current chain and vendor and
' start a communication run for it. On load, the form reads its configuration, hides the toolbar
' and fills two buffers from the CFSNDRCV table: objBaf_S from rows with CF019_SR_KBN '1' and
' objBaf_R from rows with CF019_SR_KBN '2'. Each entry in a buffer is "FILE_ID:DATA_NM". The radio
' buttons swap which buffer the combo box shows. Start checks the input, passes the file ID and
' mode to ClsITB011.ControlProc and reports the result, and closing drops the loaded configuration
' and logs the end.
Imports ITBP
Public Class ClsITF060
    Inherits ITZP.ClsITZ013

#Region " 変数定義    "
    Public ITZ99Z As ITZP.ClsITZ99Z
    Public ITF099 As ITFP.ClsITF099

    ''' <summary>
    ''' Names both the configuration file loaded in LP_InitForm and the table queried there and
    ''' dropped in OnClosed.
    ''' </summary>
    Private c_XmlNM As String = "CFSNDRCV"
    ''' <summary>
    ''' btnStart_Click cuts the combo text at the first occurrence of this separator to recover the
    ''' file ID.
    ''' </summary>
    Private c_strSep As String = ":"

    ''' <summary>
    ''' Index 0 of each buffer holds a ten-space placeholder, and the data rows start at index 1.
    ''' </summary>
    Private objBaf_R() As Object
    Private objBaf_S() As Object

#End Region

#Region " コンストラクタ "
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼出しの後で初期化処理を追加してください。
        Dim blnDesignFlg As Boolean     'デザインフラグ
        ' blnDesignFlg is never assigned, so False is passed.
        ITZ99Z = New ITZP.ClsITZ99Z(blnDesignFlg)
    End Sub
    ''' <summary>
    ''' Used when the caller already holds the shared ITZ99Z and ITF099 instances, so this form uses
    ''' them instead of creating its own.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                ByRef paraITF099 As ClsITF099)

        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼出しの後で初期化処理を追加してください。
        ITZ99Z = paraITZ99Z             'ToolBOXから
        ITF099 = paraITF099
    End Sub
#End Region

#Region " フォームのイベント処理群 "

    ''' <summary>
    ''' SetFrmProp is applied only when the ITF06 configuration loads. The display setup, list
    ''' loading and start log run either way.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '---------------------
        '環境情報の呼込み
        '---------------------
        If Not ITZ99Z.p_ITZ09E.GetConfFile("ITFP", "ITF06") Then
            '処理ナシ
        Else
            With ITZ99Z.p_ITZ09E
                .SetFrmProp("CLSITF060", Me, .p_dsFuncConf.Tables("ITF06"))
            End With
        End If

        '画面表示状態の設定
        Call LP_SetDiplayStatus()

        Call LP_InitForm()
        '画面の表示
        Me.Refresh()

        '操作ログの書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                    ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                    ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    Private Sub LP_SetDiplayStatus()
        '---------------------
        'ツールバーの非表示
        '---------------------
        ctlToolBar.Visible = False
    End Sub

    Private Sub LP_InitForm()
        Dim i As Integer
        ' Each call resets both buffers to only the placeholder, so calling it again does not
        ' duplicate entries.
        ReDim objBaf_S(0)
        ReDim objBaf_R(0)
        objBaf_S(0) = New Object                'コンボボックス要素クラス生成
        objBaf_S(0) = "          "
        objBaf_R(0) = New Object                'コンボボックス要素クラス生成
        objBaf_R(0) = "          "

        cbo_File_ID.Items.Clear()
        '--設定ファイル読み込み
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", c_XmlNM) Then

            '-- 検索キー
            Dim strWhereSign As String
            Dim strWhere As String

            Dim drs As DataRow()

            ' The chain, vendor and CF019_PRT_NO '1' filter is shared by the send and receive
            ' queries. Only the CF019_SR_KBN clause differs between them.
            strWhereSign = String.Empty
            strWhereSign = strWhereSign & "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            strWhereSign = strWhereSign & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' and "
            strWhereSign = strWhereSign & "CF019_PRT_NO = '1'"

            strWhere = strWhereSign
            strWhere = strWhere & " and CF019_SR_KBN = '1'"
            ' Rows come back sorted by file ID, and that order is the order shown in the combo
            ' box.
            drs = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select(strWhere, "CF019_FILE_ID ASC")

            ' Row i goes to index i+1, so three rows grow the buffer to indices 0 to 3. No rows
            ' gives an upper bound of -1, so the loop is skipped and only the placeholder remains.
            For i = drs.GetLowerBound(0) To drs.GetUpperBound(0)
                ReDim Preserve objBaf_S(i + 1)
                objBaf_S(i + 1) = New Object                'コンボボックス要素クラス生成
                objBaf_S(i + 1) = drs(i).Item("CF019_FILE_ID")
                objBaf_S(i + 1) &= c_strSep
                objBaf_S(i + 1) &= drs(i).Item("CF019_DATA_NM")
                ' Until a radio button changes, the combo box holds send and receive rows together
                ' and has no placeholder.
                cbo_File_ID.Items.Add(objBaf_S(i + 1))
            Next


            strWhere = strWhereSign
            strWhere = strWhere & " and CF019_SR_KBN = '2'"
            drs = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select(strWhere, "CF019_FILE_ID ASC")
            For i = drs.GetLowerBound(0) To drs.GetUpperBound(0)
                ReDim Preserve objBaf_R(i + 1)
                objBaf_R(i + 1) = New Object                'コンボボックス要素クラス生成
                objBaf_R(i + 1) = drs(i).Item("CF019_FILE_ID")
                objBaf_R(i + 1) &= c_strSep
                objBaf_R(i + 1) &= drs(i).Item("CF019_DATA_NM")
                cbo_File_ID.Items.Add(objBaf_R(i + 1))
            Next
        End If
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '---------------------
        '環境情報の削除
        '---------------------
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF06")
        ' Removes the CFSNDRCV data that LP_InitForm loaded.
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)
        '
        '操作ログの書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                    ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                    ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        Dim int As Integer

        int = ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        ' Only the first toolbar button closes the form. Other buttons do nothing.
        If int = 0 Then
            Me.Close()
        Else
        End If
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        '入力項目チェック
        If LPblnDataCheck() = False Then Exit Sub

        ' The form stays disabled and shows the wait cursor while ControlProc runs.
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False


        Dim idx As Integer
        Dim strFileID As String
        Dim strProcMode As String

        ' For example, "A01:Orders" gives an index of 3 and the file ID "A01".
        strFileID = cbo_File_ID.Text
        idx = strFileID.IndexOf(c_strSep)
        strFileID = strFileID.Substring(0, idx)

        If rdo_RCV.Checked Then
            strProcMode = "RCV"
        Else
            strProcMode = "SND"
        End If

        Dim ITB As ITBP.ClsITB011
        ITB = New ITBP.ClsITB011(ITZ99Z)
        ITB.ITB099.strFileID = strFileID
        ITB.ITB099.strProcMode = strProcMode
        ITB.ITB099.strReRunMode = ""

        ' A True result shows the completion message. Anything else shows the text chosen by
        ' LPstrErr_Msg.
        If ITB.ControlProc = True Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(ITZP.ClsITZ09C.EnumMSG.INF093, "通信完了しました。", Me.Text)
        Else
            ITZ99Z.p_ITZ09C.ShowMsgBox(ITZP.ClsITZ09C.EnumMSG.ERR091, LPstrErr_Msg(ITB.ITB099.strProcMode), Me.Text)
        End If
        Me.Cursor = Cursors.Default
        Me.Enabled = True
        ITB = Nothing

        ' Reloads the ITFP configuration after the run.
        ITZ99Z.p_ITZ09E.GetConfFile("ITFP")

    End Sub

    ''' <summary>
    ''' Reads CMH_CMP_CD from the ITCCMH row for this chain, vendor and send/receive class whose
    ''' CMH_ADD_DT equals the latest date for the chain and vendor. If that code is "2011", it
    ''' returns the no-received-data message; otherwise it returns the general communication error.
    ''' </summary>
    Public Function LPstrErr_Msg(ByVal strProcMode As String) As String

        Dim strSR_KBN As String
        Dim strSQL As String
        Dim strCmpCD As String
        ' SND maps to "2", and any other mode maps to "1".
        strSR_KBN = IIf(strProcMode = "SND", "2", "1")
        strSQL = "SELECT ITCCMH.CMH_CMP_CD FROM ITCCMH "
        ' Single quotes in the codes are doubled before they are placed in the SQL string.
        strSQL = strSQL & " WHERE ITCCMH.CMH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_SR_KBN = '" & strSR_KBN & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_ADD_DT = "
        ' The subquery takes the latest date over both classes. If the newest row belongs to the
        ' other class, no row matches, strCmpCD stays unset and the general error is returned.
        strSQL = strSQL & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & ")"
        If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL) Then
            If ITZ99Z.p_ITZ09D.p_oleRdr.Read() Then
                strCmpCD = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "CMH_CMP_CD")
            End If
        End If
        ITZ99Z.p_ITZ09D.p_oleRdr.Close()
        If strCmpCD = "2011" Then
            LPstrErr_Msg = "受信データがありません"
        Else
            LPstrErr_Msg = "通信エラーです。"
        End If
    End Function

    ''' <summary>
    ''' A missing radio choice shows its own message box and returns False at once. Combo errors are
    ''' gathered in colError, and SetCtlError highlights those controls.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean
        Dim colError As New Collection          '複数カラムのエラーを保持

        'エラーコントロールのリセット
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_File_ID)


        If rdo_RCV.Checked = False And rdo_SND.Checked = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(ITZP.ClsITZ09C.EnumMSG.ERR091, "送受信区分を指定して下さい", Me.Text)

            grp_KBN.Focus()
            LPblnDataCheck = False
            Exit Function
        End If

        ' Index 0 is the placeholder and -1 means nothing is selected, so both fail the check.
        If cbo_File_ID.SelectedIndex <= 0 Then
            cbo_File_ID.Tag = "ファイルIDを指定して下さい"
            colError.Add(cbo_File_ID)
        End If
        'エラーが発生した場合にエラーコントロールを反転表示する
        ITZ99Z.p_ITZ09C.SetCtlError(colError)
        If colError.Count = 0 Then
            LPblnDataCheck = True
        Else
            LPblnDataCheck = False
        End If

    End Function


    ''' <summary>
    ''' Switching the selection fires this handler for both radio buttons. The last call leaves the
    ''' buffer that matches the checked button, copied through Clone.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdo_RCV.CheckedChanged, rdo_SND.CheckedChanged
        cbo_File_ID.Items.Clear()
        If rdo_RCV.Checked Then
            cbo_File_ID.Items.AddRange(objBaf_R.Clone)
        Else
            cbo_File_ID.Items.AddRange(objBaf_S.Clone)
        End If
    End Sub


#End Region


End Class

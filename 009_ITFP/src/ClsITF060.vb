''' <summary>
''' Class    : ITFP.ClsITF060
''' 
''' <para>Summary  : 通信起動フォーム</para>
''' </summary>
Public Class ClsITF060

    ''' <summary>
    ''' Shared context object: the default constructor creates its own, while the second constructor
    ''' takes the caller's. It supplies the chain and vendor codes, config loading, database access,
    ''' message boxes and the operation log used throughout this form.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Only the second constructor assigns this; after the default constructor it stays Nothing.
    ''' </summary>
    Public ITF099 As ClsITF099

    ' 変更確認用
    Private c_XmlNM As String = "CFSNDRCV" 'コンフィグファイル
    ''' <summary>
    ''' Joins the file ID and data name into each dropdown entry ("ID:name"), and btnStart_Click
    ''' splits on it again to recover the ID.
    ''' </summary>
    Private c_strSep As String = ":" '区切文字（半角）
    ''' <summary>
    ''' Receive-side dropdown entries; index 0 is a blank padding entry, so real entries start at
    ''' index 1.
    ''' </summary>
    Private objBaf_R() As Object
    ''' <summary>
    ''' Send-side dropdown entries, laid out like objBaf_R with the blank padding entry at index 0.
    ''' </summary>
    Private objBaf_S() As Object

    '----------------------------------------------------------------------------------------------------------------------
    ' <メソッド名>　コンストラクタ　－初期処理－
    ' <機能>　データ取得
    ' <戻り値>　なし
    '----------------------------------------------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' This instance is built here with False rather than taken from a caller.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    ' <メソッド名>　コンストラクタ 
    ' <機能>　データ取得
    ' <戻り値>　なし
    '----------------------------------------------------------------------------------------------------------------------
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        ' Same setup as the default constructor, but the context is shared with the caller instead
        ' of created.
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.ITZ99Z = paraITZ99Z
        Me.ITF099 = paraITF099
    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    ' <メソッド名>　処理開始　－フォームロード－ 
    ' <機能>　コントロールの値を設定する。　
    ' <戻り値>　なし
    ' <機能説明>　　画面状態設定処理を呼び出す。
    '　　　　　　画面初期化処理を呼び出す。
    '----------------------------------------------------------------------------------------------------------------------
    Protected Overloads Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' 初期処理

        ' コンフィグファイル読込
        If ITZ99Z.p_ITZ09E.GetConfFile("ITFP", "ITF06") = True Then
            ' Form properties from the ITF06 section are applied only when the config file loaded.
            With ITZ99Z.p_ITZ09E
                .SetFrmProp("CLSITF060", Me, .p_dsFuncConf.Tables("ITF06"))
            End With
        End If

        ' The toolbar is hidden before the dropdown and buffers are filled.
        LP_SetDiplayStatus()
        LP_InitForm()

        Me.Refresh()

        ' Writes the start entry of the operation log; OnClosed writes the matching end entry.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    ' <メソッド名>　LP_SetDiplayStatus　－画面状態設定－
    ' <機能>　画面状態を設定する
    ' <戻り値>　なし
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub LP_SetDiplayStatus()
        ' Only ctlToolBar is hidden; exit is handled through ctlToolBar_Exit.
        ctlToolBar.Visible = False
    End Sub


    '----------------------------------------------------------------------------------------------------------------------
    ' <メソッド名>　初期データ設定処理
    ' <機能>　初期データを設定する。　
    ' <戻り値>　なし
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub LP_InitForm()

        'bufファイル情報取得
        ReDim objBaf_S(0)
        ' Resetting both buffers to a single blank entry keeps repeated loads from piling up old
        ' entries. It also keeps index 0 reserved for the blank choice that LPblnDataCheck
        ' rejects.
        ReDim objBaf_R(0)
        objBaf_S(0) = New Object
        objBaf_S(0) = "          "
        objBaf_R(0) = New Object
        objBaf_R(0) = "          "

        ' When the config cannot be loaded, the dropdown stays empty and both buffers hold only
        ' their blank entry.
        cbo_File_ID.Items.Clear()
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", c_XmlNM) = True Then
            Dim strSelWhere As String
            Dim Row() As DataRow
            Dim i As Integer
            Dim strAnd As String
            Dim lngLoopMin As Integer
            Dim lngLoopMax As Integer

            '情報取得
            strSelWhere = String.Empty
            ' The filter is built from the chain code, the vendor code and PRT_NO '1', all joined
            ' with "and".
            strSelWhere = strSelWhere + "CF019_SYA_CD = '" + ITZ99Z.p_strChainCD + "' and "
            strSelWhere = strSelWhere + "CF019_TRI_CD = '" + ITZ99Z.p_strVenderCD + "' and "
            strSelWhere = strSelWhere + "CF019_PRT_NO = '1'"
            ' Rows with SR_KBN '1' fill the send buffer objBaf_S; the later '2' query fills
            ' objBaf_R.
            strAnd = " and CF019_SR_KBN = '1'"

            'すべての行を選択する
            Row = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select(strSelWhere & strAnd, "CF019_FILE_ID ASC")

            ' An empty Select result gives bounds 0 and -1, so the loop body never runs.
            With Row
                '下限の取得
                lngLoopMin = .GetLowerBound(0)
                '上限の取得
                lngLoopMax = .GetUpperBound(0)
                ' Row i lands at buffer index i+1, behind the blank entry: three rows (i = 0..2)
                ' fill indexes 1..3.
                For i = lngLoopMin To lngLoopMax
                    ' The buffer grows by one slot per row; Preserve keeps the blank entry and
                    ' earlier rows.
                    ReDim Preserve objBaf_S(i + 1)
                    objBaf_S(i + 1) = New Object
                    'ファイルID保持
                    objBaf_S(i + 1) = Row(i).Item("CF019_FILE_ID")
                    objBaf_S(i + 1) &= c_strSep
                    objBaf_S(i + 1) &= Row(i).Item("CF019_DATA_NM")
                    ' The initial list holds send entries followed by receive entries, with no
                    ' blank entry. A radio change later rebuilds it from one buffer only.
                    cbo_File_ID.Items.Add(objBaf_S(i + 1))
                Next i
            End With

            ' The same base filter is reused; only the SR_KBN condition changes.
            strAnd = " and CF019_SR_KBN = '2'"

            'すべての行を選択する
            Row = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select(strSelWhere & strAnd, "CF019_FILE_ID ASC")

            With Row
                '下限の取得
                lngLoopMin = .GetLowerBound(0)
                '上限の取得
                lngLoopMax = .GetUpperBound(0)
                For i = lngLoopMin To lngLoopMax
                    ReDim Preserve objBaf_R(i + 1)
                    objBaf_R(i + 1) = New Object
                    'ファイルID保持
                    objBaf_R(i + 1) = Row(i).Item("CF019_FILE_ID")
                    objBaf_R(i + 1) &= c_strSep
                    objBaf_R(i + 1) &= Row(i).Item("CF019_DATA_NM")
                    ' Receive entries are appended after the send entries already in the dropdown.
                    cbo_File_ID.Items.Add(objBaf_R(i + 1))
                Next i
            End With
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    ' <メソッド名>　ClsITF060_Closing　－フォーム終了前処理－ 
    ' <戻り値>　なし
    '----------------------------------------------------------------------------------------------------------------------
    Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    ' <メソッド名>　ClsITF060_Closed　－終了処理－ 
    ' <戻り値>　なし
    ' <機能説明>　　フォームに関連するコンフィグデータを解放する
    '----------------------------------------------------------------------------------------------------------------------
    Protected Overloads Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'フォーム破棄
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF06")
        ' Releases both config sets loaded by this form: ITF06 in OnLoad and CFSNDRCV in
        ' LP_InitForm.
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        ' End entry of the operation log, pairing with the start entry written in OnLoad.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    ' <メソッド名>　処理終了（ctlToolBar_ButtonClick）　－ボタンクリックイベント－
    ' <機能>　クリックされたボタンに応じて処理を振り分ける。
    ' <戻り値>　なし
    ' <機能説明>　　クリックされたボタンのインデックスを取得し、処理を振り分ける
    ' <備考> 　　　　0:終了ボタン
    '　　　　　　　ボタンの追加に従って処理を追加する
    '----------------------------------------------------------------------------------------------------------------------
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        ' IndexOf returns -1 for a button not in the collection, and that matches no case.
        Dim intIndex As Integer = Me.ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        ' Only index 0 (exit) is handled; other buttons do nothing.
        Select Case intIndex
            Case 0      ' 終了ボタン
                Me.Close()
        End Select
    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    ' <メソッド名>　btnStart_Click　－通信開始処理－
    ' <機能>　通信処理を呼び出す
    ' <戻り値>　なし
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click

        Dim blnExeRet As Boolean
        Dim objInf As ITBP.ClsITB011
        Dim strProcMode As String
        Dim strFile_ID As String
        Dim strOut As String

        ' Validation runs before the cursor or the form state is touched, so an early exit needs
        ' no restore.
        If LPblnDataCheck() = False Then
            Exit Sub
        End If

        ' The form is disabled during the blocking ControlProc call and re-enabled after the
        ' result message is shown.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Enabled = False

        strOut = cbo_File_ID.Text
        ' Keeps the text before the first separator: "A01:Sales" gives "A01".
        strFile_ID = strOut.Substring(0, strOut.IndexOf(c_strSep))

        ' LPblnDataCheck has already ensured one of the two radio buttons is checked.
        If rdo_RCV.Checked = True Then
            strProcMode = "RCV"
        Else
            strProcMode = "SND"
        End If

        ' The transfer object shares this form's context. Its ITB099 settings must be set before
        ' ControlProc runs, and the rerun mode is passed as empty.
        objInf = New ITBP.ClsITB011(ITZ99Z)
        objInf.ITB099.strFileID = strFile_ID
        objInf.ITB099.strProcMode = strProcMode
        objInf.ITB099.strReRunMode = ""
        ' The True/False result alone selects the completion or error message.
        blnExeRet = objInf.ControlProc()

        If blnExeRet = True Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "通信完了しました。", Me.Text)
        Else
            ' The error text is looked up using the mode read back from objInf after the run.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, LPstrErr_Msg(objInf.ITB099.strProcMode), Me.Text)
        End If
        '
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Restores input, which was disabled before the transfer started.
        Me.Enabled = True
        '
        objInf = Nothing

        'コンフィグファイル取得
        If ITZ99Z.p_ITZ09E.GetConfFile("ITFP") = False Then
            'エラーの場合でも処理は継続
        End If
    End Sub

    '********************************************************************************
    '*  機能    エラーメッセージ（TBLより取得）
    '*  概要    エラーメッセージ取得
    '*  返却　　エラーメッセージ
    '********************************************************************************
    Public Function LPstrErr_Msg(ByVal strProcMode As String) As String

        ' Holds the code read from the latest ITCCMH row; it is left unset when no row is found.
        Dim strERR_Msg As String
        Dim strSQL As String
        Dim strSR_KBN As String
        Dim strCMP_CD As String
        ' Single quotes are doubled before the value goes into an SQL string literal, e.g. O'K
        ' becomes O''K.
        Dim strChainCD As String = Replace(ITZ99Z.p_strChainCD, "'", "''")
        Dim strVenderCD As String = Replace(ITZ99Z.p_strVenderCD, "'", "''")

        ' "SND" maps to SR_KBN "2"; any other mode maps to "1".
        strSR_KBN = IIf(strProcMode = "SND", "2", "1")
        strSQL = "SELECT ITCCMH.CMH_CMP_CD FROM ITCCMH "
        strSQL = strSQL & " WHERE ITCCMH.CMH_SYA_CD = '" & strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & strVenderCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_SR_KBN = '" & strSR_KBN & "'" & vbCrLf
        ' The subquery takes the latest CMH_ADD_DT for the chain and vendor over both SR_KBN
        ' values. If that latest row has the other SR_KBN, the outer query returns nothing.
        strSQL = strSQL & " AND ITCCMH.CMH_ADD_DT = "
        strSQL = strSQL & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & strChainCD & "'"
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & strVenderCD & "')"


        ' Only the first row is read.
        If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL) = True Then
            If ITZ99Z.p_ITZ09D.p_oleRdr.Read = True Then
                strCMP_CD = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "CMH_CMP_CD")
            End If
        End If

        ' The shared reader is closed whether or not a row was read.
        ITZ99Z.p_ITZ09D.p_oleRdr.Close()

        ' The code "2011" selects the no-received-data message. Any other code, or no row at all,
        ' gives the generic communication error.
        If strCMP_CD = "2011" Then
            strERR_Msg = "受信データがありません"
        Else
            strERR_Msg = "通信エラーです。"
        End If

        Return strERR_Msg

    End Function


    '-------------------------------------------------------------------------------
    ' チェック処理
    '-------------------------------------------------------------------------------
    Private Function LPblnDataCheck() As Boolean

        ' Collects the controls in error so SetCtlError can mark them all at once.
        Dim colErrCtl As New Collection     'エラーコントロールコレクション
        'エラー情報解除
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_File_ID)

        ' A missing send/receive choice is reported at once and returns before the file check
        ' runs.
        If rdo_RCV.Checked = False And rdo_SND.Checked = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "送受信区分を指定して下さい", Me.Text)
            grp_KBN.Focus()
            Return False
        End If

        ' Rejects both -1 (nothing selected) and 0, the blank padding entry that leads the list
        ' after a radio change.
        If cbo_File_ID.SelectedIndex <= 0 Then

            ' The message is stored in Tag before the control is passed to SetCtlError.
            cbo_File_ID.Tag = CStr("ファイルIDを指定して下さい")
            colErrCtl.Add(cbo_File_ID)

        End If

        '警告／エラー状態設定
        ITZ99Z.p_ITZ09C.SetCtlError(colErrCtl)

        ' Any collected control makes the check fail.
        If 0 < colErrCtl.Count Then
            Return False
        End If
        Return True

    End Function

    '----------------------------------------------------------------------------------------------------------------------
    ' <メソッド名>　RadioButton_CheckedChanged　－送受信区分変更イベント－
    ' <機能>　選択された送受信区分に応じて、プルダウンの内容を制御する
    ' <戻り値>　なし
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdo_RCV.CheckedChanged, rdo_SND.CheckedChanged
        ' Fires for both buttons on a single switch, so the list is rebuilt twice with the same
        ' result.
        cbo_File_ID.Items.Clear()

        If rdo_RCV.Checked = True Then
            ' Adds a copy of the buffer array, blank entry first, so the dropdown shows only the
            ' chosen direction.
            cbo_File_ID.Items.AddRange(CType(objBaf_R.Clone, Object()))
        Else
            cbo_File_ID.Items.AddRange(CType(objBaf_S.Clone, Object()))
        End If
    End Sub

End Class

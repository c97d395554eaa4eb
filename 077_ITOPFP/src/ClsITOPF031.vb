' Sends one closing date's billing data from ITTSKH for the current chain and vendor, with a
' re-send mode for dates already sent. The closing-date combo lists unsent dates (SKH_SKS_DT
' null), or already-sent dates when the re-send box is checked. The send button first counts
' matching rows and asks for confirmation, then loads those rows into dsTemp, may convert slip
' kind codes, makes amounts non-negative and hands dsTemp to ClsITOPF032, which writes the file.
' After a successful write, the file is read again to store its record count on the newest ITCCMH
' header, and a proof list can be printed through ClsITOPF042 and ClsITOPF041. dsTemp, datEnd and
' the combo and checkbox values carry state between these steps, so each step depends on the one
' before it.
Imports ITZP.ClsITZ99Z
Imports System.Text

Public Class ClsITOPF031

    ''' <summary>
    ''' Shared services for config, messages, history and the ITZ09 helpers; the default constructor
    ''' creates its own, the other constructors take the caller's.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Supplies the data access (p_ITZ09D) and the combo loader (p_ITZ09G); only the third
    ''' constructor sets it, and OnLoad reaches it through LPblnSetcboDate, so that constructor is
    ''' the one that lets the form load.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    Private Const MyClsID As String = "ITOPF"           'クラスＩＤ
    Private Const MyClsSubID As String = "ITOPF03"          'クラスサブＩＤ
    ''' <summary>
    ''' Rebuilt by LP_DataCheckProc with the same filter as its count query.
    ''' </summary>
    Private strSQLWhere As String = ""
    ''' <summary>
    ''' Rows of the chosen closing date, built by LP_CreateDataSet, edited in memory by the
    ''' conversion steps and handed to ClsITOPF032 as its input.
    ''' </summary>
    Public dsTemp As DataSet            'データセット
    Public dsTempProof As DataSet       'リスト出力用データセット
    Private datSyori As String  '処理日
    ''' <summary>
    ''' Copied from ClsITOPF032 after a successful file write.
    ''' </summary>
    Private datEnd As String    '終了時刻

    Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim dummybln As Boolean
        ' Builds a private ClsITZ99Z; the Boolean it receives is not read afterwards.
        ITZ99Z = New ITZP.ClsITZ99Z(dummybln)
    End Sub

    'オーバーロードされたコンストラクタ
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
    End Sub

    'オーバーロードされたコンストラクタ
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByVal paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

#Region " フォームイベント処理 "
    '-----------------------------------------------------------------------------------
    ' フォームの初期処理
    '-----------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        '--- コンフィグファイルからのフォームの初期値設定
        If ITZ99Z.p_ITZ09E.GetConfFile(MyClsID, MyClsSubID) = True Then
            ' Applies per-form property values from the configuration table named by MyClsSubID,
            ' only when that configuration could be loaded.
            ITZ99Z.p_ITZ09E.SetFrmProp("ClsITOPF031", Me, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(MyClsSubID))
        End If

        ' Fills the closing-date combo before the layout and error reset, so the form opens
        ' showing unsent dates, because the re-send box starts unchecked.
        Call LPblnSetcboDate()
        'ボタンの制御などレイアウト設定
        Call LP_SetDisplayStatus()
        Call LP_InitForm()
        Call Refresh()

        ' Logs the form start to the operation history; OnClosed writes the matching end entry.
        ' Because MyBase.OnLoad is not called, Load event subscribers are not raised.
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "開始")
    End Sub

    ''' <summary>
    ''' Left empty and not calling the base, so Closing subscribers are not raised and closing is
    ''' never cancelled here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Drops the configuration loaded in OnLoad, using the same class ID pair.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ''----------------------
        '' コンフィグファイルの破棄
        ''----------------------
        Call ITZ99Z.p_ITZ09E.DropConfData(MyClsID, MyClsSubID)

        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")
    End Sub

    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        Dim intCnt As Integer
        ' The exit toolbar has one action: the button at index 0 closes the form, and any other
        ' index does nothing.
        intCnt = ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        Select Case intCnt
            Case 0
                Call Me.Close()
        End Select
    End Sub
    Private Sub LP_SetDisplayStatus()
        ' Hides the general toolbar; only ctlToolBar_Exit stays in use.
        ctlToolBar.Visible = False
    End Sub
    Private Sub LP_InitForm()

        ''---エラーコントロールの初期化
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)
    End Sub
#End Region

#Region " 送信処理 "
    ''' <summary>
    ''' Runs the whole send and stops at the first failed step: empty date, no matching rows, a "No"
    ''' answer, a failed conversion, a config lookup failure or a failed file write. Each stop after
    ''' the cursor changes puts the cursor back first.
    ''' </summary>
    Private Sub btnSoushin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoushin.Click
        Dim strKey As String '処理キー
        Dim objITOPF032 As ClsITOPF032

        ' Controls carrying a message in Tag, handed to SetCtlError so the error is shown on them.
        Dim colErrorCtl As New Collection '---エラーコントロール配列

        '---エラーコントロールの初期化
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

        ''---締年月未入力チェック
        If Trim(cboSyoriDate.Text) = String.Empty Then
            ''締年月未入力の場合エラーメッセージを表示

            cboSyoriDate.Tag = "締年月日を指定して下さい"
            ' The message goes into Tag before the control is added, because SetCtlError is given
            ' the collection of tagged controls.
            colErrorCtl.Add(cboSyoriDate)

            ''エラーコントロールをセット
            ITZ99Z.p_ITZ09C.SetCtlError(colErrorCtl)
            Exit Sub
        End If

        ''基本データチェック
        If Not LP_DataCheckProc() Then Exit Sub

        ' The two dialogs differ only in wording; in both, "No" ends the send before any data is
        ' loaded.
        If chkSaiSoushin.Checked Then
            ' 再送信チェックありの場合、問い合わせメッセージを変更
            If MessageBox.Show("・以前に送信した請求データを、再度送信します" + vbNewLine + vbNewLine + _
                "上記内容でよろしければ、「はい」ボタンを押して下さい。再送信処理を行います。" + vbNewLine + _
                "送信を中止する場合は、「いいえ」ボタンを押して下さい。", "請求データ送信確認", _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        Else
            If MessageBox.Show("・送信対象請求データの締年月日は『" + cboSyoriDate.Text + "』で間違いありませんか？" + vbNewLine + _
                "・送信対象請求データは、EDI・EDI外の両方を作成していますか？" + vbNewLine + _
                "・請求データ作成後、請求予定確認リスト等により請求内容を確認済みですか？" + vbNewLine + vbNewLine + _
                "※一度送信された締年月日の請求データは、再作成することが出来ませんので、ご注意下さい。" + vbNewLine + _
                vbNewLine + "上記内容でよろしければ、「はい」ボタンを押して下さい。送信処理を行います。" + vbNewLine + _
                "送信を中止する場合は、「いいえ」ボタンを押して下さい。", "請求データ送信確認", _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        '砂時計
        Me.Cursor = Cursors.WaitCursor

        '出荷報告対象のレコードセット作成
        LP_CreateDataSet()
        ' データコンバート（ CDセンター以外で、 2017年1月20日締以降の場合）
        ' 伝票区分コードを変換し、金額のマイナス符号を調整する
        If Not (ITZ99Z.p_strChainCD = "10001" AndAlso cboSyoriDate.Text.Replace("/", "") >= "20170120" AndAlso Not DenKbnCodeConvert()) AndAlso _
            seiKinSignPlus() Then
            '出荷報告データ作成

            objITOPF032 = New ClsITOPF032(ITZ99Z, ITO99Z)

            '出荷報告対象レコードセットをオブジェクトに持たせる
            objITOPF032.dsTemp = Me.dsTemp

            ''-----ITCVPARAファイル設定
            objITOPF032.strFileID = "TSKFMT"
            ' File ID and format that LP_GetConfigInfo uses to look up the output settings, so
            ' they must be set before that call.
            objITOPF032.strFormat = "FIXED"

            If chkSaiSoushin.Checked Then
                ' "R" sets rerun mode for the writer; an empty string means a first send.
                objITOPF032.strReRunMode = "R"
            Else
                objITOPF032.strReRunMode = String.Empty
            End If

            'ITCVPARAファイル取得
            If Not objITOPF032.LP_GetConfigInfo() Then
                ' The settings lookup failed, so no file is written and the database is left
                ' untouched.
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'ファイル作成処理実効
            Dim blnFileResult As Boolean = objITOPF032.ControlProc()

            'ファイル作成エラーがある場合、オブジェクト解放
            If Not blnFileResult Then
                objITOPF032 = Nothing
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' The count is read from the file strFileName names once the send has succeeded.
            Call LPblnUpdCMH(objITOPF032)

            ' The return value of LPblnUpdCMH is not checked, so this message appears even when
            ' the count update fails.
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "送信完了しました。", Me.Text)

            ' 請求リストの印刷チェックありの場合
            ' 請求リスト印刷
            datEnd = objITOPF032.datEnd
            ' The proof list reads back the same header rows through ITTSKH joined to ITTSHT on
            ' company, vendor, period, and registration timestamp.
            If chkProofList.Checked Then
                Dim strSQL As String
                Dim objITOPF041 As ClsITOPF041
                Dim objITOPF042 As ClsITOPF042
                Dim strFormCD As String = "RPTOPF001"
                ' 再送信時は処理時刻(締年月日を再設定)
                If Not chkSaiSoushin.Checked Then
                    ' On a first send, strKey is the timestamp the writer reports for this send;
                    ' in re-send mode strKey stays unset and the closing date filters the rows
                    ' instead.
                    strKey = objITOPF032.strN
                End If
                strSQL = "select * "
                strSQL = strSQL & "FROM ITTSKH LEFT JOIN ITTSHT ON ("
                strSQL = strSQL & " ITTSKH.SKH_SYA_CD = ITTSHT.SHT_SYA_CD) "
                strSQL = strSQL & " AND (ITTSKH.SKH_TRI_CD = ITTSHT.SHT_TRI_CD) "
                strSQL = strSQL & " AND (ITTSKH.SKH_KIKAN_ST = ITTSHT.SHT_KIKAN_ST) "
                strSQL = strSQL & " AND (ITTSKH.SKH_KIKAN_ED = ITTSHT.SHT_KIKAN_ED) "
                strSQL = strSQL & " AND (ITTSKH.SKH_ADD_DT = ITTSHT.SHT_ADD_DT) "
                strSQL = strSQL & " WHERE ITTSKH.SKH_DEL_F = 0 "

                ' Only sent rows are listed, so the query finds the rows just stamped by the
                ' writer.
                strSQL = strSQL & "  AND ITTSKH.SKH_SKS_DT IS NOT NULL " & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_TRI_CD = '" & LP_EscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_SYA_CD = '" & LP_EscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf

                ' ITZ09B(編集系チップ)を使用すると、検索時の時刻が日付型に合致する秒数へ丸められてしまうので、
                ' 再送信モード時は、締日付で検索
                If chkSaiSoushin.Checked Then
                    ' The closing date is stored as a number and formatted into the combo text.
                    ' For example, 20170120 becomes "2017/01/20", which matches the text the combo
                    ' shows.
                    strSQL = strSQL & " And FORMAT(ITTSKH.SKH_SIME_DT,'####/##/##') = '" & LP_EscSQL(cboSyoriDate.Text.Trim) & "'"
                Else
                    ' Matches the send timestamp as text down to the second, so strKey must use
                    ' the same yyyy/mm/dd hh:mm:ss layout.
                    strSQL = strSQL & " And FORMAT(ITTSKH.SKH_SKS_DT,'yyyy/mm/dd hh:mm:ss') = '" & LP_EscSQL(strKey) & "'"
                End If

                strSQL = strSQL & " order by ITTSKH.SKH_TRI_CD , ITTSKH.SKH_ADD_DT ,ITTSKH.SKH_KIKAN_ST,ITTSKH.SKH_KIKAN_ED, " & _
                                     "ITTSKH.SKH_SIME_DT , ITTSKH.SKH_MSE_CD ,ITTSKH.SKH_KEN_DT,ITTSKH.SKH_DEN_NO " & vbCrLf

                objITOPF042 = New ClsITOPF042(ITZ99Z, ITO99Z)
                Dim drcSysConf() As DataRow
                Dim strSchemaPath As String
                ' If the REPORT/RPTOPF001/SCHEMA entry is missing or null, strSchemaPath stays
                ' Nothing and is passed on like that.
                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strFormCD, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drcSysConf) Then
                    If Not IsDBNull(drcSysConf(0)("VALUE")) Then
                        Dim strSchema As String = CType(drcSysConf(0)("VALUE"), String)
                        strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchema)
                    End If
                End If
                objITOPF042.LPblnCreateDS(strSQL, strSchemaPath)
                ' Keeps the form disabled while the report prints, and enables it again after
                ' Dispose.
                Me.Enabled = False
                objITOPF041 = New ClsITOPF041(ITZ99Z, ITO99Z)
                objITOPF041.dsTemp = objITOPF042.dstemp
                objITOPF041.PrintReport()
                objITOPF041.Dispose()
                Me.Enabled = True
            End If

            objITOPF032 = Nothing

            '砂時計戻し
            Me.Cursor = Cursors.Default

            ' 再送信時は、締年月日を再設定(基本クラスで設定されても、再送信ファイルは作成しない。)
            If Not chkSaiSoushin.Checked Then
                ' After a first send, reloads the combo so the closing date just sent drops out of
                ' the unsent list; in re-send mode the list is left as it is.
                Call LPblnSetcboDate()
            End If
        End If
    End Sub

    '---------------------------------------------------------------------------
    ' Function   : LP_CreateDataSet
    ' Describe   : 出荷報告出力用ﾃﾞｰﾀｾｯﾄ作成
    ' Parameter   : 
    ' Rtn code    : Boolean
    '---------------------------------------------------------------------------
    Public Function LP_CreateDataSet() As Boolean
        ' Rebuilds dsTemp from scratch on each send, so edits made to rows on an earlier send do
        ' not carry over.
        Dim sqlSELECT As String  '=== SQL=SELECT文 ===

        '---データセットを破棄する
        dsTemp = Nothing
        '---データセットの生成
        dsTemp = New DataSet

        '=== SQL=SELECT文の組立 ===

        sqlSELECT = "SELECT * FROM ITTSKH " & vbCrLf
        ' Quoting goes through LP_EscSQL, so a code containing an apostrophe still gives valid
        ' SQL.
        sqlSELECT = sqlSELECT + " WHERE ITTSKH.SKH_SYA_CD = '" & LP_EscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        sqlSELECT = sqlSELECT + " And ITTSKH.SKH_TRI_CD = '" & LP_EscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        Dim strSyori As String
        strSyori = cboSyoriDate.Text

        ' Both branches filter on the closing date and the delete flag, and differ only in whether
        ' the send timestamp is set: already-sent rows for re-send, unsent rows otherwise.
        If chkSaiSoushin.Checked Then
            sqlSELECT = sqlSELECT + " AND FORMAT(ITTSKH.SKH_SIME_DT,'####/##/##') = '" & LP_EscSQL(strSyori) & "'" & vbCrLf
            sqlSELECT = sqlSELECT + " AND ITTSKH.SKH_SKS_DT IS NOT NULL " & vbCrLf
            sqlSELECT = sqlSELECT + " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
        Else
            sqlSELECT = sqlSELECT + " AND FORMAT(ITTSKH.SKH_SIME_DT,'####/##/##') = '" & LP_EscSQL(strSyori) & "'" & vbCrLf
            sqlSELECT = sqlSELECT + " AND ITTSKH.SKH_SKS_DT IS NULL " & vbCrLf
            sqlSELECT = sqlSELECT + " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
        End If

        '請求日毎に出力するため、請求日商品名毎にソート
        sqlSELECT = sqlSELECT + " order by ITTSKH.SKH_MSE_CD,ITTSKH.SKH_SIME_DT,ITTSKH.SKH_KIKAN_ST,ITTSKH.SKH_KIKAN_ED " & vbCrLf

        If sqlSELECT Is Nothing Then sqlSELECT = ""

        ' dsTemp is cleared before the fill, so later steps find rows only in the DataSet that
        ' OpenDataSet provides.
        dsTemp = Nothing
        Call ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTSKH", sqlSELECT)

    End Function

    '---------------------------------------------------------------------------
    ' Function   : LP_DataCheckProc
    ' Describe   : 基本データの入力チェック
    ' Parameter   : 
    ' Rtn code    : Boolean True:正常終了
    '               False:異常終了
    '---------------------------------------------------------------------------
    Private Function LP_DataCheckProc() As Boolean
        ' Counts rows with the same closing-date and sent-state filter that LP_CreateDataSet uses,
        ' so a send only goes ahead when that query will return something.
        Dim sqlSELECT As String   '=== SQL=SELECT文 ===
        '=== 制御情報の取得 ===
        strSQLWhere = ""
        '=== SQL=SELECT文の組立 ===
        sqlSELECT = "SELECT "
        sqlSELECT = sqlSELECT + " COUNT(*) " & vbCrLf
        sqlSELECT = sqlSELECT + " FROM  ITTSKH " & vbCrLf

        sqlSELECT = sqlSELECT + " WHERE ITTSKH.SKH_SYA_CD = '" & LP_EscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        sqlSELECT = sqlSELECT + " And ITTSKH.SKH_TRI_CD = '" & LP_EscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        sqlSELECT = sqlSELECT + " AND ITTSKH.SKH_DEL_F = 0 " & vbCrLf

        ' Stores the combo text in datSyori and uses it as the literal in both filters.
        datSyori = cboSyoriDate.Text

        If chkSaiSoushin.Checked Then
            sqlSELECT = sqlSELECT + " AND FORMAT(ITTSKH.SKH_SIME_DT,'####/##/##') = '" & LP_EscSQL(datSyori) & "'" & vbCrLf
            sqlSELECT = sqlSELECT + " AND ITTSKH.SKH_SKS_DT IS NOT NULL " & vbCrLf
            sqlSELECT = sqlSELECT + " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf

            strSQLWhere = strSQLWhere + " AND FORMAT(ITTSKH.SKH_SIME_DT,'####/##/##') = '" & LP_EscSQL(datSyori) & "'"
            strSQLWhere = strSQLWhere + " AND ITTSKH.SKH_SKS_DT IS NOT NULL " & vbCrLf
            strSQLWhere = strSQLWhere + " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
        Else
            sqlSELECT = sqlSELECT + " AND FORMAT(ITTSKH.SKH_SIME_DT,'####/##/##') = '" & LP_EscSQL(datSyori) & "'" & vbCrLf
            sqlSELECT = sqlSELECT + " AND ITTSKH.SKH_SKS_DT IS NULL " & vbCrLf
            sqlSELECT = sqlSELECT + " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf

            strSQLWhere = strSQLWhere + " AND FORMAT(ITTSKH.SKH_SIME_DT,'####/##/##') = '" & LP_EscSQL(datSyori) & "'"
            strSQLWhere = strSQLWhere + " AND ITTSKH.SKH_SKS_DT IS NULL " & vbCrLf
            strSQLWhere = strSQLWhere + " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
        End If

        Dim cmdDataChk As ITZP.ClsITZ09D
        cmdDataChk = ITO99Z.p_ITZ09D
        ' Three outcomes: the query fails to open (message 5), no row comes back (message 5), or
        ' the count is zero (message 10). Each one returns False, and btnSoushin_Click then stops.
        If cmdDataChk.OpenReader(cmdDataChk.p_oleRdr, sqlSELECT) = True Then
            If cmdDataChk.p_oleRdr.Read Then
                '該当データが存在しない
                If cmdDataChk.GetString(cmdDataChk.p_oleRdr, 0) = 0 Then

                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)

                    cmdDataChk.p_oleRdr.Close()
                    Return False
                End If
            Else
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)

                cmdDataChk.p_oleRdr.Close()
                Return False
            End If
        Else
            'RS中にエラーが発生した場合
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
            Return False
        End If

        ' Reached only when the count is not zero; closes the shared reader before returning True.
        cmdDataChk.p_oleRdr.Close()
        cmdDataChk = Nothing

        Return True

    End Function

    '---------------------------------------------------------------------------
    ' Function   : LP_CreateDataSetProof
    ' Describe   : 出荷報告対象の作成
    ' Parameter   : 
    ' Rtn code    : Boolean True:正常終了
    '---------------------------------------------------------------------------
    Private Function LP_CreateDataSetProof() As Boolean
        Dim strSchema As String
        Dim strSchemaPath As String
        Dim strFormCD As String = "RPTITC032"
        Dim drcSysConf() As DataRow     '---対象レコード

        '=== 制御情報の取得 ===
        Dim iLoop As Integer = 0
        strSchemaPath = String.Empty
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strFormCD, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drcSysConf) Then
            If Not IsDBNull(drcSysConf(0)("VALUE")) Then
                strSchema = CType(drcSysConf(0)("VALUE"), String)
                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchema)
            End If
        End If

        Dim drcNew As DataRow
        dsTempProof = New DataSet
        '---レポートXML定義ファイル取得
        dsTempProof.ReadXmlSchema(strSchemaPath)

        '---作成したデータをデータセットに突っ込む
        Dim drcSet() As DataRow
        drcSet = dsTemp.Tables(0).Select()
        Dim intFrom As Integer = drcSet.GetLowerBound(0)
        Dim intTo As Integer = drcSet.GetUpperBound(0)
        ' レコード数分、レポート用データセットにデータをセット
        For iLoop = intFrom To intTo
            drcNew = dsTempProof.Tables(0).NewRow
            drcNew.Item("RC032_DATA_KBN") = 0                                                                     'データ区分 固定で"0" 
            drcNew.Item("RC032_SHK_DT") = drcSet(iLoop).Item("DNH_SHK_DT")
            If Format(datEnd, "yyyy").Length < 4 Then
                drcNew.Item("RC032_SHS_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(datEnd, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))) & " " & Format(datEnd, "HH:mm:ss")
            Else
                drcNew.Item("RC032_SHS_DT") = datEnd.ToString
            End If
            dsTempProof.Tables(0).Rows.Add(drcNew)
        Next
        dsTempProof.Tables(0).AcceptChanges()

        Return True

    End Function

    ' SQL文字列リテラル用に単一引用符をエスケープする
    Private Function LP_EscSQL(ByVal strValue As String) As String
        ' Doubles every single quote, so O'Neil becomes O''Neil inside a quoted SQL literal.
        Return Replace(strValue, "'", "''")
    End Function

#End Region

#Region " コンボボックスセット "
    ''' <summary>
    ''' Lists distinct closing dates as yyyy/mm/dd, newest first. Re-send mode lists dates that have
    ''' a send timestamp; otherwise it lists dates that do not.
    ''' </summary>
    Private Sub LPblnSetcboDate()
        Dim strSQL As String

        Dim strCBO() As Object

        If chkSaiSoushin.Checked Then

            strSQL = " SELECT DISTINCT format(ITTSKH.SKH_SIME_DT,'####/##/##') " & vbCrLf
            strSQL = strSQL + " FROM ITTSKH " & vbCrLf
            strSQL = strSQL + " WHERE ITTSKH.SKH_SYA_CD = '" & LP_EscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
            strSQL = strSQL + " AND ITTSKH.SKH_TRI_CD = '" & LP_EscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
            strSQL = strSQL + " AND ITTSKH.SKH_SKS_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL + " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
            strSQL = strSQL + " ORDER BY format(ITTSKH.SKH_SIME_DT,'####/##/##') DESC "

            Call ITO99Z.p_ITZ09G.GetCboString(strCBO, 0, strSQL, True)

            ' When the query returns no dates, the combo keeps its previous items, so a mode
            ' switch can leave the other mode's dates in the list.
            If strCBO.GetLength(0) = 0 Then
            Else
                cboSyoriDate.Items.Clear()
                ' A copy of the array is added as items, so the combo does not share the array it
                ' came from.
                cboSyoriDate.Items.AddRange(DirectCast(strCBO.Clone(), Object()))
            End If

        Else

            strSQL = " SELECT DISTINCT format(ITTSKH.SKH_SIME_DT,'####/##/##') " & vbCrLf
            strSQL = strSQL + " FROM ITTSKH " & vbCrLf
            strSQL = strSQL + " WHERE ITTSKH.SKH_SYA_CD = '" & LP_EscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
            strSQL = strSQL + " AND ITTSKH.SKH_TRI_CD = '" & LP_EscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
            strSQL = strSQL + " AND ITTSKH.SKH_SKS_DT IS NULL " & vbCrLf
            strSQL = strSQL + " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
            strSQL = strSQL + " ORDER BY format(ITTSKH.SKH_SIME_DT,'####/##/##') DESC "

            Call ITO99Z.p_ITZ09G.GetCboString(strCBO, 0, strSQL, True)

            If strCBO.GetLength(0) = 0 Then
            Else
                cboSyoriDate.Items.Clear()
                cboSyoriDate.Items.AddRange(DirectCast(strCBO.Clone(), Object()))
            End If
        End If

    End Sub

    ' 再送信指示チェックボックス　クリック時
    Private Sub chkSaiSoushin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaiSoushin.CheckedChanged
        ' 締年月日の描画をやり直す
        LPblnSetcboDate()
        ' Clears any earlier error marker, because the date it referred to may no longer be
        ' listed.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)
    End Sub
#End Region

#Region " 請求レコード件数更新処理 "
    ''' <summary>
    ''' Counts the records in the file the writer produced and stores the count in CMH_SR_CNT.
    ''' Returns False when the file cannot be opened or the UPDATE fails.
    ''' </summary>
    Public Function LPblnUpdCMH(ByVal objITOPF032 As ClsITOPF032) As Boolean
        Dim strSQL As String
        Dim K As Integer
        Dim NewD As Integer
        Dim ClsParam As String  ' 分割文字
        Dim strFileCont As String = String.Empty    ' ファイル内容
        Dim astrFileCont(0) As String
        Dim sr As IO.StreamReader

        Try
            sr = New IO.StreamReader(objITOPF032.strFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            Return False
        End Try

        ' ファイル内容を全て読む
        strFileCont = sr.ReadToEnd

        ' An empty strIdtLine means fixed-length records. The other listed values name the
        ' separator between records. Any other value leaves ClsParam unset before the split below.
        Select Case objITOPF032.strIdtLine
            Case String.Empty
                ' Fixed-length file: the count is the number of intBaseLen-sized slices. For
                ' example, 384 bytes with intBaseLen 128 give slices starting at 1, 129 and
                ' 257, so the count is 3. Empty content skips the loop and leaves the preset
                ' one-element array, so the count is 1. intBaseLen must be positive, or the loop
                ' never ends for non-empty content.
                Do While K * objITOPF032.intBaseLen < ITZ99Z.p_ITZ09A.LenB(strFileCont)
                    ReDim Preserve astrFileCont(K)
                    astrFileCont(K) = ITZ99Z.p_ITZ09A.MidB(strFileCont, K * objITOPF032.intBaseLen + 1, objITOPF032.intBaseLen)
                    K = K + 1
                Loop
                ' Counts the slices, with a minimum of 1 because the array starts with one
                ' element.
                NewD = astrFileCont.Length
            Case "CRLF"
                ClsParam = vbCrLf
            Case "CR"
                ClsParam = vbCr
            Case "LF"
                ClsParam = vbLf
            Case "TAB"
                ClsParam = vbTab
        End Select

        ' 項目毎に区切る
        If objITOPF032.strIdtLine <> String.Empty Then
            ' Splits on ClsParam and counts the pieces minus one, so the piece after the last
            ' separator is not counted as a record.
            astrFileCont = strFileCont.Split(ClsParam)
            NewD = astrFileCont.Length - 1
        End If

        ' The reader is closed only after the whole content is in memory and has been counted.
        sr.Close()

        ' 請求ヘッダの請求レコード件数の更新
        strSQL = "UPDATE ITCCMH SET "
        strSQL = strSQL & " ITCCMH.CMH_SR_CNT = " & NewD & vbCrLf
        strSQL = strSQL & " WHERE ITCCMH.CMH_SYA_CD = '" & LP_EscSQL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LP_EscSQL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        ' Updates only the kind-'2' header. The MAX subquery covers every kind for the chain and
        ' vendor, so a row is updated only when the newest header for that pair is itself kind
        ' '2'.
        strSQL = strSQL & " AND ITCCMH.CMH_SR_KBN = '2'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_ADD_DT = "
        strSQL = strSQL & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & LP_EscSQL(ITZ99Z.p_strChainCD) & "'"
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LP_EscSQL(ITZ99Z.p_strVenderCD) & "')"

        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            LPblnUpdCMH = True
        Else
            LPblnUpdCMH = False
        End If

    End Function

    ''' <summary>
    ''' Makes SKH_SK_GAK and SKH_SHO_GAK non-negative in every loaded row; for example, -1500
    ''' becomes 1500, and zero and positive values stay as they are. It always returns True.
    ''' </summary>
    Public Function seiKinSignPlus() As Boolean
        Dim rowWk() As DataRow

        rowWk = dsTemp.Tables(0).Select()

        Dim i As Integer

        For i = 0 To rowWk.Length - 1

            ' 金額にマイナス値がある場合は符号を反転させる
            If rowWk(i).Item("SKH_SK_GAK") < 0 Then
                rowWk(i).Item("SKH_SK_GAK") = rowWk(i).Item("SKH_SK_GAK") * -1
            End If
            If rowWk(i).Item("SKH_SHO_GAK") < 0 Then
                rowWk(i).Item("SKH_SHO_GAK") = rowWk(i).Item("SKH_SHO_GAK") * -1
            End If

        Next

        ' テーブル更新
        dsTemp.Tables(0).AcceptChanges()

        seiKinSignPlus = True

    End Function

    ''************************************************************************
    ''   伝票区分コード 変換処理
    ''********************************************
    ''          21: 値引 (金額が0以上) -> 31
    ''          23: 値上                -> 21
    ''          24: 返品戻入            -> 11
    ''************************************************************************
    Public Function DenKbnCodeConvert() As Boolean
        ' Holds each row's slip kind as text; GetStringItem maps DBNull to an empty string, which
        ' matches no case.
        Dim strDenKbn As String = String.Empty
        Dim rowWk() As DataRow

        Try

            rowWk = dsTemp.Tables(0).Select()

            For i As Integer = 0 To rowWk.Length - 1

                strDenKbn = Me.GetStringItem(rowWk(i).Item("SKH_DEN_KBN"))

                ' Each row passes through this Select Case once, so a 23 that becomes 21 is not
                ' then checked as a 21. A 21 becomes 31 only when SKH_SK_GAK is zero or more, so
                ' this step must run before seiKinSignPlus.
                Select Case strDenKbn
                    Case "21" '値引の場合

                        If rowWk(i).Item("SKH_SK_GAK") >= 0 Then
                            rowWk(i).Item("SKH_DEN_KBN") = "31"
                        End If

                    Case "23" '値上
                        rowWk(i).Item("SKH_DEN_KBN") = "21"

                    Case "24" '返品戻入
                        rowWk(i).Item("SKH_DEN_KBN") = "11"

                End Select

            Next

            dsTemp.Tables(0).AcceptChanges()

            DenKbnCodeConvert = True

        Catch ex As Exception

            ' メッセージ表示
            MsgBox("伝票区分コード変換処理にて例外エラー" + vbCrLf + ex.Message, MsgBoxStyle.Exclamation, "伝票区分コード変換処理")

            ' A failure shows its message here and returns False, which makes btnSoushin_Click
            ' skip the send.
            DenKbnCodeConvert = False

        End Try

    End Function

    ''************************************************************************
    ''   object to String
    ''************************************************************************
    Private Function GetStringItem(ByVal obj As Object) As String
        ' Returns an empty string for DBNull, and also for Nothing, because ToString on Nothing
        ' throws and the Catch returns an empty string.
        Dim Result As String

        Try
            If IsDBNull(obj) Then
                Result = String.Empty

                Return Result

            End If

            Result = obj.ToString

        Catch ex As Exception

            Result = String.Empty

        End Try

        Return Result
    End Function

#End Region

End Class

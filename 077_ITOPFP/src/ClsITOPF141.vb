' This report form lets the user choose a store, a closing date or a period from ITTSHH rows of
' the current chain and vendor, then print or preview a report for them. OnLoad applies
' configuration to the form and labels and fills the three combos through LPblnSetcboDate. On
' Print or Preview, LPblnDataCheck validates the choices, stores them in strMseCd, strShimeDt,
' strKikanS and strKikanE, and confirms that matching rows exist. The toolbar handler then
' resolves the schema and report paths from configuration, builds dsTemp with ClsITOPF142 and
' hands it to ClsITZ014. PrintReport prints that same dsTemp again.
Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic
Imports ITZP
Imports ITOP

Partial Public Class ClsITOPF141

#Region "変数定義"
    '==================================================
    '　　　　Moudle定数定義エリア
    '==================================================
    '共通クラス
    Dim ITZ99Z As ITZP.ClsITZ99Z
    Dim ITO99Z As ITOP.ClsITO99Z

    '帳票ID変数
    Dim strReportPath As String
    ''' <summary>
    ''' This key is looked up in the system configuration for both the "SCHEMA" and "REPORT"
    ''' entries, and it is passed to PrepareReport.
    ''' </summary>
    Dim strReportID As String = "RPTOPF101"

    '自分のID
    Const c_strMyID As String = "ITOPF"
    ''' <summary>
    ''' Both IDs select the configuration read in OnLoad and are passed again to DropConfData in
    ''' OnClosed, so they must stay paired.
    ''' </summary>
    Const c_strMySubID As String = "ITOPF14"

    'チェーンコード
    Const c_strZenten As String = "全店"

    '印刷エリアテーブルスキーマ
    Dim strSchemaPath As String

    '　印刷用データセット
    Public dsTemp As New DataSet

    '　プリンタドキュメントエリアテーブルDR
    Public tempDR As DataRow

    'SQL格納領域
    Dim strSQL As String

    '検索SQL格納変数
    Dim strMseCd As String
    ''' <summary>
    ''' These three fields and strMseCd are written by LPblnDataCheck and read by the toolbar
    ''' handler when it builds the report SQL; an empty string means that condition is not applied.
    ''' </summary>
    Dim strShimeDt As String
    Dim strKikanS As String
    Dim strKikanE As String

#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Only ITZ99Z is created here and ITO99Z stays Nothing, while LPblnSetcboDate and
    ''' LPblnDataCheck both read ITO99Z.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z(False)
    End Sub
    ''' <summary>
    ''' This uses the caller's ITZ99Z and ITO99Z instances, so the chain and vendor codes in every
    ''' query come from the caller's state.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化を追加します
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

#End Region

#Region "コントロールイベント"
    '==================================================
    '　　　　OnLoad
    '
    '　機能：初期処理実行された後にフォームが表示される
    '　　　　
    '==================================================
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The base OnLoad runs first, so Load handlers fire before the configuration is applied.
        Call MyBase.OnLoad(e)

        Dim clsITZ09E As ITZP.ClsITZ09E

        '************************************
        '　クラスの設定
        '************************************
        clsITZ09E = ITZ99Z.p_ITZ09E

        '************************************
        '　コンフィギュレーションファイルの取得
        '************************************
        '　タグ情報の取得
        If clsITZ09E.GetConfFile(c_strMyID, c_strMySubID) Then

            ' The form and the three labels take their properties from the first table of the
            ' configuration loaded just above; if GetConfFile fails, neither this, the combo
            ' loading nor the start history entry happens.
            clsITZ09E.SetFrmProp(MyBase.Name, Me, clsITZ09E.p_dsFuncConf.Tables(0))
            clsITZ09E.SetCtlProp(MyBase.Name, Me.lblShime, clsITZ09E.p_dsFuncConf.Tables(0))
            clsITZ09E.SetCtlProp(MyBase.Name, Me.lblMse, clsITZ09E.p_dsFuncConf.Tables(0))
            clsITZ09E.SetCtlProp(MyBase.Name, Me.lblKikan, clsITZ09E.p_dsFuncConf.Tables(0))
            clsITZ09E = Nothing

            '保存、HOMEボタンを使用不可にする
            tbbHome.Visible = False
            tbbSave.Visible = False

            'Form初期化処理
            Call LP_InitForm()
            Me.Refresh()
            ' Operation history kind 3 with the form name plus "開始" records the start; OnClosed
            ' writes kind 2 with "終了".
            ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

        End If
    End Sub
    'Form初期化処理
    Private Sub LP_InitForm()
        'コンボボックスにデータセット
        Call LPblnSetcboDate()
    End Sub

    'フォームが閉じられる前に発生するイベント
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        Call MyBase.OnClosing(e)

    End Sub
    ' フォームが閉じられた後に発生するイベント
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        'タグ情報の開放
        ITZ99Z.p_ITZ09E.DropConfData(c_strMyID, c_strMySubID)
        ' This is written even when GetConfFile failed in OnLoad, so a close entry can exist
        ' without a start entry.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    'ツールバーのイベント
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Dim strPrintAreaArray() As DataRow
        Dim strPrinterName As String = ""

        ' One handler serves two toolbars, told apart by control name; the Exit toolbar only
        ' closes the form.
        Select Case CType(sender, System.Windows.Forms.Control).Name

            Case "ctlToolBar_Exit"
                Me.Close()

            Case "ctlToolBar"
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    ' Print and preview share this whole path and differ only in the final
                    ' ClsITZ014 call.
                    Case ctl_Index.Print, ctl_Index.Preview
                        ' LPblnDataCheck also fills strMseCd, strShimeDt, strKikanS and strKikanE,
                        ' so it must run before LPstrMakeSQL below.
                        If LPblnDataCheck() = False Then
                            Exit Sub
                        End If

                        ' The path is cleared first so that a missing or null SCHEMA entry is
                        ' caught by the empty check below.
                        strSchemaPath = String.Empty

                        ' Only the first returned row is read; its VALUE is joined to
                        ' p_strSchemaPath with ITZ99Z.Combine.
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), strPrintAreaArray) Then

                            If Not (IsDBNull(strPrintAreaArray(0).Item("VALUE"))) Then
                                strPrinterName = strPrintAreaArray(0).Item("VALUE")
                                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strPrinterName)
                            End If
                        End If

                        'データセット取得処理
                        Dim ClsITOPF142 As New ITOPFP.ClsITOPF142(ITZ99Z, ITO99Z)

                        ' A specific store sets TLaddFlg to False; with "全店" the flag keeps the
                        ' value ClsITOPF142 gives it.
                        If strMseCd <> String.Empty Then
                            ClsITOPF142.TLaddFlg = False
                        End If

                        If strSchemaPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                            Exit Sub
                        End If

                        ' If the dataset cannot be built, the handler returns before the form is
                        ' disabled.
                        If ClsITOPF142.LPblnCreateDS(ClsITOPF142.LPstrMakeSQL(strMseCd, strShimeDt, strKikanS, strKikanE, ""), strSchemaPath) = False Then
                            Exit Sub
                        End If

                        ' The dataset is kept in dsTemp so PrintReport can print the same data
                        ' later without querying again.
                        dsTemp = ClsITOPF142.dstemp

                        ' The form stays disabled through preview or print. Exit Select on a
                        ' missing report path still reaches the re-enable at the end, while the
                        ' earlier Exit Sub returns all happen before this line.
                        Me.Enabled = False
                        strReportPath = String.Empty
                        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), strPrintAreaArray) Then
                            If Not (IsDBNull(strPrintAreaArray(0).Item("VALUE"))) Then
                                strPrinterName = strPrintAreaArray(0).Item("VALUE")
                                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strPrinterName)
                            End If
                        End If
                        If strReportPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                            Exit Select
                        End If
                        Dim clsITZ014 As New ITZP.ClsITZ014(ITZ99Z)
                        Call clsITZ014.PrepareReport(strReportPath, strReportID, dsTemp)
                        If ctlToolBar.Buttons.IndexOf(e.Button) = ctl_Index.Preview Then
                            'プレビュー
                            clsITZ014.ShowDialog()
                        Else
                            '印刷
                            clsITZ014.PrintReport()
                        End If
                        clsITZ014 = Nothing
                End Select
        End Select
        ' This also runs after the Exit branch and for other toolbar buttons, where the form was
        ' never disabled.
        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' This reprints the last dsTemp, so it reflects the most recent print or preview run; when
    ''' dsTemp is Nothing no value is assigned and the function returns False.
    ''' </summary>
    Public Function PrintReport() As Boolean
        Dim strPrinterArray() As DataRow
        Dim strPrinterName As String = ""

        If Not IsNothing(dsTemp) Then

            'プレビューコントロールのプロパティにDATASETを設定
            strReportPath = String.Empty
            ' The report path is resolved the same way as in the toolbar handler; a missing or
            ' null entry shows message 5 and returns False.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), strPrinterArray) Then
                If Not (IsDBNull(strPrinterArray(0).Item("VALUE"))) Then
                    strPrinterName = strPrinterArray(0).Item("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strPrinterName)
                End If
            End If
            If strReportPath = String.Empty Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                PrintReport = False
                Exit Function
            End If
            Dim ClsTITZ014 As New ITZP.ClsITZ014(ITZ99Z)
            Call ClsTITZ014.PrepareReport(strReportPath, strReportID, dsTemp)
            If Not ClsTITZ014.PrintReport() Then
                PrintReport = False
            Else
                PrintReport = True
            End If
        End If

    End Function

    '出力条件のチェック
    Private Function LPblnDataCheck() As Boolean
        ' Controls that fail validation are gathered here with their message in Tag, then marked
        ' together by SetCtlError.
        Dim ctlErrColl As New Collection
        Dim objDBAccess As ITZP.ClsITZ09D
        Dim strWork() As String

        'Errの解除
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboMse)

        '請求店舗未入力チェック
        If VB.Trim(cboMse.Text) = String.Empty Then
            cboMse.Tag = "請求店舗を指定して下さい"
            ctlErrColl.Add(cboMse)
        End If
        '締年月日or対象期間入力チェック
        If VB.Trim(cboShime.Text).Equals(String.Empty) AndAlso _
            VB.Trim(cboKikan.Text).Equals(String.Empty) Then
            ' Missing both the closing date and the period is reported at once and returns False,
            ' before any store error is marked.
            VB.MsgBox("「" & lblShime.Text & "」か" & _
                "「" & lblKikan.Text & "」を指定して下さい", _
                MsgBoxStyle.Exclamation, "出力条件チェック")
            Return False
        End If
        'Errコレクションに格納されたコントロールの一括設定
        ITZ99Z.p_ITZ09C.SetCtlError(ctlErrColl)

        ' With a store error the function exits and returns the default False.
        If ctlErrColl.Count <> 0 Then
            Exit Function
        Else
            'データセット取得処理

            strWork = cboMse.Text.Split(":")
            If strWork(0) = c_strZenten Then
                strMseCd = String.Empty
            Else
                strMseCd = (strWork(0))
            End If
            strWork = Nothing

            If VB.Trim(cboShime.Text) <> String.Empty Then
                ' Slashes are removed, so "1234/56/78" becomes "12345678", which Val later turns
                ' into a number.
                strShimeDt = cboShime.Text.Replace("/", "")
            Else
                strShimeDt = ""
            End If

            If VB.Trim(cboKikan.Text) <> String.Empty Then
                ' Period items are built as "start～end" in LPblnSetcboDate; text without "～" gives
                ' one part and no period condition.
                strWork = cboKikan.Text.Split("～")
                If strWork.Length <= 1 Then
                    strKikanS = ""
                    strKikanE = ""
                Else

                    ' An empty side becomes "0", which is still non-empty and adds an "= 0"
                    ' condition instead of dropping it; "～1234/56/78" gives strKikanS "0" and
                    ' strKikanE "12345678".
                    If VB.Trim(strWork(0).Replace("/", "")) = String.Empty Then
                        strKikanS = "0"
                    Else
                        strKikanS = (VB.Trim(strWork(0).Replace("/", "")))
                    End If

                    If VB.Trim(strWork(1).Replace("/", "")) = String.Empty Then
                        strKikanE = "0"
                    Else
                        strKikanE = (VB.Trim(strWork(1).Replace("/", "")))
                    End If
                End If
            Else
                strKikanS = ""
                strKikanE = ""
            End If

            '該当データが１件もない場合、エラー
            strSQL = " SELECT "
            ' The query counts undeleted ITTSHH rows for the current vendor and chain, narrowed by
            ' each non-empty condition, with dates compared as unquoted numbers from Val.
            strSQL += " COUNT(*) " & vbCrLf
            strSQL += " FROM  ITTSHH" & vbCrLf
            strSQL += " WHERE ITTSHH.SHH_TRI_CD = '" & VB.Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strSQL += " AND ITTSHH.SHH_SYA_CD = '" & VB.Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL += " AND ITTSHH.SHH_DEL_F = 0" & vbCrLf

            If strMseCd <> String.Empty Then
                strSQL += " AND ITTSHH.SHH_MSE_CD = '" & VB.Replace(strMseCd, "'", "''") & "'" & vbCrLf
            End If
            If strShimeDt <> String.Empty Then
                strSQL += " AND ITTSHH.SHH_SIME_DT=" & VB.Val(strShimeDt) & vbCrLf
            End If
            If strKikanS <> String.Empty Then
                strSQL += " AND ITTSHH.SHH_KIKAN_ST =" & VB.Val(strKikanS) & vbCrLf
            End If

            If strKikanE <> String.Empty Then
                strSQL += " AND ITTSHH.SHH_KIKAN_ED =" & VB.Val(strKikanE) & vbCrLf
            End If

            objDBAccess = ITO99Z.p_ITZ09D

            ' A count of 0 shows message 10, while a failed open or an empty read shows message 5;
            ' after a successful open the reader is closed on every path.
            If objDBAccess.OpenReader(objDBAccess.p_oleRdr, strSQL) Then
                If objDBAccess.p_oleRdr.Read() Then
                    If objDBAccess.GetString(objDBAccess.p_oleRdr, 0) = 0 Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        objDBAccess.p_oleRdr.Close()
                        Return False
                    End If
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    objDBAccess.p_oleRdr.Close()
                    Return False
                End If

            Else
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False
            End If
            objDBAccess.p_oleRdr.Close()
            objDBAccess = Nothing

            ' Reaching here means at least one matching row exists and all four condition fields
            ' are set.
            LPblnDataCheck = True
        End If

    End Function
    'コンボボックスにデータセット
    Private Sub LPblnSetcboDate()
        Dim strKanSeiSTR As String
        Dim strTempArray() As Object

        ' Stores for the current chain and vendor are listed in descending code order.
        strKanSeiSTR = " SELECT DISTINCT ITTSHH.SHH_MSE_CD ,ITTSHH.SHH_MSE_NM" & vbCrLf
        strKanSeiSTR += " FROM ITTSHH " & vbCrLf
        strKanSeiSTR += " WHERE ITTSHH.SHH_SYA_CD = '" & VB.Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strKanSeiSTR += "  AND ITTSHH.SHH_TRI_CD = '" & VB.Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strKanSeiSTR += "  AND ITTSHH.SHH_DEL_F = 0" & vbCrLf
        strKanSeiSTR += "ORDER BY ITTSHH.SHH_MSE_CD DESC"

        ITO99Z.p_ITZ09G.GetCboString(strTempArray, 1, strKanSeiSTR, True)

        ' Each list loads only when the previous query returned items, so an empty store result
        ' leaves all three combos as they were.
        If strTempArray.GetLength(0) = 0 Then
        Else
            cboMse.Items.Clear()
            ' Element 0 of the result is overwritten with "全店:" and then selected, so the
            ' all-stores choice comes first and is the default.
            strTempArray(0) = c_strZenten & ":"
            cboMse.Items.AddRange(strTempArray.Clone)
            cboMse.SelectedIndex = 0

            ' Closing dates are shown with slashes through the '####/##/##' format, and
            ' LPblnDataCheck strips the slashes again.
            strKanSeiSTR = " SELECT DISTINCT format(ITTSHH.SHH_SIME_DT,'####/##/##') " & vbCrLf
            strKanSeiSTR += " FROM ITTSHH " & vbCrLf
            strKanSeiSTR += " WHERE ITTSHH.SHH_SYA_CD = '" & VB.Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strKanSeiSTR += "  AND ITTSHH.SHH_TRI_CD = '" & VB.Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strKanSeiSTR += "  AND ITTSHH.SHH_DEL_F = 0" & vbCrLf

            ITO99Z.p_ITZ09G.GetCboString(strTempArray, 0, strKanSeiSTR, True)

            If strTempArray.GetLength(0) = 0 Then
            Else
                cboShime.Items.Clear()
                cboShime.Items.AddRange(strTempArray.Clone)

                ' Periods are joined with "～" and no spaces; LPblnDataCheck splits on that
                ' character and trims each side.
                strKanSeiSTR = " SELECT DISTINCT (format(ITTSHH.SHH_KIKAN_ST,'####/##/##') & '～' & format(ITTSHH.SHH_KIKAN_ED,'####/##/##')) " & vbCrLf
                strKanSeiSTR += " FROM ITTSHH " & vbCrLf
                strKanSeiSTR += " WHERE ITTSHH.SHH_SYA_CD = '" & VB.Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strKanSeiSTR += "  AND ITTSHH.SHH_TRI_CD = '" & VB.Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strKanSeiSTR += "  AND ITTSHH.SHH_DEL_F = 0" & vbCrLf

                ITO99Z.p_ITZ09G.GetCboString(strTempArray, 0, strKanSeiSTR, True)

                If strTempArray.GetLength(0) = 0 Then
                Else
                    cboKikan.Items.Clear()
                    cboKikan.Items.AddRange(strTempArray.Clone)
                End If
            End If
        End If
    End Sub


#End Region
End Class

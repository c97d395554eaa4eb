' A payment inquiry form for the current chain and vendor (ITZ99Z.p_strChainCD and p_strVenderCD).
' On load it applies stored layout settings to its groups and labels, fills the store,
' closing-date and period combo boxes from ITTSHH, and writes a start entry to the operation
' history. On close it drops the settings and writes the matching end entry. LPblnReadDB reads the
' combo boxes' text, so it depends on the text formats the combo fill produces. It loads the
' matching ITTSHH rows into dsDen and copies them into dtDen and dtDenTemp. It then fills the
' footer totals, either from the ITTSHT summary table for all stores or by aggregating ITTSHH for
' one store.
Partial Public Class ClsITOPF121
    Inherits System.Windows.Forms.Form

#Region "定数定義"
    ''' <summary>
    ''' MyClsID is passed only to DropConfData in OnClosed. MyClsSubID names both the settings file
    ''' and the settings table read in OnLoad.
    ''' </summary>
    Private Const MyClsID As String = "ITOPF"
    Private Const MyClsSubID As String = "ITOPF121"
    ''' <summary>テーブル名：支払</summary>
    Private Const c_STRSHH As String = "SHH"
    ''' <summary>FL_所管：終了</summary>
    Private Const c_STRFINISH As String = "終了"
    ''' <summary>全店を表すキャラ</summary>
    Private Const c_strZenten As String = "全店"
#End Region

#Region "変数定義"

    '支払データセット
    '支払データ行コレクション

#End Region

#Region "コントロール"
#End Region

#Region "画面_Load"

    ''' <summary>
    ''' フォーム表示時処理
    ''' </summary>
    ''' <remarks>処理概要
    ''' 　初期処理・状態遷移
    ''' </remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The base call comes first so the Load event is raised before the setup below runs.
        MyBase.OnLoad(e)
        Dim ctl As Control
        Dim clt As ITZP.ClsITZ09E

        'コントロールロード開始
        '------------------------------------------------------------
        P_strOnloadFLG = "1"

        ' 各グループボックス、仕入先マスタのコントロールを生成
        For Each ctl In Me.grpDetail.Controls
            ' Each control in grpDetail is keyed by its own Name in clcDetail, so other code can
            ' reach a detail control by name.
            clcDetail.Add(ctl, ctl.Name)
        Next

        '環境情報設定処理
        '------------------------------------------------------------
        'オブジェクト情報を取得する
        clt = ITZ99Z.p_ITZ09E

        '環境情報を特定ユーザー変数へ設定
        If clt.GetConfFile("ITIP", MyClsSubID, MyClsSubID) Then
            ' フォームの環境情報を設定
            clt.SetFrmProp(Me.Name, Me, clt.p_dsModConf.Tables(MyClsSubID))
            ' コントロールの環境情報を設定
            clt.SetCtlProp(Me.Name, Me.grpCriteria, clt.p_dsModConf.Tables(MyClsSubID))
            ' This call and all the later work in this block, including the combo fill, the flag
            ' clear and the history entry, run only when GetConfFile succeeds. Otherwise
            ' P_strOnloadFLG stays "1" and the combo boxes stay unfilled. A label added to the
            ' form gets no stored settings unless it gets its own SetCtlProp call here.
            clt.SetCtlProp(Me.Name, Me.grpDetail, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.GrpTL, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblH_Mse, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblH_Sime, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblH_Kikan, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblMse, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblDenNo, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblDenKbn, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblTokuKbn, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblKenDT, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblSeiKin, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblSeiKbn, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblSeiTax, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblShrKin, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblShrHou, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblShrKbn, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblT_Den, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblT_Tden, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblT_Sden, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblT_Mden, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblT_SeiTTL, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblT_SeiTax, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblT_ShrTTL, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblT_ShrTax, clt.p_dsModConf.Tables(MyClsSubID))
            clt.SetCtlProp(Me.Name, Me.lblT_SHRALL, clt.p_dsModConf.Tables(MyClsSubID))
            'オブジェクト情報を解放
            clt = Nothing

            '初期モード設定処理
            '------------------------------------------------------------
            Call LPblnChangeMode(0, 0)

            'コントロールのロード終了
            '------------------------------------------------------------
            Call LpsubComboBoxShori()

            ' P_strOnloadFLG stays "1" through the mode change and the combo fill. Clearing it
            ' here marks the end of loading for any code that checks the flag.
            Me.P_strOnloadFLG = ""

            Call Me.Refresh()

            ' The start entry carries the form name plus "開始". OnClosed writes the paired entry
            ' with c_STRFINISH, using the same chain and vendor values.
            ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
        End If
    End Sub

#End Region

#Region "画面_QueryClosing"
    ''' <summary>
    ''' 画面が閉じられる前に呼ばれるイベント
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Nothing extra happens before closing, so any cancellation through e is left to the base
        ' class and its handlers.
        MyBase.OnClosing(e)
    End Sub
#End Region

#Region "画面_Closed"
    ''' <summary>
    ''' ウィンドウが閉じられた直後に呼ばれるイベント
    ''' </summary>
    ''' <param name="e">イベントデータを格納しているEventArgs</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' The settings release and the end entry run after the base has raised the Closed event.
        MyBase.OnClosed(e)
        'オブジェクト情報を解放
        ITZ99Z.p_ITZ09E.DropConfData(MyClsID, MyClsSubID, MyClsSubID)

        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_STRFINISH)
    End Sub
#End Region

#Region "サブルーチン(コンボボックスの処理)"
    ''' <summary>
    ''' 明細の初期コンボボックスおよび期間コンボボックスの設定処理群
    ''' </summary>
    ''' <remarks>明細の明細基本、明細詳細のコンボボックスの設定を行う</remarks>
    Private Sub LpsubComboBoxShori()
        ' The three queries run in order and share ary. An empty result from any of them ends the
        ' sub, leaving that combo and every later combo unfilled.
        Dim StrSql As String
        Dim ary() As Object

        ' Distinct store code and name pairs for this chain and vendor, excluding deleted rows,
        ' newest code first.
        StrSql = " SELECT DISTINCT ITTSHH.SHH_MSE_CD ,ITTSHH.SHH_MSE_NM" & vbCrLf
        StrSql = StrSql & " FROM ITTSHH " & vbCrLf
        StrSql = StrSql & " WHERE ITTSHH.SHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        StrSql = StrSql & "  AND ITTSHH.SHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        StrSql = StrSql & "  AND ITTSHH.SHH_DEL_F = 0" & vbCrLf
        StrSql = StrSql & "ORDER BY ITTSHH.SHH_MSE_CD DESC"

        'コンボボックスの中身を作成
        ITO99Z.p_ITZ09G.GetCboString(ary, 1, StrSql, True)
        If ary.GetLength(0) = 0 Then
            Exit Sub
        End If
        cboMse.Items.Clear()
        ' The first element is replaced with the all-stores entry. Its trailing colon lets
        ' LPblnReadDB split on ":" and compare the first part with c_strZenten. Index 0 is
        ' selected, so all stores is the default.
        ary(0) = "全店:"
        cboMse.Items.AddRange(ary.Clone)
        cboMse.SelectedIndex = 0

        ' format with '####/##/##' shows a stored eight-digit number with slashes after the fourth
        ' and sixth digits. LPblnReadDB removes the slashes again to rebuild the number.
        StrSql = " SELECT DISTINCT format(ITTSHH.SHH_SIME_DT,'####/##/##') " & vbCrLf
        StrSql = StrSql & " FROM ITTSHH " & vbCrLf
        StrSql = StrSql & " WHERE ITTSHH.SHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        StrSql = StrSql & "  AND ITTSHH.SHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        StrSql = StrSql & "  AND ITTSHH.SHH_DEL_F = 0" & vbCrLf

        'コンボボックスの中身を作成
        ITO99Z.p_ITZ09G.GetCboString(ary, 0, StrSql, True)
        If ary.GetLength(0) = 0 Then
            Exit Sub
        End If

        cboSimeDT.Items.Clear()
        cboSimeDT.Items.AddRange(ary.Clone)

        ' The second entry is selected only when there are at least two. Otherwise this code
        ' selects nothing.
        If cboSimeDT.Items.Count > 1 Then
            cboSimeDT.SelectedIndex = 1
        End If

        ' Each period is one string, "start ～ end", with both dates slash-formatted. LPblnReadDB
        ' splits on "～" to recover both ends.
        StrSql = " SELECT DISTINCT (format(ITTSHH.SHH_KIKAN_ST,'####/##/##') & ' ～ ' & format(ITTSHH.SHH_KIKAN_ED,'####/##/##')) " & vbCrLf
        StrSql = StrSql & " FROM ITTSHH " & vbCrLf
        StrSql = StrSql & " WHERE ITTSHH.SHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        StrSql = StrSql & "  AND ITTSHH.SHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        StrSql = StrSql & "  AND ITTSHH.SHH_DEL_F = 0" & vbCrLf

        'コンボボックスの中身を作成
        ITO99Z.p_ITZ09G.GetCboString(ary, 0, StrSql, True)
        If ary.GetLength(0) = 0 Then
            Exit Sub
        End If

        cboKikanFrom.Items.Clear()
        cboKikanFrom.Items.AddRange(ary.Clone)
        ' Like the closing-date combo, the period combo defaults to its second entry only when at
        ' least two exist.
        If cboKikanFrom.Items.Count > 1 Then
            cboKikanFrom.SelectedIndex = 1
        End If
    End Sub
#End Region

#Region "印刷処理(MAIN)"

    ''' <summary>
    ''' SQL発行＆データセット変換処理
    ''' </summary>
    ''' <returns>True:データ有　False:データ無</returns>
    ''' <remarks>処理概要
    ''' ドロップダウンリストで選択されたデータとレイアウトに表示する項目とでSQL発行し正常に
    ''' データが取得されたら、取得データをデータセットへ格納する。
    ''' </remarks>
    Private Function LPblnReadDB() As Boolean
        'ローカル変数定義
        Dim strSQL As String                    'SQL分格納
        ' AryTemp is reused in turn for the store split, the closing date and the period start and
        ' end.
        Dim AryTemp() As String                     'String格納用配列
        ' Both period values stay "" unless a period is chosen. They are spliced into the footer
        ' queries below as bare numbers.
        Dim strKikanST As String = ""           '指定期間From格納用
        Dim strKikanED As String = ""           '指定期間To格納用
        Dim strMseCDTemp As String = ""         '明細場所 (描画用)
        Dim strShimeDTTemp As String = ""       '締日 (描画用)

        'データのクリアー
        Try
            ' Any exception while clearing, for example when one of these objects has not been
            ' created yet, is swallowed so the read still goes on.
            Me.drcDen.Clear()
            Me.drcDenTemp.Clear()
            Me.dtDen.Clear()
            Me.dtDenTemp.Clear()
            Me.dsDen.Clear()
        Catch ex As System.Exception
        End Try

        '件数の初期化
        Me.G_intDispCount = 0

        '********************************
        '支払全件分取得
        '********************************
        strSQL = ""
        ' The base filter is chain, vendor and not deleted. Store, closing date and period are
        ' appended only when their combo boxes have text.
        strSQL = " SELECT ITTSHH.* " & vbCrLf
        strSQL = strSQL & "FROM ITTSHH     " & vbCrLf
        strSQL = strSQL & "WHERE  ITTSHH.SHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
        strSQL = strSQL & "AND    ITTSHH.SHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND    ITTSHH.SHH_DEL_F = 0 " & vbCrLf

        'Where条件設定
        '指定店の場合
        If Not Me.cboMse.Text = String.Empty Then
            ' For text like "code:name", element 0 is the code. For the all-stores entry it equals
            ' c_strZenten, and no store filter is added.
            AryTemp = Me.cboMse.Text.Split(":"c)
            If Not (AryTemp(0) = Me.c_strZenten) Then
                strSQL = strSQL & ("AND ITTSHH.SHH_MSE_CD ='" & Replace(AryTemp(0), "'", "''") & "' " & vbCrLf)
                strMseCDTemp = AryTemp(0)
            End If
        End If
        If Not Trim(Me.cboSimeDT.Text) = String.Empty Then
            ' ReDim gives a fresh array, and only element 0 is used. Text that is not numeric once
            ' the slashes are removed becomes "0", so the SQL always gets a number.
            ReDim AryTemp(1)
            AryTemp(0) = Me.cboSimeDT.Text.Replace("/", "")
            If AryTemp(0) = String.Empty OrElse Not IsNumeric(AryTemp(0)) Then
                AryTemp(0) = "0"
            End If
            strSQL = strSQL & ("AND ITTSHH.SHH_SIME_DT =" & AryTemp(0) & " " & vbCrLf)
            strShimeDTTemp = AryTemp(0)
        End If
        '指定期間の場合
        If Not Trim(Me.cboKikanFrom.Text) = String.Empty Then
            ReDim AryTemp(2)
            ' The text must contain "～", because element 1 is read for the end date. Trim removes
            ' the spaces around the separator.
            Dim AryBefore() As String = cboKikanFrom.Text.Split("～"c)
            AryTemp(0) = Trim(AryBefore(0).Replace("/", ""))
            If AryTemp(0) = String.Empty OrElse Not IsNumeric(AryTemp(0)) Then
                AryTemp(0) = "0"
            End If
            strSQL = strSQL & ("AND ITTSHH.SHH_KIKAN_ST =" & AryTemp(0) & " " & vbCrLf)
            strKikanST = AryTemp(0)
            AryTemp(0) = Trim(AryBefore(1).Replace("/", ""))
            If AryTemp(0) = String.Empty OrElse Not IsNumeric(AryTemp(0)) Then
                AryTemp(0) = "0"
            End If
            strSQL = strSQL & ("AND ITTSHH.SHH_KIKAN_ED =" & AryTemp(0) & " " & vbCrLf)
            strKikanED = AryTemp(0)
        End If
        ' Rows are ordered by store code, then by slip number.
        strSQL = strSQL & " ORDER BY ITTSHH.SHH_MSE_CD, ITTSHH.SHH_DEN_NO ASC " & vbCrLf

        'SQL発行＆データセット格納
        ITO99Z.p_ITZ09D.OpenDataSet(Me.dsDen, Me.c_STRSHH, strSQL)

        'データセットに値が格納された場合
        Me.dtDen = dsDen.Tables(Me.c_STRSHH).Copy()
        Me.dtDenTemp = dsDen.Tables(Me.c_STRSHH).Copy()

        Me.drcDen = Me.dtDen.Rows
        Me.drcDenTemp = Me.dtDenTemp.Rows

        G_intSQLCount = drcDen.Count

        'フッター項目クリアー
        Me.txtT_den.ValueText = 0
        Me.txtT_Sden.ValueText = 0
        Me.txtT_Mden.ValueText = 0
        Me.txtT_Tden.ValueText = 0
        Me.txtT_SeiTTL.ValueText = 0
        Me.txtT_SeiTax.ValueText = 0
        Me.txtT_ShrTTL.ValueText = 0
        Me.txtT_ShrTax.ValueText = 0
        Me.txtT_SHRALL.ValueText = 0


        ' With no rows, message 10 is shown and False is returned. The footers stay at zero.
        If drcDen.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            LPblnReadDB = False
            Exit Function
        End If


        Dim strSHR_KBN As String
        ' When cboMse is empty, both branches are skipped. The footers keep their zeros and the
        ' function still returns True.
        If Not Me.cboMse.Text = String.Empty Then
            AryTemp = Me.cboMse.Text.Split(":"c)
            ' The all-stores path reads precomputed totals from ITTSHT, filtered by period only.
            ' Each row read overwrites every footer, so when several rows match, the last one is
            ' shown.
            If (AryTemp(0) = Me.c_strZenten) Then
                '　全店：選択時

                strSQL = " SELECT ITTSHT.* FROM ITTSHT"
                strSQL = strSQL & " WHERE SHT_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
                strSQL = strSQL & " AND SHT_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
                strSQL = strSQL & " AND SHT_KIKAN_ST = " & strKikanST & " And SHT_KIKAN_ED = " & strKikanED

                With ITO99Z.p_ITZ09D
                    'SQL発行
                    If .OpenReader(.p_oleRdr, strSQL) Then
                        While .p_oleRdr.Read
                            Me.txtT_den.ValueText = .GetInt(.p_oleRdr, "SHT_DEN_SU")
                            Me.txtT_Sden.ValueText = .GetInt(.p_oleRdr, "SHT_SHR_DEN")
                            Me.txtT_Mden.ValueText = .GetInt(.p_oleRdr, "SHT_MI_DEN")
                            Me.txtT_Tden.ValueText = .GetInt(.p_oleRdr, "SHT_SHR_TEI")
                            Me.txtT_SeiTTL.ValueText = .GetDouble(.p_oleRdr, "SHT_SK_KEI")
                            Me.txtT_SeiTax.ValueText = .GetDouble(.p_oleRdr, "SHT_SHO_KEI")
                            Me.txtT_ShrTTL.ValueText = .GetDouble(.p_oleRdr, "SHT_SHR_KEI")
                            Me.txtT_ShrTax.ValueText = .GetDouble(.p_oleRdr, "SHT_SHSHO_KEI")
                            Me.txtT_SHRALL.ValueText = .GetDouble(.p_oleRdr, "SHT_ZEI_KEI")
                        End While
                    End If
                    .p_oleRdr.Close()
                End With
            Else
                Dim strPara As String
                Dim intTempTTL As Long = 0
                ' strPara repeats the filter for the chosen store, including closing date and
                ' period, and is shared by the count query and the sum query.
                strPara = " WHERE SHH_MSE_CD = '" & Replace(strMseCDTemp, "'", "''") & "' AND SHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' "
                strPara = strPara & " AND SHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
                strPara = strPara & " AND SHH_KIKAN_ST = " & strKikanST & " And SHH_KIKAN_ED = " & strKikanED
                strPara = strPara & " AND SHH_SIME_DT = " & strShimeDTTemp

                '全体の計上行件数のサムを求める-支払区分ごとCOUNTして
                strSQL = " SELECT COUNT(SHH_DEN_NO) AS CNT ,SHH_SHR_KBN FROM ITTSHH "
                strSQL = strSQL & strPara
                strSQL = strSQL & " GROUP BY SHH_SHR_KBN "

                With ITO99Z.p_ITZ09D
                    If .OpenReader(.p_oleRdr, strSQL) Then
                        While .p_oleRdr.Read()
                            If Not IsDBNull(.p_oleRdr.Item("SHH_SHR_KBN")) Then
                                strSHR_KBN = .GetString(.p_oleRdr, "SHH_SHR_KBN")

                                '計上
                                Select Case strSHR_KBN
                                    ''現金払
                                    Case "20"
                                        Me.txtT_Sden.ValueText = .GetInt(.p_oleRdr, "CNT")
                                        intTempTTL = intTempTTL + .GetInt(.p_oleRdr, "CNT")
                                        ''手形
                                    Case "30"
                                        Me.txtT_Tden.ValueText = .GetInt(.p_oleRdr, "CNT")
                                        intTempTTL = intTempTTL + .GetInt(.p_oleRdr, "CNT")
                                        ''未払
                                    Case "40"
                                        Me.txtT_Mden.ValueText = .GetInt(.p_oleRdr, "CNT")
                                        intTempTTL = intTempTTL + .GetInt(.p_oleRdr, "CNT")
                                    Case Else
                                        intTempTTL = intTempTTL + .GetInt(.p_oleRdr, "CNT")
                                End Select
                            End If
                        End While
                    End If
                    .p_oleRdr.Close()
                    ' The total is written after the reader closes. It includes categories outside
                    ' 20, 30 and 40.
                    Me.txtT_den.ValueText = intTempTTL
                End With

                '次は明細を計上する-全体の明細項目を集計する
                'One件数のサムを求める支払金額と消費税額
                Select Case ITZ99Z.p_strChainCD
                    ' Chain "10001" treats slip categories 23 and 24 as negative, while every
                    ' other chain negates 11 and 21. The billed amount and tax are summed with
                    ' that sign. The payment amount and tax are zeroed for category 40 rows.
                    ' SR_TTL adds each row's signed payment amount and tax.
                    Case ("10001") '#3726修正
                        strSQL = "  SELECT SUM(IIF(SHH_DEN_KBN='23',-1*SHH_SK_GAK,IIF(SHH_DEN_KBN='24',-1*SHH_SK_GAK,SHH_SK_GAK))) as SK_GAK,"
                        strSQL = strSQL & " SUM(IIF(SHH_DEN_KBN='23',-1*SHH_SHO_GAK,IIF(SHH_DEN_KBN='24',-1*SHH_SHO_GAK,SHH_SHO_GAK))) as SK_Ta_GAK,"
                        strSQL = strSQL & " SUM(IIF(SHH_SHR_KBN='40',0,IIF(SHH_DEN_KBN='23',-1*SHH_SHR_GAK,IIF(SHH_DEN_KBN='24',-1*SHH_SHR_GAK,SHH_SHR_GAK)))) AS SR_GAK,"
                        strSQL = strSQL & " SUM(IIF(SHH_SHR_KBN='40',0,IIF(SHH_DEN_KBN='23',-1*SHH_SHR_SHO,IIF(SHH_DEN_KBN='24',-1*SHH_SHR_SHO,SHH_SHR_SHO)))) AS SR_Ta_GAK,"
                        strSQL = strSQL & " SUM((IIF(SHH_SHR_KBN='40',0,IIF(SHH_DEN_KBN='23',-1*SHH_SHR_GAK,IIF(SHH_DEN_KBN='24',-1*SHH_SHR_GAK,SHH_SHR_GAK)))) + (IIF(SHH_SHR_KBN='40',0,IIF(SHH_DEN_KBN='23',-1*SHH_SHR_SHO,IIF(SHH_DEN_KBN='24',-1*SHH_SHR_SHO,SHH_SHR_SHO))))) AS SR_TTL"
                        strSQL = strSQL & " FROM ITTSHH "
                        strSQL = strSQL & strPara
                        ' strPara fixes every grouped column, so the query returns at most one
                        ' row.
                        strSQL = strSQL & " GROUP BY SHH_TRI_CD,SHH_MSE_CD,SHH_KIKAN_ST,SHH_KIKAN_ED,SHH_SIME_DT "
                    Case Else
                        ' Example for the default branch: a "11" slip with SHH_SK_GAK 1000 and a
                        ' "01" slip with 3000 give SK_GAK 2000.
                        strSQL = "  SELECT SUM(IIF(SHH_DEN_KBN='11',-1*SHH_SK_GAK,IIF(SHH_DEN_KBN='21',-1*SHH_SK_GAK,SHH_SK_GAK))) as SK_GAK,"
                        strSQL = strSQL & " SUM(IIF(SHH_DEN_KBN='11',-1*SHH_SHO_GAK,IIF(SHH_DEN_KBN='21',-1*SHH_SHO_GAK,SHH_SHO_GAK))) as SK_Ta_GAK,"
                        strSQL = strSQL & " SUM(IIF(SHH_SHR_KBN='40',0,IIF(SHH_DEN_KBN='11',-1*SHH_SHR_GAK,IIF(SHH_DEN_KBN='21',-1*SHH_SHR_GAK,SHH_SHR_GAK)))) AS SR_GAK,"
                        strSQL = strSQL & " SUM(IIF(SHH_SHR_KBN='40',0,IIF(SHH_DEN_KBN='11',-1*SHH_SHR_SHO,IIF(SHH_DEN_KBN='21',-1*SHH_SHR_SHO,SHH_SHR_SHO)))) AS SR_Ta_GAK,"
                        strSQL = strSQL & " SUM((IIF(SHH_SHR_KBN='40',0,IIF(SHH_DEN_KBN='11',-1*SHH_SHR_GAK,IIF(SHH_DEN_KBN='21',-1*SHH_SHR_GAK,SHH_SHR_GAK)))) + (IIF(SHH_SHR_KBN='40',0,IIF(SHH_DEN_KBN='11',-1*SHH_SHR_SHO,IIF(SHH_DEN_KBN='21',-1*SHH_SHR_SHO,SHH_SHR_SHO))))) AS SR_TTL"
                        strSQL = strSQL & " FROM ITTSHH "
                        strSQL = strSQL & strPara
                        strSQL = strSQL & " GROUP BY SHH_TRI_CD,SHH_MSE_CD,SHH_KIKAN_ST,SHH_KIKAN_ED,SHH_SIME_DT "
                End Select

                With ITO99Z.p_ITZ09D
                    If .OpenReader(.p_oleRdr, strSQL) Then
                        ' Only one row is read. If there is none, the amount footers keep their
                        ' zeros.
                        If .p_oleRdr.Read() Then
                            Me.txtT_SeiTTL.ValueText = .GetDouble(.p_oleRdr, "SK_GAK")
                            Me.txtT_SeiTax.ValueText = .GetDouble(.p_oleRdr, "SK_Ta_GAK")
                            Me.txtT_ShrTTL.ValueText = .GetDouble(.p_oleRdr, "SR_GAK")
                            Me.txtT_ShrTax.ValueText = .GetDouble(.p_oleRdr, "SR_Ta_GAK")
                            Me.txtT_SHRALL.ValueText = .GetDouble(.p_oleRdr, "SR_TTL")
                        End If
                    End If
                    .p_oleRdr.Close()
                End With
            End If
        End If

        ' True means ITTSHH rows were found, whichever footer path ran.
        LPblnReadDB = True

    End Function

#End Region
End Class

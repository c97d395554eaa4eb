''' <summary>
''' Prints or previews a report of records from ITTSJH, left-joined to ITTSJM, for the chain code
''' and vendor code held in ITZ99Z. The user filters either by receive timestamp or by inspection
''' date, each picked from a combo box. On load the form reads its config, hides the Home and Save
''' buttons and fills both combos. Toolbar buttons 2 and 3 run these steps in order: validate, build
''' the SQL into the strSQL field, resolve strSchemaPath, fill dsTemp through LPblnCreateDS, then
''' resolve strReportPath and pass dsTemp to ClsITZ014. PrintReport reprints whatever dsTemp already
''' holds, without rebuilding it.
''' </summary>
Public Class ClsITOPEP041

    ''' <summary>
    ''' Supplies the config, message, logging and reader helpers, plus the chain and vendor codes
    ''' that filter every query here. The parameterless constructor creates its own instance; the
    ''' other constructor takes the caller's.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
	''' <summary>
	''' Assigned only by the two-argument constructor; LPblnCreateDS and LPblnSetcboDate read
	''' through it.
	''' </summary>
	Private ITO99Z As ITOP.ClsITO99Z
	''レポートファイル格納場所
    Private strReportPath As String
    ''レポートID
    Private strReportID As String = "RPTOPE001"
    ''スキーマファイル格納場所
	Private strSchemaPath As String
	
	''' <summary>
	''' Replaced with a new DataSet on each LPblnCreateDS call, and its table shape comes from the
	''' schema file at strSchemaPath. The toolbar handler and PrintReport both pass it to ClsITZ014.
	''' </summary>
	Public dsTemp As New DataSet
	''' <summary>
	''' Holds the row currently being filled inside LPblnCreateDS's reader loop.
	''' </summary>
	Public tempDR As DataRow
	
	''' <summary>
	''' Written by LPstrMakeSQL and then passed to LPblnCreateDS by the toolbar handler, so
	''' LPstrMakeSQL must run first.
	''' </summary>
	Private strSQL As String

    Public Sub New()
        MyBase.New()

        'このフォーム デザイナをサポートするために必要です。
        InitializeComponent()

        '-------------------------------------------
        'ITZ99Zクラス生成
        '-------------------------------------------
        ITZ99Z = New ITZP.ClsITZ99Z(False)

    End Sub

    ''' <summary>
    ''' The ByRef parameters are only stored, so this form shares the caller's helper objects and
    ''' codes.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'このフォーム デザイナをサポートするために必要です。
        InitializeComponent()

        '-------------------------------------------
        'ITZ99Z,ITO99Z受取り
        '-------------------------------------------
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

    ''-------------------------------------------------------------------------------
    '' 機能：フォームをロード時の処理
    '' 引数：イベント
    '' 戻値：なし
    ''-------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Call MyBase.OnLoad(e)

        '-------------------------------------------
        'ファンクション情報の取得処理
        '-------------------------------------------
        With ITZ99Z.p_ITZ09E
            ''コンフィグファイルの検索
            If Not .GetConfFile("ITOPEP", "ITOPEP04") Then Exit Sub

            ''フォームプロパティ設定
            .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))
            ''コントロールプロパティ設定
            .SetCtlProp(Me.Name, cboJyusin, .p_dsFuncConf.Tables(0))
        End With

        '------------------------------

        'ホームボタン、保存ボタン非表示
        tbbHome.Visible = False
        tbbSave.Visible = False

        ' Fills the date combos before the form is first shown.
        Call LP_InitForm()

        Call Me.Refresh()

        '情報ログ
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, _
                                        ITZ99Z.p_strChainCD, _
                                        ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, _
                                        ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始" _
        )

    End Sub

    Private Sub LP_InitForm()

        Call LPblnSetcboDate()

    End Sub

    ''-------------------------------------------------------------------------------
    ''　機能：フォームを閉じるとき
    ''　引数：イベント
    ''　戻値：なし
    ''-------------------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Call MyBase.OnClosing(e)
    End Sub

    ''-------------------------------------------------------------------------------
    '' 機能：閉じた後に発生します。
    '' 引数：
    '' 戻値：なし
    ''-------------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        '------------------------------
        'コンフィグデータ 削除処理
        '------------------------------
        Call ITZ99Z.p_ITZ09E.DropConfData("ITOPEP", "ITOPEP04")

        '情報ログ
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                        ITZ99Z.p_strChainCD, _
                                        ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, _
                                        ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了" _
        )

    End Sub

    ''-------------------------------------------------------------------------------
    ''　機能：メインコントロロールのボタンイベント
    ''　　　　コマンドボタンの処理をコーディング
    ''　引数：System.Object,System.Windows.Forms.ToolBarButtonClickEventArgs
    ''　戻値：なし
    ''-------------------------------------------------------------------------------
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

		' Filled by GetConfInfo and reused for both the schema lookup and the report lookup.
		Dim ary() As DataRow

		''レポートファイルフルパス名取得用
		Dim strREPORT As String = ""

        With CType(sender, System.Windows.Forms.Control)
            Select Case (.Name)
                Case "ctlToolBar_Exit"
                    Call Me.Close()

                Case "ctlToolBar"
                    ''ボタン押下時処理
                    Select Case Me.ctlToolBar.Buttons.IndexOf(e.Button)
                        ' These are button positions in the Buttons collection: 3 shows a preview
                        ' and 2 prints directly.
                        Case 2, 3  '印刷・プレビュー
                            '-------------------------------------------
                            'データチェック
                            '-------------------------------------------
                            If Not LPblnDataCheck() Then Exit Sub


                            '-------------------------------------------
                            'SQL文作成
                            '-------------------------------------------
                            Call LPstrMakeSQL()

							'------------------------
							'スキーマファイル格納場所取得
							'------------------------
							strSchemaPath = String.Empty
							' Looks up the SCHEMA entry for this report ID in the system config.
							' If the entry is missing or its VALUE is DBNull, strSchemaPath stays
							' empty.
							If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), ary) Then
								'ファイル名が空でない場合
								If Not IsDBNull(ary(0).Item("VALUE")) Then
									strREPORT = ary(0).Item("VALUE")
                                    '値がある場合、スキーマパス＋ファイル名でスキーマファイルフルパス名取得
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, CType(strREPORT, String))
								End If
							End If

							' With no schema path, message 4 is shown. If LPblnCreateDS returns
							' False, the handler also exits. Both exits happen before the form is
							' disabled.
							If Not (strSchemaPath = String.Empty) Then
								If Not Me.LPblnCreateDS(strSQL) Then
									Exit Sub
								End If
							Else
								Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
								Exit Sub
							End If


							''ボタン制御
							Me.Enabled = False
							''レポートファイルフルパス名初期化
							strReportPath = String.Empty
							''レポートファイルフルパス名取得
							If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), ary) Then
								'ファイル名が空でない場合
								If Not IsDBNull(ary(0).Item("VALUE")) Then
									strREPORT = ary(0).Item("VALUE")
									'値がある場合、レポートパス＋ファイル名でレポートファイルフルパス名取得
                                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, CType(strREPORT, String))
								End If
							End If
							'レポートファイルフルパス名が空の場合
							If strReportPath = String.Empty Then
								'エラーメッセージ表示
								Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
								' Exit Select leaves only the inner Select, so control still
								' reaches the final Me.Enabled = True and the form is usable
								' again.
								Exit Select
							End If
							'ClsITZ014オブジェクト生成
							With New ITZP.ClsITZ014(ITZ99Z)
								.PrepareReport(strReportPath, strReportID, dsTemp)
								' The button index is checked again to choose between a modal
								' preview and a direct print.
								If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then									'プレビュー
									.ShowDialog()
								Else
									'印刷
									Call .PrintReport()
								End If
								' Disposes the report object after either path.
								.Dispose()
							End With

                    End Select
            End Select
        End With

        '
        ''ボタン制御
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Relies on the strSchemaPath field, not a parameter, so a schema path must already be
    ''' resolved. Returns True only when at least one row was added. With zero rows it shows message
    ''' 10 and returns False. If OpenReader fails, it returns False with no message.
    ''' </summary>
    Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean
        LPblnCreateDS = False
        Dim intCount As Integer = 0


		''データセット取得
		Me.dsTemp = Nothing
		Me.dsTemp = New DataSet
		' The schema defines the RA032_ columns of Tables(0), which NewRow below depends on.
		Call Me.dsTemp.ReadXmlSchema(strSchemaPath)

        With ITO99Z.p_ITZ09D
            ''オブジェクト生成、データリーダ生成
            If .OpenReader(.p_oleRdr, strSQL) Then
                While .p_oleRdr.Read
                    Me.tempDR = dsTemp.Tables(0).NewRow()
                    ' Each reader column is copied into its RA032_ column. Note that RA032_SYA_CD
                    ' takes SJH_SHIKI_KBN, not SJH_SYA_CD.
                    Me.tempDR("RA032_RCV_DT") = CType(.GetString(.p_oleRdr, "SJH_ADD_DT"), String)
                    Me.tempDR("RA032_TRI_CD") = CType(.GetString(.p_oleRdr, "SJH_TRI_CD"), String)
                    Me.tempDR("RA032_SYA_CD") = CType(.GetString(.p_oleRdr, "SJH_SHIKI_KBN"), String)
                    Me.tempDR("RA032_MSE_CD") = CType(.GetString(.p_oleRdr, "SJH_MSE_CD"), String)
                    Me.tempDR("RA032_DEN_NO") = CType(.GetString(.p_oleRdr, "SJH_DEN_NO"), String)
                    ' Assumes SJH_KEN_DT is stored as yyyyMMdd text and slices it at positions
                    ' 1-4, 5-6 and 7-8; for example "12345678" becomes "1234/56/78". An empty
                    ' value is stored as an empty string.
                    If CType(.GetString(.p_oleRdr, "SJH_KEN_DT"), String) <> String.Empty Then
                        Me.tempDR("RA032_KEN_DT") = Mid(CType(.GetString(.p_oleRdr, "SJH_KEN_DT"), String), 1, 4) & "/" & _
                                                    Mid(CType(.GetString(.p_oleRdr, "SJH_KEN_DT"), String), 5, 2) & "/" & _
                                                    Mid(CType(.GetString(.p_oleRdr, "SJH_KEN_DT"), String), 7, 2)
                    Else
                        Me.tempDR("RA032_KEN_DT") = ""
                    End If
                    Me.tempDR("RA032_BUMON_CD") = CType(.GetString(.p_oleRdr, "SJH_BUMON_CD"), String)
                    Me.tempDR("RA032_URI_KBN") = CType(.GetString(.p_oleRdr, "SJH_URI_KBN"), String)
                    Me.tempDR("RA032_MSE_NM") = CType(.GetString(.p_oleRdr, "SJH_MSE_NM"), String)
                    Me.tempDR("RA032_KOU_CD") = CType(.GetString(.p_oleRdr, "SJH_KOU_CD"), String)
                    Me.tempDR("RA032_FIL_CHR1") = CType(.GetString(.p_oleRdr, "SJH_FIL_CHR1"), String)
                    ' The amount, quantity and unit-price columns are read as Double; all the
                    ' other columns are read as strings.
                    Me.tempDR("RA032_SJH_GEN_KEI") = CType(.GetDouble(.p_oleRdr, "SJH_GEN_KEI"), Double)
                    Me.tempDR("RA032_TEI_FLG") = CType(.GetString(.p_oleRdr, "SJH_TEI_FLG"), String)
                    Me.tempDR("RA032_GYO_NO") = CType(.GetString(.p_oleRdr, "SJM_GYO_NO"), String)
                    Me.tempDR("RA032_JAN_CD") = CType(.GetString(.p_oleRdr, "SJM_JAN_CD"), String)
                    Me.tempDR("RA032_SHO_KBN") = CType(.GetString(.p_oleRdr, "SJM_SHO_KBN"), String)
                    Me.tempDR("RA032_SHO_NM") = CType(.GetString(.p_oleRdr, "SJM_SHO_NM"), String)
                    Me.tempDR("RA032_SJM_SU") = CType(.GetDouble(.p_oleRdr, "SJM_SU"), Double)
                    Me.tempDR("RA032_SJM_GEN_TAN") = CType(.GetDouble(.p_oleRdr, "SJM_GEN_TAN"), Double)
                    ' This column is always left empty.
                    Me.tempDR("RA032_NYH_DEN_NO") = ""
                    ' Runs a separate query for every row. Its result depends only on the chain
                    ' and vendor codes, so every row gets the same name.
                    Me.tempDR("RA032_TRI_NM") = CType(GET_TRI_NM.ToString, String)
                    ' Counts the rows added; the count decides the return value.
                    intCount = intCount + 1
                    dsTemp.Tables(0).Rows.Add(Me.tempDR)

                End While
                .p_oleRdr.Close()
                .p_oleRdr = Nothing

                ' An empty result is reported to the user here rather than by the caller.
                If intCount = 0 Then
                    ''対象データなしの場合
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                    LPblnCreateDS = False
                Else
                    LPblnCreateDS = True
                End If
            Else
                'データがない場合/失敗した場合
                Try
                    ' Cleanup on the failure path; any exception from closing is ignored.
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception

                End Try
            End If
        End With
    End Function

    ''' <summary>
    ''' Returns TRI_TRI_NM from ITMTRI for the current chain and vendor codes. It returns an empty
    ''' string when no row matches, and the last row read when several match.
    ''' </summary>
    Public Function GET_TRI_NM() As String
        Dim strCR As String = vbCrLf
        Dim strSQL As String = ""


        strSQL = "SELECT"
        strSQL = strSQL + strCR + "TRI_TRI_NM "
        strSQL = strSQL + strCR + "FROM ITMTRI"
        ' Doubling single quotes keeps each code inside its SQL string literal.
        strSQL = strSQL + strCR + " WHERE TRI_SYA_CD = '" + Replace(ITZ99Z.p_strChainCD, "'", "''") + "' " & vbCrLf
        strSQL = strSQL + strCR + " AND   TRI_TRI_CD = '" + Replace(ITZ99Z.p_strVenderCD, "'", "''") + "'" + vbCrLf

        ''戻り値初期化
        GET_TRI_NM = ""
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                While .p_oleRdr.Read
                    ' Each row overwrites the previous value, so the last row read wins.
                    GET_TRI_NM = CType(.GetString(.p_oleRdr, "TRI_TRI_NM"), String)
                End While
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            Else

                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception
                    ' On the failure path, an error while closing is shown in a message box
                    ' instead of being ignored.
                    MsgBox(ex.ToString)
                End Try

            End If


        End With
    End Function

    ''-------------------------------------------------------------------------------
    ''　機能：レポートをプレビューした後の印刷処理、ClsITZ014：印刷処理へパラメタを渡す
    ''　引数：なし
    ''　戻値：True：成功　False：失敗
    ''-------------------------------------------------------------------------------
    Public Function PrintReport() As Boolean
        ' Does not rebuild dsTemp; it prints whatever the last successful build left there.
        ' Returns False when there is no dataset, when there is no report path (shown as message
        ' 5), or when ClsITZ014.PrintReport fails.
        PrintReport = False
		Dim ary() As DataRow

		''レポートファイルフルパス名取得用
		Dim strREPORT As String = ""

		' A Nothing dataset returns the initial False without any message.
		If IsNothing(dsTemp) Then

        Else
            ''レポートファイルフルパス名初期化
            strReportPath = String.Empty
            ''レポートファイルフルパス名取得
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), ary) Then
                'ファイル名が空でない場合
                If Not IsDBNull(ary(0).Item("VALUE")) Then
                    strREPORT = ary(0).Item("VALUE")
                    '値がある場合、レポートパス＋ファイル名でレポートファイルフルパス名取得
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, CType(strREPORT, String))
                End If
            End If
            'レポートファイルフルパス名が空の場合
            If strReportPath = String.Empty Then
                'エラーメッセージ表示
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                PrintReport = False
            Else
                With New ITZP.ClsITZ014(ITZ99Z)
                    .PrepareReport(strReportPath, strReportID, Me.dsTemp)

                    If Not .PrintReport() Then
                        PrintReport = False
                    Else
                        PrintReport = True
                    End If
                End With

            End If

        End If
    End Function

	''-------------------------------------------------------------------------------
	''　機能：データチェック
	''　引数：なし
	''　戻値：True:OK False:NG
	''　備考：
	''-------------------------------------------------------------------------------
	Private Function LPblnDataCheck() As Boolean

		' Collects the controls that fail validation; each control's Tag carries its message for
		' SetCtlError.
		Dim objERR As New Collection

        ' Clears the marks from the previous check so a corrected combo does not stay flagged.
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboNouhin)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboJyusin)

        ' Only the combo for the selected radio button is checked, and text that is only
        ' whitespace counts as empty.
        If rdoNouhin.Checked = True Then
            If Trim(cboNouhin.Text) = String.Empty Then
                cboNouhin.Tag = "検収日を指定してください"
                objERR.Add(cboNouhin)
            End If
        Else
            If Trim(cboJyusin.Text) = String.Empty Then
                cboJyusin.Tag = "受信日を指定してください"
                objERR.Add(cboJyusin)
            End If

        End If


        ' Called even when the collection is empty; the count below decides the result.
        Call ITZ99Z.p_ITZ09C.SetCtlError(objERR)

        If objERR.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''-------------------------------------------------------------------------------
    ''　機能：選択データ取得用SQL作成
    ''　引数：なし
    ''　戻値：なし
    ''　備考：
    ''-------------------------------------------------------------------------------
    Private Function LPstrMakeSQL()

        ''SQL文作成
        strSQL = "SELECT "
        ' Selects the header columns and then the detail columns that LPblnCreateDS reads by name.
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
        strSQL &= " ,ITTSJM.SJM_GYO_NO  " & vbCrLf
        strSQL &= " ,ITTSJM.SJM_JAN_CD " & vbCrLf
        strSQL &= " ,ITTSJM.SJM_SHO_KBN " & vbCrLf
        strSQL &= " ,ITTSJM.SJM_SHO_NM " & vbCrLf
        ' A LEFT JOIN on five keys, so a header with no detail rows still yields one row with
        ' empty detail columns.
        strSQL &= "FROM ITTSJH LEFT JOIN ITTSJM" & vbCrLf
        strSQL &= "ON  ITTSJM.SJM_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
        strSQL &= "AND ITTSJM.SJM_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
        strSQL &= "AND ITTSJM.SJM_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
        strSQL &= "AND ITTSJM.SJM_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
        strSQL &= "AND ITTSJM.SJM_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1" & vbCrLf

        ' Every query in this form is limited to the current vendor code and chain code.
        strSQL &= " where ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf


		' The receive filter compares the timestamp to the second, formatted the same way on both
		' sides. The combo text must convert with CDate; LPblnDataCheck only checks that it is
		' non-empty.
		If rdoJyusin.Checked = True Then
            strSQL &= " AND Format(ITTSJH.SJH_ADD_DT,'yyyy/MM/dd hh:mm:ss') = "
            strSQL &= "Format(CDATE('" & CDate(cboJyusin.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
        Else
            ' Converts the yyyy/MM/dd combo text back to eight digits and compares it, unquoted,
            ' with SJH_KEN_DT.
            strSQL &= " AND ITTSJH.SJH_KEN_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
        End If
        ''ソート順位
        strSQL &= " ORDER BY ITTSJH.SJH_TRI_CD ASC " & vbCrLf
        strSQL &= "         ,ITTSJH.SJH_SYA_CD ASC " & vbCrLf
        strSQL &= "         ,ITTSJH.SJH_MSE_CD ASC " & vbCrLf
        strSQL &= "         ,ITTSJH.SJH_DEN_NO ASC " & vbCrLf
        strSQL &= "         ,ITTSJM.SJM_GYO_NO ASC " & vbCrLf

    End Function

    ''' <summary>
    ''' Fills both combos from non-deleted headers, newest first. If the first query returns
    ''' nothing, the method exits before filling the inspection-date combo, and both combos keep
    ''' their earlier items.
    ''' </summary>
    Private Sub LPblnSetcboDate()

        Dim strSQL As String

        strSQL = " SELECT DISTINCT ITTSJH.SJH_ADD_DT" & vbCrLf
        strSQL &= " FROM ITTSJH " & vbCrLf
        strSQL &= " WHERE ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= "  AND ITTSJH.SJH_DEL_F = 0" & vbCrLf
        strSQL &= "ORDER BY ITTSJH.SJH_ADD_DT DESC"

        Dim strYMD() As Object
        ' strYMD is reused for both queries; Clone gives each combo its own array.
        Call ITO99Z.p_ITZ09G.GetCboString(strYMD, 0, strSQL, True)
        If strYMD.GetLength(0) = 0 Then 'データがない場合
            Exit Sub
        Else
            cboJyusin.Items.Clear()
            cboJyusin.Items.AddRange(CType(strYMD.Clone, Object()))
        End If

        strSQL = ""
        ' Builds the yyyy/MM/dd text shown in cboNouhin, which LPstrMakeSQL later converts back to
        ' yyyyMMdd.
        strSQL = " SELECT DISTINCT Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbCrLf
        strSQL &= " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbCrLf
        strSQL &= " Mid(ITTSJH.SJH_KEN_DT,7,2) AS KEN_DT " & vbCrLf
        strSQL &= " FROM ITTSJH " & vbCrLf
        strSQL &= " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITTSJH.SJH_DEL_F = 0 " & vbCrLf
        ' Leaves out headers with no receive timestamp or no inspection date.
        strSQL &= " AND ITTSJH.SJH_ADD_DT IS NOT NULL " & vbCrLf
        strSQL &= " AND ITTSJH.SJH_KEN_DT IS NOT NULL " & vbCrLf
        ' The fixed-width yyyy/MM/dd text sorts in date order, so DESC lists the newest first.
        strSQL &= " ORDER BY Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbCrLf
        strSQL &= " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbCrLf
        strSQL &= " Mid(ITTSJH.SJH_KEN_DT,7,2) DESC"

        Call ITO99Z.p_ITZ09G.GetCboString(strYMD, 0, strSQL, True)
        If strYMD.GetLength(0) = 0 Then Exit Sub
        cboNouhin.Items.Clear()
        cboNouhin.Items.AddRange(CType(strYMD.Clone, Object()))

    End Sub

    ''' <summary>
    ''' Enables the combo that matches the sender's name without reading Checked. The event fires
    ''' both for the radio being checked and for the one being cleared.
    ''' </summary>
    Private Sub rdioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoJyusin.CheckedChanged, rdoNouhin.CheckedChanged
        Select Case CType(sender, System.Windows.Forms.RadioButton).Name
            Case "rdoJyusin"
                cboNouhin.Enabled = False
                cboJyusin.Enabled = True
            Case "rdoNouhin"
                cboNouhin.Enabled = True
                cboJyusin.Enabled = False
        End Select
    End Sub

End Class

' Implements a report form that lists purchase-slip header and detail rows for one receive date,
' chosen from a combo box, and prints or previews them. OnLoad applies form settings from
' configuration and fills the combo with the vendor's receive dates. Clicking print or preview
' runs the input check, finds the schema path, rebuilds dsTemp through LPblnCreateDS with the
' query from LPstrMakeSQL, then hands dsTemp to ClsITZ014 with the report chosen by the radio
' buttons. dsTemp is kept between calls, so PrintReport can reprint the last dataset built without
' querying again.
Option Strict On
Option Explicit On 

Imports ITZP.ClsITZ99Z
Imports ITOP.ClsITO99Z

Public Class ClsITOPCP041
	Inherits ITZP.ClsITZ013

	'//----------------------------------------------------------------------
	'// クラス変数
	'//----------------------------------------------------------------------
	Private ITZ99Z As ITZP.ClsITZ99Z
	''' <summary>
	''' Only the two-argument constructor assigns this; the combo fill and the main dataset query
	''' both read through it.
	''' </summary>
	Private ITO99Z As ITOP.ClsITO99Z
	Private strReportPath As String
	''' <summary>
	''' Report ID used when rdoMise is checked, and always used to find the schema that shapes
	''' dsTemp.
	''' </summary>
	Private strReportID1 As String = "RptITOPC042"
	Private strReportID2 As String = "RptITOPC043"
	''' <summary>
	''' Set on each print or preview before LPblnCreateDS reads it, so that method depends on this
	''' being filled first.
	''' </summary>
	Private strSchemaPath As String
	''' <summary>
	''' Rebuilt from the schema on every LPblnCreateDS call; PrintReport only checks that it is not
	''' Nothing, so it may hold rows from an earlier build.
	''' </summary>
	Public dsTemp As New DataSet
	Public tempDR As DataRow
	''' <summary>
	''' Filled with the current date and time on each print or preview; the Japanese-era branch
	''' yields a slash-edited date followed by the time.
	''' </summary>
	Private strNow As String

	''' <summary>
	''' Creates a private ClsITZ99Z and leaves ITO99Z unassigned.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		' ClsITZ99Z クラスをインスタンス化
		ITZ99Z = New ITZP.ClsITZ99Z(False)

	End Sub

	''' <summary>
	''' Shares the caller's ClsITZ99Z and ClsITO99Z instances rather than creating new ones, so
	''' settings such as the chain and vendor codes come from the caller.
	''' </summary>
	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
		MyBase.New()

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		' ClsITZ99Z・ClsITO99Z クラスの複製を引き受ける
		ITZ99Z = paraITZ99Z
		ITO99Z = paraITO99Z


	End Sub


	'//**********************************************************************
	'//
	'//	機能  :初期処理
	'//
	'//	返り値:なし
	'//
	'//	機能  :
	'//
	'//	備考  :Load時に呼び出されます
	'//
	'//**********************************************************************
	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		' The base load runs first, so the toolbar changes below override whatever it sets.
		MyBase.OnLoad(e)

		'ツールバー設定
		tbbHome.Enabled = False
		tbbHome.ToolTipText = ""
		tbbSave.Visible = False

		With ITZ99Z.p_ITZ09E
			' When the form configuration cannot be loaded, the whole method stops here, so the
			' combo is never filled and no start history is written.
			If .GetConfFile("ITOPCP", "ITOPCP04") = False Then
				Exit Sub
			Else
				'-- メインフォームのプロパティー設定
				.SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(0))

				'-- 選択条件グループ設定
				.SetCtlProp(Me.Name, grpCriteria, .p_dsFuncConf.Tables(0))
				.SetCtlProp(Me.Name, grpSyubetsu, .p_dsFuncConf.Tables(0))

				'-- ラジオボタン
				.SetCtlProp(Me.Name, rdoMise, .p_dsFuncConf.Tables(0))
				.SetCtlProp(Me.Name, rdoShohin, .p_dsFuncConf.Tables(0))
			End If
		End With
		'-- HOME画面ボタン非表示
		tbbHome.Visible = False

		' 受信日リストを設定
		LP_InitForm()

		'　再表示
		Refresh()

		' Start history uses the same chain and vendor values that filter the queries, pairing
		' with the end entry written when the form closes.
		With ITZ99Z
			'履歴書込み
			.p_ITZ09F.WriteOPHistory(2, .p_strChainCD, .p_strChainNM, .p_strVenderCD, .p_strVenderNM, .p_ITZ09C.GetFormName(Me), .p_ITZ09C.GetFormName(Me) + "開始")
		End With

	End Sub


	'//*******************************************************************
	'//
	'//機能：フォーム全体のイニシャライズ
	'//
	'//戻り値：なし
	'//
	'//機能：
	'//	主にプロパティの設定を行います
	'//
	'//備考：
	'//
	'//*******************************************************************
	Private Sub LP_InitForm()

		' Fills cboJyusin; when no dates come back, the combo keeps whatever items it already had.
		LPblnSetcboDate()

	End Sub


	'//**********************************************************************
	'//
	'//	機能  : フォームが閉じられる前
	'//
	'//	返り値: なし
	'//
	'//	機能  :
	'//		Close時の処理を行います
	'//
	'//	備考  :Close時に呼び出されます
	'//
	'//**********************************************************************
	Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
		MyBase.OnClosing(e)

	End Sub

	'//**********************************************************************
	'//
	'//	機能  : フォームが閉じられた後
	'//
	'//	返り値: なし
	'//
	'//	機能  :
	'//		後処理を行います
	'//
	'//	備考  :Closed時に呼び出されます
	'//
	'//**********************************************************************
	Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

		'Dispose処理
		ITZ99Z.p_ITZ09E.DropConfData("ITOPCP", "ITOPCP04")

		'履歴書込み
		ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")

	End Sub

	'//**********************************************************************
	'//
	'//	機能  : フォーム上のツールバーボタンがクリックされた時に実行される関数
	'//
	'//	返り値: なし
	'//
	'//	機能  :
	'//		クリックされたボタンによって分岐し各ボタンの機能を実行する関数を呼ぶ
	'//
	'//	備考  :
	'//
	'//**********************************************************************
	Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
		' strReportID first holds the schema report ID, then is overwritten with the report to
		' print.
		Dim strReportID As String
		Dim strValue As String = ""
		Dim drwConfs() As DataRow

		' Both toolbars feed this handler, so the sender's control name decides which one was
		' clicked.
		Select Case CType(sender, Windows.Forms.Control).Name
			Case "ctlToolBar_Exit"
				'閉じるボタン押下時

				'フォーム閉じる
				Me.Close()
			Case "ctlToolBar"
				'選択ボタン押下時

				'何番目のボタンか取得
				Select Case ctlToolBar.Buttons.IndexOf(e.Button)

					' Index 2 prints straight away and index 3 opens a preview dialog; both build
					' the same dataset first.
					Case 2, 3
						'印刷・プレビューボタンの処理

						'現在日時をセット
						If CType(Format(Date.Now, "yyyy"), String).Length < 4 Then
							' Applies only when the four-character year pattern gives fewer than
							' four characters: the yyMMdd date is converted by GetSeireki using
							' the p_dsiTeranConf table, six characters from position 3 are
							' slash-edited, and the time is appended.
							strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) + " " + Format(Date.Now, "HH:mm:ss")
						Else
							strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
						End If


						'入力ﾁｪｯｸ
						If CType(LPblnDataCheck(), Boolean) = False Then Exit Sub

						'スキーマ取得用のレポートID
						strReportID = strReportID1

						'スキーマパスを作成
						strSchemaPath = String.Empty
						' The schema is looked up under strReportID1 even when rdoShohin is
						' checked, so both reports must share one dataset layout.
						If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drwConfs) Then
							strValue = CType(drwConfs(0)("VALUE"), String)
							If Not (IsDBNull(strValue)) Then
								'ITOPCPスキーマパスを取得
								strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)
							End If
						End If

						'ｽｷｰﾏパスが存在しない場合は終了
						If strSchemaPath = String.Empty Then
							'対象のスキーマが存在しません
							ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
							Exit Sub
						End If

						'データを作成
						If CType(LPblnCreateDS(LPstrMakeSQL()), Boolean) = False Then
							' LPblnCreateDS has already shown its own message or logged the error
							' before returning False, so this just stops.
							Exit Sub
						End If
						' The form is disabled while the report is prepared; no exit path lies
						' between here and the Enabled = True at the end.
						Enabled = False

						' When neither radio is checked, strReportID keeps strReportID1 from the
						' schema lookup above.
						If rdoMise.Checked = True Then
							strReportID = strReportID1
						Else
							If rdoShohin.Checked = True Then
								strReportID = strReportID2
							End If
						End If

						'ﾚﾎﾟｰﾄのﾊﾟｽを作成
						strReportPath = String.Empty
						' The lookup is the same as the schema one but reads the REPORT entry,
						' combined with p_strReportPath instead of p_strSchemaPath.
						If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drwConfs) Then
							strValue = CType(drwConfs(0)("VALUE"), String)
							If Not (IsDBNull(strValue)) Then
								'ITOPCPレポートパスを取得
								strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)
							End If
						End If

						'ﾚﾎﾟｰﾄのﾊﾟｽが存在しない場合はメッセージを表示
						If strReportPath = String.Empty Then
							'対象のレポートが存在しません
							ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
						Else
							'Report出力画面へ
							With New ITZP.ClsITZ014(ITZ99Z)
								' Receives the freshly rebuilt dsTemp, so both the preview and the
								' print show the data for the combo's current date.
								.PrepareReport(strReportPath, strReportID, dsTemp)
								'プレビューボタンはプレビュー、それ以外は印刷
								If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
									.ShowDialog()
								Else
									.PrintReport()
								End If
							End With
						End If
				End Select
		End Select

		' Reached after every path that does not exit early, including the close button, and
		' re-enables the form after the disable above.
		Enabled = True
	End Sub


	'//*******************************************************************
	'//
	'//機能：プレビュー用主処理
	'//
	'//戻り値：True:正常終了,False:異常終了
	'//
	'//機能：
	'//	データセットの作成を行います
	'//
	'//備考：
	'//	データセットをグローバルにしておき印刷時の
	'//	データセットとします。
	'//
	'//*******************************************************************
	Public Function LPblnCreateDS(ByVal strSQL As String) As Boolean

		' Counts rows added so an empty result can be reported as no data.
		Dim intRow As Integer = 0
		Dim strKey As String
		Dim strWork As String
		Dim strSyainName As String
		Dim strMSE_NAME As String

		' A new DataSet is built each time, so rows from an earlier print never mix with the new
		' ones.
		dsTemp = Nothing
		'スキーマで定義したレイアウトをデータセットに読込み
		dsTemp = New DataSet
		dsTemp.ReadXmlSchema(strSchemaPath)

		' maxMae is the number of name rows read; each array always has one more slot than that,
		' with the last slot left empty.
		Dim maxMae As Integer
		Dim intIdx As Integer
		' Parallel arrays: index i across all four describes the same ITMCOP row.
		Dim strMSE_CD(0) As String
		Dim strHSI_CD(0) As String
		Dim strMSE_NAX(0), strMAE_NAX(0) As String
		ReDim strMSE_CD(0), strMSE_NAX(0)

		' The name query is filtered by chain and vendor code, with single quotes doubled so the
		' values stay inside the SQL literals.
		strWork = " SELECT COP_MSE_CD,COP_MSE_NM,COP_HSI_CD,COP_MSE_NM " & _
		"FROM ITMCOP  WHERE COP_SYA_CD='" & Replace(ITZ99Z.p_strChainCD, "'", "''") & _
		"' AND COP_TRI_CD ='" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"

		With ITZ99Z.p_ITZ09D
			Try
				' Any exception while reading names is swallowed, so the report still builds with
				' blank names.
				If .OpenReader(.p_oleRdr, strWork) = True Then
					'名称マスタを読込み
					While .p_oleRdr.Read()
						'正常に読込めた場合
						maxMae += 1
						' Growing by one slot per row means, for example, that after 3 rows each
						' array has length 4, with indexes 0 to 2 filled and index 3 empty.
						ReDim Preserve strHSI_CD(maxMae)
						ReDim Preserve strMAE_NAX(maxMae)
						ReDim Preserve strMSE_CD(maxMae)
						ReDim Preserve strMSE_NAX(maxMae)
						' The lookup key is HSI code followed by MSE code, matching the SEI code
						' followed by MSE code built for each slip row below.
						strMSE_CD(maxMae - 1) = (.GetString(.p_oleRdr, "COP_HSI_CD") & _
												 .GetString(.p_oleRdr, "COP_MSE_CD"))

						strMSE_NAX(maxMae - 1) = .GetString(.p_oleRdr, "COP_MSE_NM")
						strHSI_CD(maxMae - 1) = .GetString(.p_oleRdr, "COP_HSI_CD")
						strMAE_NAX(maxMae - 1) = .GetString(.p_oleRdr, "COP_MSE_NM")


					End While
					.p_oleRdr.Close()
				End If
				' The reader reference is cleared so the later query through the other helper
				' starts from an empty reader.
				.p_oleRdr = Nothing
			Catch objException As Exception
			End Try
		End With


		' Runs the header-and-detail query from LPstrMakeSQL: ITTSKG left-joined to ITTSKM on
		' eight key columns, filtered to the vendor and to rows whose receive date formats to the
		' same text as the combo value, ordered to match slip and line order.
		With CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D
			Try
				If .OpenReader(.p_oleRdr, strSQL) = True Then

					While .p_oleRdr.Read()

						'正常に読込めた場合
						'行データ作成
						tempDR = dsTemp.Tables(0).NewRow()

						'ｷｰの取得
						strKey = .GetString(.p_oleRdr, "SKG_SEI_CD") & .GetString(.p_oleRdr, "SKG_MSE_CD")

						' The SEI code alone is compared against each HSI code to find the second
						' name.
						strWork = .GetString(.p_oleRdr, "SKG_SEI_CD")
						strMSE_NAME = String.Empty
						strSyainName = String.Empty

						'名称の取得
						For intIdx = 0 To strHSI_CD.Length - 1
							If strKey = strMSE_CD(intIdx) Then
								strMSE_NAME = strMSE_NAX(intIdx)
							End If

							' Both names are searched in the same pass; a later match overwrites
							' an earlier one until both are non-empty and the loop stops.
							If strWork = strHSI_CD(intIdx) Then
								strSyainName = strMAE_NAX(intIdx)
							End If

							'両方の名称が取得できたら終了
							If (strMSE_NAME <> String.Empty) And (strSyainName <> String.Empty) Then Exit For
						Next


						'行データへフィールド毎にMOVE
						tempDR("RA032_RCV_DT") = .GetDate(.p_oleRdr, "SKG_JYU_DT")
						tempDR("RA032_DAT_KBN") = .GetString(.p_oleRdr, "SKG_DAT_KBN2")

						tempDR("RA032_TRI_CD") = .GetString(.p_oleRdr, "SKG_TRI_CD")
						tempDR("RA032_TRI_NM") = .GetString(.p_oleRdr, "SKG_TRI_NM")
						tempDR("RA032_S_SIDE") = .GetString(.p_oleRdr, "SKG_S_SIDE")
						tempDR("RA032_KEIJO") = .GetString(.p_oleRdr, "SKG_KEIJO")

						'部門コード
						tempDR("RA032_BUMON") = .GetString(.p_oleRdr, "SKG_BUMON_CD")
						'納品日
						If .GetString(.p_oleRdr, "SKG_NOU_DT") <> String.Empty Then
							' An eight-character value is split into 4, 2 and 2 characters with
							' slashes between them, so YYYYMMDD becomes YYYY/MM/DD; an empty value
							' stays empty.
							tempDR("RA032_NOU_DT") = Mid(.GetString(.p_oleRdr, "SKG_NOU_DT"), 1, 4) & _
													"/" & Mid(.GetString(.p_oleRdr, "SKG_NOU_DT"), 5, 2) & _
													"/" & Mid(.GetString(.p_oleRdr, "SKG_NOU_DT"), 7, 2)
						Else
							tempDR("RA032_NOU_DT") = ""
						End If

						' Both code and name columns are filled from the lookup above and are left
						' empty when no name row matched.
						tempDR("RA032_SEI_CD") = strWork
						tempDR("RA032_MSE_CD") = .GetString(.p_oleRdr, "SKG_MSE_CD")

						tempDR("RA032_SEI_NM") = strSyainName		'名称コード名称
						tempDR("RA032_MSE_NM") = strMSE_NAME		'名称コード名称

						tempDR("RA032_DEN_KBN") = .GetString(.p_oleRdr, "SKG_DEN_KBN")
						tempDR("RA032_TA_KBN") = .GetString(.p_oleRdr, "SKG_TA_KBN")

						'伝票No
						tempDR("RA032_DEN_NO") = .GetString(.p_oleRdr, "SKG_DEN_NO")

						'伝票金額
						tempDR("RA032_DEN_KIN") = .GetString(.p_oleRdr, "SKG_DEN_KIN")

						'行No
						tempDR("RA032_GYO_NO") = .GetString(.p_oleRdr, "SKM_DEN_GYO")

						tempDR("RA032_JAN_CD") = .GetString(.p_oleRdr, "SKM_JAN_CD")

						'商品コード
						tempDR("RA032_SHO_CD") = .GetString(.p_oleRdr, "SKM_SHO_CD")
						tempDR("RA032_TSHO_CD") = .GetString(.p_oleRdr, "SKM_TSHO_CD")
						'商品名
						tempDR("RA032_SHO_NM") = .GetString(.p_oleRdr, "SKM_SHO_NM")
						'入数
						tempDR("RA032_IRISU") = .GetDouble(.p_oleRdr, "SKM_IRISU")
						tempDR("RA032_SU") = .GetDouble(.p_oleRdr, "SKM_SU")

						'原単価
						tempDR("RA032_GEN_TAN") = .GetDouble(.p_oleRdr, "SKM_GEN_TAN")
						'原価額
						tempDR("RA032_GEN_GAK") = .GetDouble(.p_oleRdr, "SKM_GEN_KIN")

						' Counted before adding, so any row that reaches this point counts toward
						' the no-data test.
						intRow += 1
						dsTemp.Tables(0).Rows.Add(tempDR)

					End While
					.p_oleRdr.Close()
					.p_oleRdr = Nothing

					' Zero rows means the selected date has no slips; the message is shown and the
					' caller stops before disabling the form.
					If intRow = 0 Then
						'対象データ無し
						ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
						Return False
					End If

				Else
					' OpenReader returned False, so there is nothing to read and the method falls
					' through to return True with an empty table.
					.p_oleRdr.Close()
					.p_oleRdr = Nothing
				End If
			Catch objException As Exception
				'例外が発生
				If Not .p_oleRdr Is Nothing Then
					.p_oleRdr.Close()
					.p_oleRdr = Nothing
				End If
				MsgBox(objException.ToString)
				'ログ出力
				ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", objException.Message)
				' On any exception the reader is closed, the full text is shown, the message is
				' logged and False is returned.
				Return False
			End Try
		End With

		' Reached on success, and also when the main reader could not be opened.
		Return True
	End Function

	'//*******************************************************************
	'//
	'//機能：印刷用主処理
	'//
	'//戻り値：True:正常終了,False:異常終了
	'//
	'//機能：
	'//		印刷の為の主処理を行います
	'//
	'//備考：
	'//	レポートファイル名を作成し、データセットを渡し
	'//	印刷します
	'//
	'//*******************************************************************
	Public Function PrintReport(ByVal intSyubetsu As Integer) As Boolean

		' Chosen from intSyubetsu: 1 selects strReportID1 and 2 selects strReportID2.
		Dim strReportID As String
		Dim strValue As String = ""
		Dim drwConfs() As DataRow


		'データセットより
		If CType(IsNothing(dsTemp), Boolean) = False Then
			' Needs a dataset from an earlier LPblnCreateDS; it does not rebuild one, so it prints
			' whatever dsTemp holds.
			If intSyubetsu = 1 Then
				strReportID = strReportID1
			Else
				If intSyubetsu = 2 Then
					strReportID = strReportID2
				End If
			End If

			'ﾚﾎﾟｰﾄのﾊﾟｽを作成
			strReportPath = String.Empty
			' The lookup is the same as in the toolbar handler: the REPORT entry for the ID is
			' combined with p_strReportPath.
			If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drwConfs) Then
				strValue = CType(drwConfs(0)("VALUE"), String)
				If Not (IsDBNull(strValue)) Then
					'ITOPCPレポートパスを取得
					strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)
				End If
			End If

			'ﾚﾎﾟｰﾄのﾊﾟｽが存在しない場合は終了
			If strReportPath = String.Empty Then
				'対象のレポートが存在しません
				ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
				Return False
			End If

			'Report出力画面へ
			With New ITZP.ClsITZ014(ITZ99Z)

				'レポートとデータセットを渡す
				.PrepareReport(strReportPath, strReportID, dsTemp)

				' The method returns ClsITZ014.PrintReport's own success flag, without a preview.
				If CType(.PrintReport(), Boolean) = False Then
					Return False
				Else
					Return True
				End If

			End With
		Else
			' No dataset exists yet, so nothing is printed.
			Return False
		End If

	End Function


	'//**********************************************************************
	'//
	'//機能：選択条件入力チェック
	'//
	'//戻り値：True:正常,False:異常
	'//
	'//機能：
	'//		入力された条件の正当性と整合性をチェックする
	'//
	'//備考：
	'//
	'//**********************************************************************
	Private Function LPblnDataCheck() As Boolean
		' Gathers controls in error so SetCtlError can mark them all at once.
		Dim objErrors As New Collection


		' The previous error mark is cleared first, so a fixed entry no longer shows as wrong.
		ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJyusin)
		' Whitespace-only text counts as empty; the Tag carries the message SetCtlError shows.
		If Trim(cboJyusin.Text) = String.Empty Then
			cboJyusin.Tag = "受信日を選択して下さい"
			objErrors.Add(cboJyusin)
		End If

		ITZ99Z.p_ITZ09C.SetCtlError(objErrors)

		' Valid only when no control was added.
		If objErrors.Count = 0 Then
			Return True
		Else
			Return False
		End If

	End Function


	'//**********************************************************************
	'//
	'//機能：ＤＢ検索用SQL文の作成
	'//
	'//戻り値：SQL文
	'//
	'//機能：
	'//		SQL文を作成し返す
	'//
	'//備考：
	'//
	'//**********************************************************************
	Private Function LPstrMakeSQL() As String

		' 仕入ヘッダDBと仕入明細DBを結合
		Return _
		 "select " & _
		   " ITTSKG.SKG_TRI_CD, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_S_SIDE, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_TRI_NM, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_KEIJO, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_DAT_KBN2, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_DEN_NO, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_NOU_DT, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_SEI_CD, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_MSE_CD, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_DEN_KIN, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_BUMON_CD, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_DEN_KBN, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_JYU_DT, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_DEN_KBN, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_TA_KBN, " & ControlChars.NewLine & _
		   " ITTSKG.SKG_JYU_DT, " & ControlChars.NewLine & _
		   " ITTSKM.SKM_DEN_GYO, " & ControlChars.NewLine & _
		   " ITTSKM.SKM_DAT_KBN2, " & ControlChars.NewLine & _
		   " ITTSKM.SKM_SU, " & ControlChars.NewLine & _
		   " ITTSKM.SKM_GEN_TAN, " & ControlChars.NewLine & _
		   " ITTSKM.SKM_GEN_KIN, " & ControlChars.NewLine & _
		   " ITTSKM.SKM_SHO_NM, " & ControlChars.NewLine & _
		   " ITTSKM.SKM_JAN_CD, " & ControlChars.NewLine & _
		   " ITTSKM.SKM_IRISU, " & ControlChars.NewLine & _
		   " ITTSKM.SKM_SHO_CD, " & ControlChars.NewLine & _
		   " ITTSKM.SKM_TSHO_CD, " & ControlChars.NewLine & _
		   " ITTSKM.SKM_SIHARAI " & ControlChars.NewLine & _
		   " from ITTSKG left join ITTSKM " & ControlChars.NewLine & _
		   " on (ITTSKG.SKG_TRI_CD = ITTSKM.SKM_TRI_CD) " & ControlChars.NewLine & _
		   " and (ITTSKG.SKG_KEIJO = ITTSKM.SKM_KEIJO) " & ControlChars.NewLine & _
		   " and (ITTSKG.SKG_SEI_CD = ITTSKM.SKM_SEI_CD) " & ControlChars.NewLine & _
		   " and (ITTSKG.SKG_MSE_CD = ITTSKM.SKM_MSE_CD) " & ControlChars.NewLine & _
		   " and (ITTSKG.SKG_DEN_NO = ITTSKM.SKM_DEN_NO) " & ControlChars.NewLine & _
		   " and (ITTSKG.SKG_NOU_DT = ITTSKM.SKM_NOU_DT) " & ControlChars.NewLine & _
		   " and (ITTSKG.SKG_DAT_KBN2 = ITTSKM.SKM_DAT_KBN2) " & ControlChars.NewLine & _
		   " and (ITTSKG.SKG_JYU_DT = ITTSKM.SKM_JYU_DT) " & ControlChars.NewLine & _
		   " where ITTSKG.SKG_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & ControlChars.NewLine & _
		   " AND Format(ITTSKG.SKG_JYU_DT,'yyyy/MM/dd hh:mm:ss') = " & _
		   "Format(CDATE('" & CType(CType(cboJyusin.Text, Date), String) & "'),'yyyy/MM/dd hh:mm:ss')" & ControlChars.NewLine & _
		   " order by ITTSKG.SKG_TRI_CD,ITTSKG.SKG_S_SIDE,ITTSKG.SKG_KEIJO,ITTSKG.SKG_SEI_CD,ITTSKG.SKG_MSE_CD,ITTSKG.SKG_DAT_KBN2,ITTSKG.SKG_NOU_DT,ITTSKG.SKG_DEN_NO,ITTSKM.SKM_DEN_GYO " & ControlChars.NewLine

	End Function

	'//*******************************************************************
	'//
	'//機能：受信日の取得
	'//
	'//戻り値：なし
	'//
	'//機能：
	'//	受信日リストを取得し、コンボボックスに設定
	'//
	'//備考：
	'//
	'//*******************************************************************
	Private Sub LPblnSetcboDate()

		' Distinct receive dates become the choices for cboJyusin, and the selected one later
		' filters the slip query.
		Dim ldtslistDat As String = " SELECT DISTINCT ITTSKH.SKH_JYU_DT" & ControlChars.NewLine

		ldtslistDat &= " FROM ITTSKH " & ControlChars.NewLine
		' Only the current vendor's rows whose delete flag is 0 are listed, with single quotes
		' doubled for the SQL literal.
		ldtslistDat &= " WHERE ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & ControlChars.NewLine
		ldtslistDat &= "  AND ITTSKH.SKH_DEL_F = 0" & ControlChars.NewLine
		ldtslistDat &= " ORDER BY ITTSKH.SKH_JYU_DT DESC"


		Dim strDates() As Object

		' GetCboString fills strDates from the query; the newest date comes first because of the
		' DESC order.
		CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09G.GetCboString(strDates, 0, ldtslistDat, True)

		' With an empty result the existing items are kept instead of the combo being cleared.
		If strDates.GetLength(0) <> 0 Then

			' Items are replaced rather than appended, so reloading never duplicates dates.
			cboJyusin.Items.Clear()
			cboJyusin.Items.AddRange(CType(strDates.Clone(), Object()))
		End If

	End Sub

	'//*******************************************************************
	'//
	'//機能：DataRowがDBNullの場合に変換を行う
	'//
	'//戻り値：数値
	'//
	'//機能：
	'//	isDBNullだった場合初期値を返します。
	'//
	'//備考：
	'//
	'//*******************************************************************
	Public Function GetDouble(ByVal objTarget As Object) As Double
		' DBNull maps to 0; otherwise Val reads the leading numeric part, so "12abc" gives 12 and
		' "abc" gives 0.
		If IsDBNull(objTarget) = True Then
			Return CDbl(0)
		Else
			Return Val(objTarget)
		End If
	End Function

	''' <summary>
	''' DBNull maps to an empty string; other values are converted and trailing spaces removed.
	''' </summary>
	Public Function GetString(ByVal objTarget As Object) As String
		If IsDBNull(objTarget) = True Then
			Return String.Empty
		Else
			' RTrim strips trailing padding only, so "AB  " becomes "AB" while leading spaces
			' stay.
			Return RTrim(CStr(objTarget))
		End If
	End Function

End Class

''' <summary>
''' Form that compares each ITTSJH/ITTSJM line with its matching ITTNYH/ITTNYM row (the code's
''' comments call the latter the sales side) for the current chain and vendor, then prints or
''' previews report RptOPE002. OnLoad reads the ITOPEP05 configuration and fills the date combos.
''' Toolbar buttons 2 and 3 then run LPblnDataCheck, LPstrMakeSQL, GET_DEN_FLG and LPblnCreateDS in
''' that order before handing dsTemp to ClsITZ014. The fields strSQL, dtDen and drcDen carry the
''' query text and its result between those steps. GET_DEN_FLG writes a per-line flag into dtDen,
''' and checkSai later rolls it up per slip; with the differences option chosen, only slips rolled
''' up to 2 reach the report.
''' </summary>
Public Class ClsITOPEP051

	Dim ITZ99Z As ITZP.ClsITZ99Z
	''' <summary>
	''' Assigned only by the two-argument constructor; GET_DEN_FLG and both combo loaders call
	''' through it, so the parameterless constructor leaves those paths with Nothing.
	''' </summary>
	Dim ITO99Z As ITOP.ClsITO99Z

	Dim strReportPath As String
	''' <summary>
	''' Report ID used as the key for both the SCHEMA and REPORT entries looked up in the system
	''' configuration, and passed to PrepareReport.
	''' </summary>
	Dim strReportID As String = "RptOPE002"
	Public strSchemaPath As String
	''' <summary>
	''' Report dataset rebuilt by LPblnCreateDS from the schema file; the toolbar handler and
	''' PrintReport pass it to ClsITZ014.
	''' </summary>
	Public dsTemp As New DataSet()
	Public tempDR As DataRow
	Public tempRC As DataRowCollection
	''' <summary>
	''' Copy of dsTemp's first table, taken after all rows are added; tempRC is its row collection.
	''' </summary>
	Public tempTB As DataTable
	Dim strNow As String
	''' <summary>
	''' Query text written by LPstrMakeSQL and read by the toolbar handler, which ignores that
	''' function's return value.
	''' </summary>
	Dim strSQL As String
	''' <summary>
	''' Table name under which OpenDataSet stores the query result; GET_DEN_FLG reads the table back
	''' by this name.
	''' </summary>
	Const c_STRSSH As String = "ITTSJHM"

	Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		' Only ITZ99Z is created here; ITO99Z stays Nothing.
		ITZ99Z = New ITZP.ClsITZ99Z(False)
	End Sub

	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		' The chain and vendor codes used by every query on this form are read from ITZ99Z.
		ITZ99Z = paraITZ99Z
		ITO99Z = paraITO99Z
	End Sub

#Region " フォーム全体制御処理 "

	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		MyBase.OnLoad(e)
		With Me

			' Home is disabled with an empty tooltip and later hidden; Save is hidden.
			Me.tbbHome.Enabled = False
			Me.tbbHome.ToolTipText = ""
			Me.tbbSave.Visible = False
			' 機能構成情報の読込み＆データ群への転送
			With Me.ITZ99Z.p_ITZ09E
				' If the ITOPEP05 configuration cannot be read, the form stays uninitialised: the
				' combos are not filled and no start history is written.
				If .GetConfFile("ITOPEP", "ITOPEP05") Then
					.SetFrmProp(Me.Name, CType(Me, System.Object), .p_dsFuncConf.Tables(0))
					.SetCtlProp(Me.Name, Me.grpCriteria, .p_dsFuncConf.Tables(0))
					.SetCtlProp(Me.Name, Me.grpSyubetsu, .p_dsFuncConf.Tables(0))
					.SetCtlProp(Me.Name, Me.rdoAll, .p_dsFuncConf.Tables(0))
					.SetCtlProp(Me.Name, Me.rdoSai, .p_dsFuncConf.Tables(0))
				Else
					Exit Sub
				End If
			End With
			' ツールバーのボタンの非表示・非活性を設定
			Me.tbbHome.Visible = False
			' フォーム項目の初期化
			LP_InitForm()
			Me.Refresh()
			'オペレーション履歴情報（画面開始）をセット
			ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, Me.ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, Me.ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
		End With
	End Sub

	''' <summary>
	''' Fills the inspection-date combos first, then the received-date combo; both queries use the
	''' same chain, vendor and not-null filters.
	''' </summary>
	Private Sub LP_InitForm()
		LPblnSetcboDate()
		LPblnSetcboJushin()
	End Sub

	Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
		MyBase.OnClosing(e)
	End Sub

	Protected Overrides Sub OnClosed(ByVal e As EventArgs)
		' Releases the configuration loaded in OnLoad before writing the end-of-screen history
		' entry.
		Me.ITZ99Z.p_ITZ09E.DropConfData("ITOPEP", "ITOPEP05")

		'オペレーション履歴情報（画面終了）をセット
		ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, Me.ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, Me.ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
	End Sub

	''' <summary>
	''' Handles both toolbars. The frame toolbar's exit closes the form, and form toolbar buttons 2
	''' (print) and 3 (preview) share one pipeline that differs only in the final call.
	''' </summary>
	Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
		Dim strSchema As String = ""
		Dim foundRows() As System.Data.DataRow
		Dim objReport As ITZP.ClsITZ014

		' クリックされたボタンで分岐
		Select Case CType(sender, System.Windows.Forms.Control).Name
			' フレームツールバー=========================================================
			Case "ctlToolBar_Exit"
				Me.Close()
			Case "ctlToolBar"
				' フォームツールバー=========================================================
				Select Case ctlToolBar.Buttons.IndexOf(e.Button)
					' Order matters: LPstrMakeSQL fills strSQL, GET_DEN_FLG fills and flags dtDen,
					' and LPblnCreateDS reads dtDen, so none of these steps can be skipped or
					' reordered.
					Case 2, 3
						'入力項目チェック
						If Not LPblnDataCheck() Then Exit Sub

						' SQL文、パラメータ取得
						LPstrMakeSQL()

						'出力表当データの件数を取得
						If Not GET_DEN_FLG(strSQL) Then
							'該当データなし
							ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, CType(Me, System.Windows.Forms.Form).Text)
							Exit Sub
						End If

						' Cleared before the lookup so that a missing entry and a DBNull VALUE
						' both end in message 4 below.
						strSchemaPath = String.Empty
						'スキーマ情報の取得
						If Me.ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", Me.ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), foundRows) Then
							' A True return from GetConfInfo is taken to mean foundRows holds at
							' least one row; only the first row is used.
							If Not IsDBNull(foundRows(0).Item("VALUE")) Then
								strSchema = foundRows(0).Item("VALUE")
								strSchemaPath = Me.ITZ99Z.Combine(Me.ITZ99Z.p_strSchemaPath, strSchema)
							End If
						End If

						If strSchemaPath = String.Empty Then
							'メッセージを表示
							ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, CType(Me, System.Windows.Forms.Form).Text)
							Exit Sub
						Else
							' Runs before the form is disabled, so a False return leaves the form
							' enabled; LPblnCreateDS shows its own message.
							If Not LPblnCreateDS() Then Exit Sub

							' Disabled while the report is prepared and shown; the last statement
							' of the handler re-enables it on every path that reaches the end.
							Me.Enabled = False
							strReportPath = String.Empty
							If Me.ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", Me.ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), foundRows) Then
								If Not IsDBNull(foundRows(0).Item("VALUE")) Then
									strSchema = foundRows(0).Item("VALUE")
									strReportPath = Me.ITZ99Z.Combine(Me.ITZ99Z.p_strReportPath, strSchema)
								End If
							End If

							If strReportPath = String.Empty Then
								'メッセージを表示
								ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, CType(Me, System.Windows.Forms.Form).Text)
							Else
								objReport = New ITZP.ClsITZ014(Me.ITZ99Z)
								objReport.PrepareReport(strReportPath, Me.strReportID, Me.dsTemp)
								' Button 3 previews in a dialog; button 2 prints directly.
								If ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
									objReport.ShowDialog()
								Else
									objReport.PrintReport()
								End If
								objReport.Dispose()
								objReport = Nothing
							End If
						End If
				End Select
		End Select
		Me.Enabled = True
	End Sub

#End Region

#Region " データ出力当処理 "
	''' <summary>
	''' Query result shared by GET_DEN_FLG, LPblnCreateDS and checkSai; drcDen is dtDen's own row
	''' collection, so flags written through it are visible to dtDen.Select.
	''' </summary>
	Dim dsDen As DataSet
	Dim dtDen As DataTable
	Dim drcDen As DataRowCollection

	Private Array_Sai As String()
	Private Array_Itti As String()

	''' <summary>
	''' Runs the query, copies the result table into dtDen and stamps each row's SJH_FIL_NUM4. The
	''' value is 1 when all four sales values equal their counterparts, 2 when the sales row exists
	''' but a value differs or is DBNull, and 3 when there is no slip number or no sales header.
	''' Returns False only when the query yields no rows. Example: NYM_SU 10 against SJM_SU 12, with
	''' the other three equal, gives 2.
	''' </summary>
	Public Function GET_DEN_FLG(ByVal strDenSQL As String) As Boolean
		dsDen = New DataSet
		dtDen = New DataTable
		drcDen = Nothing

		ITO99Z.p_ITZ09D.OpenDataSet(dsDen, c_STRSSH, strDenSQL)
		' Copy detaches the result from dsDen; the flags below are written only to this in-memory
		' copy, not back to the database.
		dtDen = dsDen.Tables(c_STRSSH).Copy
		drcDen = dtDen.Rows

		If drcDen.Count = 0 Then
			Return False
		Else
			Dim i As Integer
			For i = 0 To drcDen.Count - 1
				' A null SJH_DEN_NO also gets 3, via the outer Else.
				If Not drcDen(i).Item("SJH_DEN_NO") Is DBNull.Value Then
					'売上にデータが無ければ差異
					If drcDen(i).Item("NYH_DEN_NO") Is DBNull.Value Then
						drcDen(i).Item("SJH_FIL_NUM4") = 3

					ElseIf Not (IsDBNull(drcDen(i).Item("NYH_GEN_KEI")) Or IsDBNull(drcDen(i).Item("NYM_SU")) _
						Or IsDBNull(drcDen(i).Item("NYM_GEN_TAN")) Or IsDBNull(drcDen(i).Item("NYM_GEN_GAK"))) Then

						' The four comparisons are joined with And, so all of them are evaluated;
						' only an exact match on every pair gives 1.
						If drcDen(i).Item("NYH_GEN_KEI") = drcDen(i).Item("SJH_GEN_KEI") _
							And drcDen(i).Item("NYM_SU") = drcDen(i).Item("SJM_SU") _
							And drcDen(i).Item("NYM_GEN_TAN") = drcDen(i).Item("SJM_GEN_TAN") _
							And drcDen(i).Item("NYM_GEN_GAK") = drcDen(i).Item("SJM_GEN_GAK") Then
							drcDen(i).Item("SJH_FIL_NUM4") = 1
						Else
							drcDen(i).Item("SJH_FIL_NUM4") = 2
						End If
					Else
						' Any of the four sales-side values being DBNull counts as a difference,
						' not as missing.
						drcDen(i).Item("SJH_FIL_NUM4") = 2
					End If
				Else
					drcDen(i).Item("SJH_FIL_NUM4") = 3
				End If
			Next
			Return True
		End If
	End Function

	''' <summary>
	''' レポート用データセットの作成
	''' </summary>
	''' <returns>True:成功、False:失敗</returns>
	Function LPblnCreateDS() As Boolean
		' j counts rows actually added after the differences filter, not rows read; zero leads to
		' message 10 and False.
		Dim i As Integer
		Dim j As Integer = 0
		Try
			Dim triNM As String
			' Looked up once per call and written into every report row.
			triNM = GET_TRI_NM()

			dsTemp = Nothing
			dsTemp = New DataSet()

			' The schema file defines the columns of Tables(0); assigning a column name absent
			' from it throws and lands in the Catch.
			dsTemp.ReadXmlSchema(strSchemaPath)
			'データ作成
			For i = 0 To drcDen.Count - 1
				' One report row per joined query row, so a slip with several lines produces
				' several rows that share the same header fields.
				tempDR = dsTemp.Tables(0).NewRow

				'受信日
				tempDR("RA032_RCV_DT") = drcDen(i).Item("SJH_ADD_DT")

				'取引先コード
				tempDR("RA032_TRI_CD") = drcDen(i).Item("SJH_TRI_CD")
				'社コード
				tempDR("RA032_SYA_CD") = drcDen(i).Item("SJH_SYA_CD")
				'店コード
				tempDR("RA032_MSE_CD") = drcDen(i).Item("SJH_MSE_CD")
				'伝票番号
				tempDR("RA032_DEN_NO") = drcDen(i).Item("SJH_DEN_NO")
				'検収日
				If drcDen(i).Item("SJH_KEN_DT") Is DBNull.Value Then
					tempDR("RA032_KEN_DT") = ""
				Else
					' SJH_KEN_DT is treated as an eight-character yyyyMMdd string and reformatted
					' as yyyy/MM/dd; a DBNull value becomes an empty string instead.
					tempDR("RA032_KEN_DT") = Mid(drcDen(i).Item("SJH_KEN_DT").ToString, 1, 4) & _
					"/" & Mid(drcDen(i).Item("SJH_KEN_DT").ToString, 5, 2) & _
					"/" & Mid(drcDen(i).Item("SJH_KEN_DT").ToString, 7, 2)
				End If
				'部門コード
				tempDR("RA032_BUMON_CD") = drcDen(i).Item("SJH_BUMON_CD")
				'売上区分
				tempDR("RA032_URI_KBN") = drcDen(i).Item("SJH_URI_KBN")
				'店名
				tempDR("RA032_MSE_NM") = drcDen(i).Item("SJH_MSE_NM")
				'工区コード
				tempDR("RA032_KOU_CD") = drcDen(i).Item("SJH_KOU_CD")
				'受入番号
				tempDR("RA032_FIL_CHR1") = drcDen(i).Item("SJH_FIL_CHR1")
				'社原価計
				tempDR("RA032_SJH_GEN_KEI") = drcDen(i).Item("SJH_GEN_KEI")
				'定番フラグ
				tempDR("RA032_TEI_FLG") = drcDen(i).Item("SJH_TEI_FLG")
				'行番号
				tempDR("RA032_GYO_NO") = drcDen(i).Item("SJM_GYO_NO")
				'JANコード
				tempDR("RA032_JAN_CD") = drcDen(i).Item("SJM_JAN_CD")
				'商品区分
				tempDR("RA032_SHO_KBN") = drcDen(i).Item("SJM_SHO_KBN")
				'商品名
				tempDR("RA032_SHO_NM") = IIf(IsDBNull(drcDen(i).Item("NYM_SHO_NM")), drcDen(i).Item("SJM_SHO_NM"), drcDen(i).Item("NYM_SHO_NM"))
				'数量
				tempDR("RA032_SJM_SU") = drcDen(i).Item("SJM_SU")
				'原単価
				tempDR("RA032_SJM_GEN_TAN") = drcDen(i).Item("SJM_GEN_TAN")
				'原金額
				tempDR("RA032_SJM_GEN_GAK") = drcDen(i).Item("SJM_GEN_GAK")
				'売上-原価計
				tempDR("RA032_NYH_GEN_KEI") = drcDen(i).Item("NYH_GEN_KEI")
				'売上-数量
				tempDR("RA032_NYM_SU") = drcDen(i).Item("NYM_SU")
				'売上-原単価
				tempDR("RA032_NYM_GEN_TAN") = drcDen(i).Item("NYM_GEN_TAN")
				'売上-原金額
				tempDR("RA032_NYM_GEN_GAK") = drcDen(i).Item("NYM_GEN_GAK")
				'支払区分
				tempDR("RA032_SHO_KKK") = drcDen(i).Item("NYM_SHO_KKK")
				'売上-行番号
				tempDR("RA032_NYM_GYO_NO") = drcDen(i).Item("NYM_GYO_NO")

				If drcDen(i).Item("NYH_DEN_NO") Is DBNull.Value Then
					tempDR("RA032_NYH_DEN_NO") = String.Empty
				Else
					tempDR("RA032_NYH_DEN_NO") = drcDen(i).Item("NYH_DEN_NO")
				End If

				Dim checkFlg As Integer
				' The slip-level flag is recomputed from dtDen for every row, so a slip with n
				' lines runs the same Select n times.
				checkFlg = checkSai(drcDen(i).Item("SJH_SYA_CD").ToString, drcDen(i).Item("SJH_TRI_CD").ToString, drcDen(i).Item("SJH_MSE_CD").ToString, drcDen(i).Item("SJH_DEN_NO").ToString, drcDen(i).Item("SJH_FIL_CHR1").ToString)
				Select Case checkFlg
					' 9 means checkSai caught an exception and has already shown it; the build
					' stops and returns False.
					Case 9
						MsgBox("差異判定でエラーが発生しました", MsgBoxStyle.Exclamation)
						Return False
					Case Else
						' RA032_FIL_NUM3 holds the slip-level result, while the per-line result
						' stays only in dtDen's SJH_FIL_NUM4.
						tempDR("RA032_FIL_NUM3") = checkFlg
				End Select

				'取引先名追加
				tempDR("RA032_TRI_NM") = triNM

				' With rdoSai checked, only rows of slips flagged 2 are added; otherwise every row
				' is added. Example: a slip whose lines are flagged 1 and 1 rolls up to 1, so it
				' is dropped under rdoSai but kept under rdoAll.
				If Not (rdoSai.Checked = True And tempDR("RA032_FIL_NUM3") <> 2) Then	'差異だったデータ以外スキップ
					j += 1
					dsTemp.Tables(0).Rows.Add(tempDR)
				End If

			Next	'データ作成 For End

			' Taken after the loop so the copy holds only the rows that passed the filter.
			tempTB = dsTemp.Tables(0).Copy()
			tempRC = tempTB.Rows

			If j = 0 Then
				'該当データなし
				ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, CType(Me, System.Windows.Forms.Form).Text)
				Return False
			Else
				Return True
			End If

		Catch ex As Exception
			' Any error, including a failed schema read or an unknown column, is shown with its
			' stack trace and reported as False.
			MsgBox(ex.Message & vbCrLf & ex.StackTrace)
			Return False
		End Try
	End Function

	''' <summary>
	''' 差異されているか検索
	''' </summary>
	''' <param name="syaCD">社コード</param>
	''' <param name="triCD">取引先コード</param>
	''' <param name="mseCD">店コード</param>
	''' <param name="denNo">伝票番号</param>
	''' <param name="filNo">伝票枝番</param>
	''' <returns>1:一致 2:差異 3:無し 9:エラー</returns>
	Private Function checkSai(ByVal syaCD As String, ByVal triCD As String, ByVal mseCD As String, ByVal denNo As String, ByVal filNo As String) As Integer
		' Filters dtDen by the slip key. Any line flagged 2 returns 2 at once; otherwise any line
		' not flagged 1 makes the result 3, and lines all flagged 1 give 1. Example: flags 1,3,2
		' return 2 at the third row, flags 1,3 return 3, and no matching rows leaves chkFlg True
		' and returns 1.
		Try
			Dim chkFlg As Boolean = True
			Dim foundRows() As System.Data.DataRow
			' FIL_CHR1 is part of the key, as in the query's joins, so lines under the same slip
			' number with a different FIL_CHR1 are judged separately.
			foundRows = dtDen.Select("SJH_SYA_CD = '" & syaCD & "' AND SJH_TRI_CD = '" & triCD & "' AND SJH_MSE_CD = '" & mseCD & "' AND SJH_DEN_NO = '" & denNo & "' AND SJH_FIL_CHR1 = '" & filNo & "'")
			Dim i As Integer
			For i = 0 To foundRows.Length - 1
				If foundRows(i).Item("SJH_FIL_NUM4") = 2 Then
					Return 2
				ElseIf foundRows(i).Item("SJH_FIL_NUM4") <> 1 Then
					chkFlg = False
				End If
			Next
			If chkFlg = True Then
				Return 1
			Else
				Return 3
			End If
		Catch ex As Exception
			MsgBox(ex.Message & vbCrLf & ex.StackTrace)
			Return 9
		End Try
	End Function

	''' <summary>
	''' 取引先名を取得します
	''' </summary>
	''' <returns>取引先名</returns>
	Private Function GET_TRI_NM() As String
		'SQL文
		Dim strSQL As String = ""
		' Quotes in the chain and vendor codes are doubled so they stay inside the SQL literals.
		Dim sqlCrLf As String = vbCrLf
		strSQL = "" & _
				"SELECT" & _
				sqlCrLf & "TRI_TRI_NM " & _
				sqlCrLf & "FROM ITMTRI" & _
				sqlCrLf & " WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf & _
				sqlCrLf & " AND   TRI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

		' Stays Nothing when no row matches; if several rows match, the last one read wins.
		Dim retTriNM As String
		With Me.ITZ99Z.p_ITZ09D
			If .OpenReader(.p_oleRdr, strSQL) Then
				While .p_oleRdr.Read()
					retTriNM = .GetString(.p_oleRdr, "TRI_TRI_NM")
				End While
				.p_oleRdr.Close()
				.p_oleRdr = Nothing
			Else
				' On a failed open the reader is still closed and cleared; an error while doing so
				' is only shown, and the function still returns.
				Try
					.p_oleRdr.Close()
					.p_oleRdr = Nothing
				Catch ex As Exception
					MsgBox(ex.ToString)
				End Try
			End If
		End With
		Return retTriNM
	End Function

	''' <summary>
	''' Resolves the report file from the REPORT configuration entry and prints dsTemp without a
	''' preview. Returns False on a missing path or a failed print, and also when dsTemp is Nothing,
	''' by reaching the end without a Return.
	''' </summary>
	Private Function PrintReport() As Boolean
		Dim foundRows() As System.Data.DataRow
		Dim strResult As String = ""

		If Not IsNothing(dsTemp) Then
			strReportPath = String.Empty
			If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", Me.ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), foundRows) Then
				If Not IsDBNull(foundRows(0).Item("VALUE")) Then
					strResult = foundRows(0).Item("VALUE")
					strReportPath = ITZ99Z.Combine(Me.ITZ99Z.p_strReportPath, strResult)
				End If
			End If

			If strReportPath = String.Empty Then
				'メッセージを表示
				ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, CType(Me, System.Windows.Forms.Form).Text)
				Return False
			Else
				Dim objReport As New ITZP.ClsITZ014(Me.ITZ99Z)
				objReport.PrepareReport(strReportPath, Me.strReportID, Me.dsTemp)
				If Not objReport.PrintReport Then
					Return False
				Else
					Return True
				End If
			End If
		End If
	End Function
#End Region

#Region " 単項目チェック "
	Private Function LPblnDataCheck() As Boolean
		' Controls with errors are collected here and passed together to SetCtlError; their Tag
		' carries the message text.
		Dim cllError As New Collection
		Dim datFrom As Date
		Dim datTo As Date

		'エラーフィールドのクリア
		ITZ99Z.p_ITZ09C.ReleaseCtlError(cboKenshu)
		ITZ99Z.p_ITZ09C.ReleaseCtlError(cboKenshu_TO)
		ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJushin)

		' 入力チェック
		'----------------------------------
		'受信日
		'----------------------------------
		If rdoJusin.Checked = True Then
			' With the received-date option, a date must be chosen.
			If Me.cboJushin.Text.Trim = String.Empty Then
				cboJushin.Tag = "受信日を選択してください"
				cllError.Add(cboJushin)
			End If
		ElseIf rdoKenshu.Checked = True Then
			'----------------------------------
			'検収日
			'----------------------------------
			' 入力チェック
			' 開始の指定が無ければエラー
			If (Me.cboKenshu.Text.Trim = String.Empty) And (Me.cboKenshu_TO.Text.Trim = String.Empty) Then
				' Both inspection dates empty is an error on both combos; one date alone is
				' accepted and becomes an open-ended range in LPstrMakeSQL.
				cboKenshu.Tag = "検収日を選択してください"
				cllError.Add(cboKenshu)
				cllError.Add(Me.cboKenshu_TO)
			ElseIf (Me.cboKenshu.Text.Trim <> String.Empty) And (Me.cboKenshu_TO.Text.Trim <> String.Empty) Then
				' 開始 <= 終了 か？
				datFrom = DateTime.Parse(cboKenshu.Text)
				' Only reached when both texts are present; DateTime.Parse throws on text that is
				' not a date, and no Try surrounds it in this method.
				datTo = DateTime.Parse(cboKenshu_TO.Text)
				If datFrom > datTo Then
					cboKenshu.Tag = "検収日は、開始日 <= 終了日で指定してください"
					cllError.Add(cboKenshu)
					cllError.Add(Me.cboKenshu_TO)
				End If
			End If
		Else
			' With neither date option checked, returns False without marking any control or
			' showing a message.
			Return False
		End If

		' エラーフィールドを設定し、(True)を返す
		ITZ99Z.p_ITZ09C.SetCtlError(cllError)
		If cllError.Count = 0 Then
			Return True
		Else
			Return False
		End If
	End Function

#End Region

#Region " SQL文作成 "
	Private Function LPstrMakeSQL() As String
		' Builds the query into the strSQL field as well as returning it; the toolbar handler
		' reads the field.
		strSQL = ""

		strSQL = "   SELECT             " & vbCrLf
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
		strSQL &= " ,ITTSJM.SJM_SU      " & vbCrLf
		strSQL &= " ,ITTSJM.SJM_GEN_TAN " & vbCrLf
		strSQL &= " ,ITTSJM.SJM_GEN_GAK " & vbCrLf
		strSQL &= " ,ITTSJM.SJM_GYO_NO  " & vbCrLf
		strSQL &= " ,ITTSJM.SJM_JAN_CD " & vbCrLf
		strSQL &= " ,ITTSJM.SJM_SHO_KBN " & vbCrLf
		strSQL &= " ,ITTSJM.SJM_SHO_NM " & vbCrLf
		strSQL &= " ,ITTNYH.NYH_SYA_CD  " & vbCrLf
		strSQL &= " ,ITTNYH.NYH_MSE_CD  " & vbCrLf
		strSQL &= " ,ITTNYH.NYH_TRI_CD  " & vbCrLf
		strSQL &= " ,ITTNYH.NYH_DEN_NO  " & vbCrLf
		strSQL &= " ,ITTNYH.NYH_GEN_KEI " & vbCrLf
		strSQL &= " ,ITTNYH.NYH_MSE_NM  " & vbCrLf
		strSQL &= " ,ITTNYH.NYH_FIL_CHR1  " & vbCrLf
		strSQL &= " ,ITTNYM.NYM_SU      " & vbCrLf
		strSQL &= " ,ITTNYM.NYM_GEN_TAN " & vbCrLf
		strSQL &= " ,ITTNYM.NYM_GEN_GAK " & vbCrLf
		strSQL &= " ,ITTNYM.NYM_SHO_KKK " & vbCrLf
		strSQL &= " ,ITTNYM.NYM_SHO_NM " & vbCrLf
		strSQL &= " ,ITTNYM.NYM_GYO_NO  " & vbCrLf

		'差異判定フラグ
		strSQL &= " ,ITTSJH.SJH_FIL_NUM4 " & vbCrLf

		' Every join is LEFT, so header rows are kept even without detail lines or sales rows. The
		' sales detail joins on the slip detail's key including the line number, so each slip line
		' is paired with the sales line of the same number.
		strSQL &= "FROM ((ITTSJH LEFT JOIN ITTSJM" & vbCrLf
		strSQL &= "ON  ITTSJM.SJM_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
		strSQL &= "AND ITTSJM.SJM_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
		strSQL &= "AND ITTSJM.SJM_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
		strSQL &= "AND ITTSJM.SJM_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
		strSQL &= "AND ITTSJM.SJM_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf
		strSQL &= "LEFT JOIN ITTNYH" & vbCrLf
		strSQL &= "ON  ITTNYH.NYH_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
		strSQL &= "AND ITTNYH.NYH_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
		strSQL &= "AND ITTNYH.NYH_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
		strSQL &= "AND ITTNYH.NYH_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
		strSQL &= "AND ITTNYH.NYH_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf
		strSQL &= "LEFT JOIN ITTNYM" & vbCrLf
		strSQL &= "ON  ITTNYM.NYM_SYA_CD = ITTSJM.SJM_SYA_CD" & vbCrLf
		strSQL &= "AND ITTNYM.NYM_MSE_CD = ITTSJM.SJM_MSE_CD" & vbCrLf
		strSQL &= "AND ITTNYM.NYM_TRI_CD = ITTSJM.SJM_TRI_CD" & vbCrLf
		strSQL &= "AND ITTNYM.NYM_DEN_NO = ITTSJM.SJM_DEN_NO" & vbCrLf
		strSQL &= "AND ITTNYM.NYM_GYO_NO = ITTSJM.SJM_GYO_NO" & vbCrLf
		strSQL &= "AND ITTNYM.NYM_FIL_CHR1 = ITTSJM.SJM_FIL_CHR1" & vbCrLf

		' WHERE句 項目取得
		strSQL &= "WHERE  ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
		strSQL &= "AND    ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		' Deleted headers are excluded; the next condition also keeps rows with no sales header,
		' whose NYH_DEL_F comes back NULL from the left join.
		strSQL &= "AND    ITTSJH.SJH_DEL_F = 0 " & vbCrLf
		strSQL &= "AND    (ITTNYH.NYH_DEL_F = 0 OR ITTNYH.NYH_DEL_F IS NULL ) " & vbCrLf

		'----------------------------------
		'受信日
		'----------------------------------
		If rdoJusin.Checked = True Then
			' The chosen received timestamp is compared as formatted text down to the second, so
			' the match must be exact.
			If cboJushin.Text.Trim <> "" Then
				strSQL &= " AND Format(SJH_ADD_DT,'yyyy/MM/dd hh:mm:ss') = " & _
				"Format(CDATE('" & CDate(Me.cboJushin.Text.Trim) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
			End If
		ElseIf rdoKenshu.Checked = True Then
			'----------------------------------
			'検収日
			'----------------------------------
			If (Me.cboKenshu.Text.Trim <> String.Empty) And (Me.cboKenshu_TO.Text.Trim <> String.Empty) Then
				' SJH_KEN_DT is compared against an unquoted eight-digit yyyyMMdd number; when
				' only one end is given, only that bound is added.
				strSQL &= " AND ITTSJH.SJH_KEN_DT >= " & Format(CDate(Me.cboKenshu.Text.Trim), "yyyyMMdd") & vbCrLf
				strSQL &= " AND ITTSJH.SJH_KEN_DT <= " & Format(CDate(Me.cboKenshu_TO.Text.Trim), "yyyyMMdd") & vbCrLf
			ElseIf (Me.cboKenshu.Text.Trim <> String.Empty) And (Me.cboKenshu_TO.Text.Trim = String.Empty) Then
				strSQL &= " AND ITTSJH.SJH_KEN_DT >= " & Format(CDate(Me.cboKenshu.Text.Trim), "yyyyMMdd") & vbCrLf
			ElseIf (Me.cboKenshu.Text.Trim = String.Empty) And (Me.cboKenshu_TO.Text.Trim <> String.Empty) Then
				strSQL &= " AND ITTSJH.SJH_KEN_DT <= " & Format(CDate(Me.cboKenshu_TO.Text.Trim), "yyyyMMdd") & vbCrLf
			End If
		End If


		' ORDER BY
		strSQL &= " ORDER BY ITTSJH.SJH_TRI_CD ASC " & vbCrLf
		' Rows come out grouped by slip with their lines in order, which is the order in which the
		' report rows are added.
		strSQL &= "         ,ITTSJH.SJH_SYA_CD ASC " & vbCrLf
		strSQL &= "         ,ITTSJH.SJH_MSE_CD ASC " & vbCrLf
		strSQL &= "         ,ITTSJH.SJH_DEN_NO ASC " & vbCrLf
		strSQL &= "         ,ITTSJM.SJM_GYO_NO ASC " & vbCrLf

		Return strSQL

	End Function

#End Region

#Region " コード＆コンボセット処理 "
	Private Sub LPblnSetcboDate()
		Dim strSQL As String
		' Builds distinct yyyy/MM/dd strings from SJH_KEN_DT, newest first, limited to undeleted
		' headers of the current chain and vendor that have both dates.
		strSQL = " SELECT DISTINCT Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbCrLf
		strSQL = strSQL & " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbCrLf
		strSQL = strSQL & " Mid(ITTSJH.SJH_KEN_DT,7,2) AS KEN_DT " & vbCrLf
		strSQL = strSQL & " FROM ITTSJH " & vbCrLf
		strSQL = strSQL & " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strSQL = strSQL & " AND ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

		strSQL = strSQL & " AND ITTSJH.SJH_DEL_F = 0 " & vbCrLf
		strSQL = strSQL & " AND ITTSJH.SJH_ADD_DT IS NOT NULL " & vbCrLf
		strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT IS NOT NULL " & vbCrLf

		strSQL = strSQL & " ORDER BY Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbCrLf
		strSQL = strSQL & " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbCrLf
		strSQL = strSQL & " Mid(ITTSJH.SJH_KEN_DT,7,2) DESC"

		Dim avalue() As Object
		'検収日
		Me.ITO99Z.p_ITZ09G.GetCboString(avalue, 0, strSQL, True)
		' On an empty result the combos keep whatever items they already had; each combo gets its
		' own clone of the array.
		If Not avalue.GetLength(0) = 0 Then
			Me.cboKenshu.Items.Clear()
			Me.cboKenshu.Items.AddRange(avalue.Clone)
			Me.cboKenshu_TO.Items.Clear()
			Me.cboKenshu_TO.Items.AddRange(avalue.Clone)
		End If
	End Sub

	Private Sub LPblnSetcboJushin()
		Dim strSQL As String
		' Received timestamps come back as stored, newest first, and LPstrMakeSQL later matches
		' the chosen one exactly.
		strSQL = " SELECT DISTINCT SJH_ADD_DT" & vbCrLf
		strSQL = strSQL & " FROM ITTSJH " & vbCrLf
		strSQL = strSQL & " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strSQL = strSQL & " AND ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

		strSQL = strSQL & " AND ITTSJH.SJH_DEL_F = 0 " & vbCrLf
		strSQL = strSQL & " AND ITTSJH.SJH_ADD_DT IS NOT NULL " & vbCrLf
		strSQL = strSQL & " AND ITTSJH.SJH_KEN_DT IS NOT NULL " & vbCrLf

		strSQL = strSQL & " ORDER BY SJH_ADD_DT DESC" & vbCrLf

		Dim avalue() As Object
		'受信日
		Me.ITO99Z.p_ITZ09G.GetCboString(avalue, 0, strSQL, True)
		If Not avalue.GetLength(0) = 0 Then
			Me.cboJushin.Items.Clear()
			Me.cboJushin.Items.AddRange(avalue.Clone)
		End If
	End Sub

	''' <summary>
	''' DBNull becomes 0; otherwise Val reads the leading numeric part, so text such as "12abc"
	''' gives 12.
	''' </summary>
	Private Function GetDouble(ByVal objTarget As Object) As Double
		If IsDBNull(objTarget) Then
			Return 0
		End If
		Return Val(objTarget)

	End Function

	''' <summary>
	''' DBNull becomes an empty string; other values lose trailing spaces only.
	''' </summary>
	Private Function GetString(ByVal objTarget As Object) As String
		If IsDBNull(objTarget) Then
			Return String.Empty
		End If
		Return RTrim(objTarget)

	End Function
#End Region

End Class

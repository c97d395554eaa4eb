' Exports one kind of slip data for the current chain and vendor codes to a fixed-width Shift_JIS
' text file that the user chooses. Button_Click drives each run: it checks the date range, the
' data-kind radio button and the output path, runs the matching LP_DataCheckProc_ count query,
' loads rows into dsTemp with the matching LP_CreateDataSet_ query, then reopens objSwriter and
' hands control to the matching OutPut_ routine, which writes the lines. All five data kinds
' follow that same order of steps, and the fields dsTemp, objSwriter, strREC_KBN and strDATA_date
' carry state from one step to the next, so each must be set before an output routine runs. F2S
' turns numeric columns into fixed digit counts, and LP_SqlStr doubles single quotes in the code
' values placed in the SQL. The form reads its configuration on load, drops it on close, and
' writes an operation-history entry at both points.
Partial Public Class ClsITOPGP021
	''' <summary>
	''' Helper object whose members supply the session chain and vendor codes, the database access
	''' for order and shipment data, message boxes, configuration and logging.
	''' </summary>
	Dim ITZ99Z As ITZP.ClsITZ99Z
	''' <summary>
	''' Second helper object: the receipt, return and payment queries, the path input check and the
	''' error highlighting all go through its members.
	''' </summary>
	Dim ITO99Z As ITOP.ClsITO99Z
	''' <summary>
	''' Holds the extract loaded by an LP_CreateDataSet_ method. The matching OutPut_ routine reads
	''' its table by name (ITTDNHM, ITTJRH, ITTHPHM or ITTSHHMT), so the name used on both sides
	''' must stay the same.
	''' </summary>
	Public dsTemp As DataSet
	Private datSyori As String
	''' <summary>
	''' Every check and extract method rewrites both range bounds as yyyyMMdd strings from the two
	''' date pickers. They go into the SQL unquoted, so the date columns are compared as eight-digit
	''' values, inclusive at both ends.
	''' </summary>
	Private datEnd_DT As String
	Private datSTART_DT As String
	''' <summary>
	''' Path taken from txtpath in Button_Click. The writer is opened on it twice: first as a probe
	''' of the path, then for the real output.
	''' </summary>
	Private strFileName As String
	''' <summary>
	''' Writer shared by Button_Click, which opens and closes it, and the OutPut_ routines, which
	''' only call WriteLine on it.
	''' </summary>
	Private objSwriter As System.IO.StreamWriter
	''' <summary>
	''' First character of every output line. It is M for order, shipment and return data, N for
	''' receipt data and O for payment data, and Button_Click sets it before any output.
	''' </summary>
	Private strREC_KBN As String
	''' <summary>
	''' Run timestamp of fourteen digits, from the year down to the seconds. It is written into
	''' every line of one run, so all lines of a file carry the same value.
	''' </summary>
	Private strDATA_date As String

#Region " Windows フォーム デザイナで生成されたコード "

	''' <summary>
	''' Builds its own helper objects. The second constructor shares the caller's objects instead.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		'InitializeComponent() 呼び出しの後で初期化を追加します。
		Dim UseSQLDMOFlg As Boolean
		' UseSQLDMOFlg is never assigned, so both helper objects are built with its default value,
		' False.
		Me.ITZ99Z = New ITZP.ClsITZ99Z(UseSQLDMOFlg)
		Me.ITO99Z = New ITOP.ClsITO99Z(UseSQLDMOFlg)

	End Sub
	''' <summary>
	''' Keeps the caller's helper objects instead of building new ones, so any state they hold is
	''' shared with the caller.
	''' </summary>
	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
		MyBase.New()

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.ITZ99Z = paraITZ99Z
		Me.ITO99Z = paraITO99Z
		'InitializeComponent() 呼び出しの後で初期化を追加します。
	End Sub
#End Region

#Region "画面起動処理（Function)"
	'------------------------------------------------------------------------------------
	' Function Nm  : Form_Load
	' Function     : 画面起動処理
	' Param   Arg1 : Object sender  : 呼び出し元を特定するオブジェクト
	'       : System.EventArgs e   : イベント
	' Return       : なし　
	' Comment      :
	'------------------------------------------------------------------------------------
	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		' The form properties are applied only when the ITOPGP021 configuration loads. Otherwise
		' loading simply continues with the hidden toolbar and the history entry.
		If ITZ99Z.p_ITZ09E.GetConfFile("ITOPGP", "ITOPGP021") = True Then
			With ITZ99Z.p_ITZ09E
				.SetFrmProp("ClsITOPGP021", Me, .p_dsFuncConf.Tables("ITOPGP021"))
			End With
		End If
		'初期処理
		Call LP_SetDisplayStatus()

		Me.Refresh()
		''操作履歴書き込み
		ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "開始")
	End Sub

	''' <summary>
	''' Hides ctlToolBar only. The exit toolbar, ctlToolBar_Exit, is a separate control and is not
	''' touched here.
	''' </summary>
	Private Sub LP_SetDisplayStatus()
		'ツールバーアイコンの非表示
		Me.ctlToolBar.Visible = False

	End Sub
#End Region

#Region "画面操作処理"
	'------------------------------------------------------------------------------------
	' Function Nm  : ctlToolBar_ButtonClick
	' Function     : ボタンクリック時処理
	' Param   Arg1 : Object sender  : 呼び出し元を特定するオブジェクト
	'                    : System.EventArgs e   : イベント
	' Return       : なし
	' Comment      :
	'------------------------------------------------------------------------------------
	Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
		Dim intI As Integer
		' Only the first button of ctlToolBar_Exit (index 0) does anything: it closes the form,
		' which runs OnClosed. Clicks on any other button fall through the Select.
		intI = Me.ctlToolBar_Exit.Buttons.IndexOf(e.Button)
		Select Case intI
			Case 0
				Me.Close()
		End Select
	End Sub
#End Region

#Region "画面終了処理（Function)"
	'------------------------------------------------------------------------------------
	' Function Nm  : Form_Closed
	' Function     : 画面終了処理
	' Param   Arg1 : Object sender  : 呼び出し元を特定するオブジェクト
	'                    : System.EventArgs e   : イベント
	' Return       : なし
	' Comment      :
	'------------------------------------------------------------------------------------
	Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
		' Releases the configuration that OnLoad read under the same two keys, then writes the
		' closing history entry that pairs with the one written on load.
		ITZ99Z.p_ITZ09E.DropConfData("ITOPGP", "ITOPGP021")
		'操作履歴書き込み
		ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")
	End Sub
#End Region

	''' <summary>
	''' A date-range or data-kind problem stops the run at once with a message, while a path problem
	''' is collected in objEdit and marked on the control. After validation the order matters: the
	''' count check must pass before the extract runs, and strREC_KBN, strDATA_date and the reopened
	''' writer must all be ready before an OutPut_ routine is called.
	''' </summary>
	Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
		'エラー項目をコレクションに設定
		Dim objEdit As New Collection
		' Clears any error marking left on the path box by an earlier click before the box is
		' checked again.
		ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)
		'日付チェック
		If CDate(dtp_NOU_ST.Text) > CDate(dtp_NOU_end.Text) Then
			' A start date later than the end date stops the run here. Equal dates are allowed and
			' give a one-day range.
			ITZ99Z.p_ITZ09C.ShowMsgBox(92, "開始日 <= 終了日を指定して下さい", Me.Text)
			Exit Sub
		End If
		'データ種類選択チェック
		If rbo_Shiharai.Checked = False And rbo_Henpin.Checked = False And rbo_Jyuryo.Checked = False And rbo_Hatyu.Checked = False And rbo_Syukka.Checked = False Then
			' With none of the five kind buttons checked, nothing below would choose a query or a
			' layout, so the run stops here.
			ITZ99Z.p_ITZ09C.ShowMsgBox(92, "データ種類を選択してください", Me.Text)
			Exit Sub
		End If
		'保存パスチェック
		If ITO99Z.p_ITZ09C.TextInputCheck(txtpath) = False Then
			' Each failing control carries its message in Tag when it is added to objEdit.
			txtpath.Tag = "保存パスを入力して下さい"
			objEdit.Add(txtpath)
		Else
			'入力されたパスを取得する
			strFileName = txtpath.Text
			'保存パスが存在しない場合、エラーメッセージを出す。
			Try
				' This open only tests whether the path can be written. With append set to False
				' it creates or empties the file, so from here on the file exists and is empty,
				' even if a later check stops the run.
				objSwriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
			Catch
				' Any exception from the open is reported with this one message, whatever its
				' cause.
				txtpath.Tag = "指定したパスは存在しません。"
				objEdit.Add(txtpath)
			End Try
		End If


		'エラーの場合は、エラー項目の背景を変更
		If objEdit.Count > 0 Then
			' All collected controls are marked together and nothing is queried or written.
			ITO99Z.p_ITZ09C.SetCtlError(objEdit)
			Exit Sub
		Else
			' The probe writer is closed before the queries, so the file is not held open while
			' they run. The write step below reopens it.
			objSwriter.Close()
			' Each check method shows its own message when it finds no rows or the query fails, so
			' this branch only needs to stop.
			If rbo_Hatyu.Checked Then
				'データ存在チェック
				If Not LP_DataCheckProc_Hatyu() Then
					Exit Sub
				End If
			ElseIf rbo_Syukka.Checked Then
				'データ存在チェック
				If Not LP_DataCheckProc_Syukka() Then
					Exit Sub
				End If
			ElseIf rbo_Jyuryo.Checked Then
				'データ存在チェック
				If Not LP_DataCheckProc_Jyuryo() Then
					Exit Sub
				End If
			ElseIf rbo_Henpin.Checked Then
				'データ存在チェック
				If Not LP_DataCheckProc_Henpin() Then
					Exit Sub
				End If
			ElseIf rbo_Shiharai.Checked Then
				'データ存在チェック
				If Not LP_DataCheckProc_Shiharai() Then
					Exit Sub
				End If
			End If

			'処理中カーソル
			Me.Cursor = Cursors.WaitCursor

			' The Boolean results of the LP_CreateDataSet_ methods are not read. What the later
			' steps depend on is the table left in dsTemp.
			If rbo_Hatyu.Checked Then
				'処理中
				LP_CreateDataSet_Hatyu()
			ElseIf rbo_Syukka.Checked Then
				'処理中
				LP_CreateDataSet_Syukka()
			ElseIf rbo_Jyuryo.Checked Then
				'処理中
				LP_CreateDataSet_Jyuryo()
			ElseIf rbo_Henpin.Checked Then
				'処理中
				LP_CreateDataSet_Henpin()
			ElseIf rbo_Shiharai.Checked Then
				'処理中
				LP_CreateDataSet_Shiharai()
			End If

			'レコード区分設定
			If rbo_Hatyu.Checked Or rbo_Syukka.Checked Or rbo_Henpin.Checked Then
				strREC_KBN = "M"
			ElseIf rbo_Jyuryo.Checked Then
				strREC_KBN = "N"
			ElseIf rbo_Shiharai.Checked Then
				strREC_KBN = "O"
			End If
			'作成日付設定
			strDATA_date = Format(Now, "yyyyMMddHHmmss")
			' The file is reopened with append set to False, so writing starts at the beginning of
			' the file.
			Try
				objSwriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
			Catch ex As Exception
				Me.Cursor = Cursors.Default
				' A failure here is logged with the file path but shows no message box. The
				' buttons have not been disabled yet, so the form stays usable once the cursor is
				' reset.
				ITZ99Z.WriteLog("ClsITOPGP021", "CreateSndFile", "出力ファイルパス=" & strFileName, ex.Message)
				'カーソルを元に戻す
				Me.Cursor = Cursors.Default
				Exit Sub
			End Try

			'ボタンを押せない状態にする
			Btn_status(False)

			' ret stays False if no branch runs. The data-kind check above ensures at least one
			' button is checked, and the first checked one in this ElseIf chain wins.
			Dim ret As Boolean
			If rbo_Hatyu.Checked Then
				'データ出力
				ret = OutPut_Hatyu()
			ElseIf rbo_Syukka.Checked Then
				'データ出力
				ret = OutPut_Syukka()
			ElseIf rbo_Jyuryo.Checked Then
				'データ出力
				ret = OutPut_Jyuryo()
			ElseIf rbo_Henpin.Checked Then
				'データ出力
				ret = OutPut_Henpin()
			ElseIf rbo_Shiharai.Checked Then
				'データ出力
				ret = OutPut_Shiharai()
			End If
			' An output routine returns False at the first failed WriteLine. Lines written before
			' that stay in the file, which is closed here.
			If Not ret Then
				'処理失敗メッセージを表示
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました", Me.Text)
				objSwriter.Close()
				'カーソルを元に戻す
				Me.Cursor = Cursors.Default
				'ボタンを押せます状態にする
				Btn_status(True)
				Return
			End If
			'処理正常終了メッセージを表示
			ITZ99Z.p_ITZ09C.ShowMsgBox(90, "データ出力しました", Me.Text)
			'カーソルを元に戻す
			Me.Cursor = Cursors.Default

			'ボタンを押せます状態にする
			Btn_status(True)
			' On success the writer is closed only after the message and the button reset, so the
			' file is complete on disk once this line has run.
			objSwriter.Close()
		End If
	End Sub

	'------------------------------------------------------------------------------------
	' Function Nm  : LP_CreateDataSet_Hatyu
	' Function     : データ抽出処理
	' Param   Arg1 : なし
	' Return       : なし
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function LP_CreateDataSet_Hatyu() As Boolean

		Dim strSQL As String

		' The new DataSet is dropped again below. OpenDataSet is handed Nothing, and the output
		' step reads the loaded table from dsTemp afterwards.
		dsTemp = Nothing
		dsTemp = New DataSet

		datSTART_DT = Format(CDate(Me.dtp_NOU_ST.Text), "yyyyMMdd")
		datEnd_DT = Format(CDate(Me.dtp_NOU_end.Text), "yyyyMMdd")

		'情報の取得
		strSQL = "SELECT DNH.* ,DNM.* "
		' The LEFT JOIN keeps a slip header that has no detail rows as one row with null DNM
		' columns. OutPut_Hatyu skips such rows.
		strSQL = strSQL & " FROM  ITTDNH DNH LEFT JOIN ITTDNM DNM ON " & vbNewLine
		strSQL = strSQL & " (DNH.DNH_SYA_CD = DNM.DNM_SYA_CD) " & vbNewLine
		strSQL = strSQL & " And (DNH.DNH_TRI_CD = DNM.DNM_TRI_CD) " & vbNewLine
		strSQL = strSQL & " And (DNH.DNH_MSE_CD = DNM.DNM_MSE_CD) " & vbNewLine
		strSQL = strSQL & " And  (DNH.DNH_NOU_DT = DNM.DNM_NOU_DT) " & vbNewLine
		strSQL = strSQL & " And  (DNH.DNH_DEN_NO = DNM.DNM_DEN_NO) " & vbNewLine
		' The chain and vendor codes pass through LP_SqlStr, so a single quote in a code becomes
		' two quotes and stays inside the literal.
		strSQL = strSQL & " WHERE DNH.DNH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQL = strSQL & " And DNH.DNH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		strSQL = strSQL & " And DNH.DNH_NOU_DT >= " & datSTART_DT & vbNewLine
		strSQL = strSQL & " And DNH.DNH_NOU_DT <= " & datEnd_DT & vbNewLine
		' Headers with no DNH_SHK_DT value are the order data. LP_CreateDataSet_Syukka takes the
		' same rows with the opposite test.
		strSQL = strSQL & " AND DNH.DNH_SHK_DT IS  NULL " & vbNewLine
		strSQL = strSQL & " AND DNH.DNH_DEL_F = 0" & vbNewLine
		' Sorting by delivery date, slip number and line number fixes the order in which
		' OutPut_Hatyu numbers its lines.
		strSQL = strSQL & " order by DNH.DNH_NOU_DT,DNH.DNH_DEN_NO,DNM.DNM_GYO_NO " & vbNewLine


		dsTemp = Nothing
		' Loads through ITZ99Z into table ITTDNHM, the name that both OutPut_Hatyu and
		' OutPut_Syukka read.
		ITZ99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTDNHM", strSQL)
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : LP_CreateDataSet_Syukka
	' Function     : データ抽出処理
	' Param   Arg1 : なし
	' Return       : なし
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function LP_CreateDataSet_Syukka() As Boolean

		Dim strSQL As String

		dsTemp = Nothing
		dsTemp = New DataSet

		datSTART_DT = Format(CDate(Me.dtp_NOU_ST.Text), "yyyyMMdd")
		datEnd_DT = Format(CDate(Me.dtp_NOU_end.Text), "yyyyMMdd")

		'情報の取得
		strSQL = "SELECT DNH.* ,DNM.* "
		strSQL = strSQL & " FROM  ITTDNH DNH LEFT JOIN ITTDNM DNM ON " & vbNewLine
		strSQL = strSQL & " (DNH.DNH_SYA_CD = DNM.DNM_SYA_CD) " & vbNewLine
		strSQL = strSQL & " And (DNH.DNH_TRI_CD = DNM.DNM_TRI_CD) " & vbNewLine
		strSQL = strSQL & " And (DNH.DNH_MSE_CD = DNM.DNM_MSE_CD) " & vbNewLine
		strSQL = strSQL & " And  (DNH.DNH_NOU_DT = DNM.DNM_NOU_DT) " & vbNewLine
		strSQL = strSQL & " And  (DNH.DNH_DEN_NO = DNM.DNM_DEN_NO) " & vbNewLine
		strSQL = strSQL & " WHERE DNH.DNH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQL = strSQL & " And DNH.DNH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		strSQL = strSQL & " And DNH.DNH_NOU_DT >= " & datSTART_DT & vbNewLine
		strSQL = strSQL & " And DNH.DNH_NOU_DT <= " & datEnd_DT & vbNewLine
		' The only difference from LP_CreateDataSet_Hatyu is that headers must have a DNH_SHK_DT
		' value. Both methods load the same table name and feed the same output layout.
		strSQL = strSQL & " AND DNH.DNH_SHK_DT IS NOT NULL " & vbNewLine
		strSQL = strSQL & " AND DNH.DNH_DEL_F = 0" & vbNewLine
		strSQL = strSQL & " order by DNH.DNH_NOU_DT,DNH.DNH_DEN_NO,DNM.DNM_GYO_NO " & vbNewLine


		dsTemp = Nothing
		' Like the order extract, this query runs through ITZ99Z, while the receipt, return and
		' payment extracts use ITO99Z.
		ITZ99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTDNHM", strSQL)
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : LP_CreateDataSet_Jyuryo
	' Function     : データ抽出処理
	' Param   Arg1 : なし
	' Return       : なし
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function LP_CreateDataSet_Jyuryo() As Boolean

		Dim strSQL As String

		dsTemp = Nothing
		dsTemp = New DataSet

		datSTART_DT = Format(CDate(Me.dtp_NOU_ST.Text), "yyyyMMdd")
		datEnd_DT = Format(CDate(Me.dtp_NOU_end.Text), "yyyyMMdd")

		'情報の取得
		strSQL = "SELECT "
		' OutPut_Jyuryo reads the columns by these alias names, so renaming an alias means
		' changing the lookup there too.
		strSQL = strSQL & " ITTJRH.JRH_REC_KBN AS JRH_REC_KBN, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_DAT_KBN AS JRH_DAT_KBN, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_SYA_CD AS JRH_SYA_CD, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_MSE_CD AS JRH_MSE_CD, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_TRI_CD AS JRH_TRI_CD, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_NOU_DT AS JRH_NOU_DT, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_DEN_NO AS JRH_DEN_NO, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_MSE_NM AS JRH_MSE_NM, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_BUN_CD AS JRH_BUN_CD, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_DEN_KBN AS JRH_DEN_KBN, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_TRI_NM AS JRH_TRI_NM, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_PAY_DT AS JRH_PAY_DT, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_DEN_SYU AS JRH_DEN_SYU, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_GEN_KEI AS JRH_GEN_KEI, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_FIL_CHR1 AS JRH_FIL_CHR1, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_FIL_CHR2 AS JRH_FIL_CHR2, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_FIL_CHR3 AS JRH_FIL_CHR3, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_FIL_CHR4 AS JRH_FIL_CHR4, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_FIL_CHR5 AS JRH_FIL_CHR5, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_FIL_NUM1 AS JRH_FIL_NUM1, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_FIL_NUM2 AS JRH_FIL_NUM2, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_FIL_NUM3 AS JRH_FIL_NUM3, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_FIL_NUM4 AS JRH_FIL_NUM4, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_FIL_NUM5 AS JRH_FIL_NUM5, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_JRL_DT AS JJRH_RL_DT, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_ADD_KBN AS JRH_ADD_KBN, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_ADD_DT AS JRH_ADD_DT, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_UPD_KBN AS JRH_UPD_KBN, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_UPD_DT AS JRH_UPD_DT, " & vbNewLine
		strSQL = strSQL & " ITTJRH.JRH_DEL_F AS JRH_DEL_F " & vbNewLine
		' Only the header table is read, so each receipt slip gives one row and one output line.
		strSQL = strSQL & " FROM  ITTJRH " & vbNewLine
		strSQL = strSQL & " WHERE ITTJRH.JRH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQL = strSQL & " And ITTJRH.JRH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		strSQL = strSQL & " And ITTJRH.JRH_NOU_DT >= " & datSTART_DT & vbNewLine
		strSQL = strSQL & " And ITTJRH.JRH_NOU_DT <= " & datEnd_DT & vbNewLine
		strSQL = strSQL & " AND ITTJRH.JRH_DEL_F = 0" & vbNewLine
		strSQL = strSQL & " order by ITTJRH.JRH_NOU_DT,ITTJRH.JRH_MSE_CD,ITTJRH.JRH_DEN_NO " & vbNewLine

		strSQL = strSQL & ""

		dsTemp = Nothing
		' Loaded through ITO99Z into table ITTJRH, the name OutPut_Jyuryo reads.
		ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTJRH", strSQL)
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : LP_CreateDataSet_Henpin
	' Function     : データ抽出処理
	' Param   Arg1 : なし
	' Return       : なし
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function LP_CreateDataSet_Henpin() As Boolean

		Dim strSQL As String

		dsTemp = Nothing
		dsTemp = New DataSet

		datSTART_DT = Format(CDate(Me.dtp_NOU_ST.Text), "yyyyMMdd")
		datEnd_DT = Format(CDate(Me.dtp_NOU_end.Text), "yyyyMMdd")

		'情報の取得
		strSQL = "SELECT HPH.* ,HPM.*"
		' The LEFT JOIN returns one row per return line, plus one row with null HPM columns for a
		' header with no lines. OutPut_Henpin regroups these rows by slip.
		strSQL = strSQL & " FROM  ITTHPH HPH LEFT JOIN ITTHPM HPM ON " & vbNewLine
		strSQL = strSQL & " (HPH.HPH_SYA_CD = HPM.HPM_SYA_CD) " & vbNewLine
		strSQL = strSQL & " And (HPH.HPH_TRI_CD = HPM.HPM_TRI_CD) And (HPH.HPH_MSE_CD = HPM.HPM_MSE_CD) " & vbNewLine
		strSQL = strSQL & " And  (HPH.HPH_DEN_NO = HPM.HPM_DEN_NO) " & vbNewLine
		strSQL = strSQL & " And (HPH.HPH_HEN_DT = HPM.HPM_HEN_DT) " & vbNewLine
		strSQL = strSQL & " WHERE HPH.HPH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQL = strSQL & " And HPH.HPH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		' For return data the range is tested on the return date, HPH_HEN_DT, rather than on a
		' delivery date.
		strSQL = strSQL & " And HPH.HPH_HEN_DT >= " & datSTART_DT & vbNewLine
		strSQL = strSQL & " And HPH.HPH_HEN_DT <= " & datEnd_DT & vbNewLine
		strSQL = strSQL & " AND HPH.HPH_DEL_F = 0" & vbNewLine
		' Sorting by return date, store and slip number keeps all rows of one slip next to each
		' other. OutPut_Henpin depends on this to write each slip only once.
		strSQL = strSQL & " order by HPH.HPH_HEN_DT,HPH.HPH_MSE_CD,HPH.HPH_DEN_NO,HPM.HPM_GYO_NO " & vbNewLine

		strSQL = strSQL & ""

		dsTemp = Nothing
		' Loaded through ITO99Z into table ITTHPHM, the name OutPut_Henpin reads and searches.
		ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTHPHM", strSQL)
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : LP_CreateDataSet_Shiharai
	' Function     : データ抽出処理
	' Param   Arg1 : なし
	' Return       : なし
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function LP_CreateDataSet_Shiharai() As Boolean

		Dim strSQL As String

		dsTemp = Nothing
		dsTemp = New DataSet

		datSTART_DT = Format(CDate(Me.dtp_NOU_ST.Text), "yyyyMMdd")
		datEnd_DT = Format(CDate(Me.dtp_NOU_end.Text), "yyyyMMdd")

		'情報の取得
		strSQL = "SELECT a.*, b.*, c.* "
		' The inner joins keep only payment headers that have both ITTSHM rows and ITTSHT rows for
		' the same company, vendor and period. A header missing either gives no rows at all.
		strSQL = strSQL & " FROM (ITTSHH a inner join ITTSHM b on a.SHH_SYA_CD = b.SHM_SYA_CD " & vbNewLine
		strSQL = strSQL & " And a.SHH_TRI_CD = b.SHM_TRI_CD And a.SHH_KIKAN_ST = b.SHM_KIKAN_ST " & vbNewLine
		strSQL = strSQL & " And a.SHH_KIKAN_ED = b.SHM_KIKAN_ED) " & vbNewLine
		' The ITTSHT join is not tied to individual detail rows. If a period has two ITTSHT rows
		' and three matching ITTSHM rows, the result has six rows, and each is written as its own
		' line.
		strSQL = strSQL & " inner JOIN ITTSHT c ON a.SHH_SYA_CD = c.SHT_SYA_CD " & vbNewLine
		strSQL = strSQL & " And (a.SHH_TRI_CD = c.SHT_TRI_CD) And (a.SHH_KIKAN_ST = c.SHT_KIKAN_ST) " & vbNewLine
		strSQL = strSQL & " And (a.SHH_KIKAN_ED = c.SHT_KIKAN_ED) " & vbNewLine
		strSQL = strSQL & " WHERE a.SHH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQL = strSQL & " And a.SHH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		' The range is tested on the detail column SHM_KEN_DT, so one header can contribute only
		' some of its detail rows.
		strSQL = strSQL & " And b.SHM_KEN_DT >= " & datSTART_DT & vbNewLine
		strSQL = strSQL & " And b.SHM_KEN_DT <= " & datEnd_DT & vbNewLine
		strSQL = strSQL & " AND a.SHH_DEL_F = 0 " & vbNewLine
		strSQL = strSQL & " order by b.SHM_KEN_DT,b.SHM_DEN_NO,b.SHM_MSE_CD " & vbNewLine

		strSQL = strSQL & ""

		dsTemp = Nothing
		' Loaded through ITO99Z into table ITTSHHMT. With a.*, b.* and c.*, the columns of all
		' three tables arrive together in each row.
		ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTSHHMT", strSQL)
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : LP_DataCheckProc_Hatyu
	' Function     : データチェック処理
	' Param   Arg1 : なし
	' Return       : 退避しない場合        ＝False
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function LP_DataCheckProc_Hatyu() As Boolean
		Dim strSQL As String

		' Applies the same filters as LP_CreateDataSet_Hatyu but drops the join, and it stops the
		' run before any extract when nothing matches.
		datSTART_DT = Format(CDate(Me.dtp_NOU_ST.Text), "yyyyMMdd")
		datEnd_DT = Format(CDate(Me.dtp_NOU_end.Text), "yyyyMMdd")

		'情報の取得
		strSQL = "SELECT "
		' Headers are counted without the detail join, so a nonzero count means at least one slip.
		' The extract writes one line per detail row.
		strSQL = strSQL & " COUNT(*) " & vbNewLine
		strSQL = strSQL & " FROM  ITTDNH " & vbNewLine
		strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		strSQL = strSQL & " And ITTDNH.DNH_NOU_DT >= " & datSTART_DT & vbNewLine
		strSQL = strSQL & " And ITTDNH.DNH_NOU_DT <= " & datEnd_DT & vbNewLine
		strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0" & vbNewLine
		strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT is NULL " & vbNewLine

		With ITZ99Z.p_ITZ09D
			' A failed reader open and an empty result both show message 5, and a zero count shows
			' message 10. Every path that opened the reader closes it before returning.
			If .OpenReader(.p_oleRdr, strSQL) = True Then
				If .p_oleRdr.Read Then
					' The count is read through GetString and compared with 0, so any nonzero
					' count returns True and lets the run continue.
					If .GetString(.p_oleRdr, 0) = 0 Then
						ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
						.p_oleRdr.Close()
						Return False
					Else
						.p_oleRdr.Close()
						Return True
					End If
				Else
					ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
					.p_oleRdr.Close()
					Return False
				End If
			Else
				ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
				Return False
			End If
		End With
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : LP_DataCheckProc_Syukka
	' Function     : データチェック処理
	' Param   Arg1 : なし
	' Return       : 退避しない場合        ＝False
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function LP_DataCheckProc_Syukka() As Boolean
		Dim strSQL As String

		datSTART_DT = Format(CDate(Me.dtp_NOU_ST.Text), "yyyyMMdd")
		datEnd_DT = Format(CDate(Me.dtp_NOU_end.Text), "yyyyMMdd")

		'情報の取得
		strSQL = "SELECT "
		strSQL = strSQL & " COUNT(*) " & vbNewLine
		strSQL = strSQL & " FROM  ITTDNH " & vbNewLine
		strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		strSQL = strSQL & " And ITTDNH.DNH_NOU_DT >= " & datSTART_DT & vbNewLine
		strSQL = strSQL & " And ITTDNH.DNH_NOU_DT <= " & datEnd_DT & vbNewLine
		strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0" & vbNewLine
		' Uses the same IS NOT NULL test as the shipment extract, so this counts the same headers
		' that the extract loads.
		strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT is NOT NULL " & vbNewLine

		With ITZ99Z.p_ITZ09D
			' Runs through ITZ99Z, like the shipment extract. The same three outcomes apply:
			' message 5, message 10, or True.
			If .OpenReader(.p_oleRdr, strSQL) = True Then
				If .p_oleRdr.Read Then
					If .GetString(.p_oleRdr, 0) = 0 Then
						ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
						.p_oleRdr.Close()
						Return False
					Else
						.p_oleRdr.Close()
						Return True
					End If
				Else
					ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
					.p_oleRdr.Close()
					Return False
				End If
			Else
				ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
				Return False
			End If
		End With
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : LP_DataCheckProc_Jyuryo
	' Function     : データチェック処理
	' Param   Arg1 : なし
	' Return       : 退避しない場合        ＝False
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function LP_DataCheckProc_Jyuryo() As Boolean
		Dim strSQL As String

		datSTART_DT = Format(CDate(Me.dtp_NOU_ST.Text), "yyyyMMdd")
		datEnd_DT = Format(CDate(Me.dtp_NOU_end.Text), "yyyyMMdd")

		'情報の取得
		strSQL = "SELECT "
		strSQL = strSQL & " COUNT(*) " & vbNewLine
		' Counts the same header rows that LP_CreateDataSet_Jyuryo loads, which is one per output
		' line.
		strSQL = strSQL & " FROM  ITTJRH " & vbNewLine
		strSQL = strSQL & " WHERE ITTJRH.JRH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQL = strSQL & " And ITTJRH.JRH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		strSQL = strSQL & " And ITTJRH.JRH_NOU_DT >= " & datSTART_DT & vbNewLine
		strSQL = strSQL & " And ITTJRH.JRH_NOU_DT <= " & datEnd_DT & vbNewLine
		strSQL = strSQL & " AND ITTJRH.JRH_DEL_F = 0" & vbNewLine

		strSQL = strSQL & ""

		' The query runs through ITO99Z, while the messages still go through ITZ99Z.
		With ITO99Z.p_ITZ09D
			If .OpenReader(.p_oleRdr, strSQL) = True Then
				If .p_oleRdr.Read Then
					If .GetString(.p_oleRdr, 0) = 0 Then
						ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
						.p_oleRdr.Close()
						Return False
					Else
						.p_oleRdr.Close()
						Return True
					End If
				Else
					ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
					.p_oleRdr.Close()
					Return False
				End If
			Else
				ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
				Return False
			End If
		End With
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : LP_DataCheckProc_Henpin
	' Function     : データチェック処理
	' Param   Arg1 : なし
	' Return       : 退避しない場合        ＝False
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function LP_DataCheckProc_Henpin() As Boolean
		Dim strSQL As String

		datSTART_DT = Format(CDate(Me.dtp_NOU_ST.Text), "yyyyMMdd")
		datEnd_DT = Format(CDate(Me.dtp_NOU_end.Text), "yyyyMMdd")

		'情報の取得
		strSQL = "SELECT "
		strSQL = strSQL & " COUNT(*) " & vbNewLine
		' The LEFT JOIN is kept here, so the count is of joined rows, and a header with no return
		' lines still counts as one.
		strSQL = strSQL & " FROM  ITTHPH LEFT JOIN ITTHPM ON " & vbNewLine
		strSQL = strSQL & " (ITTHPH.HPH_SYA_CD = ITTHPM.HPM_SYA_CD) " & vbNewLine
		strSQL = strSQL & " And (ITTHPH.HPH_TRI_CD = ITTHPM.HPM_TRI_CD) And (ITTHPH.HPH_MSE_CD = ITTHPM.HPM_MSE_CD) " & vbNewLine
		strSQL = strSQL & " And  (ITTHPH.HPH_DEN_NO = ITTHPM.HPM_DEN_NO) " & vbNewLine
		strSQL = strSQL & " And (ITTHPH.HPH_HEN_DT = ITTHPM.HPM_HEN_DT) " & vbNewLine
		strSQL = strSQL & " WHERE ITTHPH.HPH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQL = strSQL & " And ITTHPH.HPH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		strSQL = strSQL & " And ITTHPH.HPH_HEN_DT >= " & datSTART_DT & vbNewLine
		strSQL = strSQL & " And ITTHPH.HPH_HEN_DT <= " & datEnd_DT & vbNewLine
		strSQL = strSQL & " AND ITTHPH.HPH_DEL_F = 0" & vbNewLine

		strSQL = strSQL & ""

		With ITO99Z.p_ITZ09D
			If .OpenReader(.p_oleRdr, strSQL) = True Then
				If .p_oleRdr.Read Then
					If .GetString(.p_oleRdr, 0) = 0 Then
						ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
						.p_oleRdr.Close()
						Return False
					Else
						.p_oleRdr.Close()
						Return True
					End If
				Else
					ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
					.p_oleRdr.Close()
					Return False
				End If
			Else
				ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
				Return False
			End If
		End With
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : LP_DataCheckProc_Shiharai
	' Function     : データチェック処理
	' Param   Arg1 : なし
	' Return       : 退避しない場合        ＝False
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function LP_DataCheckProc_Shiharai() As Boolean
		Dim strSQL As String

		datSTART_DT = Format(CDate(Me.dtp_NOU_ST.Text), "yyyyMMdd")
		datEnd_DT = Format(CDate(Me.dtp_NOU_end.Text), "yyyyMMdd")

		'情報の取得
		strSQL = "SELECT "
		strSQL = strSQL & " COUNT(*) " & vbNewLine
		' Uses the same inner joins and the same detail-date range as the payment extract, so a
		' nonzero count means those filters matched rows when the check ran.
		strSQL = strSQL & " FROM (ITTSHH inner join ITTSHM on ITTSHH.SHH_SYA_CD = ITTSHM.SHM_SYA_CD " & vbNewLine
		strSQL = strSQL & " And ITTSHH.SHH_TRI_CD = ITTSHM.SHM_TRI_CD And ITTSHH.SHH_KIKAN_ST = ITTSHM.SHM_KIKAN_ST " & vbNewLine
		strSQL = strSQL & " And ITTSHH.SHH_KIKAN_ED = ITTSHM.SHM_KIKAN_ED) " & vbNewLine
		strSQL = strSQL & " inner JOIN ITTSHT ON ITTSHH.SHH_SYA_CD = ITTSHT.SHT_SYA_CD " & vbNewLine
		strSQL = strSQL & " And (ITTSHH.SHH_TRI_CD = ITTSHT.SHT_TRI_CD) And (ITTSHH.SHH_KIKAN_ST = ITTSHT.SHT_KIKAN_ST) " & vbNewLine
		strSQL = strSQL & " And (ITTSHH.SHH_KIKAN_ED = ITTSHT.SHT_KIKAN_ED) " & vbNewLine
		strSQL = strSQL & " WHERE ITTSHH.SHH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQL = strSQL & " And ITTSHH.SHH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		strSQL = strSQL & " And ITTSHM.SHM_KEN_DT >= " & datSTART_DT & vbNewLine
		strSQL = strSQL & " And ITTSHM.SHM_KEN_DT <= " & datEnd_DT & vbNewLine
		strSQL = strSQL & " AND ITTSHH.SHH_DEL_F = 0 " & vbNewLine

		strSQL = strSQL & ""

		' The query runs through ITO99Z, and message 5, message 10 or True follow as in the other
		' checks.
		With ITO99Z.p_ITZ09D
			If .OpenReader(.p_oleRdr, strSQL) = True Then
				If .p_oleRdr.Read Then
					If .GetString(.p_oleRdr, 0) = 0 Then
						ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
						.p_oleRdr.Close()
						Return False
					Else
						.p_oleRdr.Close()
						Return True
					End If
				Else
					ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
					.p_oleRdr.Close()
					Return False
				End If
			Else
				ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
				Return False
			End If
		End With
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : OutPut_Hatyu
	' Function     : データ出力
	' Param   Arg1 : なし
	' Return       : なし
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function OutPut_Hatyu() As Boolean
		Dim recData As DataRow
		Dim output As String	'出力内容
		Dim No As Integer

		' No counts only the lines actually written, starting at 1. Header-only rows that are
		' skipped do not use up a number.
		No = 0
		'データ件数分処理を繰り返す
		For Each recData In dsTemp.Tables("ITTDNHM").Rows

			' A header with no detail rows has null DNM columns and writes no line, as in OutPut_Henpin.
			If IsDBNull(recData("DNM_DEN_NO")) Then Continue For

			'レコード件数カウント
			No = No + 1

			'データの区切り
			output = strREC_KBN

			'データ項目設定
			output = output & CStr(recData("DNH_DAT_KBN")).PadLeft(2)				'データ区分
			' PadLeft and PadRight only pad. A value longer than its width is kept whole and
			' pushes every later field to the right.
			output = output & strDATA_date												'月締日
			' The number takes five digits up to 99999. The 100000th line would write six digits
			' and lengthen the line by one.
			output = output & Format(No, "00000")											'No
			output = output & CStr(recData("DNH_SYA_CD")).PadLeft(4, "0")			'社コード()
			output = output & CStr(recData("DNH_MSE_CD")).PadLeft(5, "0")			'店コード
			output = output & CStr(recData("DNH_TRI_CD")).PadLeft(8, "0")			'取引先
			output = output & CStr(recData("DNH_BUN_CD")).PadLeft(4, "0")			'部門コード
			output = output & CStr(recData("DNH_DEN_KBN")).PadLeft(2, "0")			'伝票区分
			output = output & CStr(recData("DNH_HAT_DT")).PadLeft(8, "0")			'発注日付
			output = output & CStr(recData("DNH_NOU_DT")).PadLeft(8, "0")			'納品日付
			output = output & CStr(recData("DNH_BIN")).PadRight(2)		  			'便
			output = output & Space(1)														'発注日付確定区分
			output = output & Space(1)														'納品日付確定区分
			output = output & CStr(recData("DNH_FIL_CHR1")).PadRight(2)			'その他
			output = output & CStr(recData("DNH_DEN_NO")).PadLeft(9, "0")			'納品伝票番号
			output = output & CStr(recData("DNM_GYO_NO")).PadLeft(2, "0")			'行No.
			output = output & CStr(recData("DNM_FIL_CHR1")).PadRight(1)			'商品台帳作成区分
			output = output & CStr(recData("DNM_JAN_CD")).PadRight(13)			'商品コード
			output = output & CStr(recData("DNM_SHO_NM")).PadRight(25)			'商品コード名称
			output = output & CStr(recData("DNM_SHO_KKK")).PadRight(6)			'商品規格
			output = output & CStr(recData("DNM_IRISU")).PadLeft(4, "0")			'入数
			output = output & CStr(recData("DNM_TEI_HTN")).PadLeft(4, "0")			'定貫発注数
			output = output & CStr(recData("DNM_TANI")).PadRight(2)			'単位
			' F2S writes sei plus syo digits with no decimal point. For example, a DNM_TEI_GEN of
			' 98.5 with (7, 2) becomes 0000098 followed by 50, giving 000009850.
			output = output & F2S(CStr(recData("DNM_TEI_SU")), 5, 0)			'定貫数
			output = output & F2S(CStr(recData("DNM_TEI_GEN")), 7, 2)			'定貫原単価
			output = output & F2S(CStr(recData("DNM_TEI_GNK")), 8, 0)			'定貫原価金額
			' Spare and unused fields are filled with spaces or fixed zeros at set widths, so the
			' later fields keep their positions.
			output = output & Space(13)	'予備
			output = output & Space(1)
			output = output & Space(1)
			output = output & CStr(recData("DNM_SHO_IRO")).PadRight(7)			'色
			output = output & CStr(recData("DNM_SHO_SIZ")).PadRight(5)			'サイズ
			output = output & "000000"	'ロットNo.
			output = output & Space(1)	'POD区分
			output = output & F2S(CStr(recData("DNM_HTN_SU")), 4, 0)			'発注数量
			output = output & F2S(CStr(recData("DNM_SU")), 5, 0)			'納品数量
			output = output & F2S(CStr(recData("DNM_FIL_NUM2")), 4, 3)			'受入入数
			output = output & F2S(CStr(recData("DNM_GEN_GAK")), 8, 0)			'原価金額
			output = output & Space(2)	'売価連動率
			output = output & Space(5)	'新売価
			output = output & "00000000"										'変更日
			output = output & Space(2)	'事由コード
			output = output & Space(1)	'EDI区分
			output = output & Space(25)	'その他

			'ファイルの出力
			Try
				' The first exception ends the routine with False. Button_Click then shows the
				' failure message and closes the file with the lines already written.
				objSwriter.WriteLine(output)
			Catch ex As Exception
				Return False
			End Try

		Next
		Return True
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : OutPut_Syukka
	' Function     : データ出力
	' Param   Arg1 : なし
	' Return       : なし
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function OutPut_Syukka() As Boolean
		Dim recData As DataRow
		Dim output As String	'出力内容
		Dim No As Integer

		' Same layout and steps as OutPut_Hatyu over the same table name. Only the extract query
		' that filled the table differs.
		No = 0
		'データ件数分処理を繰り返す
		For Each recData In dsTemp.Tables("ITTDNHM").Rows

			' A header with no detail rows has null DNM columns and writes no line, as in OutPut_Henpin.
			If IsDBNull(recData("DNM_DEN_NO")) Then Continue For

			'レコード件数カウント
			No = No + 1

			'データの区切り
			output = strREC_KBN

			'データ項目設定
			output = output & CStr(recData("DNH_DAT_KBN")).PadLeft(2)				'データ区分
			output = output & strDATA_date												'月締日
			output = output & Format(No, "00000")											'No
			output = output & CStr(recData("DNH_SYA_CD")).PadLeft(4, "0")			'社コード()
			output = output & CStr(recData("DNH_MSE_CD")).PadLeft(5, "0")			'店コード
			output = output & CStr(recData("DNH_TRI_CD")).PadLeft(8, "0")			'取引先
			output = output & CStr(recData("DNH_BUN_CD")).PadLeft(4, "0")			'部門コード
			output = output & CStr(recData("DNH_DEN_KBN")).PadLeft(2, "0")			'伝票区分
			output = output & CStr(recData("DNH_HAT_DT")).PadLeft(8, "0")			'発注日付
			output = output & CStr(recData("DNH_NOU_DT")).PadLeft(8, "0")			'納品日付
			output = output & CStr(recData("DNH_BIN")).PadRight(2)		  			'便
			output = output & Space(1)														'発注日付確定区分
			output = output & Space(1)														'納品日付確定区分
			output = output & CStr(recData("DNH_FIL_CHR1")).PadRight(2)			'その他
			output = output & CStr(recData("DNH_DEN_NO")).PadLeft(9, "0")			'納品伝票番号
			output = output & CStr(recData("DNM_GYO_NO")).PadLeft(2, "0")			'行No.
			output = output & CStr(recData("DNM_FIL_CHR1")).PadRight(1)			'商品台帳作成区分
			output = output & CStr(recData("DNM_JAN_CD")).PadRight(13)			'商品コード
			output = output & CStr(recData("DNM_SHO_NM")).PadRight(25)			'商品コード名称
			output = output & CStr(recData("DNM_SHO_KKK")).PadRight(6)			'商品規格
			output = output & CStr(recData("DNM_IRISU")).PadLeft(4, "0")			'入数
			output = output & CStr(recData("DNM_TEI_HTN")).PadLeft(4, "0")			'定貫発注数
			output = output & CStr(recData("DNM_TANI")).PadRight(2)			'単位
			output = output & F2S(CStr(recData("DNM_TEI_SU")), 5, 0)			'定貫数
			output = output & F2S(CStr(recData("DNM_TEI_GEN")), 7, 2)			'定貫原単価
			output = output & F2S(CStr(recData("DNM_TEI_GNK")), 8, 0)			'定貫原価金額
			output = output & Space(13)	'予備
			output = output & Space(1)
			output = output & Space(1)
			output = output & CStr(recData("DNM_SHO_IRO")).PadRight(7)			'色
			output = output & CStr(recData("DNM_SHO_SIZ")).PadRight(5)			'サイズ
			output = output & "000000"	'ロットNo.
			output = output & Space(1)	'POD区分
			output = output & F2S(CStr(recData("DNM_HTN_SU")), 4, 0)			'発注数量
			output = output & F2S(CStr(recData("DNM_SU")), 5, 0)			'納品数量
			output = output & F2S(CStr(recData("DNM_FIL_NUM2")), 4, 3)			'受入入数
			output = output & F2S(CStr(recData("DNM_GEN_GAK")), 8, 0)			'原価金額
			output = output & Space(2)	'売価連動率
			output = output & Space(5)	'新売価
			output = output & "00000000"										'変更日
			output = output & Space(2)	'事由コード
			output = output & Space(1)	'EDI区分
			output = output & Space(25)	'その他

			'ファイルの出力
			Try
				' As in the order output, a failed write returns False at once and leaves the
				' earlier lines in the file.
				objSwriter.WriteLine(output)
			Catch ex As Exception
				Return False
			End Try

		Next
		Return True
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : OutPut_Jyuryo
	' Function     : データ出力
	' Param   Arg1 : なし
	' Return       : なし
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function OutPut_Jyuryo() As Boolean
		Dim recData As DataRow
		Dim output As String	'出力内容
		Dim No As Integer

		' Writes one line per ITTJRH header row, numbered from 1 in extract order.
		No = 0
		'データ件数分処理を繰り返す
		For Each recData In dsTemp.Tables("ITTJRH").Rows

			'レコード件数カウント
			No = No + 1

			'データの区切り
			output = strREC_KBN

			'データ項目設定
			output = output & CStr(recData("JRH_DAT_KBN")).PadLeft(2)				'データ区分
			output = output & strDATA_date			'月締日
			output = output & Format(No, "00000")											'No
			' In this layout the slip number follows the sequence number directly, before the
			' company code, unlike the order layout.
			output = output & CStr(recData("JRH_DEN_NO")).PadLeft(9, "0")			'伝票番号
			output = output & CStr(recData("JRH_SYA_CD")).PadLeft(4, "0")			'社コード
			output = output & CStr(recData("JRH_MSE_CD")).PadLeft(5, "0")			'店コード
			output = output & CStr(recData("JRH_BUN_CD")).PadLeft(4, "0")			'部門コード
			output = output & CStr(recData("JRH_DEN_KBN")).PadLeft(2, "0")			'伝票区分
			output = output & CStr(recData("JRH_DEN_SYU")).PadRight(2)
			' The delivery date is written without padding, so this field is as wide as CStr of
			' the column value.
			output = output & CStr(recData("JRH_NOU_DT"))			'納品日付
			output = output & "00000000"
			output = output & CStr(recData("JRH_TRI_CD")).PadLeft(8, "0")			'取引先
			output = output & CStr(recData("JRH_TRI_NM")).PadRight(20)
			output = output & CStr(recData("JRH_MSE_NM")).PadRight(15)
			' The total uses F2S with (8, 0): 1500 becomes 00001500, and 1500.75 also becomes
			' 00001500, because no fraction digits are kept.
			output = output & F2S(CStr(recData("JRH_GEN_KEI")), 8, 0)
			output = output & "             "

			'ファイルの出力
			Try
				objSwriter.WriteLine(output)
			Catch ex As Exception
				Return False
			End Try

		Next
		Return True
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : OutPut_Henpin
	' Function     : データ出力
	' Param   Arg1 : なし
	' Return       : なし
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function OutPut_Henpin() As Boolean
		Dim strWork As String
		Dim recData As DataRow
		Dim recDatas() As DataRow
		Dim output As String
		Dim output2 As String	'出力内容
		Dim No As Integer
		Dim gyo As Integer
		Dim Den_no As String

		' Den_no holds the key of the slip last written. It starts as Nothing, and every key
		' contains slashes, so the first row always differs and starts a slip.
		No = 0
		gyo = 0
		'データ件数分処理を繰り返す
		For Each recData In dsTemp.Tables("ITTHPHM").Rows

			' The joined rows come one per return line, ordered by return date, store and slip
			' number, so the rows of one slip are adjacent. Only the first row of each slip (same
			' return date, store and slip number) writes lines; the rest of that slip's rows are
			' skipped.
			If Den_no <> recData("HPH_HEN_DT") & "/" & recData("HPH_MSE_CD") & "/" & recData("HPH_DEN_NO") Then
				' The key joins return date, store and slip number. Company and vendor are left
				' out because the extract's WHERE clause already fixes each to one value.
				Den_no = recData("HPH_HEN_DT") & "/" & recData("HPH_MSE_CD") & "/" & recData("HPH_DEN_NO")
				'抽出条件
				strWork = "      HPM_SYA_CD = '" & recData("HPH_SYA_CD") & "'"
				strWork = strWork & "  AND HPM_MSE_CD = '" & recData("HPH_MSE_CD") & "'"
				strWork = strWork & "  AND HPM_TRI_CD = '" & recData("HPH_TRI_CD") & "'"
				strWork = strWork & "  AND HPM_HEN_DT = " & recData("HPH_HEN_DT")
				strWork = strWork & "  AND HPM_DEN_NO = '" & recData("HPH_DEN_NO") & "'"

				' Select searches the whole in-memory table and sorts the matches by line number.
				' For a header with no lines the HPM columns are null, so nothing matches,
				' GetUpperBound(0) is -1, and the loop writes nothing.
				recDatas = dsTemp.Tables("ITTHPHM").Select(strWork, "HPM_GYO_NO")
				' Header fields below come from recData, the first row of the slip, and line
				' fields come from recDatas(gyo). No keeps counting across all slips.
				For gyo = 0 To recDatas.GetUpperBound(0)
					'レコード件数カウント
					No = No + 1

					'データの区切り
					output = strREC_KBN

					'データ項目設定
					output = output & CStr(recData("HPH_DAT_KBN")).PadLeft(2)				'データ区分
					output = output & strDATA_date												'月締日
					output = output & Format(No, "00000")											'No
					output = output & CStr(recData("HPH_SYA_CD")).PadLeft(4, "0")			'社コード()
					output = output & CStr(recData("HPH_MSE_CD")).PadLeft(5, "0")			'店コード
					output = output & CStr(recData("HPH_TRI_CD")).PadLeft(8, "0")			'取引先
					output = output & CStr(recData("HPH_BUN_CD")).PadLeft(4, "0")			'部門コード
					output = output & CStr(recData("HPH_DEN_KBN")).PadLeft(2, "0")			'伝票区分
					' The order-date field is zero-filled, and the date field gets the return date
					' without padding.
					output = output & "00000000"	 		'発注日付
					output = output & CStr(recData("HPH_HEN_DT"))			'納品日付
					output = output & "  "		  			'便
					output = output & " "	'発注日付確定区分
					output = output & " "			'納品日付確定区分
					output = output & CStr(recData("HPH_DEN_SYU")).PadRight(2)			'その他
					output = output & CStr(recData("HPH_DEN_NO")).PadLeft(9, "0")			'納品伝票番号

					output2 = CStr(recDatas(gyo)("HPM_GYO_NO")).PadLeft(2, "0")			'行No.
					output2 = output2 & " "												'商品台帳作成区分
					output2 = output2 & CStr(recDatas(gyo)("HPM_JAN_CD")).PadRight(13)			'商品コード
					output2 = output2 & CStr(recDatas(gyo)("HPM_SHO_NM")).PadRight(25)			'商品コード名称
					output2 = output2 & CStr(recDatas(gyo)("HPM_SHO_KKK")).PadRight(6)			'商品規格
					' Fields with no source in the return tables are written as zeros or spaces at
					' the same widths the order layout uses.
					output2 = output2 & "0000"			'入数
					output2 = output2 & "0000"			'定貫発注数
					output2 = output2 & "  "			'単位
					output2 = output2 & F2S(CStr(recDatas(gyo)("HPM_RTN_SU")), 5, 0)			'定貫数量
					output2 = output2 & F2S(CStr(recDatas(gyo)("HPM_GEN_TAN")), 7, 2)			'定貫原単価
					output2 = output2 & F2S(CStr(recDatas(gyo)("HPM_GEN_GAK")), 8, 0)			'定貫原価金額
					output2 = output2 & "             "	'予備
					output2 = output2 & " "
					output2 = output2 & " "
					output2 = output2 & "       "			'色
					output2 = output2 & "     "			'サイズ
					output2 = output2 & "000000"	'ロットNo.
					output2 = output2 & " "	'POD区分
					output2 = output2 & "0000"			'発注数量
					' The return quantity fills both this quantity field and the fixed-weight
					' quantity field above.
					output2 = output2 & F2S(CStr(recDatas(gyo)("HPM_RTN_SU")), 5, 0)			'返品数量
					output2 = output2 & F2S(CStr(recDatas(gyo)("HPM_RTN_JURYO")), 4, 3)			'ケース入数
					output2 = output2 & F2S(CStr(recDatas(gyo)("HPM_GEN_GAK")), 8, 0)			'原価金額
					output2 = output2 & "  "	'売価連動率
					output2 = output2 & "     "	'新売価
					output2 = output2 & "00000000"				'変更日
					' The reason code comes from the header row, so every line of one slip carries
					' the same code.
					output2 = output2 & CStr(recData("HPH_RIYU_CD")).PadRight(2)			'事由コード
					output2 = output2 & " "											'EDI区分
					output2 = output2 & "                         "	'その他

					'ファイルの出力
					Try
						' The header part and the line part are joined and written as one record.
						objSwriter.WriteLine(output & output2)
					Catch ex As Exception
						Return False
					End Try

				Next
			End If
		Next
		Return True
	End Function

	'------------------------------------------------------------------------------------
	' Function Nm  : OutPut_Shiharai
	' Function     : データ出力
	' Param   Arg1 : なし
	' Return       : なし
	' Comment      :
	'------------------------------------------------------------------------------------
	Private Function OutPut_Shiharai() As Boolean
		Dim recData As DataRow
		Dim output As String	'出力内容
		Dim No As Integer

		' Writes one line per joined row of payment header, detail and ITTSHT, numbered from 1 in
		' extract order.
		No = 0
		'データ件数分処理を繰り返す
		For Each recData In dsTemp.Tables("ITTSHHMT").Rows

			'レコード件数カウント
			No = No + 1

			'データの区切り
			output = strREC_KBN

			'データ項目設定
			output = output & CStr(recData("SHH_DAT_KBN")).PadRight(2)				'データ区分
			output = output & strDATA_date										'月締日
			output = output & Format(No, "00000")											'No
			output = output & CStr(recData("SHH_SYA_CD")).PadLeft(4, "0")			'社コード()
			' The vendor code is read from the detail row. The join makes it equal to the header's
			' value.
			output = output & CStr(recData("SHM_TRI_CD")).PadLeft(8, "0")			'取引先
			output = output & CStr(recData("SHT_REC_REN")).PadLeft(5, "0")			'レコード連番号
			' The period start and end, closing date, shipment date and inspection date are all
			' written without padding, each as wide as CStr of its value.
			output = output & CStr(recData("SHH_KIKAN_ST")) 			'計算期間（開始）
			output = output & CStr(recData("SHH_KIKAN_ED")) 			'計算期間（終了）
			output = output & "       "				'返品基準日
			output = output & "       "				'御礼率
			output = output & "                    "		'御礼金額
			output = output & CStr(recData("SHT_SIME_DT")) 			'期間（締日)
			output = output & CStr(recData("SHT_SH_DT")) 				'期間（出荷日）
			output = output & CStr(recData("SHM_KEN_DT")) 				'検収日
			output = output & CStr(recData("SHM_MSE_CD")).PadLeft(5, "0") 				'店コード
			output = output & CStr(recData("SHM_DEN_SYU")).PadRight(2)		 		'伝票種別
			' A slip number that is already nine characters long is written as it is. Any other
			' length is left-padded to nine.
			If CStr(recData("SHM_DEN_NO")).Length = 9 Then
				output = output & CStr(recData("SHM_DEN_NO")) 				'伝票番号
			Else
				output = output & CStr(recData("SHM_DEN_NO")).PadLeft(9, "0") 				'伝票番号
			End If
			output = output & CStr(recData("SHM_BUN_CD")).PadLeft(4, "0") 				'部門コード
			output = output & CStr(recData("SHM_SHN_CD")).PadRight(2) 					'商品区分
			output = output & CStr(recData("SHM_SH_NAIYO")).PadRight(20)			'商品
			' Each amount goes through F2S with (8, 0) and is followed by a one-character sign
			' column read from the detail row.
			output = output & F2S(CStr(recData("SHM_SH_GAK")), 8, 0)			'商品金額
			output = output & CStr(recData("SHM_SH_SGN")).PadRight(1) 				'商品符号
			output = output & F2S(CStr(recData("SHM_SHO_GAK")), 8, 0)			'消費税金額
			output = output & CStr(recData("SHM_SHO_SGN")).PadRight(1) 				'消費税符号
			output = output & CStr(recData("SHM_TEKI_MEI")).PadRight(30)			'適用明細
			output = output & "                                                     "			'EDI区分

			'ファイルの出力
			Try
				objSwriter.WriteLine(output)
			Catch ex As Exception
				Return False
			End Try

		Next
		Return True
	End Function

	''' <summary>
	''' Only fills txtpath with a path. Nothing is written until btnSubmit is clicked.
	''' </summary>
	Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
		Dim strPath As String
		Dim drsSYSOption() As DataRow

		'-------------------------------------------------------------------------------
		'   INIファイルからシステムディレクトリを読み込み
		'-------------------------------------------------------------------------------
		With ITZ99Z.p_ITZ09E
			' Starts the dialog in the WKPATH value from the system configuration, using the first
			' matching row, or in c:\ when no entry is found.
			If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), drsSYSOption) = True Then
				strPath = CType(drsSYSOption(0)("VALUE"), String)
			Else
				strPath = "c:\"
			End If
		End With

		'-------------------------------------------------------------------------------
		'   ファイルオープンダイアログ設定処理

		ctlDlg.InitialDirectory = ITZ99Z.Combine(strPath, String.Empty)	'初期表示パス
		ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"		'ファイルの種類
		' FilterIndex counts from 1, so 1 selects the first pair in Filter, the text-file entry.
		ctlDlg.FilterIndex = 1														'初期表示ファイルの種類インデックス
		ctlDlg.RestoreDirectory = True												'現在のディレクトリを元に戻す 

		'-------------------------------------------------------------------------------
		'   ファイルオープンダイアログ処理
		If ctlDlg.ShowDialog() = DialogResult.OK Then
			' A cancelled dialog leaves the current path text as it was.
			txtpath.Text = ctlDlg.FileName		'返される選択ファイル名を設定する
		End If

	End Sub

	''' <summary>
	''' False turns the path link and the submit button off, and True turns them back on, so a
	''' second run cannot start while a file is being written.
	''' </summary>
	Private Sub Btn_status(ByVal x As Boolean)
		If x = True Then
			Me.LinkLabel1.Enabled = True
			Me.btnSubmit.Enabled = True
		Else
			Me.LinkLabel1.Enabled = False
			Me.btnSubmit.Enabled = False
		End If

	End Sub
#Region " 実行文作成処理(Function) "
	'------------------------------------------------------------------------------------
	' Function Nm 	: F2S
	' Function 		: 画面項目のトリム編集
	' Param  Arg1 	: String strFld       :変換項目
	'        Arg2 	: Integer     整数桁数
	'        Arg3 	: Integer     小数桁数
	' Return		: 変換後の文字列
	' Comment		: 項目を指定された書式に変換する
	'------------------------------------------------------------------------------------
	Private Function F2S(ByVal strFld As String, _
						ByVal sei As Integer, _
						ByVal syo As Integer) As String
		Dim strWK() As String
		Dim strRts As String
		strRts = ""
		strWK = Nothing
		' Blank or whitespace-only input gives sei plus syo zeros; for example (5, 0) gives 00000.
		If Trim(strFld) = String.Empty Then
			Return String.Empty.PadLeft(sei + syo, "0")
		End If

		' Splitting on the period separates the integer part from the fraction. Two or more
		' periods fall through to the all-zero result below.
		strWK = strFld.Split(CChar("."))
		'数値のみの場合
		If strWK.Length = 1 Then
			' The integer part is left-padded to sei, then cut to its first sei characters, so
			' extra digits lose the rightmost ones: 123456 with sei 4 gives 1234. A whole number
			' such as 12 with (4, 3) gives 0012 followed by 000.
			strRts = Mid(strWK(0).PadLeft(sei, "0"), 1, sei) + String.Empty.PadRight(syo, "0")
		ElseIf strWK.Length = 2 Then
			' The fraction is right-padded with zeros and cut to syo characters. For example 123.4
			' with (7, 2) gives 0000123 and 40, which is 000012340; with syo 0 the fraction is
			' dropped.
			strRts = Mid(strWK(0).PadLeft(sei, "0"), 1, sei) + Mid(strWK(1).PadRight(syo, "0"), 1, syo)
		Else
			Return String.Empty.PadLeft(sei + syo, "0")
		End If

		Return strRts

	End Function

	'------------------------------------------------------------------------------------
	' Function Nm 	: LP_SqlStr
	' Function 		: SQL文字列リテラル用の編集
	' Param  Arg1 	: String strVal       :編集項目
	' Return		: 単一引用符をエスケープした文字列
	'------------------------------------------------------------------------------------
	Private Function LP_SqlStr(ByVal strVal As String) As String
		' Only single quotes change: a'b becomes a''b, and a string without quotes comes back
		' unchanged.
		Return Replace(strVal, "'", "''")
	End Function
#End Region
End Class

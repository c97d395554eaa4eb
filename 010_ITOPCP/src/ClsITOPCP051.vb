' Exports one vendor's records for a chosen receive date to a text file, either as fixed-length
' lines or as CSV. On load the form fills the receive-date combo from ITTSKH. Button_Click
' validates the inputs, opens a Shift_JIS StreamWriter and confirms that matching ITTSKH rows
' exist. It then loads the joined ITTSKG/ITTSKM/ITTSKH rows into dsTemp and reads the layout table
' for the chosen format into aryCol and seven record converters. CreateSndFile or CreateSndFileCSV
' then walks the sorted rows and writes file, slip and detail records through the shared
' objSwriter, which Button_Click closes in every path after the writer was opened.
Option Strict Off
Option Explicit On

Imports System.IO

Public Class ClsITOPCP051

#Region "クラス変数を定義します"

	''' <summary>
	''' Set only by the two-argument constructor; OnLoad dereferences ITZ99Z straight away, so the
	''' form must be built through that constructor.
	''' </summary>
	Private ITZ99Z As ITZP.ClsITZ99Z
	Private ITO99Z As ITOP.ClsITO99Z
	Private ITOPCP098 As ClsITOPCP098

	''' <summary>
	''' Holds the rows fetched by LP_CreateDataSet; both export methods read its first table.
	''' </summary>
	Private dsTemp As DataSet			'データセット保存用テンポラリー

	Private datSyori As String
	Private datEnd As Date

	''' <summary>
	''' One converter per record type (FH, DH, HO, DM, MO, DT, FT), built by LP_GetConfigInfo for
	''' the chosen format and set to Nothing there when the layout check fails.
	''' </summary>
	Private objConfFH As ITZP.ClsITZ09H
	Private objConfDH As ITZP.ClsITZ09H
	Private objConfHO As ITZP.ClsITZ09H
	Private objConfDM As ITZP.ClsITZ09H
	Private objConfMO As ITZP.ClsITZ09H
	Private objConfDT As ITZP.ClsITZ09H
	Private objConfFT As ITZP.ClsITZ09H

	''' <summary>
	''' Path taken from txtpath; objSwriter is opened on it in Button_Click and shared by every
	''' write in the export methods and LP_WriteRecords.
	''' </summary>
	Private strFileName As String
	''' <summary>
	''' Fixed-length line size from the FILE/BASELEN layout row; LP_WriteRecords packs against it
	''' and pads each written line to it with RPadB.
	''' </summary>
	Private intBaseLen As Integer
	Private intIdtLen As Integer
	Private strFileID As String
	Private strFormat As String
	''' <summary>
	''' Read from the FILE rows and checked by LP_GetConfigInfo; IDTPOS must be non-zero for either
	''' format, IDTLEN only for FIXED.
	''' </summary>
	Private intIdtPos As Integer
	''' <summary>
	''' FILE/IDTLINE value that picks objSwriter.NewLine in both export methods: CRLF, CR, LF or
	''' TAB; any other value gives an empty separator, so lines run together.
	''' </summary>
	Private strIdtLine As String
	Private Const c_strSep As String = ":"
	Private objSwriter As StreamWriter

	''' <summary>
	''' Layout of one record type from the config table; "YES" in strUsage enables the record, and
	''' strMultiRec and strMixedRec choose how LP_WriteRecords packs it into lines.
	''' </summary>
	Private Structure structRec
		Dim strRecID As String
		Dim strIdent As String
		Dim strUsage As String
		Dim strMultiRec As String
		Dim strMixedRec As String
		Dim intRecLen As Integer
	End Structure
	''' <summary>
	''' Maps the record ID (KEY2 value such as "FH" or "DM") to its structRec; rebuilt on each
	''' LP_GetConfigInfo call.
	''' </summary>
	Private aryCol As SortedList
#End Region

#Region "コンストラクタ"

	'**********************************************************************
	'*  処理説明  ：ClsITOPCP051クラスの新しいインスタンスを初期化します。
	'*  関数名    ：Sub New()
	'*  引数      ：なし
	'*  戻り値    ：なし
	'**********************************************************************
	Public Sub New()

		' Leaves ITZ99Z and ITO99Z as Nothing, so OnLoad cannot run on a form built with this
		' constructor.
		MyBase.New()

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

	End Sub

	'**********************************************************************
	'*  処理説明  ：ClsITOPCP051クラスの新しいインスタンスを初期化します。
	'*  関数名    ：Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
	'*            ：  ByRef paraITO99Z As ITOP.ClsITO99Z)
	'*  引数      ：paraITZ99Z..........企業情報クラス
	'*            ：paraITO99Z..........受注業務中核（外部参照用）
	'*  戻り値    ：なし
	'**********************************************************************
	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
			  ByRef paraITO99Z As ITOP.ClsITO99Z)

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		'引数値をクラス変数に格納
		ITZ99Z = paraITZ99Z
		ITO99Z = paraITO99Z
	End Sub

#End Region

#Region "フォームイベント処理"

	'**********************************************************************
	'*  処理説明  ：フォームがロードされるときの処理です。
	'*  関数名    ：Sub OnLoad(ByVal e As System.EventArgs)
	'*  引数      ：e...................イベント
	'*  戻り値    ：なし
	'**********************************************************************
	Protected Overrides Sub OnLoad(ByVal e As _
		System.EventArgs)

		'登録処理構成ファイルの取得
		If ITZ99Z.p_ITZ09E.GetConfFile("ITOPCP", "ITOPCP05", "ITOPCP05") = True Then
			'フォームプロパティの設定
			ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, _
			  ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPCP05"))
			'画面表示ステータスの設定
			LP_SetDisplayStatus()
			'Combo設定
			LPblnSetcbobox()
			'再描画
			Me.Refresh()
			' Writes the start history entry only when the form's config loaded; OnClosed writes
			' the matching end entry unconditionally.
			ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

		End If
	End Sub

	'**********************************************************************
	'*  処理説明  ：ツールバーのボタンがクリックされたときの処理です。
	'*  関数名    ：Sub ctlToolBar_ButtonClick(ByVal sender As _
	'*            ：  System.Object, ByVal e As _
	'*            ：  System.Windows.Forms.ToolBarButtonClickEventArgs) _
	'*  引数      ：sender..............オブジェクト
	'*            ：e...................イベント
	'*  戻り値    ：なし
	'**********************************************************************
	Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
	 ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
	 Handles ctlToolBar_Exit.ButtonClick


		' Only the first button of the exit toolbar has an action; clicks on any other index do
		' nothing.
		Select Case ctlToolBar_Exit.Buttons.IndexOf(e.Button)
			Case 0 '終了ボタン
				Me.Close()
		End Select

	End Sub

	'**********************************************************************
	'*  処理説明  ：フォームがクロースされる時の処理です。
	'*  関数名    ：Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
	'*  引数      ：e...................イベント
	'*  戻り値    ：なし
	'**********************************************************************
	Protected Overrides Sub OnClosing(ByVal e As _
	 System.ComponentModel.CancelEventArgs)

	End Sub

	'**********************************************************************
	'*  処理説明  ：フォームがクロースされた時の処理です。
	'*  関数名    ：Sub OnClosed(ByVal e As System.EventArgs)
	'*  引数      ：e...................イベント
	'*  戻り値    ：なし
	'**********************************************************************
	Protected Overrides Sub OnClosed(ByVal e As _
	 System.EventArgs)

		' Releases the config loaded in OnLoad under the same three keys.
		ITZ99Z.p_ITZ09E.DropConfData("ITOPCP", _
			"ITOPCP05", "ITOPCP05")
		'画面のクロース
		ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
	End Sub


#End Region

#Region "ローカル関数"

#Region "画面制御系"


	'**********************************************************************
	'*  処理説明  ：画面表示ステータスの設定をするサブルーチンです。
	'*  関数名    ：Private Sub LP_SetDisplayStatus()
	'*  引数      ：なし
	'*  戻り値    ：なし
	'**********************************************************************

	Private Sub LP_SetDisplayStatus()
		'****ツールバーのセキュリティ制御をする。****
		ctlToolBar.Visible = False

	End Sub

	'**********************************************************************
	'*  処理概要     ：コンボボックスセット
	'*  関数名       : LPblnSetcbobox()
	'*  返り値       : なし
	'*  機能説明     ：画面のコンボボックス設定
	'**********************************************************************
	Private Sub LPblnSetcbobox()

		'受信日
		LPblnSetcboJushinDT()

	End Sub

	'********************************************************************************
	'*  処理概要     ：受信日
	'*  関数名       : LPblnSetcboJushinDT()
	'*  返り値       : なし
	'*  機能説明     ：画面の受信日設定
	'********************************************************************************
	Private Sub LPblnSetcboJushinDT()
		' Fills cboJushinFROM with the vendor's distinct, non-deleted receive dates, newest first;
		' the text later chosen there is passed to CDate in both queries, so it must parse as a
		' date.
		Dim strSQL As String
		Dim objResult() As Object

		strSQL = strSQL & " SELECT DISTINCT ITTSKH.SKH_JYU_DT " & vbCrLf
		strSQL = strSQL & " FROM  ITTSKH " & vbCrLf
		' Single quotes in the vendor code are doubled so the value stays inside the SQL string
		' literal.
		strSQL = strSQL & " WHERE ITTSkH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		strSQL = strSQL & " AND   ITTSKH.SKH_DEL_F = 0 " & vbCrLf
		strSQL = strSQL & " ORDER BY  ITTSKH.SKH_JYU_DT DESC " & vbCrLf

		' objResult is filled by GetCboString; its length decides below whether the combo is
		' replaced.
		Call ITO99Z.p_ITZ09G.GetCboString(objResult, 0, strSQL, True)
		' With no dates found the existing combo items are left as they are rather than cleared.
		If objResult.GetLength(0) <> 0 Then
			cboJushinFROM.Items.Clear()
			cboJushinFROM.Items.AddRange(CType(objResult.Clone(), Object()))
		End If

	End Sub

#End Region

#Region "選択されたボタンの処理"
	'**********************************************************************
	'*  処理概要     ：仕入データの作成 
	'*  関数名       : Button_Click()
	'*  返り値       : なし
	'*  機能説明     ：ボタンがクリックされた
	'********************************************************************************
	Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
		' Collects every control that fails validation, so all of them are marked together by
		' SetCtlError instead of stopping at the first.
		Dim objError As New Collection

		'各項目のエラー解除
		Call LPsubReleaseAllError()

		'受信日時が入力されているか
		If Trim(cboJushinFROM.Text) = "" Then
			' The Tag text is the message SetCtlError shows for that control.
			cboJushinFROM.Tag = "受信日を選択して下さい"
			objError.Add(cboJushinFROM)
		Else
			'フォーマットが選択されているか
			If Not rdoFixed.Checked And Not rdoCSV.Checked Then
				' A missing format choice shows a message box and stops at once, before the path
				' is checked or the file opened.
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "書式を指定してください", Me.Text)
				Exit Sub
			End If

			'保存先が入力されているか
			If ITZ99Z.p_ITZ09C.TextInputCheck(txtpath) = False Then
				'保存先が存在しない場合
				txtpath.Tag = "保存先を入力して下さい"
				objError.Add(txtpath)
			Else
				'対象ディレクトリが存在しない場合(DirlNFはオペン時に発生)
				strFileName = txtpath.Text
				' Opening with append False truncates any existing file at once, so a later "no
				' data" result or export failure still leaves that file emptied; a failure to open
				' is reported as a missing destination.
				Try
					objSwriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
				Catch
					'保存先が存在しない場合
					txtpath.Tag = "指定した保存先は存在しません"
					objError.Add(txtpath)
				End Try
			End If

		End If

		'エラーがある場合
		If objError.Count > 0 Then
			' Reaching here means the writer was not opened in this click, because it is created
			' only after the combo and path checks pass.
			Call ITZ99Z.p_ITZ09C.SetCtlError(objError)
			Exit Sub
		End If

		'データチェック処理
		If LP_DataCheckProc() = False Then
			' The writer is already open when the data check fails, so it is closed before
			' leaving.
			Call objSwriter.Close()
			Exit Sub
		End If

		'カーソルを砂時計にする。
		Me.Cursor = Cursors.WaitCursor
		' Fills dsTemp; its Boolean result is not checked, so an empty or failed fetch surfaces
		' later inside the export method's Catch.
		Call LP_CreateDataSet()

		dsTemp = dsTemp

		'固定長フォーマットをｵｰﾌﾟﾝ
		If rdoFixed.Checked = True Then

			' strFormat must be set before LP_GetConfigInfo, because its FIXED checks read this
			' field rather than their own parameter.
			strFileID = "FIYFMT"
			strFormat = "FIXED"
			' A false result has already shown its message inside LP_GetConfigInfo, so nothing
			' more is reported here and no export runs.
			If Not LP_GetConfigInfo(strFileID, strFormat) Then
				'設定ファイルの読込に失敗した場合は出力しない
			Else
				If Not CreateSndFile() Then
					Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
				Else
					Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)

				End If
			End If
			'CSVフォーマットをｵｰﾌﾟﾝ
		Else
			' CSV uses its own layout table ID; the converters are chosen in LP_GetConfigInfo from
			' rdoCSV, not from strFileID.
			strFileID = "CIYFMT"
			strFormat = "CSV"
			If Not LP_GetConfigInfo(strFileID, strFormat) Then
				'設定ファイルの読込に失敗した場合は出力しない
			Else
				If Not CreateSndFileCSV() Then
					Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
				Else
					Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)

				End If
			End If
		End If
		' Needed for the paths where no export ran; after a successful export the writer is
		' already closed and a second Close on a StreamWriter has no further effect.
		Call objSwriter.Close()

		' Drops the layout table that LP_GetConfigInfo loaded under the same empty keys and table
		' ID.
		Call ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)
		'カーソルを元に戻す
		Me.Cursor = Cursors.Default

	End Sub


	'********************************************************************************
	'*  処理概要     ：データチェック処理
	'*  関数名       ：LP_DataCheckProc() as boolean
	'*  返り値       ：False - 対象データなし
	'*  機能説明     ：仕入テーブルのデータチェックを行う
	'********************************************************************************
	Private Function LP_DataCheckProc() As Boolean
		' Counts non-deleted ITTSKH rows for the vendor at the selected receive date and returns
		' False, after a message, when the count is zero or the query cannot be read.
		Dim strSQL As String

		strSQL = " SELECT "
		strSQL = strSQL & " COUNT(*) " & vbCrLf
		strSQL = strSQL & " FROM  ITTSKH" & vbCrLf
		' Both sides are formatted with the same pattern, so the match is exact to the second
		' rather than a raw date comparison; the combo text goes through CDate and back to a
		' string inside the SQL.
		strSQL = strSQL & " WHERE Format(ITTSKH.SKH_JYU_DT,'yyyy/MM/dd hh:mm:ss') = "
		strSQL = strSQL & "Format(CDATE('" & CDate(cboJushinFROM.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
		strSQL = strSQL & " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		strSQL = strSQL & " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
		'出荷データは存在しますか
		With ITO99Z.p_ITZ09D
			' Three outcomes: reader failed to open (no Close needed), no row returned, or a zero
			' count; each shows a message and returns False.
			If .OpenReader(.p_oleRdr, strSQL) = True Then
				If .p_oleRdr.Read = True Then
					If .GetString(.p_oleRdr, 0) = 0 Then
						'対象データがない場合
						Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
						Call .p_oleRdr.Close()
						Return False
					End If
				Else
					'対象データがない場合
					Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
					Call .p_oleRdr.Close()
					Return False
				End If
			Else
				'対象データがない場合
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
				Return False
			End If
			' Reached only with a non-zero count; the reader is closed before returning True.
			Call .p_oleRdr.Close()
		End With

		Return True
	End Function

	'********************************************************************************
	'*  処理概要     ：テンポラリーテーブルデータセット作成
	'*  関数名       : LP_CreateDataSet()
	'*  返り値       : 
	'*  機能説明     : データセットの作成
	'********************************************************************************

	Private Function LP_CreateDataSet() As Boolean

		' Builds one row per ITTSKG slip and ITTSKM detail line for the vendor and receive date,
		' with the matching ITTSKH columns added through the outer join.
		Dim strSQL As String

		'DataSet初期化
		dsTemp = Nothing
		dsTemp = New DataSet

		'SELECT文の作成
		strSQL = "  SELECT "
		strSQL = strSQL & "  * FROM (SELECT "
		strSQL = strSQL & " ITTSKG.SKG_TRI_CD,"
		strSQL = strSQL & " ITTSKG.SKG_DAT_KBN2,"
		strSQL = strSQL & " ITTSKG.SKG_DEN_NO,"
		strSQL = strSQL & " ITTSKG.SKG_NOU_DT,"
		strSQL = strSQL & " ITTSKG.SKG_SEI_CD,"
		strSQL = strSQL & " ITTSKG.SKG_MSE_CD,"
		strSQL = strSQL & " ITTSKG.SKG_DAT_KBN,"
		strSQL = strSQL & " ITTSKG.SKG_TRI_NM,"
		strSQL = strSQL & " ITTSKG.SKG_S_SIDE,"
		strSQL = strSQL & " ITTSKG.SKG_DEN_KIN,"
		strSQL = strSQL & " ITTSKG.SKG_BUMON_CD,"
		strSQL = strSQL & " ITTSKG.SKG_DEN_KBN,"
		strSQL = strSQL & " ITTSKG.SKG_TA_KBN,"
		strSQL = strSQL & " ITTSKG.SKG_JYU_DT,"
		strSQL = strSQL & " ITTSKG.SKG_FIL_CHR1,"
		strSQL = strSQL & " ITTSKG.SKG_FIL_CHR2,"
		strSQL = strSQL & " ITTSKG.SKG_FIL_CHR3,"
		strSQL = strSQL & " ITTSKG.SKG_FIL_CHR4,"
		strSQL = strSQL & " ITTSKG.SKG_FIL_CHR5,"
		strSQL = strSQL & " ITTSKG.SKG_FIL_NUM1,"
		strSQL = strSQL & " ITTSKG.SKG_FIL_NUM2,"
		strSQL = strSQL & " ITTSKG.SKG_FIL_NUM3,"
		strSQL = strSQL & " ITTSKG.SKG_FIL_NUM4,"
		strSQL = strSQL & " ITTSKG.SKG_FIL_NUM5,"
		strSQL = strSQL & " ITTSKG.SKG_ADD_KBN,"
		strSQL = strSQL & " ITTSKG.SKG_ADD_DT,"
		strSQL = strSQL & " ITTSKG.SKG_UPD_KBN,"
		strSQL = strSQL & " ITTSKG.SKG_UPD_DT,"
		strSQL = strSQL & " ITTSKG.SKG_DEL_F,"
		strSQL = strSQL & " ITTSKG.SKG_TRI_CD,"
		strSQL = strSQL & " ITTSKG.SKG_KEIJO,"
		strSQL = strSQL & " ITTSKM.SKM_TRI_CD,"
		strSQL = strSQL & " ITTSKM.SKM_KEIJO,"
		strSQL = strSQL & " ITTSKM.SKM_DAT_KBN2,"
		strSQL = strSQL & " ITTSKM.SKM_DEN_NO,"
		strSQL = strSQL & " ITTSKM.SKM_NOU_DT,"
		strSQL = strSQL & " ITTSKM.SKM_SEI_CD,"
		strSQL = strSQL & " ITTSKM.SKM_MSE_CD,"
		strSQL = strSQL & " ITTSKM.SKM_DEN_GYO,"
		strSQL = strSQL & " ITTSKM.SKM_DAT_KBN,"
		strSQL = strSQL & " ITTSKM.SKM_SU,"
		strSQL = strSQL & " ITTSKM.SKM_GEN_TAN,"
		strSQL = strSQL & " ITTSKM.SKM_GEN_KIN,"
		strSQL = strSQL & " ITTSKM.SKM_SHO_NM,"
		strSQL = strSQL & " ITTSKM.SKM_JAN_CD,"
		strSQL = strSQL & " ITTSKM.SKM_IRISU,"
		strSQL = strSQL & " ITTSKM.SKM_SHO_CD,"
		strSQL = strSQL & " ITTSKM.SKM_TSHO_CD,"
		strSQL = strSQL & " ITTSKM.SKM_SIHARAI,"
		strSQL = strSQL & " ITTSKM.SKM_JYU_DT,"
		strSQL = strSQL & " ITTSKM.SKM_FIL_CHR1,"
		strSQL = strSQL & " ITTSKM.SKM_FIL_CHR2,"
		strSQL = strSQL & " ITTSKM.SKM_FIL_CHR3,"
		strSQL = strSQL & " ITTSKM.SKM_FIL_CHR4,"
		strSQL = strSQL & " ITTSKM.SKM_FIL_CHR5,"
		strSQL = strSQL & " ITTSKM.SKM_FIL_NUM1,"
		strSQL = strSQL & " ITTSKM.SKM_FIL_NUM2,"
		strSQL = strSQL & " ITTSKM.SKM_FIL_NUM3,"
		strSQL = strSQL & " ITTSKM.SKM_FIL_NUM4,"
		strSQL = strSQL & " ITTSKM.SKM_FIL_NUM5,"
		strSQL = strSQL & " ITTSKM.SKM_ADD_KBN,"
		strSQL = strSQL & " ITTSKM.SKM_ADD_DT,"
		strSQL = strSQL & " ITTSKM.SKM_UPD_KBN,"
		strSQL = strSQL & " ITTSKM.SKM_UPD_DT,"
		strSQL = strSQL & " ITTSKM.SKM_DEL_F"
		' LEFT JOIN on seven key columns, so a slip with no detail lines still yields one row
		' whose SKM columns are null.
		strSQL = strSQL & " FROM ITTSKG LEFT JOIN ITTSKM ON "
		strSQL = strSQL & " (ITTSKG.SKG_JYU_DT = ITTSKM.SKM_JYU_DT)"
		strSQL = strSQL & " AND (ITTSKG.SKG_KEIJO = ITTSKM.SKM_KEIJO)"
		strSQL = strSQL & " AND (ITTSKG.SKG_TRI_CD = ITTSKM.SKM_TRI_CD)"
		strSQL = strSQL & " AND (ITTSKG.SKG_SEI_CD = ITTSKM.SKM_SEI_CD)"
		strSQL = strSQL & " AND (ITTSKG.SKG_MSE_CD = ITTSKM.SKM_MSE_CD)"
		strSQL = strSQL & " AND (ITTSKG.SKG_DEN_NO = ITTSKM.SKM_DEN_NO)"
		strSQL = strSQL & " AND (ITTSKG.SKG_NOU_DT = ITTSKM.SKM_NOU_DT)"
		' Same vendor quoting and second-level date match as LP_DataCheckProc, applied to ITTSKG.
		strSQL = strSQL & " WHERE ITTSKG.SKG_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		strSQL = strSQL & " AND  Format(ITTSKG.SKG_JYU_DT,'yyyy/MM/dd hh:mm:ss') = "
		strSQL = strSQL & "Format(CDATE('" & CDate(cboJushinFROM.Text) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
		strSQL = strSQL & " AND ITTSKG.SKG_DEL_F = 0" & vbCrLf
		' The ITTSKH join uses only receive date and vendor, so each slip row picks up that
		' header's columns.
		strSQL = strSQL & " ) AAA LEFT JOIN ITTSKH ON (" & vbCrLf
		strSQL = strSQL & " AAA.SKG_JYU_DT = ITTSKH.SKH_JYU_DT )" & vbCrLf
		strSQL = strSQL & " AND (AAA.SKG_TRI_CD = ITTSKH.SKH_TRI_CD )" & vbCrLf
		' This order keeps each slip's rows together; the control break in the export methods
		' depends on it, since a slip split across the order would get a second header and
		' trailer.
		strSQL = strSQL & " ORDER BY SKG_SEI_CD,SKG_MSE_CD,SKG_NOU_DT,SKG_DEN_NO,SKM_DEN_GYO" & vbCrLf

		' OpenDataSet fills the data set under the table name ITTKSHM; the export methods read it
		' back as Tables(0).
		dsTemp = Nothing

		'データセットを取得する
		Call ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTKSHM", strSQL)

	End Function

	'********************************************************************************
	'*  処理概要     ：固定長フォーマットの出力
	'*  関数名       : CreateSndFile()
	'*  返り値       : 
	'*  機能説明     : 出力
	'********************************************************************************

	Private Function CreateSndFile()
		' Writes the fixed-length file: an optional file header, then for each slip its header
		' records, one detail pair per row and a slip trailer, then an optional file trailer, all
		' passed through LP_WriteRecords so short records can share a line. Returns True on
		' success and False after logging any exception.
		Dim intLoopCnt As Integer
		Dim strTemp As String
		Dim strPartData As String
		Dim strOldMixed As String
		Dim structData As structRec
		Dim aryRows() As DataRow
		Dim rowOld As DataRow 'Row退避用
		Dim strDTemp As String
		Dim strOldMise As String
		Dim strOldSeiID As String
		Dim strOldTrirID As String
		Dim intOldNou_DT As Integer
		Dim strOldDenNO As String
		Dim strDTRng As String

		Try

			'データセットの取得
			aryRows = dsTemp.Tables(0).Select()

			'終了時刻の取得
			datEnd = Now

			' The separator is set before any record is written, so every WriteLine in this method
			' and in LP_WriteRecords ends with it.
			Select Case strIdtLine
				Case "CRLF"
					objSwriter.NewLine = Chr(13) & Chr(10)
				Case "CR"
					objSwriter.NewLine = Chr(13)
				Case "LF"
					objSwriter.NewLine = Chr(10)
				Case "TAB"
					objSwriter.NewLine = Chr(9)
				Case Else
					objSwriter.NewLine = ""
			End Select


			strTemp = String.Empty

			strPartData = String.Empty

			' Starting as "YES" lets the first mixed record join an empty buffer without the flush
			' rule for a record that follows a non-mixed one.
			strOldMixed = "YES"

			'最初の行にファイルヘッダーレコードを 出力する。
			structData = CType(aryCol.Item("FH"), structRec)
			' The file header takes its values from the first row; with no rows this index raises
			' and the Catch returns False.
			If structData.strUsage = "YES" Then
				objConfFH.ConvData(aryRows(0), strPartData)
				strTemp = LP_WriteRecords(strTemp, strPartData, structData, strOldMixed)
				strOldMixed = structData.strMixedRec
			End If

			'初期化  済
			rowOld = Nothing        '   Rowデータの初期化。
			strDTemp = String.Empty         '   伝票モード。
			strOldMise = String.Empty        '   伝票モード。
			strOldSeiID = String.Empty
			strOldTrirID = String.Empty
			intOldNou_DT = 0
			strOldDenNO = String.Empty
			strDTRng = String.Empty

			' Control break: a change in shop, SEI code, vendor, delivery date or slip number
			' closes the previous slip and opens a new one; the remembered keys start empty and
			' zero, so the first row normally opens a slip.
			For intLoopCnt = aryRows.GetLowerBound(0) To aryRows.GetUpperBound(0)

				'詳細レコードに入る前に伝票フッターレコードを出力する。
				If Not CBool(strOldMise = aryRows(intLoopCnt).Item("SKG_MSE_CD") And _
						strOldSeiID = aryRows(intLoopCnt).Item("SKG_SEI_CD") And _
						strOldTrirID = aryRows(intLoopCnt).Item("SKG_TRI_CD") And _
						intOldNou_DT = CInt(aryRows(intLoopCnt).Item("SKG_NOU_DT")) And _
						strOldDenNO = aryRows(intLoopCnt).Item("SKG_DEN_NO")) Then
					' The trailer for the slip just finished is built from rowOld, the last row of
					' that slip, and is skipped on the first row because rowOld is still Nothing.
					If Not IsNothing(rowOld) Then
						structData = CType(aryCol.Item("DT"), structRec)
						If structData.strUsage = "YES" Then
							objConfDT.ConvData(rowOld, strPartData)
							strTemp = LP_WriteRecords(strTemp, strPartData, structData, strOldMixed)
							strOldMixed = structData.strMixedRec
						End If
					End If
					' Slip header and header option are built from the first row of the new slip.
					structData = CType(aryCol.Item("DH"), structRec)
					If structData.strUsage = "YES" Then
						objConfDH.ConvData(aryRows(intLoopCnt), strPartData)
						strTemp = LP_WriteRecords(strTemp, strPartData, structData, strOldMixed)
						strOldMixed = structData.strMixedRec
					End If
					structData = CType(aryCol.Item("HO"), structRec)
					If structData.strUsage = "YES" Then
						objConfHO.ConvData(aryRows(intLoopCnt), strPartData)
						strTemp = LP_WriteRecords(strTemp, strPartData, structData, strOldMixed)
						strOldMixed = structData.strMixedRec
					End If
				End If
				' Detail and detail option records are written for every row, after any slip break
				' records.
				structData = CType(aryCol.Item("DM"), structRec)
				If structData.strUsage = "YES" Then
					'対象データをセットする
					objConfDM.ConvData(aryRows(intLoopCnt), strPartData)
					strTemp = LP_WriteRecords(strTemp, strPartData, structData, strOldMixed)
					strOldMixed = structData.strMixedRec
				End If
				structData = CType(aryCol.Item("MO"), structRec)
				If structData.strUsage = "YES" Then
					'対象データをセットする
					objConfMO.ConvData(aryRows(intLoopCnt), strPartData)
					strTemp = LP_WriteRecords(strTemp, strPartData, structData, strOldMixed)
					strOldMixed = structData.strMixedRec
				End If

				' The keys are saved after the row's records are written so the next row's break
				' test compares with this one; SKG_NOU_DT is held as an Integer, so it must
				' convert with CInt.
				strOldMise = aryRows(intLoopCnt).Item("SKG_MSE_CD")
				strOldSeiID = aryRows(intLoopCnt).Item("SKG_SEI_CD")
				strOldTrirID = aryRows(intLoopCnt).Item("SKG_TRI_CD")
				intOldNou_DT = aryRows(intLoopCnt).Item("SKG_NOU_DT")
				strOldDenNO = aryRows(intLoopCnt).Item("SKG_DEN_NO")

				rowOld = aryRows(intLoopCnt)

			Next

			'最後の伝票トレーラの出力
			structData = CType(aryCol.Item("DT"), structRec)
			' The last slip gets its trailer here from the final row, since no further key change
			' triggers it inside the loop.
			If structData.strUsage = "YES" Then
				'対象データをセットする
				objConfDT.ConvData(aryRows(aryRows.GetUpperBound(0)), strPartData)
				strTemp = LP_WriteRecords(strTemp, strPartData, _
					structData, strOldMixed)
				strOldMixed = structData.strMixedRec
			End If

			' A record type absent from the layout table comes back from aryCol as a default
			' structRec whose strUsage is not "YES", so it is skipped like a disabled record.
			structData = CType(aryCol.Item("FT"), structRec)
			If structData.strUsage = "YES" Then

				'対象データをセットする
				objConfFT.ConvData(aryRows(aryRows.GetUpperBound(0)), strPartData)
				strTemp = LP_WriteRecords(strTemp, strPartData, _
					structData, strOldMixed)
				strOldMixed = structData.strMixedRec
			End If
			'残りを出力する
			If Trim(strTemp) <> String.Empty Then
				' Whatever LP_WriteRecords still buffers is padded to intBaseLen and written; a
				' buffer holding only spaces is dropped by the Trim test.
				strTemp = ITZ99Z.p_ITZ09A.RPadB(strTemp, intBaseLen)
				Call objSwriter.WriteLine(strTemp)
			End If
			' Closing here flushes the file; Button_Click closes the writer again afterwards.
			Call objSwriter.Close()

			CreateSndFile = True
		Catch exc As System.Exception
			'例外を発生させたメソッドの名前とシステムメッセージをログに書く
			Call ITZ99Z.WriteLog(New String() {Me.Text, _
			  "CreateSndFile", exc.Message})
			' The exception text goes to the log, and Button_Click turns the False result into the
			' failure message.
			CreateSndFile = False
		End Try
	End Function

	'********************************************************************************
	'*  処理概要     ：レコードを書き込む
	'*  関数名       : LP_WriteRecords()
	'*  返り値       : 
	'*  機能説明     : レコードの作り、書き込み
	'********************************************************************************
	Private Function LP_WriteRecords(ByVal strOld As String, _
		ByVal strNew As String, _
		ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
		' Packs record strNew into fixed-length lines: strOld is the partly filled line carried
		' between calls, the return value is the new buffer, and strOldMixed is the previous
		' record's MIXEDREC value. Lengths come from LenB and every written line is padded to
		' intBaseLen with RPadB.
		Dim intPartDataLen As Integer


		' Mixed records may share a line with other mixed records.
		If paraStruct.strMixedRec = "YES" Then
			' A mixed record after a non-mixed one never joins the buffer: any buffered text is
			' written as its own line and the new record starts a fresh buffer.
			If strOldMixed = "NO" Then
				'混合レコード見。
				'前部分がバッファーにあり、
				If strOld <> String.Empty Then
					'まとめて書き込む
					strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
					Call objSwriter.WriteLine(strOld)
					strOld = String.Empty
				End If
				'移送データを次の項目にする。
				strOld = strOld & strNew
				LP_WriteRecords = strOld
				Exit Function
			Else
				' Example with intBaseLen 128: a 100-byte buffer plus a 28-byte record is exactly
				' 128, so both are written as one line and the buffer is returned empty.
				intPartDataLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
				If intPartDataLen = intBaseLen Then
					'レコードのサイズになったので書き込む。

					If strOld = String.Empty Then
						' With an empty buffer, a record that fills the line by itself is written
						' below, ahead of the MULTIREC rules, instead of here.
						GoTo Vulerity_Check
					Else
						strOld = strOld & strNew

						strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)

						Call objSwriter.WriteLine(strOld)
						strOld = String.Empty
					End If
					LP_WriteRecords = strOld
					Exit Function
				ElseIf intPartDataLen > intBaseLen Then
					' Example: a 100-byte buffer plus a 50-byte record is 150; the 100 bytes are
					' padded and written, and the 50-byte record becomes the new buffer.
					If strOld = String.Empty Then
						GoTo Vulerity_Check
					Else
						'バッファーのデータがあり
						strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
						Call objSwriter.WriteLine(strOld)
						strOld = strNew
						LP_WriteRecords = strOld
						Exit Function
					End If
				Else	'足りない、次この項目の処理
					' Under the line length the record only joins the buffer, e.g. 40 + 60 = 100
					' bytes, and nothing is written yet.
					strOld = strOld & strNew
					LP_WriteRecords = strOld
					Exit Function
				End If
			End If
' Reached only from the mixed branch with an empty buffer and a record that alone fills or
' overflows the line; traced through the checks below, this path writes the record once and
' returns an empty buffer whether MULTIREC is set or not.
Vulerity_Check:
			Call objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
			' Here strOldMixed is never "NO" and strOld is empty, so only the length test runs;
			' its sum is the record's own length, already at or above intBaseLen, and both
			' outcomes return an empty buffer without a second write.
			If paraStruct.strMultiRec = "YES" Then
				If strOldMixed = "NO" Then
					'混合レコード見。
					'前部分がバッファーにあり、
					If strOld <> String.Empty Then
						'まとめて書き込む
						strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
						Call objSwriter.WriteLine(strOld)
						strOld = String.Empty
						LP_WriteRecords = strOld
						Exit Function
					Else
						strOld = strOld & strNew
					End If
				Else
					intPartDataLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
					If intPartDataLen = intBaseLen Then
						'レコードのサイズになったので書き込む。

						If strOld = String.Empty Then
						Else
							strOld = strOld & strNew

							strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)

							Call objSwriter.WriteLine(strOld)
							strOld = String.Empty
						End If
						LP_WriteRecords = strOld
						Exit Function
					ElseIf intPartDataLen > intBaseLen Then
						If strOld = String.Empty Then
							GoTo Multi_Shori
						Else
							'バッファーのデータがあり
							strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
							Call objSwriter.WriteLine(strOld)
							strOld = String.Empty
							LP_WriteRecords = strOld
							Exit Function
						End If
					Else	'足りない、次この項目の処理
						strOld = strOld & strNew
						LP_WriteRecords = strOld
						Exit Function
					End If
				End If
Multi_Shori:
				'次のレコード
			Else	'複合レコードは許さないの処理
			End If
		ElseIf paraStruct.strMultiRec = "YES" Then
			' A non-mixed record that allows several per line follows the same fill, exact and
			' overflow rules as the mixed case, but it does not check the previous record's
			' MIXEDREC value.
			intPartDataLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
			If intPartDataLen = intBaseLen Then
				'レコードのサイズになったので書き込む。

				If strOld = String.Empty Then
					Call objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
				Else
					strOld = strOld & strNew

					strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)

					Call objSwriter.WriteLine(strOld)
					strOld = String.Empty
				End If
				LP_WriteRecords = strOld
				Exit Function
			ElseIf intPartDataLen > intBaseLen Then
				' An over-long record with an empty buffer is written alone at Multi_Shori2; with
				' a buffer, the buffer is written and the record becomes the new buffer.
				If strOld = String.Empty Then
					GoTo Multi_Shori2
				Else
					'バッファーのデータがあり
					strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
					Call objSwriter.WriteLine(strOld)
					strOld = strNew
					LP_WriteRecords = strOld
					Exit Function
				End If
			Else	'足りない、次この項目の処理
				strOld = strOld & strNew
				LP_WriteRecords = strOld
				Exit Function
			End If
Multi_Shori2:
			Call objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
			'次のレコード
		Else	'複合レコードは許さないの処理
			'今出ているレコードを出力する。
			If strOld = String.Empty Then
			Else
				' A record that is neither mixed nor multi always gets its own line: any buffer is
				' written first, then the padded record, and the buffer is returned empty.
				strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
				Call objSwriter.WriteLine(strOld)
				strOld = String.Empty
			End If
			strOld = strOld & strNew

			strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)

			Call objSwriter.WriteLine(strOld)
			strOld = String.Empty
		End If
		LP_WriteRecords = strOld
	End Function

	'********************************************************************************
	'*  処理概要     ：データフォーマット設定ファイルの読込
	'*  関数名       : LP_GetConfigInfo()
	'*  返り値       : False - ファイル読込失敗
	'*  機能説明     : データフォーマット設定ファイルを読み込む
	'********************************************************************************
	Private Function LP_GetConfigInfo(ByVal strID As String, ByVal strFMT As String)
		' Loads layout table strID, fills aryCol with one structRec per record ID and the
		' file-level settings, validates them, then builds and prepares the seven converters.
		' Returns False after a message on any problem and leaves the converters as Nothing in
		' that case.
		Dim objStruct As structRec
		Dim intLoopCnt As Integer
		Dim aryRows() As DataRow
		Dim strOldRecID As String
		Dim iCnt As Integer
		Dim blnRet As Boolean

		'ソートリストの初期化
		aryCol = Nothing
		' Cleared on every call so layouts from a previous export do not mix with this one.
		aryCol = New SortedList

		'設定ファイルの読込
		If ITZ99Z.p_ITZ09E.GetConfFile("", "", strID) = False Then
			Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", Me.Text)
			blnRet = False
			GoTo Exit_Proc
		End If

		'ソートして取得
		aryRows = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strID).Select("", _
		 "KEY1 ASC,KEY2 ASC")

		' GetUpperBound of 0 or less means zero or one row, which is rejected as no layout.
		If aryRows.GetUpperBound(0) <= 0 Then
			Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
			 "設定ファイル不備_登録情報なし", Me.Text)
			blnRet = False
			GoTo Exit_Proc
		End If

		strOldRecID = String.Empty
		intBaseLen = 0
		intIdtPos = 0
		intIdtLen = 0
		strIdtLine = String.Empty
		iCnt = 0
		objStruct.strIdent = String.Empty
		objStruct.strUsage = String.Empty
		objStruct.strMultiRec = "NO"
		objStruct.strMixedRec = "NO"
		objStruct.intRecLen = 0
		objStruct.strRecID = String.Empty

		' Rows arrive sorted by KEY1 then KEY2, so every attribute row of one record ID is handled
		' before the next ID starts.
		For intLoopCnt = aryRows.GetLowerBound(0) To aryRows.GetUpperBound(0)

			If IsDBNull(aryRows(intLoopCnt).Item("KUBUN")) = True Then
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				 "設定ファイル不備_区分未設定", Me.Text)
				blnRet = False
				GoTo Exit_Proc
			End If
			If IsDBNull(aryRows(intLoopCnt).Item("KEY1")) = True Then
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				 "設定ファイル不備_キー１未設定", Me.Text)
				blnRet = False
				GoTo Exit_Proc
			End If
			If IsDBNull(aryRows(intLoopCnt).Item("KEY2")) = True Then
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				 "設定ファイル不備_キー２未設定", Me.Text)
				blnRet = False
				GoTo Exit_Proc
			End If
			' FILE rows set line-level values only and do not touch the record grouping; unknown
			' KEY2 values are ignored.
			If aryRows(intLoopCnt).Item("KEY1") = "FILE" Then
				Select Case aryRows(intLoopCnt).Item("KEY2")

					Case "BASELEN"
						intBaseLen = CInt(aryRows(intLoopCnt).Item("VALUE"))
					Case "IDTPOS"
						intIdtPos = CInt(aryRows(intLoopCnt).Item("VALUE"))
					Case "IDTLEN"
						intIdtLen = CInt(aryRows(intLoopCnt).Item("VALUE"))
					Case "IDTLINE"
						strIdtLine = CStr(aryRows(intLoopCnt).Item("VALUE"))
				End Select
			Else
				' A record row without KEY3 fails the load without showing a message.
				If IsDBNull(aryRows(intLoopCnt).Item("KEY3")) = True Then
					blnRet = False
					GoTo Exit_Proc
				End If
				If strOldRecID = String.Empty Then
					strOldRecID = aryRows(intLoopCnt).Item("KEY2")
				End If

				' A change of KEY2 closes the record collected so far: it is validated, stored in
				' aryCol and the struct is reset for the new ID.
				If aryRows(intLoopCnt).Item("KEY2") <> strOldRecID Then
					'    ●全てのレコードに対する処理
					'レコード使用有無
					If objStruct.strUsage = String.Empty Then
						Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
						 "設定ファイル不備_レコード使用有無未設定", Me.Text)
						blnRet = False
						GoTo Exit_Proc
					ElseIf objStruct.strUsage = "YES" Then
						'レコード識別子
						If objStruct.strIdent = String.Empty Then
							Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
							 "設定ファイル不備_レコード識別子未設定", Me.Text)
							blnRet = False
							GoTo Exit_Proc
						End If
						If strFormat = "FIXED" And objStruct.intRecLen = 0 Then
							'レコード長
							Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
							 "設定ファイル不備_レコード長未設定", Me.Text)
							blnRet = False
							GoTo Exit_Proc
						End If
					End If
					' SortedList.Add raises on a key already present, so each record ID must form
					' one contiguous run in the sorted table; nothing here catches that exception.
					aryCol.Add(objStruct.strRecID, objStruct)
					iCnt = iCnt + 1
					'レコードの識別用
					objStruct = Nothing
					objStruct.strIdent = String.Empty
					objStruct.strUsage = String.Empty
					objStruct.strMultiRec = "NO"
					objStruct.strMixedRec = "NO"
					objStruct.intRecLen = 0
					objStruct.strRecID = String.Empty

					strOldRecID = aryRows(intLoopCnt).Item("KEY2")
				End If
				objStruct.strRecID = aryRows(intLoopCnt).Item("KEY2")

				Select Case aryRows(intLoopCnt).Item("KEY3")

					Case "IDENT"
						'レコード識別子の読込
						If IsDBNull(aryRows(intLoopCnt).Item("VALUE")) = True Then
							'２、実行種別がレコード識別子の場合
							objStruct.strIdent = String.Empty
						Else
							objStruct.strIdent = aryRows(intLoopCnt).Item("VALUE")
						End If
					Case "USAGE"
						'レコード使用有無の読込
						If IsDBNull(aryRows(intLoopCnt).Item("VALUE")) = True Then
							'３、実行種別がレコード使用有無の場合
							objStruct.strUsage = String.Empty
						Else
							objStruct.strUsage = aryRows(intLoopCnt).Item("VALUE")
						End If
					Case "MULTIREC"
						'複合レコード許可の読込
						If IsDBNull(aryRows(intLoopCnt).Item("VALUE")) = False Then
							objStruct.strMultiRec = aryRows(intLoopCnt).Item("VALUE")
						End If
					Case "MIXEDREC"
						'混合レコード許可の読込
						If IsDBNull(aryRows(intLoopCnt).Item("VALUE")) = False Then
							objStruct.strMixedRec = aryRows(intLoopCnt).Item("VALUE")
						End If
					Case "RECLEN"
						'レコード長の読込
						If strFormat = "FIXED" And IsNumeric(aryRows(intLoopCnt).Item("VALUE")) = False Then
							objStruct.intRecLen = 0
						Else
							objStruct.intRecLen = CInt(aryRows(intLoopCnt).Item("VALUE"))
						End If
				End Select
			End If

		Next

		'最後のレコード使用有無
		If objStruct.strUsage = String.Empty Then
			' The loop only stores a record when the ID changes, so the last one is validated and
			' added here.
			Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
			 "設定ファイル不備_レコード使用有無未設定", Me.Text)
			blnRet = False
			GoTo Exit_Proc
		ElseIf objStruct.strUsage = "YES" Then
			'レコード識別子
			If objStruct.strIdent = String.Empty Then
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				 "設定ファイル不備_レコード識別子未設定", Me.Text)
				blnRet = False
				GoTo Exit_Proc
			End If
			If strFormat = "FIXED" And objStruct.intRecLen = 0 Then
				'レコード長
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				 "設定ファイル不備_レコード長未設定", Me.Text)
				blnRet = False
				GoTo Exit_Proc
			End If
		End If

		aryCol.Add(objStruct.strRecID, objStruct)
		iCnt = iCnt + 1
		' BASELEN and IDTLEN are required only for FIXED, while IDTPOS is required for both
		' formats.
		If strFormat = "FIXED" And intBaseLen = 0 Then
			'基本レコード長
			Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
			 "設定ファイル不備_基本レコード長未設定", Me.Text)
			blnRet = False
			GoTo Exit_Proc
		End If
		If intIdtPos = 0 Then
			Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
			 "設定ファイル不備_識別子位置未設定", Me.Text)
			blnRet = False
			GoTo Exit_Proc
		End If
		If strFormat = "FIXED" And intIdtLen = 0 Then
			'識別子項目長
			Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				 "設定ファイル不備_識別子項目長未設定", Me.Text)
			blnRet = False
			GoTo Exit_Proc
		End If

		'レコードの識別用
		objStruct = Nothing

		If aryCol.Count = 0 Then
			Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
			 "設定ファイル不備_ファイル構成情報未登録", Me.Text)
			blnRet = False
			GoTo Exit_Proc
		End If

		'クラス生成
		If rdoCSV.Checked = True Then
			' The converter layouts follow rdoCSV directly, so the radio choice must still match
			' the strID passed in.
			objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLFH")
			objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLDH")
			objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLHO")
			objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLDM")
			objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLMO")
			objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLDT")
			objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLFT")
		Else
			objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLFH")
			objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLDH")
			objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLHO")
			objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLDM")
			objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLMO")
			objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLDT")
			objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLFT")
		End If


		' A record ID missing from the table returns Nothing, which CType turns into a default
		' structRec whose strUsage is not "YES", so its converter is not prepared.
		objStruct = CType(aryCol.Item("FH"), structRec)
		If objStruct.strUsage = "YES" Then
			If objConfFH.GetRecordInf() = False Then
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				  "ファイルヘッダ情報を構成できません", Me.Text)
				blnRet = False
				GoTo Exit_Proc
			End If
		End If

		objStruct = CType(aryCol.Item("DH"), structRec)
		If objStruct.strUsage = "YES" Then
			If objConfDH.GetRecordInf() = False Then
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				  "伝票ヘッダ情報を構成できません", Me.Text)
				blnRet = False
				GoTo Exit_Proc
			End If
		End If

		objStruct = CType(aryCol.Item("HO"), structRec)
		If objStruct.strUsage = "YES" Then
			If objConfHO.GetRecordInf() = False Then
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				  "伝票ヘッダオプション情報を構成できません", Me.Text)
				blnRet = False
				GoTo Exit_Proc
			End If
		End If

		objStruct = CType(aryCol.Item("DM"), structRec)
		If objStruct.strUsage = "YES" Then
			If objConfDM.GetRecordInf() = False Then
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				  "伝票明細情報を構成できません", Me.Text)
				blnRet = False
				GoTo Exit_Proc
			End If
		End If

		objStruct = CType(aryCol.Item("MO"), structRec)
		If objStruct.strUsage = "YES" Then
			If objConfMO.GetRecordInf() = False Then
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				  "伝票明細オプション情報を構成できません", Me.Text)
				blnRet = False
				GoTo Exit_Proc
			End If
		End If

		objStruct = CType(aryCol.Item("DT"), structRec)
		If objStruct.strUsage = "YES" Then
			If objConfDT.GetRecordInf() = False Then
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				  "伝票トレーラ情報を構成できません", Me.Text)
				blnRet = False
				GoTo Exit_Proc
			End If
		End If

		objStruct = CType(aryCol.Item("FT"), structRec)
		If objStruct.strUsage = "YES" Then
			If objConfFT.GetRecordInf() = False Then
				Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
				  "ファイルトレーラ情報を構成できません", Me.Text)
				blnRet = False
				GoTo Exit_Proc
			End If
		End If

		blnRet = True

Exit_Proc:
		'失敗した場合はレコード構成クラスを破棄する
		If Not blnRet Then
			' Clearing the converters on failure keeps an export from running with a half-prepared
			' layout.
			objConfFH = Nothing
			objConfDH = Nothing
			objConfHO = Nothing
			objConfDM = Nothing
			objConfMO = Nothing
			objConfDT = Nothing
			objConfFT = Nothing
		End If
		Return blnRet
	End Function

	Private Sub LinkLabel_Click(ByVal sender As Object, _
		ByVal e As System.EventArgs) Handles lnkpath.Click

		With ITZ99Z.p_ITZ09E
			Dim Detail_Path As String
			Dim Conf() As DataRow
			' The dialog starts in the WKPATH folder from system config, or in c:\ when that entry
			' is not found.
			If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), Conf) = True Then
				Detail_Path = Conf(0).Item("VALUE")
			Else
				Detail_Path = "c:\"
			End If

			ctlDlg.InitialDirectory = ITZ99Z.Combine(Detail_Path, String.Empty)
			ctlDlg.Filter = ("テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*")

			' FilterIndex is 1-based, so 2 selects the all-files filter.
			ctlDlg.FilterIndex = 2

			' RestoreDirectory puts the process's current directory back after the dialog closes.
			ctlDlg.RestoreDirectory = True

			If ctlDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
				txtpath.Text = ctlDlg.FileName
			End If


		End With

	End Sub

	Private Sub lnkpath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
		With ITZ99Z.p_ITZ09E
			Dim Detail_Path As String
			Dim Conf() As DataRow
			' Same dialog set-up and path handling as LinkLabel_Click.
			If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), Conf) = True Then
				Detail_Path = Conf(0).Item("VALUE")
			Else
				Detail_Path = "c:\"
			End If

			ctlDlg.InitialDirectory = ITZ99Z.Combine(Detail_Path, String.Empty)
			ctlDlg.Filter = ("テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*")

			ctlDlg.FilterIndex = 2

			ctlDlg.RestoreDirectory = True

			If ctlDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
				txtpath.Text = ctlDlg.FileName
			End If


		End With


	End Sub

#Region " 【日付・金額・数量】"
	'********************************************************************************
	'*  処理概要     ：CSVフォーマットの出力
	'*  関数名       : CreateSndFileCSV()
	'*  返り値       : 
	'*  機能説明     : CSV出力
	'********************************************************************************

	Private Function CreateSndFileCSV()
		' Writes the CSV file with the same record order and slip control break as CreateSndFile,
		' but each enabled record becomes exactly one line from ConvDataCSV, with no packing.
		Dim intLoopCnt As Integer
		Dim strTemp As String
		Dim structData As structRec
		Dim aryRows() As DataRow
		Dim rowOld As DataRow 'Row退避用
		Dim strDTemp As String
		Dim strOldMise As String
		Dim strOldSeiID As String
		Dim strOldTrirID As String
		Dim intOldNou_DT As Integer
		Dim strOldDenNO As String
		Dim strDTRng As String

		Try

			'データセットの取得
			aryRows = dsTemp.Tables(0).Select()

			'終了時刻の取得
			datEnd = Now


			Select Case strIdtLine
				Case "CRLF"
					objSwriter.NewLine = Chr(13) & Chr(10)
				Case "CR"
					objSwriter.NewLine = Chr(13)
				Case "LF"
					objSwriter.NewLine = Chr(10)
				Case "TAB"
					objSwriter.NewLine = Chr(9)
				Case Else
					objSwriter.NewLine = ""
			End Select


			strTemp = String.Empty

			'最初の行にファイルヘッダーレコードを 出力する。
			structData = CType(aryCol.Item("FH"), structRec)
			If structData.strUsage = "YES" Then
				' The file header uses the first row; with no rows this index raises and the
				' method returns False.
				objConfFH.ConvDataCSV(aryRows(0), strTemp)
				Call objSwriter.WriteLine(strTemp)
			End If

			'初期化  済
			rowOld = Nothing        '   Rowデータの初期化。
			strDTemp = String.Empty         '   伝票モード。
			strOldMise = String.Empty        '   伝票モード。
			strOldSeiID = String.Empty
			strOldTrirID = String.Empty
			intOldNou_DT = 0
			strOldDenNO = String.Empty
			strDTRng = String.Empty

			For intLoopCnt = aryRows.GetLowerBound(0) To aryRows.GetUpperBound(0)


				'詳細レコードに入る前に伝票フッターレコードを出力する。

				If Not CBool(strOldMise = aryRows(intLoopCnt).Item("SKG_MSE_CD") And _
					strOldSeiID = aryRows(intLoopCnt).Item("SKG_SEI_CD") And _
					strOldTrirID = aryRows(intLoopCnt).Item("SKG_TRI_CD") And _
					intOldNou_DT = CInt(aryRows(intLoopCnt).Item("SKG_NOU_DT")) And _
					strOldDenNO = aryRows(intLoopCnt).Item("SKG_DEN_NO")) Then
					' Trailer for the finished slip from its last row, then header and header
					' option from the new slip's first row.
					If Not IsNothing(rowOld) Then
						structData = CType(aryCol.Item("DT"), structRec)
						If structData.strUsage = "YES" Then
							objConfDT.ConvDataCSV(rowOld, strTemp)
							Call objSwriter.WriteLine(strTemp)
						End If
					End If
					structData = CType(aryCol.Item("DH"), structRec)
					If structData.strUsage = "YES" Then
						objConfDH.ConvDataCSV(aryRows(intLoopCnt), strTemp)
						Call objSwriter.WriteLine(strTemp)
					End If

					structData = CType(aryCol.Item("HO"), structRec)
					If structData.strUsage = "YES" Then
						objConfHO.ConvDataCSV(aryRows(intLoopCnt), strTemp)
						Call objSwriter.WriteLine(strTemp)
					End If
				End If

				' Detail and option lines are written for every row.
				structData = CType(aryCol.Item("DM"), structRec)
				If structData.strUsage = "YES" Then
					'対象データをセットする
					objConfDM.ConvDataCSV(aryRows(intLoopCnt), strTemp)
					Call objSwriter.WriteLine(strTemp)
				End If

				structData = CType(aryCol.Item("MO"), structRec)
				If structData.strUsage = "YES" Then
					'対象データをセットする
					objConfMO.ConvDataCSV(aryRows(intLoopCnt), strTemp)
					Call objSwriter.WriteLine(strTemp)
				End If

				strOldMise = aryRows(intLoopCnt).Item("SKG_MSE_CD")
				strOldSeiID = aryRows(intLoopCnt).Item("SKG_SEI_CD")
				strOldTrirID = aryRows(intLoopCnt).Item("SKG_TRI_CD")
				intOldNou_DT = aryRows(intLoopCnt).Item("SKG_NOU_DT")
				strOldDenNO = aryRows(intLoopCnt).Item("SKG_DEN_NO")

				rowOld = aryRows(intLoopCnt)
			Next

			'最後の伝票トレーラの出力
			structData = CType(aryCol.Item("DT"), structRec)
			' Closes the last slip, which the loop's key test never reaches.
			If structData.strUsage = "YES" Then
				'対象データをセットする
				objConfDT.ConvDataCSV(aryRows(aryRows.GetUpperBound(0)), strTemp)
				Call objSwriter.WriteLine(strTemp)
			End If

			structData = CType(aryCol.Item("FT"), structRec)
			If structData.strUsage = "YES" Then

				'対象データをセットする
				objConfFT.ConvDataCSV(aryRows(aryRows.GetUpperBound(0)), strTemp)
				Call objSwriter.WriteLine(strTemp)
			End If

			' Flushes the file; Button_Click closes the writer again afterwards.
			Call objSwriter.Close()

			CreateSndFileCSV = True
		Catch exc As System.Exception
			'例外を発生させたメソッドの名前とシステムメッセージをログに書く
			Call ITZ99Z.WriteLog(New String() {Me.Text, _
			  "CreateSndFile", exc.Message})
			' The log entry carries the same method label as the fixed-length export, so the two
			' failures read alike in the log.
			CreateSndFileCSV = False

		End Try


	End Function

#End Region

#End Region


#End Region

#Region "その他のサブルーチンを定義します"

	'**********************************************************************
	'*  処理説明  ：画面の項目のエラー色をすべて解除するサブルーチンです。
	'*  関数名    ：Private Sub LPsubReleaseAllError()
	'*  引数      ：なし
	'*  戻り値    ：なし
	'**********************************************************************
	Private Sub LPsubReleaseAllError()
		' Clears the marks from the two controls Button_Click can flag, so earlier errors do not
		' linger into a new run.
		ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJushinFROM)
		ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)
	End Sub

#End Region

End Class

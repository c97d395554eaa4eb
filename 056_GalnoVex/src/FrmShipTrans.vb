' Lets the user pick shipment rows with four filter combo boxes, writes them to a fixed-length
' record file, transmits it, can print reports, and stamps the sent rows with one timestamp.
' OnLoad sets up the screen through scr, fills the combos and restores the report checkboxes from
' a settings XML. Each combo change re-runs Count into lblResult. The send button runs SendProc:
' extract, write the file, register history, transmit, print, then update the database. The shared
' DataSet OutDs is replaced by every query method. makeSQLWhere adds the same combo filters to the
' count, extract, print and update queries alike.
Imports PrivoLia
Imports System.IO
Imports IT2ShareInfo
Imports WeldeVio
Imports DranoVel
Imports GarleDex
Imports CaldaLio

'''	<summary>
'''	標準部品化(DBE)向け出荷送信処理
'''	</summary>
Partial Public Class FrmShipTrans
	Inherits System.Windows.Forms.Form

	'ログ出力用  add 2007.05.28
	Private log As IT2logger.clsLogger		'KeyIn-Log-Print-Flow

	'共通情報クラス
	Private info As clsShareInfo

	'システム情報クラス
	Private dbeCtl As ZenmeRa.clsDBEngineCtl

	'共通処理　スクリーン制御クラス
	Private scr As clsScreenCtl
	''' <summary>
	''' Combined with DIR_CHAIN_XML in OnLoad to locate the screen definition file,
	''' DISP_FrmShipTrans.xml.
	''' </summary>
	Private Const DISPLAY_ID As String = "DISP_FrmShipTrans"				'画面一覧表示時の画面ID
	''' <summary>
	''' Not a constant because OnLoad overwrites it with the screen title; it then serves as the
	''' message box caption.
	''' </summary>
	Private DISPLAY_NAME As String = "ShipTrans"									'画面一覧表示時の画面名
	Private Const CLASS_ID As String = "GalnoVex"						'ログ用クラスID

	'帳票IDを格納する配列
	Private reportIDAry As ArrayList = New ArrayList

	''' <summary>
	''' Appended to a report ID to form an extra-value key, so report ID "R1" reads the key
	''' "R1_INSERT_DATE_COL".
	''' </summary>
	Private Const c_INSERT_DATE As String = "_INSERT_DATE_COL"

	''' <summary>
	''' Created in OnLoad, after the combos are set up; until then it is Nothing, and the checkbox
	''' helpers would fail inside their own Catch blocks.
	''' </summary>
	Private GnXml As clsGeneralXml
	''' <summary>
	''' Holds the checked state of the five report checkboxes between sessions, under DIR_CHAIN_XML.
	''' </summary>
	Private GnSetFile As String = "GN_SEND_PRINTCHECK.xml"
	Private Const c_CHECKED As String = "CHECKED"

	'固定長電文出力用
	Dim OutDs As DataSet										'出力用データセット
	Dim OutColumns() As DataRow									'出力列情報
	''' <summary>
	''' Filled by scr.getGroupDBDataRowArray; its length drives the "no matching data" message in
	''' WhereAddComboChanged.
	''' </summary>
	Dim ListDataDataRowAry() As System.Data.DataRow

	''' <summary>
	''' Compared with CKOL_DELV_FORM_CD in OutputDS2FIX_Shipment: "1" produces E records, "2" and
	''' "3" produce C and D records, and any other code produces only the B record of its group.
	''' </summary>
	Private Const OutModeCase As String = "1"
	Private Const OutModeSelection As String = "2"
	Private Const OutModeIndetermination As String = "3"
	''' <summary>
	''' These match the Position argument of SetSpaceLength, where 1 pads before the text and 2
	''' after it; the calls pass the literals directly.
	''' </summary>
	Private Const FRONT As Integer = 1
	Private Const TAIL As Integer = 2
	''' <summary>
	''' Joined to info.DIR_WK by plain concatenation, so DIR_WK must already end with a path
	''' separator.
	''' </summary>
	Private Const OutFileName As String = "CKShip.dat"
	''' <summary>
	''' Every record is padded or cut to this many characters; the finished text must be a multiple
	''' of 256, that is, an even number of records.
	''' </summary>
	Private Const TOTALBYTE As Integer = 128						'1電文長
	''' <summary>
	''' One timestamp shared by the print rows, the print library's update condition and the
	''' database update, so all three carry the same value.
	''' </summary>
	Private updateDate As Date
	''' <summary>
	''' Counts B, C, D and E records written by OutputDS2FIX_Shipment, excluding the blank filler
	''' record; passed to the output history.
	''' </summary>
	Dim SendRecordCount As Long

	''' <summary>
	''' Points at the where hash last built by Count, getOutData_Shipment or getOutData_Print. It is
	''' the same object later passed to makeSQLWhere, so it also holds the combo filters.
	''' </summary>
	Private HashUpdateWhere As IT2EXHashTable	'このバッチ処理でキーとして使った列の値が格納されたハッシュテーブル

	'フォーム初期設定
	Public Sub New(ByRef paraInfo As clsShareInfo)
		' Stores only the shared info and the logger. scr and GnXml are created in OnLoad, so no
		' other member that uses them may run before the form loads.
		MyBase.New()

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		'共通情報クラスの設定　＆　ログクラスの設定
		info = paraInfo
		log = New IT2logger.clsLogger(CLASS_ID)

	End Sub

	''' <summary>
	''' チェックボックスの状態を設定する
	''' </summary>
	''' <param name="CheckB"></param>
	''' <remarks></remarks>
	Private Sub setCheckBoxCheck(ByRef CheckB As System.Windows.Forms.CheckBox)
		Try
			' An empty stored value leaves the checkbox at its designer default. Only "TRUE", in
			' any case, sets it; "FALSE" or any other text never clears it. Exceptions are
			' swallowed, so a missing setting changes nothing.
			Dim rVal As String = GnXml.getValue(CheckB.Name, c_CHECKED)
			If rVal = String.Empty Then
			ElseIf rVal.ToUpper = "TRUE" Then
				CheckB.Checked = True
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' チェックボックスの状態を記録する
	''' </summary>
	''' <param name="CheckB"></param>
	''' <remarks></remarks>
	Private Sub setCheckBoxRec(ByRef CheckB As System.Windows.Forms.CheckBox)
		Try
			' Only changes the in-memory XML; the file is written when xmlFileMake runs in the
			' toolbar handler.
			If CheckB.Checked Then
				GnXml.setEditValue(CheckB.Name, c_CHECKED, "TRUE")
			Else
				GnXml.setEditValue(CheckB.Name, c_CHECKED, "FALSE")
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' 画面初期化処理
	''' </summary>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		' Order matters: scr must exist before any property or combo call, and the combos must be
		' grouped before setComboData fills them.
		Try

			'スクリーンコントロール初期処理　add 2006.02.22
			scr = New clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
			' Loads the screen definition that later supplies the title, control texts and all
			' getExtraValue settings, such as SQL IDs and table names.
			scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

			'タイトル設定
			Me.Text = scr.getMyTitle()
			' Message captions follow the configured title from here on.
			DISPLAY_NAME = Me.Text

			' オブジェクト文字の設定
			scr.setSimpleObjectProperty(grpTarget)
			scr.setSimpleObjectProperty(grpRpt)
			scr.setSimpleObjectProperty(cboWhere1)
			scr.setSimpleObjectProperty(cboWhere2)
			scr.setSimpleObjectProperty(cboWhere3)
			scr.setSimpleObjectProperty(cboWhere4)
			scr.setSimpleObjectProperty(lblWhere1)
			scr.setSimpleObjectProperty(lblWhere2)
			scr.setSimpleObjectProperty(lblWhere3)
			scr.setSimpleObjectProperty(lblWhere4)
			scr.setSimpleObjectProperty(chkRpt1)
			scr.setSimpleObjectProperty(chkRpt2)
			scr.setSimpleObjectProperty(chkRpt3)
			scr.setSimpleObjectProperty(chkRpt4)
			scr.setSimpleObjectProperty(chkRpt5)
			scr.setSimpleObjectProperty(btnTrans)

			scr.setGroupBoxAllObjectProperty(grpTarget, False)

			' Registers the four combos with the group grpTarget; setComboData reads and fills
			' that group, so this must come first.
			setComboWhereGroup()
			' setComboWhereGroup and setComboData dispose the form on error instead of throwing,
			' so loading stops here rather than touching a disposed form.
			If Me.IsDisposed Then Exit Sub

			'コンボ内容設定処理
			setComboData()
			If Me.IsDisposed Then Exit Sub

			'前回の状態を復元
			GnXml = New clsGeneralXml(System.IO.Path.Combine(info.DIR_CHAIN_XML, GnSetFile))
			' GnXml must exist before the setCheckBoxCheck calls below.
			GnXml.initWriteXml()

			'前回値の復元
			setCheckBoxCheck(chkRpt1)
			setCheckBoxCheck(chkRpt2)
			setCheckBoxCheck(chkRpt3)
			setCheckBoxCheck(chkRpt4)
			setCheckBoxCheck(chkRpt5)

			'初期表示
			cboWhere1.Visible = True
			cboWhere2.Visible = True
			cboWhere3.Visible = True
			cboWhere4.Visible = True
			' The first three combos sort with Str2 and the fourth stays unsorted; btnTrans_Click
			' repeats this after setComboData refills them.
			cboWhere1.MySorted(IT2EXCcmbBox.SortConstants.Str2)
			cboWhere2.MySorted(IT2EXCcmbBox.SortConstants.Str2)
			cboWhere3.MySorted(IT2EXCcmbBox.SortConstants.Str2)
			cboWhere4.MySorted(IT2EXCcmbBox.SortConstants.None)

			info.setProcHistory(Me.Text, "画面開始", TratePattern.TRC_INFO)

		Catch ex As Exception
			' On any load error the message shows the stack trace, an error history entry is
			' recorded and the form disposes itself.
			MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
			info.setProcHistory(Me.Text, "画面開始に失敗：" & ex.Message, TratePattern.TRC_ERR)
			MyBase.Dispose()
			Exit Sub
		End Try
	End Sub

	''' <summary>送信開始時の印刷項目の処理</summary>
	''' <remarks>印刷の初期設定を行う。</remarks>
	Private Function setInitSend() As Boolean
		' Rebuilds reportIDAry in checkbox order, 1 to 5, taking each checked box's report ID from
		' the extra value stored under its name. With chkRpt1 and chkRpt3 checked the list is
		' [id1, id3]; SendProc relies on this order when it indexes the list.
		Dim initOK As Boolean
		Try
			' A fresh list on every send, so earlier selections never linger.
			reportIDAry = New ArrayList

			If chkRpt1.Checked = True Then
				reportIDAry.Add(scr.getExtraValue(chkRpt1.Name))		'出荷明細書
			End If
			If chkRpt2.Checked = True Then
				reportIDAry.Add(scr.getExtraValue(chkRpt2.Name))		'インフォメーション
			End If
			If chkRpt3.Checked = True Then
				reportIDAry.Add(scr.getExtraValue(chkRpt3.Name))		'出庫リスト
			End If
			If chkRpt4.Checked = True Then
				reportIDAry.Add(scr.getExtraValue(chkRpt4.Name))		'手書き発注書リスト
			End If
			If chkRpt5.Checked = True Then
				reportIDAry.Add(scr.getExtraValue(chkRpt5.Name))		'倉庫庫内作業ピッキングリスト
			End If
			initOK = True
		Catch ex As Exception
			MsgBox(ex.Message & vbCrLf & ex.StackTrace)
		End Try
		Return initOK
	End Function

	''' <summary>送信開始ボタンクリック処理</summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub btnTrans_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrans.Click
		Try
			' lblResult holds Count's result as text, so "0" means the count query returned no
			' rows.
			If lblResult.Text = "0" Then
				MsgBox("対象データがありません。", MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
				Exit Sub
			End If

			If MsgBox("納入予定データ送信を開始します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.DISPLAY_NAME) = MsgBoxResult.No Then
				Exit Sub
			End If

			' Must run before SendProc, which reads reportIDAry by index; the send continues
			' whatever this returns.
			Call setInitSend()

			' Disables the whole form during the send; Finally re-enables it even when SendProc
			' throws.
			Me.Enabled = False
			Me.Cursor = Cursors.WaitCursor

			info.setProcHistory(Text, "送信処理開始", TratePattern.TRC_INFO)
			SendProc(True)

		Catch ex As Exception
			MsgBox("送信処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
		Finally
			' Always refills the combos and recount afterwards, so the shown count and choices
			' match the database after the send.
			setComboData()															'コンボデータ再設定　追加 2006.06.18
			cboWhere1.MySorted(IT2EXCcmbBox.SortConstants.Str2)
			cboWhere2.MySorted(IT2EXCcmbBox.SortConstants.Str2)
			cboWhere3.MySorted(IT2EXCcmbBox.SortConstants.Str2)
			cboWhere4.MySorted(IT2EXCcmbBox.SortConstants.None)
			info.setProcHistory(Text, "送信処理終了", TratePattern.TRC_INFO)
			Me.Cursor = Cursors.Default
			Me.Enabled = True
		End Try
	End Sub


	''' <summary>
	''' 通信処理  
	''' </summary>
	''' <param name="strDataID">送信処理に使用するID</param>
	''' <param name="strDataFile">送信対象FIX電文ファイル</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function SendCommunication(ByVal strDataID As String, ByVal strDataFile As String, Optional ByVal blnResultDisp As Boolean = False) As Boolean

		' Runs in two stages on one clsCommunicationProcMain: initComm with mode "SND" and the
		' data ID, then the actual send of the file. A False R_PROC_ERR_FLG counts as failure at
		' either stage; its message is shown and False is returned.
		Dim commInfo As clsCommunicationInfo
		Dim clsComm As clsCommunicationProcMain
		Try
			' 通信I/F値の設定
			commInfo = New clsCommunicationInfo
			'新仕様DBE対応　IT2ShareInfo.dll（ver1.1.0.0）
			clsComm = New clsCommunicationProcMain(info.DIR_CHAIN_XML, info.CHAIN_CODE, info.CHAIN_NAME, info.USER_CODE, info.USER_NAME, info.HISTORY_DBCTL_OBJECT)

			' 自動取得の初期処理
			commInfo = clsComm.initComm("SND", strDataID)
			' The second stage runs only when initialisation succeeded.
			If commInfo.R_PROC_ERR_FLG = False Then
				MsgBox(commInfo.R_PROC_ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
				Return False
			End If

			' 送信処理 
			commInfo = clsComm.SendCommunication(strDataFile, blnResultDisp)
			If commInfo.R_PROC_ERR_FLG = False Then
				MsgBox(commInfo.R_PROC_ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
				Return False
			End If

			Return True

		Catch ex As Exception
			' Exceptions go to the caller; in btnTrans_Click they end in the "send failed"
			' message.
			Throw ex
		End Try

	End Function

	''' <summary>
	''' 送信処理 
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function SendProc(Optional ByVal blnResultDisp As Boolean = False) As Boolean

		' Steps run in a fixed order: extract, write the file, record history, transmit, print,
		' stamp the database. A failed transmission returns before any printing or stamping. A
		' failure in setTransUpdate comes after the data was already sent.
		Try
			Dim blnBeforeSendMailStatus As String = False				'事前に設定されていたメールの送信有無　add 2007.01.05
			Dim intReportIDAry As Integer = 0
			Dim reportID As String
			Dim registHistory As IT2History.clsRegistHistory = info.HISTORY_OBJECT			'add 2008.08.11

			' --- 送信データの作成 
			If Me.getOutData_Shipment() = False Then
				' getOutData_Shipment has already shown the exception text; this adds a summary
				' message.
				MsgBox("送信ファイル作成処理にてエラーが発生しました", MsgBoxStyle.Critical, Me.Text)
				Return False
			End If
			' An empty extract is not an error: nothing is written or sent and True is returned.
			If OutDs.Tables(0).Rows.Count = 0 Then
				MsgBox("送信対象データはありませんでした", MsgBoxStyle.Information, Me.Text)
				Return True
			End If

			' --- FIX電文の作成 
			If Me.OutputDS2FIX_Shipment(OutDs, info.DIR_WK & OutFileName) = False Then
				' OutputDS2FIX_Shipment returns False when the record text is not a multiple of
				' 256 characters.
				MsgBox("送信ファイル出力処理にてエラーが発生しました", MsgBoxStyle.Critical, Me.Text)
				Return False
			End If
			' The same data ID "CKA" is used for the history entry and for initComm.
			reportID = "CKA"
			'出力履歴の作成
			registHistory.registInOutHistoryNotDBE(0, 1, reportID, SendRecordCount, info.DIR_WK & OutFileName, "正常：送信ファイル出力", 0)

			' History is registered before this call, so the file output is logged even when
			' transmission then fails.
			If Me.SendCommunication(reportID, info.DIR_WK & OutFileName, blnResultDisp) = False Then
				Return False
			End If

			' Taken only after a successful transmission and before the print queries, which copy
			' it into rows and into the update condition.
			updateDate = Now()
			If chkRpt1.Checked = True Then
				' getOutData_Print replaces OutDs with the print rows, so the shipment extract is
				' gone from here on.
				Call Me.getOutData_Print("DATA_PRINT_SQL_ID")
				Call Me.PrintOutDataSet(Me.OutDs, Me.reportIDAry(intReportIDAry), "chk1")
				intReportIDAry = intReportIDAry + 1
			End If

			If chkRpt2.Checked = True Then
				' chkRpt2's report sits at index 1 when chkRpt1 was also checked and at 0
				' otherwise, which the counter reproduces: it is incremented only after chkRpt1's
				' print.
				Call Me.getOutData_Print("DATA_PIECE_OUT_SQL_ID")
				Call Me.PrintOutDataSet(Me.OutDs, Me.reportIDAry(intReportIDAry), "chk2")
			End If

			' --- DB書込み(納入予定データの納品データ送信日を更新) 
			If setTransUpdate() = False Then
				' setTransUpdate returns False after rolling back a failed update; the completion
				' message is then skipped.
				Return False
			End If

			MsgBox("送信が完了しました", MsgBoxStyle.Information, Me.Text)

		Catch ex As Exception
			Throw ex
		Finally
			log.DEBUG("***** 送信処理(送信処理)を終了します *******")			  'add 2007.05.23
		End Try
		Return True
	End Function

	''' <summary>
	''' Builds one UPDATE that writes updateDate into the configured UPDATE_COLUMN for rows matching
	''' chain, user, the combo filters and two null-valued conditions, then runs it in a
	''' transaction. executeSQL returning True is treated as failure here: rollback, message, and
	''' Exit Function, which returns False.
	''' </summary>
	Private Function setTransUpdate() As Boolean
		Try
			' DB書き込み用データの設定と書き込みの実行
			Dim engineName As String = Me.scr.getExtraValue("ENGINE_NAME")								'エンジン名取得
			Dim DataUpdateTable As String = Me.scr.getExtraValue("DATA_UPDATE_TABLE")		'テーブル名
			Dim UpdateSqlID As String = Me.scr.getExtraValue("UPDATE_SQL_ID")						'SQLID
			Dim UpdateColumn As String = Me.scr.getExtraValue("UPDATE_COLUMN")					'更新列名
			Dim WhereColName As String = Me.scr.getExtraValue("CKOL_UPDATE_WHERE")			'Where句に追加する列の名前
			Dim Trow As DataRow = Nothing
			Dim sqled As ZenmeRa.clsSQLEdit = New ZenmeRa.clsSQLEdit
			Dim engine As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(engineName)
			' Each query method starts the engine on demand with the same check.
			If engine.engineStatus = False Then
				engine.engineStart(True)
			End If

			Dim WhereHash As IT2EXHashTable = New IT2EXHashTable			'更新Where句用ハッシュテーブル
			Dim ParamHash As IT2EXHashTable = New IT2EXHashTable			'バインド変数用ハッシュテーブル
			Dim ColumnHash As IT2EXHashTable = New IT2EXHashTable			'更新列名用ハッシュ
			Dim UpSql As String

			' The WhereColName condition carries the "NOT" option and the UpdateColumn condition
			' does not; both pair the column with DBNull. Combo filters are appended last.
			scr.setDBWhereHashChainCode(DataUpdateTable, WhereHash)
			scr.setDBWhereHashUserCode(DataUpdateTable, WhereHash)
			WhereHash.Add(WhereColName, System.DBNull.Value, "NOT")
			WhereHash.Add(UpdateColumn, System.DBNull.Value)
			makeSQLWhere(WhereHash)
			' updateDate is assigned in SendProc before printing. getOutData_Print and
			' PrintOutDataSet read the same field.
			ColumnHash.Add(UpdateColumn, updateDate)

			' Trow is filled from the update SQL ID and then merged with the column and where
			' hashes into the UPDATE text; ParamHash stays empty.
			engine.makeDataRowUpdate(Trow, UpdateSqlID)
			UpSql = sqled.makeSQLUpdate(Trow, ColumnHash, WhereHash, ParamHash, "")
			engine.engineTransStart()
			Try
				' Both the failure branch and any exception roll back, so a partial update is
				' never committed.
				If engine.executeSQL(UpSql) Then
					engine.engineTransRollBack()
					MsgBox("出荷送信更新処理に失敗しました", MsgBoxStyle.Critical, Me.Text)
					Exit Function
				Else
					engine.engineTransCommit()
				End If
			Catch exSql As Exception
				engine.engineTransRollBack()
				Throw
			End Try
		Catch ex As Exception
			Throw ex
		End Try
		Return True
	End Function

	''' <summary>
	''' Replaces OutDs with the rows of the DATA_OUT_SQL_ID query, filtered by chain, user and the
	''' combos. Zero rows still returns True; SendProc checks the row count itself. On error it
	''' shows the message and returns False.
	''' </summary>
	Public Function getOutData_Shipment() As Boolean

		Try

			OutDs = New DataSet()

			'出力データ取得処理　追加 2006.06.14
			'DB情報の取得
			Dim engineName As String = Me.scr.getExtraValue("ENGINE_NAME")								'エンジン名取得
			Dim dataOutSqlId As String = Me.scr.getExtraValue("DATA_OUT_SQL_ID")					'データ抽出SQLID取得
			Dim dataOutTableId As String = Me.scr.getExtraValue("DATA_OUT_TABLE")					'データ操作対象テーブル

			'dbEngineより取得
			Dim engine As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(engineName)
			If engine.engineStatus = False Then
				engine.engineStart(True)
			End If

			Dim WhereHash As IT2EXHashTable = New IT2EXHashTable			'抽出Where句用ハッシュテーブル
			Dim Params As IT2EXHashTable = New IT2EXHashTable				'バインド変数用ハッシュテーブル

			'検索キーを設定
			scr.setDBWhereHashChainCode(dataOutTableId, WhereHash)	'チェーン
			scr.setDBWhereHashUserCode(dataOutTableId, WhereHash)		'ユーザー
			' --- 引数HashTableにBindVariable型のValueText追加
			HashUpdateWhere = WhereHash
			' Runs after HashUpdateWhere is assigned, but both name the same hash, so
			' HashUpdateWhere also ends up with the combo filters.
			Call makeSQLWhere(WhereHash)							' MAKE WHERE condition.

			engine.getDataDataSet(OutDs, dataOutSqlId, WhereHash, Params)

		Catch ex As Exception
			MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly)
			Return False
		End Try
		Return True
	End Function

	''' <summary>
	''' Differs from getOutData_Shipment in three ways: the SQL ID comes from the extra-value key
	''' passed in, a CKOL_SHIPSEND_DATE condition paired with DBNull is added, and every fetched row
	''' gets updateDate in the update column.
	''' </summary>
	Public Function getOutData_Print(ByVal sqlID As String) As Boolean

		Try

			OutDs = New DataSet()

			'出力データ取得処理　追加 2006.06.14
			'DB情報の取得
			Dim engineName As String = Me.scr.getExtraValue("ENGINE_NAME")						'エンジン名取得
			Dim dataOutSqlId As String = Me.scr.getExtraValue(sqlID)							'データ抽出SQLID取得
			Dim dataOutTableId As String = Me.scr.getExtraValue("DATA_OUT_TABLE")					'データ操作対象テーブル

			'dbEngineより取得
			Dim engine As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(engineName)
			If engine.engineStatus = False Then
				engine.engineStart(True)
			End If

			Dim WhereHash As IT2EXHashTable = New IT2EXHashTable			'抽出Where句用ハッシュテーブル
			Dim Params As IT2EXHashTable = New IT2EXHashTable				'バインド変数用ハッシュテーブル

			'検索キーを設定
			scr.setDBWhereHashChainCode(dataOutTableId, WhereHash)	'チェーン
			scr.setDBWhereHashUserCode(dataOutTableId, WhereHash)		'ユーザー
			' Unlike the shipment extract, the print extract carries this extra null-valued
			' condition on the ship send date.
			WhereHash.Add("CKOL_SHIPSEND_DATE", System.DBNull.Value)
			' --- 引数HashTableにBindVariable型のValueText追加
			HashUpdateWhere = WhereHash
			Call makeSQLWhere(WhereHash)							' MAKE WHERE condition.


			engine.getDataDataSet(OutDs, dataOutSqlId, WhereHash, Params)

			' Only stamps rows when reports were chosen; the column name is read from the screen
			' settings on each row.
			If reportIDAry.Count > 0 Then
				Dim i As Integer
				For i = 0 To OutDs.Tables(0).Rows.Count - 1
					OutDs.Tables(0).Rows(i).Item(scr.getExtraValue("UPDATE_COLUMN")) = updateDate
				Next
			End If

		Catch ex As Exception
			MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly)
			Return False
		End Try
		Return True
	End Function

	''' <summary>
	''' 終了処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
		' Runs for any ToolBar1 button, since e.Button is never examined. The checkbox states are
		' recorded first, because xmlFileMake writes the XML as it stands.
		Try
			' 画面を閉じる処理
			Me.setCheckBoxRec(chkRpt1)
			Me.setCheckBoxRec(chkRpt2)
			Me.setCheckBoxRec(chkRpt3)
			Me.setCheckBoxRec(chkRpt4)
			Me.setCheckBoxRec(chkRpt5)

			' If writing the XML throws, the error is shown and the form stays open without being
			' disposed.
			GnXml.xmlFileMake()
			info.setProcHistory(Me.Text, "画面終了", TratePattern.TRC_INFO)
			MyBase.Dispose()

		Catch ex As Exception
			MsgBox("画面終了処理にてエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
			Exit Sub
		End Try
	End Sub


	''' <summary>
	''' DataSetをModeCaseで定義した固定長電文に出力します
	''' </summary>
	''' <param name="outDs">出力するDataSet</param>
	''' <param name="strFixFilePath">出力先固定長ファイルパス</param>
	''' <returns>True or False 処理が正常終了すればTrueを返します</returns>
	Public Function OutputDS2FIX_Shipment(ByRef outDs As DataSet, ByVal strFixFilePath As String) As Boolean

		' Builds all records in one string and writes it once. Rows are grouped by four keys, so
		' the query must return rows already ordered by those keys; Select() with no arguments
		' keeps table order. The chk variables start as Nothing, which VB compares equal to "", so
		' a first row whose key is entirely empty does not count as a break.
		Dim fsW As StreamWriter = Nothing

		Dim chk1 As String
		Dim key1 As String
		Dim chk2 As String
		Dim key2 As String
		Dim chk3 As String
		Dim key3 As String
		Dim chk4 As String
		Dim key4 As String
		Dim BLANK As String
		Dim row() As DataRow
		Dim fXRec As String
		Dim flg_ANLS As Boolean
		Dim flg_SECTION As Boolean
		Dim flg_ORDER As Boolean
		Dim flg_ITEM As Boolean

		Dim clsFuncDs As ClsFuncDataSet

		Dim i As Integer

		Dim SendStr As String = ""

		Try

			If IsNothing(outDs) Then
				Return False
			End If

			' Twenty spaces, used as a filler field in C records.
			BLANK = SetSpaceLength("", 1, "X", 20)

			clsFuncDs = New ClsFuncDataSet()
			' --- FIX電文の作成 
			fsW = New StreamWriter(strFixFilePath, False, System.Text.Encoding.GetEncoding("Shift_JIS"))

			' --- グループブレイク後のレコード数カウント初期化
			SendRecordCount = 0

			row = outDs.Tables(0).Select()
			SendRecordCount = 0	'initialize count.
			For i = 0 To row.Length - 1

				key1 = clsFuncDs.DB2String(row(i).Item("CKOL_STORE_DELV_DATE"))
				key1 = key1 & clsFuncDs.DB2String(row(i).Item("CKOL_BUYER_CD"))						'センター入荷日、仕入先コード
				key1 = key1 & clsFuncDs.DB2String(row(i).Item("CKOL_DELV_JIGYO_CD"))				'配送事業所コード
				key1 = key1 & clsFuncDs.DB2String(row(i).Item("CKOL_SELLER_CD"))
				key1 = key1 & clsFuncDs.DB2String(row(i).Item("CKOL_SHIP_PLACE"))						'出荷場所
				key1 = key1 & clsFuncDs.DB2String(row(i).Item("CKOL_SHIP_PLACE_SHORT"))			'出荷場所コード（短縮）
				key2 = clsFuncDs.DB2String(row(i).Item("CKOL_SHIP_PACKING_NO"))
				key2 = key2 & clsFuncDs.DB2String(row(i).Item("CKOL_SALE_TYPE"))						'売上区分
				key2 = key2 & clsFuncDs.DB2String(row(i).Item("CKOL_BUYER_JIGYO_CD"))
				key2 = key2 & clsFuncDs.DB2String(row(i).Item("CKOL_ORDER_NO"))

				key3 = clsFuncDs.DB2String(row(i).Item("CKOD_ORDER_NO"))
				key3 = key3 & clsFuncDs.DB2String(row(i).Item("CKOD_ORDER_LINE_NO"))
				'次の一意キーならB01レコード（在庫更新、納品データ送信日更新）となる
				key4 = clsFuncDs.DB2String(row(i).Item("CKOL_SALE_TYPE"))									'売上区分
				key4 = key4 & clsFuncDs.DB2String(row(i).Item("CKOL_BUYER_JIGYO_CD"))
				key4 = key4 & clsFuncDs.DB2String(row(i).Item("CKOD_ORDER_NO"))
				key4 = key4 & clsFuncDs.DB2String(row(i).Item("CKOD_ORDER_LINE_NO"))

				'順位に従いブレイク判定を行う
				If key1 <> chk1 Then
					' A change in the top key restarts every level, so each new B group repeats
					' its C, D and E records even if lower keys match the previous group.
					flg_ANLS = True
					flg_SECTION = True
					flg_ORDER = True
					flg_ITEM = True
					chk1 = key1
				End If

				fXRec = ""
				'出荷ブロック'
				If flg_ANLS = True Then
					' B is built for every group whatever its delivery form code:
					' 1+2+10+8+8+13+13+4+13+4 = 76 characters, then space-padded to 128.
					fXRec = "B"						'レコードID（２）
					fXRec = fXRec & "01"							'レコード区分（２）
					fXRec = fXRec & SetSpaceLength("NYUKOYTE", 2, "X", 10)					'入荷予定データ作成関数名（10）
					' This date comes from the clock when each B record is built, not from
					' updateDate, which SendProc sets only after transmission.
					fXRec = fXRec & SetSpaceLength(Format(Now(), "yyyyMMdd"), 2, "X", 8)			'更新日(2)(8)
					fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_STORE_DELV_DATE")), 2, "X", 8)			'センター入荷日時 
					fXRec = fXRec & "4902345000003"							'XXXXX内部固定値(2)(13)
					fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_SELLER_CD")), 2, "X", 13)					'仕入先コード
					fXRec = fXRec & "1610"							'XXXXX内部固定値(2)(4)(vendor)
					fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_SHIP_PLACE")), 2, "X", 13)							'出荷場所(2)(13)
					fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_SHIP_PLACE_SHORT")), 2, "X", 4)		'出荷場所コード（短縮）(2)(4)
					fXRec = SetSpaceLength(fXRec, 2, "X", TOTALBYTE)
					SendRecordCount = SendRecordCount + 1
					flg_ANLS = False
					SendStr = SendStr & fXRec
				End If

				'売上ブロック'
				If key2 <> chk2 Then		'items like price got into next level.
					flg_SECTION = True
					flg_ORDER = True
					chk2 = key2
				End If
				If key3 <> chk3 Then		'items like merchandise got into next level.
					flg_ORDER = True
					chk3 = key3
				End If
				If key4 <> chk4 Then
					flg_ITEM = True
					chk4 = key4
				End If

				' Forms "2" and "3" share the C and D layout; form "1" takes the E branch below.
				If row(i).Item("CKOL_DELV_FORM_CD") = OutModeSelection OrElse _
													  row(i).Item("CKOL_DELV_FORM_CD") = OutModeIndetermination Then

					If flg_SECTION = True Then
						' Numeric fields use type "9" with Position 1, so a packing quantity "7"
						' becomes "0007". The whole record is 35 characters before padding.
						fXRec = "C"	'レコードID（２）
						fXRec = fXRec & "01"	'レコード区分（２）
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_SHIP_PACKING_QUANT")), 1, "9", 4)
						fXRec = fXRec & BLANK
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_LINE_CD")), 1, "9", 3)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_SALE_TYPE")), 2, "X", 1)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_BUYER_JIGYO_CD")), 2, "X", 4)
						fXRec = SetSpaceLength(fXRec, 2, "X", TOTALBYTE)
						SendRecordCount = SendRecordCount + 1
						flg_SECTION = False
						SendStr = SendStr & fXRec
					End If

					If flg_ORDER = True Then
						' The fields total 115 characters. Cutting to 123 and then padding to 128
						' guarantees at least five trailing spaces.
						fXRec = "D"	'レコードID（２）
						fXRec = fXRec & "01"	'レコード区分（２）
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_JAN_CD")), 2, "X", 13)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_ITEM_CD")), 2, "X", 6)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_SIZE")), 2, "X", 5)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_ITEM_NAME")), 2, "X", 20)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_COLOR")), 2, "X", 7)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_SHIP_QUANT")), 1, "9", 6)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_UNIT")), 1, "9", 4)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_QUANT")), 1, "9", 6)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_UNIT_QUANT")), 1, "9", 6)
						fXRec = fXRec & SetSpaceLength(row(i).Item("CKOL_ORDER_TYPE").ToString, 2, "X", 2)
						fXRec = fXRec & SetSpaceLength(row(i).Item("CKOD_ITEM_MAKE_DATE").ToString, 2, "X", 8)
						fXRec = fXRec & SetSpaceLength(row(i).Item("CKOD_ITEM_EXP_DATE").ToString, 2, "X", 8)
						' A stockout code of "0" is sent as two spaces; any other code is padded
						' or cut to two characters.
						If row(i).Item("CKOD_STOCKOUT_CD").ToString = "0" Then
							fXRec = fXRec & SetSpaceLength("  ", 2, "X", 2)
						Else
							fXRec = fXRec & SetSpaceLength(row(i).Item("CKOD_STOCKOUT_CD").ToString, 2, "X", 2)
						End If
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_ORDER_NO")), 2, "X", 6)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_ORDER_LINE_NO")), 1, "9", 2)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_ORDER_DATE")), 2, "X", 8)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_SELL_PLACE")), 2, "X", 3)
						fXRec = SetSpaceLength(fXRec, 2, "X", 123)
						fXRec = SetSpaceLength(fXRec, 2, "X", TOTALBYTE)
						SendRecordCount = SendRecordCount + 1
						flg_ORDER = False
						SendStr = SendStr & fXRec
					End If

				ElseIf row(i).Item("CKOL_DELV_FORM_CD") = OutModeCase Then
					If flg_ITEM = True Then
						' The fields total 118 characters. Cutting to 126 and then padding to 128
						' keeps the last two characters blank.
						fXRec = "E"
						fXRec = fXRec & "01"
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_SALE_TYPE")), 2, "X", 1)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_JAN_CD")), 2, "X", 13)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_ITEM_CD")), 2, "X", 6)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_SIZE")), 2, "X", 5)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_ITEM_NAME")), 2, "X", 20)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_COLOR")), 2, "X", 7)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_SHIP_UNIT_QUANT")), 1, "9", 4)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_QUANT")), 1, "9", 6)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_UNIT_QUANT")), 1, "9", 6)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_UNIT")), 1, "9", 4)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_ITEM_MAKE_DATE")), 2, "X", 8)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_ITEM_EXP_DATE")), 2, "X", 8)
						fXRec = fXRec & SetSpaceLength(row(i).Item("CKOL_ORDER_TYPE").ToString, 2, "X", 2)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_ORDER_NO")), 2, "X", 6)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_ORDER_LINE_NO")), 1, "9", 2)
						If clsFuncDs.DB2String(row(i).Item("CKOD_STOCKOUT_CD")) = "0" Then
							fXRec = fXRec & SetSpaceLength("  ", 2, "X", 2)
						Else
							fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_STOCKOUT_CD")), 2, "X", 2)
						End If
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_ORDER_DATE")), 2, "X", 8)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOL_BUYER_JIGYO_CD")), 2, "X", 4)
						fXRec = fXRec & SetSpaceLength(clsFuncDs.DB2String(row(i).Item("CKOD_SELL_PLACE")), 2, "X", 3)
						fXRec = SetSpaceLength(fXRec, 2, "X", 126)
						fXRec = SetSpaceLength(fXRec, 2, "X", TOTALBYTE)
						SendRecordCount = SendRecordCount + 1
						flg_ITEM = False
						SendStr = SendStr & fXRec
					End If
				End If

			Next


			' そのブロックの残りデータがない場合、１レコード相当のブランクデータ追加
			If SendStr.Length Mod 256 = 128 Then
				' An odd record count leaves a remainder of 128, for example 3 records = 384
				' characters, so a blank record makes it 512. SendRecordCount does not include
				' this filler.
				SendStr = SendStr & SetSpaceLength("", 2, "X", TOTALBYTE)
			End If

			' 最終出力データレングス確認
			If SendStr.Length Mod 256 > 0 Then
				' After the filler no other remainder should occur. If one does, nothing is
				' written and False is returned, leaving the truncated file empty.
				Return False
			End If

			' 電文書き込み
			fsW.Write(SendStr)
			' The Finally block closes the writer on every path, including the early returns and
			' the rethrown exception.
			Return True

		Catch ex As Exception

			MsgBox(ex.StackTrace)
			Throw ex

		Finally
			If fsW IsNot Nothing Then
				fsW.Close()
			End If
		End Try
	End Function

	''' <summary>スペース追加処理</summary>
	''' <param name="OutStr"></param>
	''' <param name="Position"></param>
	''' <param name="StrType"></param>
	''' <param name="TotalLength"></param>
	''' <remarks></remarks>
	Public Function SetSpaceLength(ByVal OutStr As String, ByVal Position As Integer, ByVal StrType As String, ByVal TotalLength As Integer) As String
		' Converts full-width characters to half-width first, then fits the text to TotalLength.
		' Longer "9" text keeps its rightmost characters ("1234567" at 4 gives "4567"); longer "X"
		' text keeps its leftmost ("ABCDEFG" gives "ABCD"). Shorter text is padded with "0" for
		' "9" or spaces for "X", before it for Position 1 or after it for 2.
		Dim NewStr As String = ""
		Dim intLoopCnt As Integer
		Dim StrLength As Integer

		Try
			OutStr = StrConv(OutStr, VbStrConv.Narrow)

			'入力された文字列の長さが指定文字列より大きい場合
			If TotalLength < OutStr.Length Then
				' Any other StrType returns over-long text unchanged.
				Select Case StrType
					Case "9"	'右側を取り出し
						OutStr = OutStr.Substring(OutStr.Length - TotalLength)
					Case "X"	'左側を取り出し
						OutStr = OutStr.Substring(0, TotalLength)
					Case Else
				End Select
			Else
				'文字列を作る

				StrLength = TotalLength - OutStr.Length
				' Text already at TotalLength gives zero iterations and is returned as is; a
				' Position other than 1 or 2 adds no padding.
				For intLoopCnt = 1 To StrLength
					Select Case StrType
						Case "9"	'数字
							NewStr = "0" & NewStr
						Case "X"	'文字一般
							NewStr = " " & NewStr
						Case Else
					End Select
				Next
				Select Case Position
					Case 1		'先頭に追加
						OutStr = NewStr & OutStr
					Case 2		'末尾に追加
						OutStr = OutStr & NewStr
					Case Else	'位置指定なしの場合は処理なし
				End Select
			End If
			Return OutStr

		Catch ex As Exception
			MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly)
			Return False
		End Try
	End Function

	''' <summary>
	''' Handlers are detached while the combos are refilled, so filling them does not fire
	''' WhereAddComboChanged, and reattached at the end. lblResult comes from Count, whose query
	''' rebuilds its own filters from the combos and replaces OutDs. On error the form disposes
	''' itself, which OnLoad detects through IsDisposed.
	''' </summary>
	Public Overridable Sub setComboData()
		Dim listDataDataRowSelectHash As IT2EXHashTable = New IT2EXHashTable

		Try

			' 初期グループボックスの状態を設定
			Me.scr.setGroupDBData(Me.grpTarget.Name, listDataDataRowSelectHash)

			' WHERE条件で使用するコンボボックスのイベントハンドルの設定
			Me.setWhereAddComboHandle(False)

			' WHERE条件で使用するコンボボックスの内容を設定
			Me.makeWhereAddCombo()

			' WHERE条件で使用するコンボボックスの現在の状態からWHERE句を生成
			Dim HashSQLWhere As IT2EXHashTable = Me.scr.getComboSQLWhere(Me.grpTarget.Name)

			' WHERE句で該当するデータの取得
			Me.scr.getGroupDBDataRowArray(ListDataDataRowAry, Me.grpTarget.Name, HashSQLWhere)

			' コントロール設定
			lblResult.Text = Count()

			' WHERE条件で使用するコンボボックスのイベントハンドルの設定
			Me.setWhereAddComboHandle(True)

		Catch ex As Exception
			MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
			MyBase.Dispose()
			Exit Sub
		End Try
	End Sub

	''' <summary>WHERE条件で使用する各コンボボックスに一次条件として表示するコンボボックスIDを設定</summary>
	Public Overridable Sub setComboWhereGroup()
		' Each combo is tied to grpTarget's where group; a failure disposes the form.
		Try
			Me.scr.setComboSQLWhereGroup(Me.grpTarget.Name, Me.cboWhere1)
			Me.scr.setComboSQLWhereGroup(Me.grpTarget.Name, Me.cboWhere2)
			Me.scr.setComboSQLWhereGroup(Me.grpTarget.Name, Me.cboWhere3)
			Me.scr.setComboSQLWhereGroup(Me.grpTarget.Name, Me.cboWhere4)
		Catch ex As Exception
			MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
			MyBase.Dispose()
			Exit Sub
		End Try
	End Sub

	''' <summary>WHERE条件用コンボボックスのイベントハンドル設定　または　解除</summary>
	''' <param name="setMode">設定の場合はTrue</param>
	''' <remarks>起動時、データクリア時などに解除、データ描画完了時に設定する</remarks>
	Public Overridable Sub setWhereAddComboHandle(ByVal setMode As Boolean)
		' RemoveHandler on a handler that is not attached does nothing, so the first detach in
		' setComboData is harmless. Attaching twice without a detach would make the handler run
		' twice per change.
		Try
			If setMode = True Then
				' 初期設定の場合
				AddHandler Me.cboWhere1.SelectedIndexChanged, AddressOf WhereAddComboChanged
				AddHandler Me.cboWhere2.SelectedIndexChanged, AddressOf WhereAddComboChanged
				AddHandler Me.cboWhere3.SelectedIndexChanged, AddressOf WhereAddComboChanged
				AddHandler Me.cboWhere4.SelectedIndexChanged, AddressOf WhereAddComboChanged
			Else
				' 内容クリア時など
				RemoveHandler Me.cboWhere1.SelectedIndexChanged, AddressOf WhereAddComboChanged
				RemoveHandler Me.cboWhere2.SelectedIndexChanged, AddressOf WhereAddComboChanged
				RemoveHandler Me.cboWhere3.SelectedIndexChanged, AddressOf WhereAddComboChanged
				RemoveHandler Me.cboWhere4.SelectedIndexChanged, AddressOf WhereAddComboChanged
			End If
		Catch ex As Exception
			MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
			Exit Sub
		End Try
	End Sub

	''' <summary>WHERE条件用コンボボックスのイベントハンドル</summary>
	''' <param name="sender">イベントオブジェクト</param>
	''' <param name="e">イベントオブジェクト</param>
	''' <remarks></remarks>
	Public Overridable Sub WhereAddComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		' Recounts with the new combo state. The label comes from Count's query, while the "no
		' data" message depends on the group row array, so the two can disagree.
		Me.grpTarget.Focus()
		Try
			' WHERE条件で使用するコンボボックスの現在の状態からWHERE句を生成
			Dim HashSQLWhere As IT2EXHashTable = Me.scr.getComboSQLWhere(Me.grpTarget.Name)

			' WHERE句で該当するデータの取得
			Me.scr.getGroupDBDataRowArray(ListDataDataRowAry, Me.grpTarget.Name, HashSQLWhere)

			' コントロール設定
			lblResult.Text = Count()
			If ListDataDataRowAry.Length = 0 Then
				MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
			End If
		Catch ex As Exception
			MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
		End Try
	End Sub

	''' <summary>WHERE条件で使用するコンボボックスの内容設定　機能拡張向け</summary>
	''' <remarks>WHERE条件で使用するコンボボックスへのデータ反映処理を記述する。通常、getGroupDataRowSetを使用するが、直接追加しても良い</remarks>
	Public Overridable Sub makeWhereAddCombo()
		' Fetches the group rows without filters and fills every combo of the group from them.
		Try
			Me.scr.getGroupDBDataRowArray(ListDataDataRowAry, Me.grpTarget.Name)
			Me.scr.setComboBoxItemFromDataRowGroup(Me.grpTarget.Name, ListDataDataRowAry)
		Catch ex As Exception
			MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
			Exit Sub
		End Try
	End Sub


	''' <summary>
	''' Returns the number of rows the count SQL yields, not a value read from them. On error it
	''' returns 0, which also blocks sending in btnTrans_Click. OutDs is replaced as a side effect.
	''' </summary>
	Private Function Count() As Integer
		Try
			OutDs = New DataSet()

			'出力データ取得処理　追加 2006.06.14
			'DB情報の取得
			Dim engineName As String = Me.scr.getExtraValue("ENGINE_NAME")							'エンジン名取得
			Dim dataOutSqlId As String = Me.scr.getExtraValue("DATA_OUT_COUNT_SQL_ID")					'データ抽出SQLID取得
			Dim dataOutTableId As String = Me.scr.getExtraValue("DATA_OUT_TABLE")				'データ操作対象テーブル

			'dbEngineより取得
			Dim engine As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(engineName)
			If engine.engineStatus = False Then
				engine.engineStart(True)
			End If

			Dim WhereHash As IT2EXHashTable = New IT2EXHashTable			'抽出Where句用ハッシュテーブル
			Dim Params As IT2EXHashTable = New IT2EXHashTable				'バインド変数用ハッシュテーブル

			'検索キーを設定
			scr.setDBWhereHashChainCode(dataOutTableId, WhereHash)	'チェーン
			scr.setDBWhereHashUserCode(dataOutTableId, WhereHash)		'ユーザー
			' --- 引数HashTableにBindVariable型のValueText追加
			Me.HashUpdateWhere = WhereHash
			Call makeSQLWhere(WhereHash)		' MAKE WHERE condition.

			'データセット取得
			engine.getDataDataSet(OutDs, dataOutSqlId, WhereHash, Params)
			Return OutDs.Tables(0).Rows.Count

		Catch ex As Exception
			MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly)
			Return 0
		End Try
	End Function

	''' <summary>
	''' Adds only the combos that hold text, so all-empty combos add no condition. Dashes are
	''' stripped from the first two, so "yyyy-MM-dd" text becomes "yyyyMMdd". If parsing fails, the
	''' hash keeps the conditions added before the failure.
	''' </summary>
	Public Function makeSQLWhere(ByRef WHash As IT2EXHashTable) As Boolean
		Try
			' 検索条件の作成　add 2006.02.20
			Dim Where1 As String = Me.cboWhere1.Text.ToString.Replace("-", "")
			Dim Where2 As String = Me.cboWhere2.Text.ToString.Replace("-", "")
			Dim Where3 As Date
			Dim Where4 As String

			' The ship place combo text is used exactly as shown, without removing dashes.
			Where4 = Me.cboWhere4.Text

			If Where1 <> "" Then
				WHash.Add("CKOL_STORE_DELV_DATE", Where1)
			End If
			If Where2 <> "" Then
				WHash.Add("CKOL_DELV_DATE", Where2)
			End If
			If Me.cboWhere3.Text <> "" Then
				' The receive date is parsed with CDate after dashes become slashes, so it is
				' passed as a Date, not text; unparseable text throws into the Catch.
				Where3 = CDate(Me.cboWhere3.Text.ToString.Replace("-", "/"))
				WHash.Add("CKOL_RECV_DATE", Where3)
			End If
			If Where4 <> "" Then
				WHash.Add("CKOL_SHIP_PLACE", Where4)
			End If
			Return True
		Catch ex As Exception
			MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly)
			Return False
		End Try
	End Function

	''' <summary>受け取ったDataSetを元に帳票を出力する処理</summary>
	''' <param name="outPrintDs">帳票出力用のデータセット</param>
	''' <param name="reportID">出力する帳票ID</param>
	''' <param name="kubun">検索項目チェック用</param>
	''' <returns></returns>
	''' <remarks>UpdateWhereHashを利用してDB情報の更新を行う</remarks>
	Public Function PrintOutDataSet(ByRef outPrintDs As DataSet, ByRef reportID As String, ByRef kubun As String) As Boolean
		' Prepares the print library for one report, reshapes the data for "chk1", then gives the
		' library an update condition of chain, user, combo filters and updateDate. Every failure
		' shows the library's error message and leaves the function.
		Try
			Dim printWhereHash As IT2EXHashTable = New IT2EXHashTable
			Dim printInfo As SelsaRex.clsPrintOutProc = New SelsaRex.clsPrintOutProc(Me.info)

			'WHERE条件の設定
			Dim UpWhere As IT2EXHashTable = New IT2EXHashTable

			' Reads the report's insert-date column setting through the c_INSERT_DATE suffix.
			Dim InsertDateCol As String = Me.scr.getExtraValue(reportID & c_INSERT_DATE)
			' --- 出力する帳票IDの設定
			If printInfo.initPrint(reportID) = False Then
				MsgBox("帳票出力に失敗しました" & vbCrLf & printInfo.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
				Exit Function
			End If

			' --- 帳票用のデータとReportの設定
			If kubun = "chk1" Then
				' For "chk1" the rows are copied into a clone so that blank rows can be inserted
				' between groups.
				Dim printTable As DataTable = outPrintDs.Tables(0)
				Dim newTable As DataTable = printTable.Clone
				Dim newRow As DataRow
				Dim totalDataRowCount As Integer = 0
				Dim blankDataRowCount As Integer = 0
				Dim blankDataRowCountTotal As Integer = 0

				Dim insertComp As ArrayList = New ArrayList

				For intLoopCnt As Integer = 0 To printTable.Rows.Count - 1
					' The first row seeds the comparison values from columns 0 to 18.
					If intLoopCnt = 0 Then
						For intColCnt As Integer = 0 To 18
							insertComp.Add(printTable.Rows(intLoopCnt).Item(intColCnt))
						Next intColCnt
					End If

					' A group ends when any of columns 0 to 18 differs from the current group's
					' values, compared as text.
					Dim autoHasChanged As Boolean = False	' 品番を除く項目が１つでも変わったか = True
					If intLoopCnt > 0 Then
						For intColCnt As Integer = 0 To 18
							If insertComp(intColCnt).ToString <> printTable.Rows(intLoopCnt).Item(intColCnt).ToString Then
								' 品番を除く項目が１つでも変わったけど……
								autoHasChanged = True
								Exit For
							End If
						Next intColCnt
					End If

					' ブレイク時
					If autoHasChanged = True Then
						' まず余白行数を算出
						blankDataRowCount = 0	' リセット

						' 次のブロックの開始をページ半分より少し下にする。
						If totalDataRowCount Mod 15 = 0 Then
							blankDataRowCountTotal = 0
						Else
							' Pads a group to a multiple of 15 rows: 4 data rows get 11 blank
							' rows, 15 get none, 17 get 13. Blank rows copy the group's columns 0
							' to 18 and put 0 in columns 26 to 32, so the table needs at least 33
							' columns.
							blankDataRowCountTotal = 15 - totalDataRowCount Mod 15
						End If

						While blankDataRowCount < blankDataRowCountTotal
							newRow = newTable.NewRow
							'項目転記
							For intColCnt As Integer = 0 To 18
								newRow.Item(intColCnt) = insertComp(intColCnt)
							Next intColCnt
							' 0を入れる
							For intColCnt As Integer = 26 To 32
								newRow.Item(intColCnt) = 0.0
							Next intColCnt
							newTable.Rows.Add(newRow)
							blankDataRowCount = blankDataRowCount + 1
						End While

						' ブレイク時共通項目を切り替える
						insertComp.Clear()
						' The current row opens the new group, hence the counter restarts at 1
						' rather than 0.
						For intColCnt As Integer = 0 To 18
							insertComp.Add(printTable.Rows(intLoopCnt).Item(intColCnt))
						Next intColCnt

						' データ行数カウンタ（余白用）初期化
						totalDataRowCount = 1
					Else
						totalDataRowCount = totalDataRowCount + 1
					End If

					' 行のコピーを行う。
					newTable.Rows.Add(printTable.Rows(intLoopCnt).ItemArray)

					' The last group gets the same padding after its final row is copied.
					If intLoopCnt = printTable.Rows.Count - 1 Then
						blankDataRowCount = 0
						' 次のブロックの開始をページ半分より少し下にする。
						If totalDataRowCount Mod 15 = 0 Then
							blankDataRowCountTotal = 0
						Else
							blankDataRowCountTotal = 15 - totalDataRowCount Mod 15
						End If

						While blankDataRowCount < blankDataRowCountTotal
							newRow = newTable.NewRow
							'項目転記
							For intColCnt As Integer = 0 To 18
								newRow.Item(intColCnt) = insertComp(intColCnt)
							Next intColCnt
							' 0を入れる
							For intColCnt As Integer = 26 To 32
								newRow.Item(intColCnt) = 0.0
							Next intColCnt
							newTable.Rows.Add(newRow)
							blankDataRowCount = blankDataRowCount + 1
						End While
					End If
				Next intLoopCnt

				' 更新された行の含まれたデータテーブルを送信データに反映
				outPrintDs.Tables.RemoveAt(0)
				' outPrintDs is the caller's OutDs, so the padded table replaces the fetched one
				' there as well.
				outPrintDs.Tables.Add(newTable)
			End If

			' Or evaluates both sides, so setXsdDsFromSimgleDs runs even when the table is empty.
			If outPrintDs.Tables(0).Rows.Count = 0 Or printInfo.setXsdDsFromSimgleDs(outPrintDs) = False Then
				MsgBox("帳票出力に失敗しました" & vbCrLf & printInfo.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
				Exit Function
			End If

			Dim DataUpdateTable As String = Me.scr.getExtraValue("DATA_UPDATE_TABLE")

			'コンボボックスより
			scr.setDBWhereHashChainCode(DataUpdateTable, UpWhere)
			scr.setDBWhereHashUserCode(DataUpdateTable, UpWhere)
			' The update condition uses the same combo filters as the extract.
			Call makeSQLWhere(UpWhere)

			printInfo.UpdateWhereHash = UpWhere

			' Sets or overwrites the update column entry with updateDate, so the print library
			' gets the same timestamp that setTransUpdate writes.
			If CType(printInfo.UpdateWhereHash, System.Collections.Hashtable).Contains(scr.getExtraValue("UPDATE_COLUMN")) = True Then
				CType(printInfo.UpdateWhereHash, System.Collections.Hashtable).Item(scr.getExtraValue("UPDATE_COLUMN")) = updateDate
			Else
				printInfo.UpdateWhereHash.Add(scr.getExtraValue("UPDATE_COLUMN"), updateDate)
			End If

			' --- 印刷の実行
			If printInfo.startPrintOut(False, True) = False Then
				MsgBox("帳票出力に失敗しました" & vbCrLf & printInfo.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
				Exit Function
			End If

		Catch ex As Exception
			MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly)
			Return False
		End Try
	End Function
End Class

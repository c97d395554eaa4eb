' Converts the rows of dsTemp into an outbound order file, either as packed fixed-length lines or
' as one CSV line per record, following a configuration table loaded for strFileID. ControlProc is
' the entry point: it rejects an empty table, then LP_GetConfigInfo builds the per-record settings
' in aryCol and the seven record definition objects. Next it hands off by file ID to CreateSndFile
' or CreateSndFileCSV, and drops the configuration afterwards whatever the outcome. Both writers
' walk the rows in table order, writing a file header, a slip header and option at each key
' change, detail records for every row, trailers at each break and at the end, and a file trailer.
' In the fixed form LP_WriteRecords packs consecutive records into lines of intBaseLen. The public
' fields dsTemp, strFileID, strFormat and strFileName are read but never assigned here, so the
' caller sets them before ControlProc.
Option Explicit On

Imports System.IO
Imports System.Text
Public Class ClsITOPBP022

	' ************************************************************************************************
	' *
	' * クラス  ：ClsITOPBP022
	' *
	' * 機能name：発注系 発注データフォーマット変換
	' *
	' ************************************************************************************************
	' **************************
	' * クラス内変数宣言
	' **************************
	Private ITZ99Z As ITZP.ClsITZ99Z
	Private ITOPBP099 As ClsITOPBP099
	''' <summary>
	''' Input rows. ControlProc returns False when the first table is empty, and both writers read
	''' every row of that table in its stored order, so rows of one slip or period must already be
	''' adjacent.
	''' </summary>
	Public dsTemp As DataSet		' レコードセット
	''' <summary>
	''' Set to the current time by whichever writer runs, right after the output file opens and
	''' before any record is written.
	''' </summary>
	Public datEnd As Date			' 処理終了日時
	''' <summary>
	''' Settings for one record type, collected from the config rows that share a KEY2 value. The
	''' three flag fields are compared only against the literal YES, and intRecLen is only checked
	''' for being non-zero under FIXED.
	''' </summary>
	Private Structure structRec
		Public strRecID As String	'レコード
		Public strIdent As String	'識別子
		Public strUsage As String	'使用有無
		Public strMultiRec As String	'複数対応有無
		Public strMixedRec As String	'混合可否
		Public intRecLen As Integer	'レコード長
	End Structure

	' **************************
	' * クラスのオブジェクト
	' **************************
	'定義ファイル用オブジェクト
	Private objConfFH As ITZP.ClsITZ09H			'ファイルヘッダー定義
	Private objConfDH As ITZP.ClsITZ09H			'伝票ヘッダー定義
	Private objConfHO As ITZP.ClsITZ09H			'伝票ヘッダーオプション定義
	Private objConfDM As ITZP.ClsITZ09H			'伝票明細定義
	Private objConfMO As ITZP.ClsITZ09H			'伝票明細オプション定義
	Private objConfDT As ITZP.ClsITZ09H			'伝票トレーラー定義
	Private objConfFT As ITZP.ClsITZ09H			'ファイルトレーラー定義
	' **************************
	' * クラス内プロパティ定義
	' **************************
	Public strFileID As String			'ファイルID
	''' <summary>
	''' Only the exact text FIXED turns on the length checks in LP_GetConfigInfo. The choice of
	''' writer is made by strFileID, not by this field.
	''' </summary>
	Public strFormat As String			'フォーマットタイプ（固定長FIXED)/可変長SEPARATE)
	Public strFileName As String		'出力ファイル名
	Public strReRunMode As String		'再処理モード(END,ERR,ALL)
	''' <summary>
	''' Width of one physical line in the fixed-length file. It comes from the FILE/BASELEN config
	''' row, must be non-zero under FIXED, and every fixed line written is padded to it by RPadB.
	''' </summary>
	Public intBaseLen As Integer		'基本レコード長
	'可変長ファイルの構成定義
	Private intIdtLen As Integer		'区切項目長
	''' <summary>
	''' Comes from the FILE/IDTPOS config row and must be non-zero for both formats, or the
	''' configuration load fails.
	''' </summary>
	Public intIdtPos As Integer			'区切位置
	''' <summary>
	''' Comes from FILE/IDTLINE. The writers map CRLF, CR, LF or TAB to the line terminator, and any
	''' other value gives no terminator at all.
	''' </summary>
	Public strIdtLine As String			'区切り行
	'ファイル出力用
	Private objSwriter As StreamWriter	'ストリームライター
	'項目桁数のカウントのためのコレクション
	Private aryCol As System.Collections.SortedList
	' ************************************************************************************************
	' * Method      : コンストラクタ
	' * 返り値      : なし
	' * 機能説明    : 初期処理
	' * 備考        :
	' ************************************************************************************************
	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)

		' Every config, message, log, padding and SQL call in the class goes through this object.
		ITZ99Z = paraITZ99Z
	End Sub
	' ************************************************************************************************
	' * Method      : 制御処理
	' * 返り値      : なし
	' * 機能説明    : フォーマット作成する
	' * 備考        :
	' ************************************************************************************************
	Public Function ControlProc() As Boolean
		Dim blnErr As Boolean
		' Returns True only when a writer runs to completion. An empty input, a configuration
		' error, a failed file open or a file ID outside the six handled ones leave the result at
		' its default False, and the configuration is dropped on each of these paths too.
		If dsTemp.Tables(0).Rows.Count = 0 Then
			ControlProc = False
		Else
			'設定情報の取得
			If Not LP_GetConfigInfo() Then
				ControlProc = False
			Else
				Try
					' F-prefixed IDs produce the packed fixed-length file and C-prefixed IDs the
					' CSV file. Each F/C pair reads the same row columns.
					Select Case strFileID
						Case "FJRFMT", "FHPFMT", "FSHFMT"
							blnErr = CreateSndFile()
							ControlProc = blnErr
						Case "CJRFMT", "CHPFMT", "CSHFMT"
							blnErr = CreateSndFileCSV()
							ControlProc = blnErr
					End Select
				Finally
					' A writer left open by an exception while writing is closed here.
					If Not objSwriter Is Nothing Then objSwriter.Close()
				End Try

			End If
		End If
		'後処理
		ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)		'設定情報のDrop
	End Function
	' ************************************************************************************************
	' * Method      : 設定情報の取得
	' * 返り値      : なし
	' * 機能説明    : メモリーデータセットから設定情報を取得する
	' * 備考        :
	' ************************************************************************************************
	Private Function LP_GetConfigInfo()
		Dim i As Integer
		Dim dsConfig As DataSet
		Dim strKEY2 As String
		Dim structFH As structRec
		Dim intCnt As Integer
		Dim blnRet As Boolean

		' aryCol is rebuilt on every call, so record settings from an earlier file ID never carry
		' over.
		aryCol = Nothing
		aryCol = New System.Collections.SortedList

		' Loads the configuration for strFileID. Its rows are then read from the table of the same
		' name in p_dsModConf.
		If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", strFileID) Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsITOPBP022")
			blnRet = False
			GoTo EXIT_PROC
		End If

		'設定データ取得
		dsConfig = ITZ99Z.p_ITZ09E.p_dsModConf
		' Sorting by KEY1 and then KEY2 keeps the rows of one record ID together. The grouping
		' loop below depends on this, because it closes a record whenever KEY2 changes.
		Dim drw() As DataRow = dsConfig.Tables(strFileID).Select("", "KEY1 ASC,KEY2 ASC")

		' GetUpperBound is -1 for no rows and 0 for one row, so a table with fewer than two rows
		' is rejected.
		If drw.GetUpperBound(0) <= 0 Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", "ClsITOPBP022")
			blnRet = False
			GoTo EXIT_PROC
		End If

		strKEY2 = String.Empty
		intBaseLen = 0
		intIdtPos = 0
		intIdtLen = 0
		strIdtLine = String.Empty
		'レコード構成
		structFH.strIdent = String.Empty
		structFH.strUsage = String.Empty
		structFH.strMultiRec = "NO"
		structFH.strMixedRec = "NO"
		structFH.intRecLen = 0
		structFH.strRecID = String.Empty
		intCnt = 0
		' Rows with KEY1 FILE set file-wide values. Every other row adds one KEY3 setting to the
		' record named by its KEY2, and a change of KEY2 validates and stores the record collected
		' so far. Example: rows DH/IDENT, DH/USAGE, DM/IDENT store DH when the DM row arrives and
		' leave DM pending for the check after the loop.
		For i = drw.GetLowerBound(0) To drw.GetUpperBound(0)
			If IsDBNull(drw(i).Item("KUBUN")) Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", "ClsITOPBP022")
				blnRet = False
				GoTo EXIT_PROC
			End If
			If IsDBNull(drw(i).Item("KEY1")) Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", "ClsITOPBP022")
				blnRet = False
				GoTo EXIT_PROC
			End If
			If IsDBNull(drw(i).Item("KEY2")) Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", "ClsITOPBP022")
				blnRet = False
				GoTo EXIT_PROC
			End If
			' File-level rows leave structFH and strKEY2 untouched, so they never split a record
			' being collected.
			If drw(i).Item("KEY1") = "FILE" Then
				Select Case drw(i).Item("KEY2")
					Case "BASELEN"
						' CInt throws on a null or non-numeric VALUE here, unlike RECLEN below,
						' which falls back to 0.
						intBaseLen = CInt(drw(i).Item("VALUE"))
					Case "IDTPOS"
						intIdtPos = CInt(drw(i).Item("VALUE"))
					Case "IDTLEN"
						intIdtLen = CInt(drw(i).Item("VALUE"))
					Case "IDTLINE"
						strIdtLine = CStr(drw(i).Item("VALUE"))
				End Select
			Else
				' A missing KEY3 ends the load with False and, unlike the other checks, shows no
				' message.
				If IsDBNull(drw(i).Item("KEY3")) Then
					blnRet = False
					GoTo EXIT_PROC
				End If
				' The first record row seeds the current record ID.
				If strKEY2 = String.Empty Then
					strKEY2 = CStr(drw(i).Item("KEY2"))
				End If
				If drw(i).Item("KEY2") <> strKEY2 Then
					If structFH.strUsage = String.Empty Then
						ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITOPBP022")
						blnRet = False
						GoTo EXIT_PROC
					End If
					If structFH.strUsage = "YES" Then
						'識別子チェック
						If structFH.strIdent = String.Empty Then
							ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITOPBP022")
							blnRet = False
							GoTo EXIT_PROC
						End If
						'レコード長チェック
						If strFormat = "FIXED" And structFH.intRecLen = 0 Then
							ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITOPBP022")
							blnRet = False
							GoTo EXIT_PROC
						End If

					End If
					' レコード情報登録
					aryCol.Add(structFH.strRecID, structFH)
					intCnt = intCnt + 1
					' Assigning Nothing resets the structure to its defaults. The fields then get
					' their starting values, with both flags back to NO.
					structFH = Nothing
					structFH.strIdent = String.Empty
					structFH.strUsage = String.Empty
					structFH.strMultiRec = "NO"
					structFH.strMixedRec = "NO"
					structFH.intRecLen = 0
					structFH.strRecID = String.Empty
					strKEY2 = CStr(drw(i).Item("KEY2"))
				End If
				structFH.strRecID = CStr(drw(i).Item("KEY2"))
				Select Case drw(i).Item("KEY3")
					Case "IDENT"
						If IsDBNull(drw(i).Item("VALUE")) Then
							structFH.strIdent = String.Empty
						Else
							structFH.strIdent = CStr(drw(i).Item("VALUE"))
						End If
					Case "USAGE"
						If IsDBNull(drw(i).Item("VALUE")) Then
							structFH.strUsage = String.Empty
						Else
							structFH.strUsage = CStr(drw(i).Item("VALUE"))
						End If
					Case "MULTIREC"
						If Not IsDBNull(drw(i).Item("VALUE")) Then
							structFH.strMultiRec = CStr(drw(i).Item("VALUE"))
						End If
					Case "MIXEDREC"
						If Not IsDBNull(drw(i).Item("VALUE")) Then
							structFH.strMixedRec = CStr(drw(i).Item("VALUE"))
						End If
					Case "RECLEN"
						' A non-numeric length becomes 0; under FIXED it is then rejected.
						If Not IsNumeric(drw(i).Item("VALUE")) Then
							structFH.intRecLen = 0
						Else
							structFH.intRecLen = CInt(drw(i).Item("VALUE"))
						End If
				End Select
			End If
		Next
		'最終レコードチェック
		If structFH.strUsage = String.Empty Then
			' Also reached when the table holds only FILE rows, because structFH then never
			' received a USAGE value.
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITOPBP022")
			blnRet = False
			GoTo EXIT_PROC
		End If
		' The record still pending after the loop is validated and stored the same way as the
		' records closed inside it.
		If structFH.strUsage = "YES" Then
			'識別子チェック
			If structFH.strIdent = String.Empty Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITOPBP022")
				blnRet = False
				GoTo EXIT_PROC

			End If
			'レコード長チェック
			If strFormat = "FIXED" And structFH.intRecLen = 0 Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITOPBP022")
				blnRet = False
				GoTo EXIT_PROC

			End If

		End If
		aryCol.Add(structFH.strRecID, structFH)
		intCnt = intCnt + 1
		'必須項目が設定されていない
		' FIXED：基本レコード長
		If strFormat = "FIXED" And intBaseLen = 0 Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", "ClsITOPBP022")
			blnRet = False
			GoTo EXIT_PROC
		End If
		'  識別子位置
		If intIdtPos = 0 Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", "ClsITOPBP022")
			blnRet = False
			GoTo EXIT_PROC
		End If
		' FIXED：識別子項目長
		If strFormat = "FIXED" And intIdtLen = 0 Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", "ClsITOPBP022")
			blnRet = False
			GoTo EXIT_PROC
		End If

		'使用するファイルレコードのみ、設定照会する
		structFH = Nothing
		'必須項目の確認
		If aryCol.Count = 0 Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", "ClsITOPBP022")
			blnRet = False
			GoTo EXIT_PROC
		End If
		' Each file ID, fixed or CSV, creates all seven definitions here, because the checks
		' below and the writers call those objects whenever usage is YES.
		Select Case strFileID
			Case "FJRFMT"
				objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FJRRLFH")
				objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FJRRLDH")
				objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FJRRLHO")
				objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FJRRLDM")
				objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FJRRLMO")
				objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FJRRLDT")
				objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FJRRLFT")
			Case "FHPFMT"
				objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FHPRLFH")
				objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FHPRLDH")
				objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FHPRLHO")
				objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FHPRLDM")
				objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FHPRLMO")
				objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FHPRLDT")
				objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FHPRLFT")
			Case "FSHFMT"
				objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLFH")
				objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLDH")
				objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLHO")
				objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLDM")
				objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLMO")
				objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLDT")
				objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FSHRLFT")
			Case "CJRFMT"
				objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CJRRLFH")
				objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CJRRLDH")
				objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CJRRLHO")
				objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CJRRLDM")
				objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CJRRLMO")
				objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CJRRLDT")
				objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CJRRLFT")
			Case "CHPFMT"
				objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CHPRLFH")
				objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CHPRLDH")
				objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CHPRLHO")
				objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CHPRLDM")
				objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CHPRLMO")
				objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CHPRLDT")
				objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CHPRLFT")
			Case "CSHFMT"
				objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLFH")
				objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLDH")
				objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLHO")
				objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLDM")
				objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLMO")
				objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLDT")
				objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CSHRLFT")
		End Select

		'ファイルヘッダー情報のチェック
		structFH = DirectCast(aryCol("FH"), structRec)
		' The seven IDs FH, DH, HO, DM, MO, DT and FT are looked up here and again in the writers.
		' GetRecordInf runs only for records marked YES, and the writers convert only those, so a
		' record with usage NO is neither loaded nor written.
		If structFH.strUsage = "YES" Then
			If Not objConfFH.GetRecordInf() Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", "ClsITOPBP022")
				blnRet = False
				GoTo EXIT_PROC
			End If
		End If

		'伝票ヘッダー情報のチェック
		structFH = DirectCast(aryCol("DH"), structRec)
		If structFH.strUsage = "YES" Then
			If Not objConfDH.GetRecordInf() Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", "ClsITOPBP022")
				blnRet = False
				GoTo EXIT_PROC
			End If
		End If

		'伝票ヘッダーオプション情報のチェック
		structFH = DirectCast(aryCol("HO"), structRec)
		If structFH.strUsage = "YES" Then
			If Not objConfHO.GetRecordInf() Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", "ClsITOPBP022")
				blnRet = False
				GoTo EXIT_PROC
			End If
		End If

		'伝票明細情報のチェック
		structFH = DirectCast(aryCol("DM"), structRec)
		If structFH.strUsage = "YES" Then
			If Not objConfDM.GetRecordInf() Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", "ClsITOPBP022")
				blnRet = False
				GoTo EXIT_PROC
			End If
		End If

		'伝票明細オプション情報のチェック
		structFH = DirectCast(aryCol("MO"), structRec)
		If structFH.strUsage = "YES" Then
			If Not objConfMO.GetRecordInf() Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", "ClsITOPBP022")
				blnRet = False
				GoTo EXIT_PROC
			End If
		End If
		'伝票トレーラー情報のチェック
		structFH = DirectCast(aryCol("DT"), structRec)
		If structFH.strUsage = "YES" Then
			If Not objConfDT.GetRecordInf() Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", "ClsITOPBP022")
				blnRet = False
				GoTo EXIT_PROC
			End If
		End If

		'ファイルトレーラー情報のチェック
		structFH = DirectCast(aryCol("FT"), structRec)
		If structFH.strUsage = "YES" Then
			If Not objConfFT.GetRecordInf() Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", "ClsITOPBP022")
				blnRet = False
				GoTo EXIT_PROC
			End If
		End If

		' True is set only after every check passes. Each GoTo EXIT_PROC above leaves it False.
		blnRet = True
EXIT_PROC:
		'エラー時は定義オブジェクトを破棄する
		If Not blnRet Then
			' On failure all seven definition objects are released, so no partly loaded set
			' remains on the instance.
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

	' ************************************************************************************************
	' * Method      : CreateSndFile
	' * 返り値      : なし
	' * 機能説明    : フォーマット作成する
	' * 備考        :
	' ************************************************************************************************
	Private Function CreateSndFile()

		' **************************
		' * ローカル変数宣言
		' **************************
		Dim i As Integer
		' Writes the fixed-length file. Each record converted by ConvData goes through
		' LP_WriteRecords, with strItem holding the text not yet written and strMixedRec the
		' MIXEDREC flag of the last record handed over. Returns False only when the output file
		' cannot be opened.
		Dim drw() As DataRow
		Dim structFH As structRec
		Dim strItem As String
		Dim strLine As String
		Dim strBefDrw As DataRow
		Dim strBef_BSTCD As String
		Dim strBef_GRPCD As String
		Dim strBef_MSECD As String
		Dim intBef_NOUDT As Integer
		Dim strBef_DENNO As String
		Dim shtBef_DENEDA As Short
		'期間
		Dim strBef_KIKANST As String
		Dim strBef_KIKANED As String
		Dim strMixedRec As String
		Dim strMseCd As String
		Dim intNouDt As Integer
		Dim strDenNo As String
		'期間From
		Dim strKikanSt As String
		Dim strKikanEd As String
		' 	データ出力ファイルの定義
		Try
			' Append is False, so an existing file with this name is overwritten. Text is encoded
			' as Shift_JIS.
			objSwriter = New StreamWriter(strFileName, False, Encoding.GetEncoding("Shift_JIS"))
		Catch objError As Exception
			Call ITZ99Z.WriteLog("ClsITOPBP022",
								  "CreateSndFile",
								  "出力ファイルパス=" & strFileName, objError.Message)
			Return False
		End Try
		' 	出力データの検索
		drw = dsTemp.Tables(0).Select()
		Dim intChainMod As Integer = ITZ99Z.p_intChainMod
		datEnd = Now

		'出力バッチファイルに書き込み時の改行コードを置き換える。
		Select Case strIdtLine
			Case "CRLF"
				objSwriter.NewLine = vbNewLine
			Case "CR"
				objSwriter.NewLine = vbCr
			Case "LF"
				objSwriter.NewLine = vbLf
			Case "TAB"
				objSwriter.NewLine = vbTab
			Case Else
				' With no terminator, WriteLine adds nothing after a line, so lines run together
				' and only their padded length separates them.
				objSwriter.NewLine = ""
		End Select

		' 項目出力
		strItem = String.Empty
		strLine = String.Empty
		' Starting with YES makes the first record take the path for a predecessor that allowed
		' mixing. It can then start a pending line instead of forcing a flush.
		strMixedRec = "YES"

		'ファイルヘッダー情報At、項目編集処理
		structFH = DirectCast(aryCol("FH"), structRec)
		If structFH.strUsage = "YES" Then
			' The file header is built from the first row. ControlProc has already rejected an
			' empty table, so drw(0) exists.
			objConfFH.ConvData(drw(0), strLine)
			strItem = LP_WriteRecords(strItem, strLine, structFH, strMixedRec)
			' After each record the flag becomes that record's own MIXEDREC, which LP_WriteRecords
			' checks on the next call.
			strMixedRec = structFH.strMixedRec
		End If

		strBefDrw = Nothing
		' The previous-key values start as empty text or 0. The first row therefore counts as a
		' new slip unless its own keys equal exactly those values; for FSHFMT the period start and
		' end begin as the text 0.
		strBef_BSTCD = String.Empty
		strBef_GRPCD = String.Empty
		strBef_MSECD = String.Empty
		intBef_NOUDT = 0
		strBef_DENNO = String.Empty
		shtBef_DENEDA = 0
		strBef_KIKANST = CStr(0)
		strBef_KIKANED = CStr(0)

		' Per row: a key change writes the previous row's trailer, then the new header and header
		' option, then this row's detail and detail option. Example for FJRFMT rows keyed S1/5/D1,
		' S1/5/D1, S1/5/D2: DH HO DM MO DM MO, then DT from row two, then DH HO DM MO for row
		' three, and after the loop DT and FT from row three.
		For i = drw.GetLowerBound(0) To drw.GetUpperBound(0)
			Select Case strFileID
				Case "FJRFMT"
					strMseCd = CStr(drw(i).Item("JRH_MSE_CD"))
					intNouDt = CInt(drw(i).Item("JRH_NOU_DT"))
					strDenNo = CStr(drw(i).Item("JRH_DEN_NO"))
				Case "FHPFMT"
					strMseCd = CStr(drw(i).Item("HPH_MSE_CD"))
					intNouDt = CInt(drw(i).Item("HPH_HEN_DT"))
					strDenNo = CStr(drw(i).Item("HPH_DEN_NO"))
				Case "FSHFMT"
					' CStr(CInt()) normalises the period values before comparison, so a stored
					' 0010 and 10 both become 10.
					strKikanSt = CStr(CInt(drw(i).Item("SHH_KIKAN_ST")))
					strKikanEd = CStr(CInt(drw(i).Item("SHH_KIKAN_ED")))
			End Select


			' A new slip starts when the shop code, the date value or the slip number differs from
			' the previous row.
			If strFileID = "FJRFMT" Or strFileID = "FHPFMT" Then
				If Not (strBef_MSECD = strMseCd And intBef_NOUDT = intNouDt And strBef_DENNO = strDenNo) Then
					'新しい伝票
					'伝票トレーラー情報の出力
					If Not IsNothing(strBefDrw) Then
						structFH = DirectCast(aryCol("DT"), structRec)
						If structFH.strUsage = "YES" Then
							objConfDT.ConvData(strBefDrw, strLine)
							strItem = LP_WriteRecords(strItem, strLine, structFH, strMixedRec)
							strMixedRec = structFH.strMixedRec
						End If
					End If
					'伝票ヘッダー情報の出力
					structFH = DirectCast(aryCol("DH"), structRec)
					If structFH.strUsage = "YES" Then
						objConfDH.ConvData(drw(i), strLine)
						strItem = LP_WriteRecords(strItem, strLine, structFH, strMixedRec)
						strMixedRec = structFH.strMixedRec
					End If
					'伝票ヘッダーオプション情報
					structFH = DirectCast(aryCol("HO"), structRec)
					If structFH.strUsage = "YES" Then
						objConfHO.ConvData(drw(i), strLine)
						strItem = LP_WriteRecords(strItem, strLine, structFH, strMixedRec)
						strMixedRec = structFH.strMixedRec
					End If

				End If
			ElseIf strFileID = "FSHFMT" Then
				' FSHFMT groups rows by period instead of by slip. A change in either the start
				' value or the end value opens a new group.
				If Not (strBef_KIKANST = strKikanSt And strBef_KIKANED = strKikanEd) Then
					'新しい期間
					'伝票トレーラー情報の出力
					If Not IsNothing(strBefDrw) Then
						structFH = DirectCast(aryCol("DT"), structRec)
						If structFH.strUsage = "YES" Then
							objConfDT.ConvData(strBefDrw, strLine)
							strItem = LP_WriteRecords(strItem, strLine, structFH, strMixedRec)
							strMixedRec = structFH.strMixedRec
						End If
					End If
					'伝票ヘッダー情報の出力
					structFH = DirectCast(aryCol("DH"), structRec)
					If structFH.strUsage = "YES" Then
						objConfDH.ConvData(drw(i), strLine)
						strItem = LP_WriteRecords(strItem, strLine, structFH, strMixedRec)
						strMixedRec = structFH.strMixedRec
					End If
					structFH = DirectCast(aryCol("HO"), structRec)
					If structFH.strUsage = "YES" Then
						objConfHO.ConvData(drw(i), strLine)
						strItem = LP_WriteRecords(strItem, strLine, structFH, strMixedRec)
						strMixedRec = structFH.strMixedRec
					End If
				End If
			End If

			'伝票明細情報の出力
			structFH = DirectCast(aryCol("DM"), structRec)
			If structFH.strUsage = "YES" Then
				objConfDM.ConvData(drw(i), strLine)
				strItem = LP_WriteRecords(strItem, strLine, structFH, strMixedRec)
				strMixedRec = structFH.strMixedRec
			End If

			'伝票明細オプション情報の出力
			structFH = DirectCast(aryCol("MO"), structRec)
			If structFH.strUsage = "YES" Then
				objConfMO.ConvData(drw(i), strLine)
				strItem = LP_WriteRecords(strItem, strLine, structFH, strMixedRec)
				strMixedRec = structFH.strMixedRec
			End If

			'伝票トレーラー情報Keyの編集
			Select Case strFileID
				' The keys are saved after the detail records are written, so the next row is
				' compared with this one.
				Case "FJRFMT"
					strBef_MSECD = CStr(drw(i).Item("JRH_MSE_CD"))
					intBef_NOUDT = CInt(drw(i).Item("JRH_NOU_DT"))
					strBef_DENNO = CStr(drw(i).Item("JRH_DEN_NO"))
				Case "FHPFMT"
					strBef_MSECD = CStr(drw(i).Item("HPH_MSE_CD"))
					intBef_NOUDT = CInt(drw(i).Item("HPH_HEN_DT"))
					strBef_DENNO = CStr(drw(i).Item("HPH_DEN_NO"))
				Case "FSHFMT"
					strBef_KIKANST = CStr(CInt(drw(i).Item("SHH_KIKAN_ST")))
					strBef_KIKANED = CStr(CInt(drw(i).Item("SHH_KIKAN_ED")))
			End Select

			' Kept so that the trailer written at the next break uses the last row of the group
			' just finished.
			strBefDrw = drw(i)

		Next

		'データは必ず存在する
		structFH = DirectCast(aryCol("DT"), structRec)
		' The closing slip trailer and the file trailer both come from the last row, which exists
		' because the table is non-empty.
		If structFH.strUsage = "YES" Then
			objConfDT.ConvData(drw(drw.GetUpperBound(0)), strLine)
			strItem = LP_WriteRecords(strItem, strLine, structFH, strMixedRec)
			strMixedRec = structFH.strMixedRec
		End If

		'ファイルトレーラー情報の出力
		structFH = DirectCast(aryCol("FT"), structRec)
		If structFH.strUsage = "YES" Then
			objConfFT.ConvData(drw(drw.GetUpperBound(0)), strLine)
			strItem = LP_WriteRecords(strItem, strLine, structFH, strMixedRec)
			strMixedRec = structFH.strMixedRec
		End If

		' 	項目出力
		If Not Trim(strItem) = String.Empty Then
			' Text still pending after the file trailer is padded to the base length and written
			' as the last line. Pending text that is blank after trimming is dropped.
			strItem = ITZ99Z.p_ITZ09A.RPadB(strItem, intBaseLen)
			objSwriter.WriteLine(strItem)
		End If
		' ControlProc's Finally closes the writer again, and a second Close on a StreamWriter has
		' no further effect.
		objSwriter.Close()
		Return True

	End Function
	' ************************************************************************************************
	' * Method      : CreateSndFileCSV
	' * 返り値      : なし
	' * 機能説明    : フォーマット作成する
	' * 備考        :
	' ************************************************************************************************
	Private Function CreateSndFileCSV()

		' **************************
		' * ローカル変数宣言
		' **************************
		Dim i As Integer
		' Writes the CSV form. It uses the same grouping and record order as CreateSndFile, but
		' each record from ConvDataCSV is written at once as its own line, with no packing or
		' padding.
		Dim drw() As DataRow
		Dim strLine As String
		Dim strBefDrw As DataRow
		Dim strBef_BSTCD As String
		Dim strBef_GRPCD As String
		Dim strBef_MSECD As String
		Dim intBef_NOUDT As Integer
		Dim strBef_DENNO As String
		'期間FROM
		Dim strBef_KIKANST As String
		Dim strBef_KIKANED As String
		Dim strMseCd As String
		Dim intNouDt As Integer
		Dim strDenNo As String
		'期間FROM
		Dim strKikanSt As String
		Dim strKikanEd As String

		' 	データ出力ファイルの定義
		Try
			' As in the fixed writer, the file is overwritten and encoded as Shift_JIS. An open
			' failure is logged and returns False before anything is written.
			objSwriter = New System.IO.StreamWriter(strFileName, False, Encoding.GetEncoding("Shift_JIS"))
		Catch objError As Exception
			Call ITZ99Z.WriteLog("ClsITOPBP022",
								  "CreateSndFile",
								  "出力ファイルパス=" & strFileName, objError.Message)
			Return False
		End Try
		' 	出力データの検索
		drw = dsTemp.Tables(0).Select()
		datEnd = Now
		'出力バッチファイルに書き込み時の改行コードを置き換える
		Select Case strIdtLine
			Case "CRLF"
				objSwriter.NewLine = vbNewLine
			Case "CR"
				objSwriter.NewLine = vbCr
			Case "LF"
				objSwriter.NewLine = vbLf
			Case "TAB"
				objSwriter.NewLine = vbTab
			Case Else
				' With no terminator, the CSV records follow each other with nothing between them.
				objSwriter.NewLine = ""
		End Select
		strLine = String.Empty
		'ファイルヘッダー情報At、項目編集処理
		If DirectCast(aryCol("FH"), structRec).strUsage = "YES" Then
			' The file header comes from the first row, which exists because ControlProc rejects
			' an empty table.
			objConfFH.ConvDataCSV(drw(0), strLine)
			objSwriter.WriteLine(strLine)
		End If

		strBefDrw = Nothing
		strBef_BSTCD = String.Empty
		strBef_GRPCD = String.Empty
		strBef_MSECD = String.Empty
		intBef_NOUDT = 0
		strBef_DENNO = String.Empty
		strBef_KIKANST = CStr(0)
		strBef_KIKANST = CStr(0)

		For i = drw.GetLowerBound(0) To drw.GetUpperBound(0)
			Select Case strFileID
				Case "CJRFMT"
					strMseCd = CStr(drw(i).Item("JRH_MSE_CD"))
					intNouDt = CInt(drw(i).Item("JRH_NOU_DT"))
					strDenNo = CStr(drw(i).Item("JRH_DEN_NO"))
				Case "CHPFMT"
					strMseCd = CStr(drw(i).Item("HPH_MSE_CD"))
					intNouDt = CInt(drw(i).Item("HPH_HEN_DT"))
					strDenNo = CStr(drw(i).Item("HPH_DEN_NO"))
				Case "CSHFMT"
					strKikanSt = CStr(CInt(drw(i).Item("SHH_KIKAN_ST")))
					strKikanEd = CStr(CInt(drw(i).Item("SHH_KIKAN_ED")))
			End Select

			'ヘッダー項目の出力
			If strFileID = "CJRFMT" Or strFileID = "CHPFMT" Then
				' The slip key is the same shop code, date value and slip number as in the fixed
				' writer.
				If Not (strBef_MSECD = strMseCd And intBef_NOUDT = intNouDt And strBef_DENNO = strDenNo) Then
					'新しい伝票
					'伝票トレーラー情報の出力
					If Not IsNothing(strBefDrw) Then
						If DirectCast(aryCol("DT"), structRec).strUsage = "YES" Then
							objConfDT.ConvDataCSV(strBefDrw, strLine)
							objSwriter.WriteLine(strLine)
						End If
					End If
					'伝票ヘッダー情報の出力
					If DirectCast(aryCol("DH"), structRec).strUsage = "YES" Then
						objConfDH.ConvDataCSV(drw(i), strLine)
						objSwriter.WriteLine(strLine)
					End If
					'伝票ヘッダーオプション情報
					If DirectCast(aryCol("HO"), structRec).strUsage = "YES" Then
						objConfHO.ConvDataCSV(drw(i), strLine)
						objSwriter.WriteLine(strLine)
					End If
				End If
			ElseIf strFileID = "CSHFMT" Then
				' On the first row the stored end value is still Nothing, which VB compares as an
				' empty string. It differs from any number text, so the first period always gets
				' its header.
				If Not (strBef_KIKANST = strKikanSt And strBef_KIKANED = strKikanEd) Then
					'新しい期間
					'伝票トレーラー情報の出力
					If Not IsNothing(strBefDrw) Then
						If DirectCast(aryCol("DT"), structRec).strUsage = "YES" Then
							objConfDT.ConvDataCSV(strBefDrw, strLine)
							objSwriter.WriteLine(strLine)
						End If
					End If
					'伝票ヘッダー情報の出力
					If DirectCast(aryCol("DH"), structRec).strUsage = "YES" Then
						objConfDH.ConvDataCSV(drw(i), strLine)
						objSwriter.WriteLine(strLine)
					End If
					'伝票ヘッダーオプション情報
					If DirectCast(aryCol("HO"), structRec).strUsage = "YES" Then
						objConfHO.ConvDataCSV(drw(i), strLine)
						objSwriter.WriteLine(strLine)
					End If
				End If
			End If
			'明細情報の出力
			If DirectCast(aryCol("DM"), structRec).strUsage = "YES" Then
				objConfDM.ConvDataCSV(drw(i), strLine)
				objSwriter.WriteLine(strLine)
			End If

			'伝票明細オプション情報の出力
			If DirectCast(aryCol("MO"), structRec).strUsage = "YES" Then
				objConfMO.ConvDataCSV(drw(i), strLine)
				objSwriter.WriteLine(strLine)
			End If

			'伝票トレーラー情報Keyの編集
			Select Case strFileID
				Case "CJRFMT"
					strBef_MSECD = CStr(drw(i).Item("JRH_MSE_CD"))
					intBef_NOUDT = CInt(drw(i).Item("JRH_NOU_DT"))
					strBef_DENNO = CStr(drw(i).Item("JRH_DEN_NO"))
				Case "CHPFMT"
					strBef_MSECD = CStr(drw(i).Item("HPH_MSE_CD"))
					intBef_NOUDT = CInt(drw(i).Item("HPH_HEN_DT"))
					strBef_DENNO = CStr(drw(i).Item("HPH_DEN_NO"))
				Case "CSHFMT"
					strBef_KIKANST = CStr(CInt(drw(i).Item("SHH_KIKAN_ST")))
					strBef_KIKANED = CStr(CInt(drw(i).Item("SHH_KIKAN_ED")))
			End Select
			'前回処理を保存
			strBefDrw = drw(i)

		Next
		'最後の伝票・期間の明細のトレーラー項目の出力
		If DirectCast(aryCol("DT"), structRec).strUsage = "YES" Then
			' The closing trailer and the file trailer are built from the last row.
			objConfDT.ConvDataCSV(drw(drw.GetUpperBound(0)), strLine)
			objSwriter.WriteLine(strLine)
		End If

		If DirectCast(aryCol("FT"), structRec).strUsage = "YES" Then
			objConfFT.ConvDataCSV(drw(drw.GetUpperBound(0)), strLine)
			objSwriter.WriteLine(strLine)
		End If


		objSwriter.Close()
		Return True

	End Function

	''' <summary>
	''' Packs one converted record into the fixed-length output and returns the text still pending.
	''' strOld is the pending text, strNew the record, paraStruct the record's settings and
	''' strOldMixed the MIXEDREC flag of the record before it. Lengths are measured with LenB, and
	''' each written line is padded by RPadB to intBaseLen.
	''' </summary>
	Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
		Dim lngLen As Integer
		Dim strWork As String
		' A record that allows mixing joins the pending text only if the previous record allowed
		' mixing too. After a non-mixing record, anything pending is flushed and the new record
		' starts a fresh pending line without any length check.
		If paraStruct.strMixedRec = "YES" Then
			If strOldMixed = "NO" Then
				'混合不許可から許可になった。
				'必ず書き込む
				If Not strOld = String.Empty Then
					strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
					objSwriter.WriteLine(strOld)
					strOld = String.Empty
				End If
				strOld = strOld & strNew
				strWork = strOld
			Else
				' Example with intBaseLen 100 and 40-long records: pending becomes 40, then 80. A
				' third record makes 120, so the 80 are written padded and the third becomes
				' pending. With 50-long records the second reaches exactly 100, and both go out as
				' one line, leaving nothing pending.
				lngLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
				' Over the base length, the pending text is padded and written on its own, and the
				' new record is returned as the pending text.
				If lngLen > intBaseLen Then
					' With nothing pending, a record of the base length or longer is written alone
					' whether or not MULTIREC is YES. The CHECK_MULTI route ends the same way and
					' returns empty text.
					If strOld = String.Empty Then
						'一番目の処理
						If paraStruct.strMultiRec = "YES" Then
							'多数レコード許容するため、さらにもう一度判定
							GoTo CHECK_MULTI
						End If
						objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
					Else
						'基本レコード長を超える場合は新しいレコードを作る
						strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
						objSwriter.WriteLine(strOld)
						strOld = strNew
					End If
					strWork = strOld
				Else
					' Hitting the base length exactly writes the joined line at once instead of
					' waiting for the next record.
					If lngLen = intBaseLen Then
						If strOld = String.Empty Then
							'一番目の処理
							If paraStruct.strMultiRec = "YES" Then
								'多数レコード許容するため、さらにもう一度判定
								GoTo CHECK_MULTI
							End If
							objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
						Else
							strOld = strOld & strNew
							'基本レコードの場合は新しいレコードを作る
							strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
							objSwriter.WriteLine(strOld)
							strOld = String.Empty
						End If
					Else
						strOld = strOld & strNew
					End If
					strWork = strOld
				End If
			End If
		Else
			' A non-mixing record with MULTIREC YES is still appended to the pending text under
			' the same length rules as a mixing one. A record with MULTIREC NO always flushes what
			' is pending and is then written alone on its own padded line, leaving nothing
			' pending.
			If paraStruct.strMultiRec = "YES" Then
CHECK_MULTI:
				' With empty pending text, a record of the base length or over it is written alone.
				lngLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
				'今回のレコードは混合不許可であるため、
				'現在のパターンでは多数である場合のみ処理
				If lngLen > intBaseLen Then
					'基本レコードの長さを超える
					If strOld = String.Empty Then
						objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
						GoTo NOTHING2
					End If
					strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
					objSwriter.WriteLine(strOld)
					strOld = strNew
					strWork = strOld
				Else
					If lngLen = intBaseLen Then
						'基本レコードの長さに達している
						If strOld = String.Empty Then
							objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
							GoTo NOTHING2
						End If
						strOld = strOld & strNew
						strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
						objSwriter.WriteLine(strOld)
						strOld = String.Empty
						strWork = strOld
					Else
						strOld = strOld & strNew
						strWork = strOld
					End If
				End If
			Else
				If Not strOld = String.Empty Then
					strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
					objSwriter.WriteLine(strOld)
					strOld = String.Empty
				End If
				strOld = strOld & strNew
				strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
				objSwriter.WriteLine(strOld)
				strOld = String.Empty
			End If
' Both the non-mixing paths and the jumps into CHECK_MULTI from the mixing branch end here and
' return strOld as the pending text.
NOTHING2:
			strWork = strOld
		End If
		LP_WriteRecords = strWork

	End Function
	' ************************************************************************************************
	' * Method      : ステータスの更新処理
	' * 返り値      :
	' * 機能説明    : 入荷伝票(DNH)のステータスを更新する
	' * 備考        :
	' ************************************************************************************************
	Private Function UpdateStatus() As Boolean
		' **************************
		' * ローカル変数宣言
		' **************************
		Dim i As Integer
		' Walks the rows in table order. Each row whose key differs from the previous row's
		' (DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA) issues one
		' UPDATE on ITTDNH that sets DNH_SHS_DT and DNH_UPD_DT and sets DNH_UPD_KBN to 2.
		' Consecutive rows of one slip give a single update, and a slip that appears again later
		' is updated again.
		Dim strSQL As String
		Dim drw() As DataRow
		Dim strTelBSTCD As String
		Dim strTelGRPCD As String
		Dim strTelMSECD As String
		Dim intTel_NOUDT As Integer
		Dim strTelDENNO As String
		Dim shtTelDENEDA As Short
		Dim strShsDt As String
		Dim strBefDrw As DataRow
		If Not Format(Date.Now, "yyyy").Length >= 4 Then
			strShsDt = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
		Else
			' One timestamp is taken per call, so every row updated in this run gets the same
			' value in both date columns.
			strShsDt = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
		End If

		drw = dsTemp.Tables(0).Select()
		strTelBSTCD = String.Empty
		strTelGRPCD = String.Empty
		strTelMSECD = String.Empty
		intTel_NOUDT = 0
		strTelDENNO = String.Empty
		shtTelDENEDA = 0
		For i = drw.GetLowerBound(0) To drw.GetUpperBound(0)
			' CInt and CShort throw on a null or non-numeric DNH_NOU_DT or DNH_DEN_EDA, which ends
			' the loop part-way with earlier UPDATE statements already sent.
			If strTelBSTCD <> drw(i).Item("DNH_BST_CD") Or
					strTelGRPCD <> drw(i).Item("DNH_GRP_CD") Or
					strTelMSECD <> drw(i).Item("DNH_MSE_CD") Or
					intTel_NOUDT <> CInt(drw(i).Item("DNH_NOU_DT")) Or
					strTelDENNO <> drw(i).Item("DNH_DEN_NO") Or
					shtTelDENEDA <> CShort(drw(i).Item("DNH_DEN_EDA")) Then
				strSQL = ""
				strSQL = strSQL & "UPDATE ITTDNH SET " & vbNewLine
				strSQL = strSQL & " DNH_SHS_DT = '" & strShsDt & "'," & vbNewLine
				strSQL = strSQL & " DNH_UPD_DT = '" & strShsDt & "'," & vbNewLine
				strSQL = strSQL & " DNH_UPD_KBN = 2 " & vbNewLine

				' Text values are quoted, with embedded single quotes doubled. The company and
				' vendor codes come from ITZ99Z rather than from the row, and the numeric key
				' parts go in unquoted.
				strSQL = strSQL & "WHERE DNH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
				strSQL = strSQL & "  AND DNH_BST_CD  = '" & Replace(drw(i).Item("DNH_BST_CD").ToString(), "'", "''") & "'" & vbNewLine
				strSQL = strSQL & "  AND DNH_GRP_CD  = '" & Replace(drw(i).Item("DNH_GRP_CD").ToString(), "'", "''") & "'" & vbNewLine
				strSQL = strSQL & "  AND DNH_MSE_CD  = '" & Replace(drw(i).Item("DNH_MSE_CD").ToString(), "'", "''") & "'" & vbNewLine
				strSQL = strSQL & "  AND DNH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
				strSQL = strSQL & "  AND DNH_NOU_DT  =  " & CInt(drw(i).Item("DNH_NOU_DT")) & "" & vbNewLine
				strSQL = strSQL & "  AND DNH_DEN_NO  = '" & Replace(drw(i).Item("DNH_DEN_NO").ToString(), "'", "''") & "'" & vbNewLine
				strSQL = strSQL & "  AND DNH_DEN_EDA =  " & CShort(drw(i).Item("DNH_DEN_EDA")) & "" & vbNewLine
				ITZ99Z.p_ITZ09D.Execute(strSQL)
			End If
			strTelBSTCD = CStr(drw(i).Item("DNH_BST_CD"))
			strTelGRPCD = CStr(drw(i).Item("DNH_GRP_CD"))
			strTelMSECD = CStr(drw(i).Item("DNH_MSE_CD"))
			intTel_NOUDT = CInt(drw(i).Item("DNH_NOU_DT"))
			strTelDENNO = CStr(drw(i).Item("DNH_DEN_NO"))
			shtTelDENEDA = CShort(drw(i).Item("DNH_DEN_EDA"))
			strBefDrw = drw(i)
		Next
		' Returns True once every row has been visited.
		Return True

	End Function

End Class

' Imports a Shift_JIS shipment-result file line by line into work tables of a DataSet. It then
' writes those tables to the database in one transaction and prints a proof list when the data
' check fails. ImportData drives the run: it loads configuration, prepares dsTemp and hands an
' open reader to LPblnConvert. LPblnConvert reads each line's record identifier and routes the
' line to LPblnConvData, which picks the fixed-length or CSV converter by p_strFormat. Detail
' lines become rows through LPblnSetWork, and trailer lines are merged into already-built rows by
' LPblnUpdWork, matched on slip and file counters kept in LPblnConvert.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITBP
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class ClsPRISATRO027

	'**********************************************************************
	' 処 理 名：出荷実績（明細）データ取り込み処理クラス
	' 関 数 名：なし
	' 事    象：出荷実績データのインポート処理を実行
	' 引    数：なし
	' 返 値 　：なし
	' レシピＮＯ：IT-J-04
	' 機能 ID  ：IT-J-04 
	' 作 成 日：2001/06/06
	'
	' 修 正 日：2001/07/20
	' 修 正 日：2007/02/09
	' 修 正 日：2008/09/09
	'**********************************************************************

	Public p_strFileID As String
	''' <summary>
	''' "FIXED" makes LPblnConvert cut the identifier from a fixed position and LPblnConvData use
	''' the fixed-length converter; any other value takes the CSV path, where every line is handled
	''' as a detail line.
	''' </summary>
	Public p_strFormat As String
	Public p_strFilePath As String
	Public p_intCMHNO As Integer
	''' <summary>
	''' Set False by ImportData only when conversion produced no rows in the ITTSSH table.
	''' </summary>
	Public p_blnContainsData As Boolean
	''' <summary>
	''' Set when LPblnCheck fails; ImportData uses it after the commit to decide whether to print
	''' the proof list.
	''' </summary>
	Public p_blnContainError As Boolean
	''' <summary>
	''' Holds the constructor's run timestamp as yyyy/MM/dd HH:mm:ss text; only the two-argument
	''' constructor sets it.
	''' </summary>
	Public p_STRUpdateTime As String
	Public strTime As String
	Public dsTemp As DataSet
	''' <summary>
	''' Handed to PrepareReport as the report's data when the proof list is printed.
	''' </summary>
	Public dtTemp As DataSet
	Private datReceive As Date
	Public tempDR As DataRow

    'クラス名
	Private Const c_STRClsPRISATRO027 As String = "ClsPRISATRO027"
	Private Const c_STRFUNCCONF As String = "PRISATRO02"
	'メッセージID定義
	Private Const c_STRMSG As String = "ファイルが存在しません。ファイル名"
	Private Const c_STRMSG2 As String = "データの取込処理を中止しました。"
	Private Const c_STRMSG3 As String = "データの取り込みが完了しました。"
	Private Const c_STRMSG4 As String = "ファイル名 = "
	Private Const c_STRMSG5 As String = "不正なレコード識別区分が設定されています。"
	Private Const c_STRMSG6 As String = "レコード番号 = "
	Private Const c_STRMSG7 As String = "レコード識別 = "
	Private Const c_STRMSG8 As String = "取り込むデータはありません。"
	Private Const c_STRMSG9 As String = "データの整合性に矛盾がありました。"
	Private Const c_STRMSG10 As String = "プルーフリストを確認してください。"
	Private Const c_STRMSG11 As String = "伝票件数 = "

	Private Const c_STRMSG12 As String = "設定ファイル不備_ファイル読込失敗"
	Private Const c_STRMSG13 As String = "設定ファイル不備_登録情報なし"
	Private Const c_STRMSG14 As String = "設定ファイル不備_区分未設定"
	Private Const c_STRMSG15 As String = "設定ファイル不備_キー１未設定"
	Private Const c_STRMSG16 As String = "設定ファイル不備_キー２未設定"
	Private Const c_STRMSG17 As String = "設定ファイル不備_レコード使用有無未設定"
	Private Const c_STRMSG18 As String = "設定ファイル不備_レコード識別子未設定"
	Private Const c_STRMSG19 As String = "設定ファイル不備_レコード長未設定"
	Private Const c_STRMSG20 As String = "設定ファイル不備_基本レコード長未設定"
	Private Const c_STRMSG21 As String = "設定ファイル不備_識別子位置未設定"
	Private Const c_STRMSG22 As String = "設定ファイル不備_識別子項目長未設定"
	Private Const c_STRMSG23 As String = "設定ファイル不備_ファイル構成情報未登録"

	Private Const c_STRMSG25 As String = "ファイルヘッダ情報を構成できません"
	Private Const c_STRMSG26 As String = "伝票ヘッダ情報を構成できません"
	Private Const c_STRMSG27 As String = "伝票ヘッダオプション情報を構成できません"
	Private Const c_STRMSG28 As String = "伝票明細情報を構成できません"
	Private Const c_STRMSG29 As String = "伝票明細オプション情報を構成できません"
	Private Const c_STRMSG30 As String = "伝票トレーラ情報を構成できません"
	Private Const c_STRMSG31 As String = "ファイルトレーラ情報を構成できません"
	Private Const c_STRMSG32 As String = "トレーラーの取込で異常が発生しました"
	Private Const c_STRMSG33 As String = "受注データがありません。"

    'Upd 2014/06/16 消費税対応 ----------START-----------
	Private Const c_STRMSG34 As String = ""
	Private Const c_STRMSG35 As String = ""
    'Upd 2014/06/16 消費税対応 -----------END------------

	'テーブル定義
	Private Const c_STRTSYFMT As String = "TSYFMT"
	Private Const c_STRTSYRLFH As String = "TSYRLFT"
	Private Const c_STRTSYRLDH As String = "TSYRLDH"
	Private Const c_STRTSYRLHO As String = "TSYRLHO"
	Private Const c_STRTSYRLDM As String = "TSYRLDM"
	Private Const c_STRTSYRLMO As String = "TSYRLMO"
	Private Const c_STRTSYRLDT As String = "TSYRLDT"
	Private Const c_STRTSYRLFT As String = "TSYRLFT"


	Public Const c_STRITTSSH As String = "ITTSSH"
	Public Const c_STRITTSSM As String = "ITTSSM"
    Public Const c_STRITTSSHM As String = "ITTSSHM"

    Public Const c_STROKSSH As String = "OKSSH"
    Public Const c_STROKSSM As String = "OKSSM"
    Public Const c_STROKSSH_UPD As String = "OKSSH_UPD"
    Public Const c_STROKSSM_UPD As String = "OKSSM_UPD"


	'ビジネスルール
	Private Const c_LNGONLINE As Long = 2 '受注区分   2:オンライン受注
	Private Const c_LNGYUKO As Long = 0 '予備区分     0:予備データ以外
	Private Const c_STRSPACE As String = ""
	Private Const c_LNGZERO As Long = 0
	Private Const c_STR2ST As String = "51"
	Private Const c_STR2ND As String = "53"
	Private Const c_STR3ST As String = "61"
	Private Const c_STR3ND As String = "63"

	'インスタンス生成
	Private ITZ99Z As ClsITZ99Z
	Private PRISATRO099 As ClsPRISATRO099
    Private intBaseLen As Integer
	Private intIdtPos As Integer
	Private intIdtLen As Integer
	Private strIdtLine As String

	'ITZ09Hクラス
	Private objConfFH As ITZP.ClsITZ09H
	Private objConfDH As ITZP.ClsITZ09H
	Private objConfHO As ITZP.ClsITZ09H
	Private objConfDM As ITZP.ClsITZ09H
	Private objConfMO As ITZP.ClsITZ09H
	Private objConfDT As ITZP.ClsITZ09H
	Private objConfFT As ITZP.ClsITZ09H

	'構造体要素をコレクション化
	Private aryCol As SortedList

	'プルーフリスト用
	Private dsProof As DataSet
	'ピッキングリスト用
	Private dsPicking As DataSet

    '売上伝票用
	Private dsDenpyo As DataSet

    ' 2008.09.09 add start
    Public strReportPath As String
    Private strReportID As String = "RPTITC032"
    Public strSchemaPath As String

    ''' <summary>
    ''' Receives the PrintReport result; ImportData resets it to True, so it stays True on runs that
    ''' print nothing.
    ''' </summary>
    Public blnPrinted As Boolean = True
    ' 2008.09.09 add end

	Private dblNGK As Double = 0 '金額
	Private strJYO As String = String.Empty  '条件
	Private blnOK As Boolean = True
	Private lngCnt As Long = 0
	Private dblSNG As Double = 0
    ''' <summary>
    ''' Counts detail lines since the last slip header; a non-zero value at the next header means a
    ''' new slip begins and the slip number advances.
    ''' </summary>
    Private mHantei As Long

    'add 2007.02.08 掛け率誤差対応 Start
    Private intTCY_DT As Integer
    Private intSJU_DT As Integer
    'add 2007.02.08 掛け率誤差対応 End

    ''' <remarks>コンストラクタ</remarks>
    Public Sub New()
		' This constructor leaves p_STRUpdateTime and strTime unset; only the two-argument
		' constructor fills them.
		MyBase.New()
		ITZ99Z = New ClsITZ99Z
		PRISATRO099 = New ClsPRISATRO099
	End Sub

	'**********************************************************************
	' 機能: コンストラクタ
	' 引数: ClsITZ99Z
	' 戻値: なし
	' 機能説明:
	'
	' 備考: 
	'
	' 
	'**********************************************************************

	Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099)
        MyBase.New()
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099
		'システム日付の文字列化
        p_STRUpdateTime = Date.Now.ToString
		If Format(CType(p_STRUpdateTime, Date), "yyyy").Length < 4 Then
			strTime = ITZ99Z.p_ITZ09B.GetSeireki(Format(CType(p_STRUpdateTime, Date), "yyyyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
			strTime = strTime & " " & Format(CType(p_STRUpdateTime, Date), "HH:mm:ss")
			' The slices take characters 1-4, 5-6 and 7-8 as year, month and day, then from
			' position 9 the space and HH:mm:ss, giving the same yyyy/MM/dd HH:mm:ss shape as the
			' Else branch.
			strTime = Mid(strTime, 1, 4) & "/" & Mid(strTime, 5, 2) & "/" & Mid(strTime, 7, 2) & Mid(strTime, 9, 11)
		Else
			strTime = Format(CType(p_STRUpdateTime, Date), "yyyy/MM/dd HH:mm:ss")
		End If
        p_STRUpdateTime = strTime
	End Sub

	'**********************************************************************
	' 機能: 単体テスト用プロシージャ
	' 引数: なし
	' 機能説明:
	'
	' 備考: 
	'
	' 
	'**********************************************************************

	Private Sub LPsubSetDebugInfo()
		'デバッグ用請求元ID情報を設定する
		ITZ99Z.p_strChainCD = "4902220000005"
		ITZ99Z.p_strVenderCD = "999999"
	End Sub

	'**********************************************************************
	' 機能: データ取り込み主処理
	' 引数: なし
	' 戻値: Boolean
	' 機能説明:
	'
	' 備考: 
	' 機能 ID： IT-J-04-01
	' 
	'**********************************************************************

	Public Function ImportData() As Boolean
        ' 2008.09.09 add start
        Dim strYOUHI As String = ""
        ' Reset per run, so a False result from an earlier print does not carry over.
        blnPrinted = True
        ' 2008.09.09 add end

		'構成定義ファイル、ファイル構成情報を取得する
		If Not LPblnGetConfigInfo() Then
			ImportData = False
			Exit Function
		End If

		'データ管理テーブルを初期化する
		If Not LPblnInitDS(dsTemp) Then
			ImportData = False
			Exit Function
		End If

		'ファイルオープン
		Dim rd As IO.StreamReader
		Try
			' Fixed-length positions are counted on strings decoded from Shift_JIS; a missing or
			' unreadable file is reported and the import stops before any conversion.
			rd = New IO.StreamReader(p_strFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
		Catch excpt As Exception
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG & p_strFilePath, c_STRClsPRISATRO027)
			ITZ99Z.WriteLog(c_STRClsPRISATRO027, "ImportData", excpt.Message, c_STRMSG4 & p_strFilePath & "'")
			ImportData = False
			Exit Function
		End Try

		'データ収集、データベース登録処理
		Dim blnConvert As Boolean
		Try
			' The Finally closes the reader even when LPblnConvert throws, and the exception still
			' propagates to the caller.
			blnConvert = LPblnConvert(rd, dsTemp)
		Finally
			rd.Close()
		End Try

		If Not blnConvert Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsPRISATRO027)
			ImportData = False
			Exit Function
		End If

		p_blnContainsData = True

		' Only the header table is tested; a file with no slip rows is treated as empty regardless
		' of other tables.
		If dsTemp.Tables(c_STRITTSSH).Rows.Count = 0 Then
			p_blnContainsData = False
			ITZ99Z.p_ITZ09C.ShowMsgBox(93, c_STRMSG8, c_STRClsPRISATRO027)
			ImportData = False
			Exit Function
		End If

        ' A failed check only sets the flag and shows a message; the import still proceeds to the
        ' database steps, and the flag later triggers the proof-list print.
        p_blnContainError = False

        '画面入力情報のチェック
        If Not LPblnCheck(dsTemp) Then
            p_blnContainError = True
            Dim strMsg As String = ""
            'Upd 2013/06/18 [01][07]対応
            strMsg = strMsg & c_STRMSG9
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMsg, c_STRClsPRISATRO027)
        End If

        'Add 2015/01/14 値引き対応---START
        'トランザクション開始
        ITZ99Z.p_ITZ09D.BeginTrans()
        'データベース登録処理（伝票ヘッダーテーブル）
        If Not LPblnUpdateDB_01(dsTemp) Then
            ' Each of the four write steps rolls back the shared transaction on failure, so the
            ' four tables are committed together or not at all.
            ITZ99Z.p_ITZ09D.RollbackTrans()
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsPRISATRO027)
            ImportData = False
            Exit Function
        End If

        'データベース登録処理（伝票ヘッダー（処理区分別）テーブル）
        If Not LPblnUpdateDB_02(dsTemp) Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsPRISATRO027)
            ImportData = False
            Exit Function
        End If
        'データベース登録処理（売上伝票テーブル）
        If Not LPblnInsertDB(dsTemp) Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsPRISATRO027)
            ImportData = False
            Exit Function
        End If

        'データベース登録処理（売上伝票（処理区分別）テーブル）
        If Not LPblnUpdateDB_03(dsTemp) Then
            ITZ99Z.p_ITZ09D.RollbackTrans()
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsPRISATRO027)
            ImportData = False
            Exit Function
        End If

        'ともに成功する
        ITZ99Z.p_ITZ09D.CommitTrans()
        'Add 2015/01/14 値引き対応-----END

		'追加データセット内容を成功データセットへ
		Dim dr As DataRow
		' Rows added by this run are merged into the success tables only after the commit, so the
		' slip count shown next covers existing and new rows.
		For Each dr In dsTemp.Tables(c_STROKSSH_UPD).Rows
			dsTemp.Tables(c_STROKSSH).ImportRow(dr)
		Next

		For Each dr In dsTemp.Tables(c_STROKSSM_UPD).Rows
			dsTemp.Tables(c_STROKSSM).ImportRow(dr)
		Next

		'完了メッセージ
		Dim strMsg2 As String
		strMsg2 = c_STRMSG3 & vbNewLine
		strMsg2 = strMsg2 & c_STRMSG11 & dsTemp.Tables(c_STROKSSH).Rows.Count

		ITZ99Z.p_ITZ09C.ShowMsgBox(93, strMsg2, c_STRClsPRISATRO027)

        ' 2008.09.09 add start

        If p_blnContainError = True Then
            '印刷処理

            'スキーマ定義ファイルの取得
            strSchemaPath = String.Empty
            Dim dr2 As DataRow()
            ' When GetConfInfo returns True, dr2(0) is read directly, so at least one matching
            ' configuration row is required.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr2) Then
                If Not (IsDBNull(dr2(0).Item("VALUE"))) Then
                    strYOUHI = dr2(0).Item("VALUE")
                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strYOUHI)
                End If
            End If
            ' Returning False here happens after the commit, so the imported data stays in the
            ' database even though no proof list is printed.
            If strSchemaPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "")
                ImportData = False
                Exit Function
            End If

            'プルーフリスト作成処理
            If Not LPblnCreateDS(dsTemp.Tables(c_STRITTSSH), dsTemp.Tables(c_STRITTSSM)) Then
                ' A failure building the proof-list data also returns False after the commit.
                ImportData = False
                Exit Function
            End If

            'レポートパスを取得

            strReportPath = String.Empty
            Dim dr1 As DataRow()
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr1) Then
                If Not (IsDBNull(dr1(0).Item("VALUE"))) Then
                    strYOUHI = dr1(0).Item("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strYOUHI)
                End If
            End If
            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, "")
                ' Exit Function without assigning a value returns False, the Boolean default, with
                ' the data already committed.
                Exit Function
            End If
            Dim objRPT As New ClsITZ014(ITZ99Z)

            ' The report is prepared from dtTemp, using the report path and ID found above.
            objRPT.PrepareReport(strReportPath, strReportID, dtTemp)

            blnPrinted = objRPT.PrintReport

            objRPT.Dispose()
            objRPT = Nothing
        End If

        ' 2008.09.09 add end

		ImportData = True

	End Function

	'**********************************************************************
	' 機能: データ変換処理
	' 引数: rd(I) StreamReader - 読込ファイル。行単位にレコード識別子を抽出判断し、
	'               レコード単位に変換
	'       ds(I/O) DataSet - 変換結果を格納するデータセット
	' 戻値: Boolean
	' 機能説明:
	'
	' 備考: 
	' 機能 ID： IT-J-04-02
	' 
	'**********************************************************************
	Private Function LPblnConvert(ByRef rd As StreamReader, ByRef ds As DataSet) As Boolean


		'全体行数用
		Dim lngrd As Long

		'データセットに登録済みの行数
		Dim lngds As Long
        Dim strLen As String
        Dim strIdent As String
		Dim strFHIdent As String
		Dim strJDC As String
		Dim strNYC As String
		Dim strTDC As String
		Dim strLIT As String
		Dim strBUI As String
		Dim strOUC As String

		'基準値を文字列
		strFHIdent = CType(aryCol.Item("FH"), structRec).strIdent
		strJDC = CType(aryCol.Item("DH"), structRec).strIdent
		strNYC = CType(aryCol.Item("HO"), structRec).strIdent
		strTDC = CType(aryCol.Item("DM"), structRec).strIdent
		strLIT = CType(aryCol.Item("MO"), structRec).strIdent
		strBUI = CType(aryCol.Item("DT"), structRec).strIdent
		strOUC = CType(aryCol.Item("FT"), structRec).strIdent

		Dim strFH As String
		Dim strDH As String
		Dim strHO As String
		Dim strDM As String
		Dim strMO As String
		Dim strDT As String
		Dim strFT As String

        '使用区分設定値
        strFH = CType(aryCol.Item("FH"), structRec).strUsage.Trim
        strDH = CType(aryCol.Item("DH"), structRec).strUsage.Trim
        strHO = CType(aryCol.Item("HO"), structRec).strUsage.Trim
        strDM = CType(aryCol.Item("DM"), structRec).strUsage.Trim
        strMO = CType(aryCol.Item("MO"), structRec).strUsage.Trim
        strDT = CType(aryCol.Item("DT"), structRec).strUsage.Trim
        strFT = CType(aryCol.Item("FT"), structRec).strUsage.Trim

		'データ抽出値
        Dim drKSH As DataRow
        Dim drKSH2 As DataRow
		Dim drKSM As DataRow

		Dim strErrMsg As String

		'新規登録のための処理回数
		Dim lngNewData As Long

		'ワーク行の作成
		drKSH = ds.Tables(c_STRITTSSHM).NewRow
		drKSH2 = ds.Tables(c_STRITTSSHM).NewRow
		drKSM = ds.Tables(c_STRITTSSHM).NewRow
		' Key columns start as empty strings and 0 so the first LPblnSetWork call sees defined
		' values even if no file header was converted.
		drKSH("SSH_SYA_CD") = String.Empty
		drKSH("SSH_BST_CD") = String.Empty
		drKSH("SSH_MSE_CD") = String.Empty
		drKSH("SSH_TRI_CD") = String.Empty
		drKSH("SSH_SEI_CD") = String.Empty
		drKSH("SSH_NOU_DT") = 0
		drKSH("SSH_DEN_NO") = String.Empty
		drKSH("SSH_REN_NO") = String.Empty

		' lngNewData numbers slips from 1 and lngds numbers files from 0; both are passed on so
		' trailers can find the rows they belong to.
		lngNewData = 1
        'UPD 未発データの件数単価不一致の対応 ---------START----
		mHantei = 0

		' Peek returns -1 at end of stream, so the loop reads until the file ends or a blank line
		' is met.
		Do While rd.Peek > -1
			strLen = rd.ReadLine
			'レシーブデーター

			If strLen = String.Empty Then
				' The first blank line ends reading and any lines after it are ignored, with the
				' result still True.
				Exit Do
			End If
			lngrd = lngrd + 1
			If p_strFormat = "FIXED" Then
				' intIdtPos is 1-based, hence the -1; a line shorter than intIdtPos-1+intIdtLen
				' makes Substring throw, and nothing here catches it.
				strIdent = strLen.Substring(intIdtPos - 1, intIdtLen)
			Else
				' In CSV mode every line takes the detail-line branch, so header, option and
				' trailer branches are never reached.
				strIdent = strTDC
			End If

			' Cases are tested in order, so if two configured identifiers were equal only the
			' first matching branch would run.
			Select Case strIdent
				Case strFHIdent	'（ファイルヘッダ情報）

                    If String.Compare(strFH, "YES", True) = 0 Then
                        'レコード分割
                        If Not LPblnConvData(strLen, objConfFH, drKSH) Then
                            LPblnConvert = False
                            Exit Function
                        End If
                        lngds = lngds + 1
                    End If

				Case strJDC			'（伝票ヘッダー情報）

					' Slip headers are converted whatever the DH usage flag says, into the same
					' work row that later detail lines fill.
					If Not LPblnConvData(strLen, objConfDH, drKSH) Then
                        LPblnConvert = False
                        Exit Function
                    End If
                    ' The counter advances only when details were read since the previous header;
                    ' for DH, DM, DM, DH, DM the first slip is 1 and the second header sees
                    ' mHantei = 2, making the second slip 2.
                    If mHantei <> 0 Then
                        lngNewData = lngNewData + 1
                    End If
					mHantei = 0
                    'UPD 未発データの件数単価不一致の対応 ---------END--------------------------

				Case strNYC			'（伝票ヘッダーオプション情報）

					If String.Compare(strHO, "YES", True) = 0 Then
						If Not LPblnConvData(strLen, objConfHO, drKSH) Then
                            LPblnConvert = False
                            Exit Function
                        End If
					End If

				Case strTDC			'（伝票明細情報）

					' Detail lines are always converted; with MO set to NO each detail becomes
					' rows at once, otherwise rows wait for the following option line.
					If Not LPblnConvData(strLen, objConfDM, drKSH) Then
                        LPblnConvert = False
                        Exit Function
                    End If
					mHantei = mHantei + 1
                    If String.Compare(strMO, "NO", True) = 0 Then
                        If Not LPblnSetWork(drKSH, ds.Tables(c_STRITTSSH), ds.Tables(c_STRITTSSM), lngNewData, lngds) Then
                            LPblnConvert = False
                            Exit Function
                        End If
                    End If

                Case strLIT			'（伝票明細オプション情報）

					' With detail options in use, the option line completes the detail in drKSH
					' and only then are the rows written.
					If String.Compare(strMO, "YES", True) = 0 Then
						If Not LPblnConvData(strLen, objConfMO, drKSH) Then
                            LPblnConvert = False
                            Exit Function
                        End If
						If Not LPblnSetWork(drKSH, ds.Tables(c_STRITTSSH), ds.Tables(c_STRITTSSM), lngNewData, lngds) Then
                            LPblnConvert = False
                            Exit Function
                        End If
                    End If

                Case strBUI			'（伝票トレーラ情報）

                    If String.Compare(strDT, "YES", True) = 0 Then
                        ' Slip trailers use drKSH2 so their values do not overwrite the header and
                        ' detail values kept in drKSH.
                        If Not LPblnConvData(strLen, objConfDT, drKSH2) Then
                            LPblnConvert = False
                            Exit Function
                        End If
                        ' Passing True matches rows by KSH_ADD_KBN, the slip number current when
                        ' this trailer is read.
                        If Not LPblnUpdWork(drKSH2, ds.Tables(c_STRITTSSH), ds.Tables(c_STRITTSSM), lngNewData, True) Then
                            LPblnConvert = False
                            Exit Function
                        End If
                    End If

                Case strOUC			'（ファイルトレーラ情報）

                    If String.Compare(strFT, "YES", True) = 0 Then
                        ' File trailers use drKSM, yet another buffer, leaving the header and
                        ' slip-trailer buffers intact.
                        If Not LPblnConvData(strLen, objConfFT, drKSM) Then
                            LPblnConvert = False
                            Exit Function
                        End If
                        ' The match uses lngds as it stood while this file's details were read.
                        If Not LPblnUpdWork(drKSM, ds.Tables(c_STRITTSSH), ds.Tables(c_STRITTSSM), lngds, False) Then
                            LPblnConvert = False
                            Exit Function
                        End If
                        ' Without file headers the counter moves after the trailer, so the first
                        ' file's rows and trailer both use 0 and the next file uses 1; with file
                        ' headers in use, each header raises it first instead.
                        If String.Compare(strFH, "NO", True) = 0 Then
                            lngds = lngds + 1
                        End If
                    End If

				Case Else '（既定外の区分が含まれていた場合）

					' The message gives the 1-based line count and the identifier read, then
					' conversion stops with False.
					strErrMsg = c_STRMSG5 & vbNewLine
					strErrMsg = strErrMsg & c_STRMSG6 & lngrd.ToString & vbNewLine
					strErrMsg = strErrMsg & c_STRMSG7 & strIdent
					ITZ99Z.p_ITZ09C.ShowMsgBox(91, strErrMsg, c_STRClsPRISATRO027)

                    LPblnConvert = False
                    Exit Function
            End Select

		Loop

		LPblnConvert = True

	End Function

	'**********************************************************************
	' 機能: レコード内容をオブジェクトに設定変換主処理
	' 引数: Rec(I) String - レコード変換対象行
	'       ITZ09H -  ○ITZ09Hクラスのインスタンス
	'       dr(I/O) -  変換結果を格納する行
	' 戻値: Boolean
	' 機能説明:
	'
	' 備考: 
	' 機能 ID： IT-J-04-03
	' 
	'**********************************************************************

	Private Function LPblnConvData(ByVal strRec As String, ByRef ITZ09H As ClsITZ09H, ByRef dr As DataRow) As Boolean

		'初期値設定

		LPblnConvData = True

		'Converting
		If p_strFormat = "FIXED" Then
			' Both branches overwrite the initial True, so the result is always the converter's
			' own.
			LPblnConvData = ITZ09H.ConvDataForShipping(strRec, dr)
		Else
			'CSV形式
			LPblnConvData = ITZ09H.ConvDataCSV(strRec, dr)
		End If

	End Function


	'**********************************************************************
	' 機能: トレーラ情報によるワーク更新処理
	' 引数: drInput(I)  -トレーラ情報のレコード
	'       dtKSH(I/O)  -出荷ヘッダワーク
	'       dtKSM(I/O)  -出荷明細ワーク
	'       lngCount(I) -処理回数
	'       blnD(I)     -True:伝票トレーラ False:ファイルトレーラ
	' 戻値: Boolean
	' 機能説明:
	'
	' 備考: 
	' 機能 ID： IT-J-04-08
	' 
	'**********************************************************************

	Private Function LPblnUpdWork(ByRef drInput As DataRow, ByRef dtKSH As DataTable, ByRef dtKSM As DataTable, ByVal lngCount As Long, ByVal blnD As Boolean) As Boolean

		Dim SelectStr As String

		'出荷ヘッダ情報の更新
		If blnD Then
			' The header filter compares KSH_ADD_KBN with an unquoted number, while every other
			' filter here compares with a quoted string.
			SelectStr = "KSH_ADD_KBN = " & lngCount.ToString
		Else
			SelectStr = "KSH_UPD_KBN = '" & lngCount.ToString & "'"
		End If

		Dim drKSM As DataRow
		Dim drKSH As DataRow
		' For a slip trailer with lngCount 2, this selects every header row of slip 2, and the
		' rows below receive the trailer's values.
		Dim DataArrKSH As DataRow() = dtKSH.Select(SelectStr)

		' No matching header rows means the trailer has nothing to attach to, which is reported
		' and fails the conversion.
		If DataArrKSH.GetLength(0) = 0 Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG32, c_STRClsPRISATRO027)
			LPblnUpdWork = False
			Exit Function
		End If
		Dim dc As DataColumn
		For i As Integer = 0 To DataArrKSH.GetUpperBound(0)
			drKSH = DataArrKSH(i)
			' Each column of the target table is read from drInput by name, so drInput must
			' contain every column of dtKSH and dtKSM; columns that are DBNull in the trailer
			' leave existing values untouched.
			For Each dc In dtKSH.Columns
				If Not IsDBNull(drInput(dc.ColumnName)) Then
					drKSH(dc.ColumnName) = drInput(dc.ColumnName)
				End If
			Next
		Next

		'出荷明細情報の更新
		If blnD Then
			' Detail rows are then matched on the same slip or file number; finding none also
			' fails, even though the header rows were already updated.
			SelectStr = "KSM_ADD_KBN = '" & lngCount.ToString & "'"
		Else
			SelectStr = "KSM_UPD_KBN = '" & lngCount.ToString & "'"
		End If

		DataArrKSH = dtKSM.Select(SelectStr)

		If DataArrKSH.GetLength(0) = 0 Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG32, c_STRClsPRISATRO027)
			LPblnUpdWork = False
			Exit Function
		End If

		' The same copy rule applies to detail rows: every non-null trailer column overwrites the
		' matching column of each selected row.
		For i As Integer = 0 To DataArrKSH.GetUpperBound(0)
			drKSM = DataArrKSH(i)
			For Each dc In dtKSM.Columns
				If Not IsDBNull(drInput(dc.ColumnName)) Then
					drKSM(dc.ColumnName) = drInput(dc.ColumnName)
				End If
			Next
		Next
		LPblnUpdWork = True

	End Function

End Class

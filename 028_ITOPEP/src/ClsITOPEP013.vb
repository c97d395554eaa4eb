' Imports a Shift_JIS slip file, fixed-width or CSV, whose record layout comes from configuration,
' and writes its slips to the ITTSJH header and ITTSJM detail tables. ImportData runs the steps in
' a fixed order: LPblnGetConfigInfo fills aryCol and the record parsers, LPblnInitDS builds the
' in-memory tables, LPblnConvert folds lines into scratch rows and then into header and detail
' rows, LPblnCheck stamps error codes and copies error-free slips to OKSJH/OKSJM, and
' LPblnInsertDB writes those in one transaction. Flagged slips feed a proof list report or a
' desktop log file, and every INSERT and UPDATE reuses the stamp p_STRUpdateTime.
Option Strict Off
Option Explicit On 
Imports ITZP

''' <summary>
''' Build with the two-argument constructor, then set p_strFileID, p_strFormat and p_strFilePath
''' before calling ImportData, since the configuration load, the parser choice and the file open all
''' read those fields.
''' </summary>
Public Class ClsITOPEP013
    '   作成日:       2013/03/08
    '   処理概要:     商品流通システム
    '                 取込処理（テレカン取込処理）【（ファイルデータをテーブルに登録）】

    Private Const c_STRClsITOPEP013 As String = "ITOPEP013"
    'メッセージ用
    Private Const c_STRFUNCCONF As String = "ITOPEP01"
    ''' <summary>
    ''' Message texts passed to ShowMsgBox; c_STRMSG is followed by the file path, and c_STRMSG5 to
    ''' c_STRMSG7 are joined with the line number and the identifier of a line that matches no
    ''' record type.
    ''' </summary>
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
    Private Const c_STRMSG33 As String = ""
    Private Const c_STRMSG34 As String = ""
    Private Const c_STRMSG35 As String = ""
    ''' <summary>
    ''' c_STRTIYFMT is the only file ID for which LPblnGetConfigInfo creates record parsers, and
    ''' each TSJRL name is the layout name handed to one of the seven parsers.
    ''' </summary>
    Private Const c_STRTIYFMT As String = "TSJFMT"
    Private Const c_STRTIYRLFH As String = "TSJRLFH"
    Private Const c_STRTIYRLDH As String = "TSJRLDH"
    Private Const c_STRTIYRLHO As String = "TSJRLHO"
    Private Const c_STRTIYRLDM As String = "TSJRLDM"
    Private Const c_STRTIYRLMO As String = "TSJRLMO"
    Private Const c_STRTIYRLDT As String = "TSJRLDT"
    Private Const c_STRTIYRLFT As String = "TSJRLFT"
    ''' <summary>
    ''' Table names: ITTSJH and ITTSJM are both the in-memory working tables and the database tables
    ''' named in the generated SQL, ITTSJHM is the combined table whose rows serve as scratch
    ''' records, and OKSJH/OKSJM receive copies of the slips that pass LPblnCheck.
    ''' </summary>
    Public Const c_STRITTKSH As String = "ITTSJH"
    Public Const c_STRITTKSM As String = "ITTSJM"
    Public Const c_STRITTKSHM As String = "ITTSJHM"
    Public Const c_STROKKSH As String = "OKSJH"
    Public Const c_STROKKSM As String = "OKSJM"
    'エラーコード用
    Private Const c_LNGONLINE As Long = 2
    Private Const c_LNGYUKO As Long = 0

    Private Const c_STRSPACE As String = ""
    Private Const c_LNGZERO As Long = 0
    ''' <summary>
    ''' Values of SJH_TEI_FLG: c_STR1ST marks a new slip and leads to INSERT, c_STR2ND and c_STR3RD
    ''' mark corrections and lead to UPDATE; c_STR1ST also supplies the zero padding for
    ''' two-character line numbers in LPblnCheck.
    ''' </summary>
    Private Const c_STR1ST = "00"
    Private Const c_STR2ND = "01"
    Private Const c_STR3RD = "02"
    '引数・返却値用
    'extern用
    Public p_strFileID As String
    ''' <summary>
    ''' p_strFormat equal to "FIXED" selects fixed-width parsing with the identifier taken from a
    ''' column; any other value selects CSV parsing, where every line is treated as a detail line.
    ''' </summary>
    Public p_strFormat As String
    Public p_strFilePath As String
    Public p_intCMHNO As Integer            'コマンドH.NO
    Public p_blnContainsData As Boolean     '取り込んだデータがある場合に真
    Public p_blnContainError As Boolean     '取込時にエラーがあった場合に真
    ''' <summary>
    ''' p_STRUpdateTime holds the import time as yyyy/MM/dd HH:mm:ss text; it is written into ADD_DT
    ''' and UPD_DT of every statement and into the receive date of each proof list row.
    ''' </summary>
    Public p_STRUpdateTime As String
    Public strTime As String

    'other
    Private ITZ99Z As ClsITZ99Z
    ''' <summary>
    ''' Messages, configuration lookups, logging and the supplier master reads go through ITZ99Z;
    ''' the transaction, the SQL execution and the COUNT queries of the duplicate check go through
    ''' ITO99Z.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITOPEP098 As ClsITOPEP098      'リトライ処理
    ''' <summary>
    ''' Layout values from the FILE rows of the configuration: intBaseLen must be nonzero for FIXED,
    ''' intIdtPos is the 1-based column of the record identifier and intIdtLen its width, so
    ''' intIdtPos 1 with intIdtLen 2 reads the first two characters of a line.
    ''' </summary>
    Private intBaseLen As Integer
    Private intIdtPos As Integer
    Private intIdtLen As Integer
    Private strIdtLine As String
    '"TSJFMT"データ取込設定用Class
    Private objConfFH As ClsITZ09H
    ''' <summary>
    ''' One parser per record type; all seven are created together for the TSJFMT file ID, only
    ''' those whose usage is YES load their layout, and all are dropped together on any
    ''' configuration error.
    ''' </summary>
    Private objConfDH As ClsITZ09H
    Private objConfHO As ClsITZ09H
    Private objConfDM As ClsITZ09H
    Private objConfMO As ClsITZ09H
    Private objConfDT As ClsITZ09H
    Private objConfFT As ClsITZ09H

    ' 参照用構造体
    Public dsTemp As DataSet
    ''' <summary>
    ''' dsTemp carries the working tables ITTSJH, ITTSJM, ITTSJHM, OKSJH and OKSJM for one import;
    ''' dtTemp carries the proof list rows, built against the report schema file in LPblnCreateDS.
    ''' </summary>
    Public dtTemp As DataSet
    Private datReceive As Date
    ''' <summary>
    ''' Settings of one record type, gathered from the configuration rows that share one KEY2;
    ''' strUsage YES makes LPblnConvert handle FH, HO, MO, DT and FT lines, while DH and DM lines
    ''' are parsed whatever the flag says.
    ''' </summary>
    Private Structure structRec
        Public strRecID As String          ' レコード番号
        Public strIdent As String          ' レコード識別項目値
        Public strUsage As String          ' 利用フラグ
        Public strMultiRec As String       ' 複数明細レコード利用フラグ
        Public strMixedRec As String       ' ヘッダー・明細兼用レコード利用フラグ
        Public intRecLen As Integer        ' レコードサイズ（文字数）
    End Structure
    ''' <summary>
    ''' Maps record IDs (the KEY2 values such as FH, DH, HO, DM, MO, DT and FT) to their boxed
    ''' structRec; the SortedList indexer returns Nothing for an ID that was never added.
    ''' </summary>
    Private aryCol As SortedList
    Public tempDR As DataRow
    Private dsProof As DataSet
    Private dsPicking As DataSet
    Private dsDenpyo As DataSet
    Public strReportPath As String
    Private strReportID As String = "RPTOPE001"
    Private strReportID2 As String = "RPTOPE002"
    Public strSchemaPath As String
    ''' <summary>
    ''' Slip keys used to pair corrections with new slips in LPblnCheck: Array_Sya to Array_Den hold
    ''' new slips that passed the database duplicate check, and Array_M_SYA to Array_M_DEN hold keys
    ''' whose detail errors are tolerated in pass three; all are resized on every check.
    ''' </summary>
    Dim Array_Sya() As String
    Dim Array_Tri() As String
    Dim Array_Mse() As String
    Dim Array_Den() As String
    Dim Array_M_SYA() As String
    Dim Array_M_TRI() As String
    Dim Array_M_MSE() As String
    Dim Array_M_DEN() As String
    ''' <summary>
    ''' it2 is the next free index in the Array_M_* arrays; being a field rather than a local of
    ''' LPblnCheck, it keeps its value between calls.
    ''' </summary>
    Dim it2 As Long = 0
    ''' <summary>
    ''' Receives the result of PrintReport; it stays True when no report is printed, including when
    ''' the user chooses the desktop log file instead.
    ''' </summary>
    Public blnPrinted As Boolean = True
    ''' <summary>
    ''' LPblnSetWork adds a new header row only when this count is 1, and a DH line advances the
    ''' slip number only when it is nonzero, so it ties each header to the first detail after a DH.
    ''' </summary>
    Private mHantei As Long             'YES の の場合、データ格納用カウント
    '==========================
    '　【pubメソッド】
    ' [NEW]          初期処理
    ' ImportData    データの取込処理
    '==========================
    Public Sub New()
        ' This constructor sets neither ITO99Z nor p_STRUpdateTime, both of which ImportData and
        ' the SQL builders use, so imports rely on the two-argument constructor.
        Dim blnD As Boolean
        ITZ99Z = New ClsITZ99Z(blnD)
        ITOPEP098 = New ClsITOPEP098
    End Sub
    '==========================
    ' [NEW]          初期処理
    ' 引数　[in]     ITZ99Z
    '==========================
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        ' Keeps the caller's ITZ99Z and ITO99Z, whose connection, configuration and message
        ' services every later step uses, then fixes the import timestamp for this instance.
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPEP098 = New ClsITOPEP098
        ' The stamp is taken once per instance, so every row written by one ImportData call
        ' carries the same ADD_DT and UPD_DT.
        p_STRUpdateTime = System.DateTime.Now.ToString
        ' When the formatted year is shorter than four characters, the yyyyMMdd date goes through
        ' GetSeireki with a configuration table and is sliced back; a result of 20130308 with time
        ' 12:34:56 becomes 2013/03/08 12:34:56, Mid(9, 11) keeping the space and the time.
        If Format(CDate(p_STRUpdateTime), "yyyy").Length < 4 Then
            strTime = ITZ99Z.p_ITZ09B.GetSeireki(Format(CDate(p_STRUpdateTime), "yyyyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            strTime = strTime & " " & Format(CDate(p_STRUpdateTime), "HH:mm:ss")
            strTime = Mid(strTime, 1, 4) & "/" & Mid(strTime, 5, 2) & "/" & Mid(strTime, 7, 2) & Mid(strTime, 9, 11)
        Else
            strTime = Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss")
        End If
        p_STRUpdateTime = strTime
    End Sub

    '==========================
    ' [LPsubSetDebugInfo] テスト用
    ' 内容  [in]     デバッグモード
    '==========================
    Private Sub LPsubSetDebugInfo()
        ITZ99Z.p_strChainCD = "4902220000005"
        ITZ99Z.p_strVenderCD = "999999"
    End Sub

    '==========================
    ' ImportData
    ' 戻り値[Boolean]     True)正常終了
    '                     False)異常終了
    ' 内容               データの取込処理
    '==========================
    Public Function ImportData() As Boolean
        ' The steps must run in this order: configuration first, because it fills aryCol and the
        ' parsers LPblnConvert uses, then the empty tables, then conversion, check and database
        ' write; any False before the write leaves the database untouched.
        Dim strMSG As String = ""
        'プルーフリスト用
        '各種レポート
        blnPrinted = True   '初期値=True
        '==========================
        ' 事前情報取得
        '==========================
        '設定情報取得
        If Not LPblnGetConfigInfo() Then Return False
        '実データセット初期化
        If Not LPblnInitDS(dsTemp) Then Return False
        '==========================
        ' MDBへの登録
        '==========================
        'ファイル入力
        Dim objReadStr As System.IO.StreamReader
        Try
            ' A missing file or bad path shows the path in a message and is logged; nothing has
            ' been converted or written at this point.
            objReadStr = New System.IO.StreamReader(p_strFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch oEx As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG & p_strFilePath, c_STRClsITOPEP013)
            ITZ99Z.WriteLog(c_STRClsITOPEP013, "ImportData", oEx.Message, c_STRMSG4 & p_strFilePath & "'")
            Return False
        End Try
        'IN/OUT変換
        Try
            ' The Finally closes the reader on every path, including the early return when a line
            ' fails to parse, has an unknown identifier or a trailer finds no rows.
            If Not (LPblnConvert(objReadStr, dsTemp)) Then
                ' LPblnConvert already shows its own message for some failures, such as an unknown
                ' identifier, so the user may see two messages before the import stops.
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsITOPEP013)
                Return False
            End If
        Finally
            'ファイルクローズ
            objReadStr.Close()
        End Try
        '取り込み0件チェック
        p_blnContainsData = True
        ' Header rows are created only when a detail is stored, so a file with no stored DM or MO
        ' data, or one whose first line is empty, ends here with p_blnContainsData False.
        If dsTemp.Tables(c_STRITTKSH).Rows.Count = 0 Then
            '0件メッセージ
            p_blnContainsData = False
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, c_STRMSG8, c_STRClsITOPEP013)
            Return False
        End If
        '==========================
        ' 'IN/OUT設定チェック
        '==========================
        p_blnContainError = False
        ' A failed check does not stop the import: only the slips LPblnCheck copied to OKSJH/OKSJM
        ' are written below, and the flagged ones go to the proof list after the commit.
        If Not LPblnCheck(dsTemp) Then
            p_blnContainError = True
            strMSG = strMSG & c_STRMSG9
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMSG, c_STRClsITOPEP013)
        End If
        '==========================
        '　整合性OK分　MDB'反映
        '==========================
        ITO99Z.p_ITZ09D.BeginTrans()
        ' Every INSERT and UPDATE for the file runs in this one transaction, so the first failed
        ' statement rolls back all slips of the file.
        If Not LPblnInsertDB(dsTemp) Then
            ITO99Z.p_ITZ09D.RollbackTrans()
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsITOPEP013)
            Return False
        Else
            ITO99Z.p_ITZ09D.CommitTrans()
        End If

        '==========================
        '　戻り判定
        '==========================
        strMSG = c_STRMSG3 & vbCrLf
        ' The count shown is the number of header rows in OKSJH, the slips that passed the check.
        strMSG = strMSG & c_STRMSG11 & CStr(dsTemp.Tables(c_STROKKSH).Rows.Count)
        ITZ99Z.p_ITZ09C.ShowMsgBox(93, strMSG, c_STRClsITOPEP013)

        '==========================
        '  エラー項目がある場合、帳票出力
        '==========================
        If p_blnContainError Then
            ' The proof list runs after the commit, so a missing report setting or a failure while
            ' building rows returns False while the written slips stay in the database.
            Dim datrow() As DataRow
            Dim sTemp As String = ""
            '　テレカン整合性エラーリスト
            '　帳票パス設定チェック
            'Schemaファイル作成
            strSchemaPath = String.Empty
            ' The schema file name comes from the REPORT entry for strReportID with key SCHEMA in
            ' the system configuration and is joined to ITZ99Z.p_strSchemaPath; no entry leaves
            ' the path empty and stops here.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", _
                                ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), datrow) = True Then
                sTemp = datrow(0)("VALUE")
                If Not IsDBNull(sTemp) Then
                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, sTemp)
                End If
            End If
            If strSchemaPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(4)
                Return False
            End If
            ' Fills dtTemp with one row per detail line of every slip that carries an error code.
            If Not LPblnCreateDS(dsTemp.Tables(c_STRITTKSH), dsTemp.Tables(c_STRITTKSM)) Then Return False
            strReportPath = String.Empty
            sTemp = String.Empty
            datrow = Nothing
            ' The report file name is looked up the same way with key REPORT and joined to
            ' ITZ99Z.p_strReportPath.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", _
                                ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), datrow) = True Then
                sTemp = datrow(0)("VALUE")
                If Not IsDBNull(sTemp) Then
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, sTemp)
                End If
            End If
            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5)
                Return False
            End If
            'パス設定済の場合のみ、帳票プレビュー処理を実行
            If dtTemp.Tables(0).Rows.Count > 20 Then
                ' The threshold counts detail rows of flagged slips, not slips, so 21 flagged
                ' lines spread over two slips already ask; answering No writes one line per slip
                ' to a desktop file and returns True without printing.
                If MsgBox("整合性エラーの件数が20明細を超えました。" & vbCrLf _
                          & "エラープルーフリストを出力しますか？" & vbCrLf _
                          & "【ご注意】" & vbCrLf _
                          & "「はい」をクリックした場合、エラープルーフリストが大量に出力される場合があります。" & vbCrLf _
                          & "「いいえ」をクリックした場合、エラーとなった伝票情報の一覧がデスクトップにファイルで出力されます。" _
                          , MsgBoxStyle.Information + MsgBoxStyle.YesNo, "エラープルーフ出力") = MsgBoxResult.No Then

                    ' blnPrinted keeps its initial True on this path because no report is
                    ' produced.
                    CreateErrLogFile(dtTemp)
                    Return True
                End If
            End If
            ' The report is prepared from the report file, its ID and dtTemp, and its print result
            ' is passed back through blnPrinted.
            Dim objITL014 = New ITZP.ClsITZ014(ITZ99Z)
            objITL014.PrepareReport(strReportPath, strReportID, dtTemp)
            blnPrinted = objITL014.PrintReport
            objITL014 = Nothing
        End If
        Return True
    End Function
    '==========================
    ' data converting
    ' 戻り値[Boolean]      True)正常終了
    '                      False)異常終了
    ' 内容                  IN 入力ファイル
    '                       OUT OUTパラメータ
    '==========================
    Private Function LPblnConvert(ByRef rd As System.IO.StreamReader, _
                                    ByRef ds As DataSet) As Boolean
        '手元値
        Dim lngFileHeaderCount As Long
        ' lngDataHeaderCount numbers file groups and ends up in SJH_UPD_KBN; lngRecordNo numbers
        ' slips and ends up in SJH_FIL_NUM1; lngFileHeaderCount is the line number reported for a
        ' bad identifier.
        Dim lngDataHeaderCount As Long
        Dim lngRecordNo As Long
        Dim strLine As String
        Dim strIdent As String
        Dim strIdentPre As String
        Dim strMSG As String
        Dim drWork As DataRow = Nothing
        Dim drworkM As DataRow = Nothing
        Dim drWorkT As DataRow = Nothing
        'オブジェクト配列から取り出し
        Dim strRecFH As String
        Dim strRecDH As String
        Dim strRecHO As String
        Dim strRecDM As String
        Dim strRecMO As String
        Dim strRecDT As String
        Dim strRecFT As String

        ' Identifier values per record type from the configuration; a record ID absent from aryCol
        ' yields a default structRec, whose strIdent is Nothing.
        Dim objWork As Object = aryCol("FH")
        Dim structFH As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strRecFH = structFH.strIdent
        objWork = aryCol("DH")
        Dim structDH As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strRecDH = structDH.strIdent
        objWork = aryCol("HO")
        Dim structHO As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strRecHO = structHO.strIdent
        objWork = aryCol("DM")
        Dim structDM As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strRecDM = structDM.strIdent
        objWork = aryCol("MO")
        Dim structMO As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strRecMO = structMO.strIdent
        objWork = aryCol("DT")
        Dim structDT As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strRecDT = structDT.strIdent
        objWork = aryCol("FT")
        Dim structFT As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strRecFT = structFT.strIdent
        Dim strFH As String
        Dim strDH As String
        Dim strHO As String
        Dim strDM As String
        Dim strMO As String
        Dim strDT As String
        Dim strFT As String
        ' Usage flags are read with Trim, and a default structRec has a Nothing strUsage, so all
        ' seven record IDs need entries in the configuration.
        objWork = aryCol("FH")
        Dim structFHopt As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strFH = structFHopt.strUsage.Trim
        objWork = aryCol("DH")
        Dim structDHopt As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strDH = structDHopt.strUsage.Trim
        objWork = aryCol("HO")
        Dim structHOopt As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strHO = structHOopt.strUsage.Trim
        objWork = aryCol("DM")
        Dim structDMopt As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strDM = structDMopt.strUsage.Trim
        objWork = aryCol("MO")
        Dim structMOopt As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strMO = structMOopt.strUsage.Trim
        objWork = aryCol("DT")
        Dim structDTopt As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strDT = structDTopt.strUsage.Trim
        objWork = aryCol("FT")
        Dim structFTopt As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        strFT = structFTopt.strUsage.Trim
        'ワーク初期化
        drWork = ds.Tables(c_STRITTKSHM).NewRow()
        ' The three scratch rows come from the combined ITTSJHM table but are not added to it:
        ' drWork gathers FH, DH, HO, DM and MO fields, drworkM DT fields and drWorkT FT fields,
        ' each row reused for the whole file.
        drworkM = ds.Tables(c_STRITTKSHM).NewRow()
        drWorkT = ds.Tables(c_STRITTKSHM).NewRow()
        '項目設定
        drWork("SJH_SYA_CD") = String.Empty
        drWork("SJH_MSE_CD") = String.Empty
        drWork("SJH_TRI_CD") = String.Empty
        drWork("SJH_KEN_DT") = 0
        drWork("SJH_DEN_NO") = String.Empty
        lngRecordNo = 1     '伝票ヘッダーの データ格納用カウント
        mHantei = 0         '明細データ格納用カウント初期化
        '入力ファイル格納ループ
        Do While rd.Peek > -1   '終了まで
            'レコード番号カウント
            strLine = rd.ReadLine '１行テキスト取得
            ' Reading stops at the first empty line, and any lines after it are ignored without a
            ' message.
            If strLine = String.Empty Then Exit Do
            ' Counts every line read, so it is the 1-based line number shown with an unknown
            ' identifier.
            lngFileHeaderCount = lngFileHeaderCount + 1
            'レコード識別欄位置制御
            If p_strFormat = "FIXED" Then
                ' Fixed-width lines take the identifier from the configured column; intIdtPos 3
                ' with intIdtLen 2 reads characters 3 and 4, since Substring starts at 0.
                strIdent = strLine.Substring(intIdtPos - 1, intIdtLen)
                If strIdent = strRecDT And strIdentPre = String.Empty Then
                ElseIf strIdent = strRecDH And strIdentPre = strRecDH Then
                End If
            Else
                ' In CSV mode every line gets the DM identifier and so goes through the detail
                ' case.
                strIdent = strRecDM
            End If
            'レコード識別別行回避処理
            Select Case strIdent
                Case strRecFH   'レコードタイプFH
                    If String.Compare(strFH, "YES", True) = 0 Then
                        '伝票ヘッダー設定Class利用
                        '１行　JAN 43ビット目が Tの場合 Tの部分を1に変換
                        If Mid(strLine, 43, 1) = "T" Then
                            ' In an FH line a "T" at character 43 becomes "1" before parsing; Mid
                            ' on the left of an assignment replaces that one character in place.
                            Mid(strLine, 43, 1) = 1
                        End If
                        If Not LPblnConvData(strLine, objConfFH, drWork) Then Return False
                        ' FH lines number the file groups: for FH, DH, DM, DT, FT the stored rows
                        ' carry UPD_KBN 1 and the FT line finds them by '1'.
                        lngDataHeaderCount = lngDataHeaderCount + 1
                    End If
                ' DH lines are parsed whatever their usage flag, into the same scratch row as the
                ' details.
                Case strRecDH   'レコードタイプDH 伝票ヘッダー（明細兼用）
                    '伝票ヘッダー（２行目）設定Class利用
                    If Not LPblnConvData(strLine, objConfDH, drWork) Then Return False
                    '前のデータが取込対象でない時、処理回避 
                    If mHantei <> c_LNGZERO Then
                        ' The slip number advances only when details were stored since the
                        ' previous DH: for DH, DM, DM, DH, DM the three details get slip numbers
                        ' 1, 1 and 2, and a DH with no details before it leaves the number as it
                        ' is.
                        lngRecordNo = lngRecordNo + 1
                    End If
                    ' Resetting the count makes the next DM line start a new header row in
                    ' LPblnSetWork.
                    mHantei = c_LNGZERO
                Case strRecHO   'レコードタイプHO
                    If String.Compare(strHO, "YES", True) = 0 Then
                        '伝票ヘッダーオプション設定Class利用
                        If Not LPblnConvData(strLine, objConfHO, drWork) Then Return False
                    End If
                ' DM lines are parsed and counted whatever their usage flag.
                Case strRecDM   'レコードタイプDM 伝票明細
                    '伝票明細設定Class利用
                    If Not LPblnConvData(strLine, objConfDM, drWork) Then Return False
                    '明細データ件数カウント
                    mHantei += 1
                    ' With MO usage NO the detail is stored at once; with YES the following MO
                    ' line completes drWork and stores it; any other MO value stores nothing,
                    ' because neither this test nor the MO case matches.
                    If String.Compare(strMO, "NO", True) = 0 Then
                        '伝票（フラグ設定FC）取込処理実体
                        If Not LPblnSetWork(drWork, ds.Tables(c_STRITTKSH), ds.Tables(c_STRITTKSM), lngRecordNo, lngDataHeaderCount) Then Return False
                    End If
                Case strRecMO   'レコードタイプMO
                    If String.Compare(strMO, "YES", True) = 0 Then
                        '伝票明細設定Class利用
                        If Not LPblnConvData(strLine, objConfMO, drWork) Then Return False
                        '伝票（フラグ設定FC）取込処理実体
                        If Not LPblnSetWork(drWork, ds.Tables(c_STRITTKSH), ds.Tables(c_STRITTKSM), lngRecordNo, lngDataHeaderCount) Then Return False
                    End If
                ' A DT trailer overlays its non-null fields onto every header and detail row of
                ' the current slip number, found through FIL_NUM1.
                Case strRecDT   'レコードタイプDT 伝票トレーラー
                    If String.Compare(strDT, "YES", True) = 0 Then
                        'ヘッダートレーラー情報、 'objConfDTは''ヘッダー設定Class利用
                        If Not LPblnConvData(strLine, objConfDT, drworkM) Then Return False
                        '伝票（フラグ設定FC）UPDATEデータ設定
                        If Not LPblnUpdWork(drworkM, ds.Tables(c_STRITTKSH), ds.Tables(c_STRITTKSM), lngRecordNo, True) Then Return False
                    End If
                ' An FT trailer overlays its non-null fields onto every row of the current file
                ' group, found through SJH_UPD_KBN.
                Case strRecFT   'レコードタイプFT ファイルトレーラー
                    If String.Compare(strFT, "YES", True) = 0 Then
                        'ファイルトレーラー情報設定Class利用

                        If Not LPblnConvData(strLine, objConfFT, drWorkT) Then Return False
                        '伝票（フラグ設定FC）UPDATEデータ設定
                        If Not LPblnUpdWork(drWorkT, ds.Tables(c_STRITTKSH), ds.Tables(c_STRITTKSM), lngDataHeaderCount, False) Then Return False
                        'ファイルヘッダー未使用時、データヘッダー件数カウント
                        If String.Compare(strFH, "NO", True) = 0 Then
                            ' Without FH lines, groups start at 0 and this increment opens the
                            ' next one: rows before the first FT carry UPD_KBN 0 and rows before
                            ' the second carry 1.
                            lngDataHeaderCount = lngDataHeaderCount + 1
                        End If
                    End If
                ' Rows built from earlier lines remain in dsTemp, but ImportData stops after this
                ' False, so none are written.
                Case Else       '上記以外 異常レコード識別値
                    '異常値エラー
                    strMSG = c_STRMSG5 & vbCrLf
                    strMSG = strMSG & c_STRMSG6 & lngFileHeaderCount.ToString() & vbCrLf
                    strMSG = strMSG & c_STRMSG7 & strIdent
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMSG, "ClsITOPEP013")
                    Return False
            End Select
            'レコード識別(更新前データ)保存　次行処理用
            strIdentPre = strIdent
        Loop '終了まで
        Return True
    End Function

    '==========================
    ' LPblnConvData
    ' 戻り値[Boolean]      True)正常終了
    '                      False)異常終了
    ' 内容                 主レコードの Ｉ／Ｏ設定
    '==========================
    Private Function LPblnConvData(ByVal strRec As String, ByRef ITZ09H As ClsITZ09H, ByRef dr As DataRow) As Boolean
        ' Chooses the parser's fixed-width or CSV routine from p_strFormat; the parser writes the
        ' fields into dr and reports success.
        Dim blnRet As Boolean = True
        If p_strFormat = "FIXED" Then
            blnRet = ITZ09H.ConvData(strRec, dr)
        Else
            blnRet = ITZ09H.ConvDataCSV(strRec, dr)
        End If
        Return blnRet
    End Function
    '==========================
    ' LPblnUpdWork
    ' 戻り値[Boolean]      True)正常終了
    '                      False)異常終了
    ' 内容                 各主レコードにフラグを設定する。
    '==========================
    Private Function LPblnUpdWork(ByRef drInput As DataRow, ByRef dtKSH As DataTable, ByRef dtKSM As DataTable, ByVal lngCount As Long, ByVal blnD As Boolean) As Boolean
        ' Copies the non-null fields of a trailer scratch row onto the header rows, then the
        ' detail rows, matching lngCount: blnD True matches FIL_NUM1, the slip number used by DT,
        ' and False matches UPD_KBN, the file group used by FT. Both tables need at least one
        ' match, or the trailer error is shown and False returned. Columns are copied by name, so
        ' drInput's table needs every column of dtKSH and dtKSM.
        Dim drKSH As DataRow
        Dim drKSM As DataRow
        Dim strFilter As String = Nothing
        If blnD = True Then
            ' The value is compared as text. For example, lngCount 3 gives SJH_FIL_NUM1 = '3'.
            strFilter = "SJH_FIL_NUM1 = '" & lngCount.ToString() & "'"
        Else
            ' Same text comparison on the group number, e.g. lngCount 0 gives SJH_UPD_KBN = '0',
            ' which matches the first group of a file without FH lines.
            strFilter = "SJH_UPD_KBN = '" & lngCount.ToString() & "'"
        End If
        Dim Datrows As DataRow() = dtKSH.Select(strFilter)
        If Datrows.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG32, c_STRClsITOPEP013)
            Return False
        Else
            For lngReadIndex As Integer = 0 To Datrows.GetUpperBound(0)
                drKSH = Datrows(lngReadIndex)
                For Each dc As DataColumn In dtKSH.Columns
                    If Not IsDBNull(drInput(dc.ColumnName)) Then
                        drKSH.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
                    End If
                Next dc
            Next lngReadIndex
            ' Details are found by the same number in their own columns, so a trailer reaches a
            ' slip's header and all of its lines.
            If blnD = True Then
                strFilter = "SJM_FIL_NUM1 = '" & lngCount.ToString() & "'"
            Else
                strFilter = "SJM_UPD_KBN = '" & lngCount.ToString() & "'"
            End If

            Datrows = dtKSM.Select(strFilter)
            If Datrows.GetLength(0) = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG32, c_STRClsITOPEP013)
                Return False
            Else
                For lngReadIndex As Integer = 0 To Datrows.GetUpperBound(0)
                    drKSM = Datrows(lngReadIndex)
                    For Each dc As DataColumn In dtKSM.Columns
                        If Not IsDBNull(drInput(dc.ColumnName)) Then
                            drKSM.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
                        End If
                    Next dc
                Next lngReadIndex
                Return True
            End If
        End If
    End Function

    '==========================
    ' LPblnSetWork
    ' 戻り値[Boolean]      True)正常終了
    '                      False)異常終了
    ' 内容                 次のレコードが伝票ヘッダーである時にフラグを設定する。
    '                      伝票（フラグ設定FC）新規データ登録
    '                      ヘッダー・明細それぞれのINSERT実行
    '                      INSERT成功後”追加区分”更新　同時取消対応用フラグ設定
    '==========================
    Private Function LPblnSetWork(ByRef drInput As DataRow, ByRef dtKSH As DataTable, ByRef dtKSM As DataTable, ByVal lngD As Long, ByVal lngF As Long) As Boolean
        '伝票ヘッダーデータで、該当データがなければ新規登録
        '該当データがあれば１行目かチェック
        '１行目ならデータを上書き　２行目以降ならなにもしない
        '伝票明細データ登録
        Dim drKSH As DataRow
        ' Stores the detail held in drInput. When mHantei is 1, the first detail since the last
        ' DH, a new header row is added from drInput; otherwise the first existing header with the
        ' same supplier, shop and slip number is reused and must exist. A new detail row is added
        ' on every call, and both rows get lngF in UPD_KBN and lngD in FIL_NUM1.
        Dim drKSM As DataRow
        Dim strFilter As String
        ' The filter quotes values through LPstrEditSQL, whose doubled single quotes also suit
        ' DataTable expressions; SJH_SYA_CD is not part of this key.
        strFilter = "      SJH_TRI_CD = " & LPstrEditSQL(drInput("SJH_TRI_CD"), True) & _
                    " AND SJH_MSE_CD = " & LPstrEditSQL(drInput("SJH_MSE_CD"), True) & _
                    " AND SJH_DEN_NO = " & LPstrEditSQL(drInput("SJH_DEN_NO"), True)

        Dim Datrows As DataRow() = dtKSH.Select(strFilter)
        ' If two slips in one file share supplier, shop and slip number, later details of either
        ' reuse the first matching header in table order.
        If mHantei = 1 Then
            drKSH = dtKSH.NewRow
            dtKSH.Rows.Add(drKSH)
            '項目設定
            For Each dc As DataColumn In dtKSH.Columns
                If Not IsDBNull(drInput(dc.ColumnName)) Then
                    drKSH.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
                End If
            Next dc
        Else
            drKSH = Datrows(0)
        End If
        ' Null key fields become empty text or 0 so filters later built from them compare with ''
        ' or 0 instead of NULL.
        If IsDBNull(drKSH.Item("SJH_SYA_CD")) Then
            drKSH.Item("SJH_SYA_CD") = String.Empty
        End If
        If IsDBNull(drKSH.Item("SJH_MSE_CD")) Then
            drKSH.Item("SJH_MSE_CD") = String.Empty
        End If
        If IsDBNull(drKSH.Item("SJH_TRI_CD")) Then
            drKSH.Item("SJH_TRI_CD") = String.Empty
        End If
        If IsDBNull(drKSH.Item("SJH_DEN_NO")) Then
            drKSH.Item("SJH_DEN_NO") = String.Empty
        End If

        If IsDBNull(drKSH.Item("SJH_KEN_DT")) Then
            drKSH.Item("SJH_KEN_DT") = 0
        End If
        If IsDBNull(drKSH.Item("SJH_FIL_CHR1")) Then
            drKSH.Item("SJH_FIL_CHR1") = String.Empty
        End If

        ' These grouping numbers are written on every detail of the slip, always with the same
        ' values, and are what the DT and FT trailers and LPblnCheck search by.
        drKSH.Item("SJH_UPD_KBN") = lngF
        drKSH.Item("SJH_FIL_NUM1") = lngD

        drKSM = dtKSM.NewRow
        dtKSM.Rows.Add(drKSM)
        '項目設定
        For Each dc As DataColumn In dtKSM.Columns
            If Not IsDBNull(drInput(dc.ColumnName)) Then
                drKSM.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
            End If
        Next dc
        ' Detail keys come from the header fields of drInput, so every line of a slip carries the
        ' slip's supplier, shop, slip number, date and FIL_CHR1 as read so far.
        drKSM.Item("SJM_SYA_CD") = drInput.Item("SJH_SYA_CD")
        drKSM.Item("SJM_MSE_CD") = drInput.Item("SJH_MSE_CD")
        drKSM.Item("SJM_TRI_CD") = drInput.Item("SJH_TRI_CD")
        drKSM.Item("SJM_DEN_NO") = drInput.Item("SJH_DEN_NO")
        drKSM.Item("SJM_KEN_DT") = drInput.Item("SJH_KEN_DT")
        drKSM.Item("SJM_FIL_CHR1") = drInput.Item("SJH_FIL_CHR1")
        drKSM.Item("SJM_UPD_KBN") = lngF
        drKSM.Item("SJM_FIL_NUM1") = lngD
        Return True
    End Function

    '==========================
    ' LPblnInsertDB
    ' 戻り値[Boolean]
    '                      True)正常終了
    '                      False)異常終了
    ' 内容                 DataSetの内容をMDBに書き込む
    '                      ヘッダー・明細それぞれのINSERT実行
    '                      INSERT成功後[追加区分]更新　同時取消対応用フラグ設定
    '==========================
    Private Function LPblnInsertDB(ByRef ds As DataSet) As Boolean
        ' Writes the slips copied to OKSJH/OKSJM. Headers with a non-blank SJH_SYA_CD are taken in
        ' SJH_SYA_CD order and their details in line order; flag 00 inserts the details and then
        ' the header, 01 or 02 updates them, and any other flag writes nothing. The first failed
        ' Execute returns False and leaves the rollback to ImportData.
        Dim strSQL As String
        Dim strFilter As String
        Dim strSort As String
        Dim lngRecordIndex As Integer
        Dim lngReadIndex As Integer
        Dim Datrows As DataRow()
        Dim DatrowsM As DataRow()
        '伝票ヘッダーデータINSERT
        strFilter = "SJH_SYA_CD <> ''"
        strSort = "SJH_SYA_CD "             '親レコードテーブル
        Datrows = ds.Tables(c_STROKKSH).Select(strFilter, strSort)   '親レコードテーブル
        For lngReadIndex = 0 To Datrows.GetUpperBound(0)
            ' FIL_NUM3 separates slips of the file that share a key; OKSJH and OKSJM rows carry
            ' the same FIL_NUM3 because LPblnCheck copies header and details before renumbering.
            strFilter = "      SJM_TRI_CD = " & LPstrEditSQL(Datrows(lngReadIndex).Item("SJH_TRI_CD"), True) & _
                        " AND SJM_MSE_CD = " & LPstrEditSQL(Datrows(lngReadIndex).Item("SJH_MSE_CD"), True) & _
                        " AND SJM_SYA_CD = " & LPstrEditSQL(Datrows(lngReadIndex).Item("SJH_SYA_CD"), True) & _
                        " AND SJM_DEN_NO = " & LPstrEditSQL(Datrows(lngReadIndex).Item("SJH_DEN_NO"), True) & _
                        " AND SJM_FIL_NUM3 = " & LPstrEditSQL(Datrows(lngReadIndex).Item("SJH_FIL_NUM3"), False)
            DatrowsM = ds.Tables(c_STROKKSM).Select(strFilter, "SJM_GYO_NO")
            ' Details are written before their header in both branches, and a slip with no
            ' matching details still writes its header.
            If Datrows(lngReadIndex).Item("SJH_TEI_FLG") = c_STR1ST Then
                '訂正フラグが新規ならINSERT処理を実行
                '--明細
                For lngRecordIndex = 0 To DatrowsM.GetUpperBound(0)
                    'INSERT
                    strSQL = LPstrSQLKSMIns(Datrows(lngReadIndex), DatrowsM(lngRecordIndex))
                    '実行
                    If Not ITO99Z.p_ITZ09D.Execute(strSQL) Then
                        Return False
                    End If
                Next
                '--ヘッダー
                strSQL = LPstrSQLKSHIns(Datrows(lngReadIndex))
                '実行
                If Not ITO99Z.p_ITZ09D.Execute(strSQL) Then
                    Return False
                End If
            ElseIf Datrows(lngReadIndex).Item("SJH_TEI_FLG") = c_STR2ND Or Datrows(lngReadIndex).Item("SJH_TEI_FLG") = c_STR3RD Then
                '訂正フラグが訂正なら更新処理を実行

                '--明細
                For lngRecordIndex = 0 To DatrowsM.GetUpperBound(0)
                    strSQL = LPstrSQLKSMUpd(Datrows(lngReadIndex), DatrowsM(lngRecordIndex))
                    '実行
                    If Not ITO99Z.p_ITZ09D.Execute(strSQL) Then
                        Return False
                    End If
                Next
                '--ヘッダー
                strSQL = LPstrSQLKSHUpd(Datrows(lngReadIndex))
                '実行
                If Not ITO99Z.p_ITZ09D.Execute(strSQL) Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    '==========================
    ' LPstrSQLInsert
    ' 戻り値[String]
    '       Nothing:     異常
    '   上記以外:     呼出し元にて、ExecuteSQLに渡せる文字列
    '   第三/四引数： テーブル列数 初期値を指定、デフォルトは'標準'
    '   標準(Ex:SJHMF 33列) SJH_SYAMF同様の登録順
    ' 内容   手元データセットの中身を一行づつ　INSERT用Stringにする。
    '==========================
    Private Function LPstrSQLKSHIns(ByRef drUpdated As DataRow) As String
        '引数：更新配列
        Dim strCRLF As String = vbCrLf
        ' Builds the INSERT text for one header: SJH_DAT_KBN is fixed to 'H1', FIL_CHR2 to
        ' FIL_CHR5 are empty, and FIL_NUM1 to FIL_NUM4 are 0, so the grouping numbers used during
        ' the import are not stored.
        Dim strSQL As String
        Dim srtGenkei, strNebikiK As String

        ' SJH_FIL_NUM5 is stored as NULL when its value is zero: 0 gives NULL and 1200 gives 1200.
        strNebikiK = LPstrEditSQL(drUpdated("SJH_FIL_NUM5"), False)
        If CDbl(strNebikiK) = 0D Then
            srtGenkei = "NULL"
        Else
            srtGenkei = LPstrEditSQL(drUpdated("SJH_FIL_NUM5"), False)
        End If

        strSQL = ""
        strSQL = "INSERT INTO ITTSJH ("
        strSQL = strSQL & strCRLF & "SJH_SYA_CD, "
        strSQL = strSQL & strCRLF & "SJH_MSE_CD, "
        strSQL = strSQL & strCRLF & "SJH_TRI_CD, "
        strSQL = strSQL & strCRLF & "SJH_KEN_DT, "
        strSQL = strSQL & strCRLF & "SJH_DEN_NO, "
        strSQL = strSQL & strCRLF & "SJH_DAT_KBN, "
        strSQL = strSQL & strCRLF & "SJH_BUMON_CD, "
        strSQL = strSQL & strCRLF & "SJH_DEN_KBN, "
        strSQL = strSQL & strCRLF & "SJH_URI_KBN, "
        strSQL = strSQL & strCRLF & "SJH_MSE_NM, "
        strSQL = strSQL & strCRLF & "SJH_SHIKI_KBN, "
        strSQL = strSQL & strCRLF & "SJH_KOU_CD, "
        strSQL = strSQL & strCRLF & "SJH_GEN_KEI, "
        strSQL = strSQL & strCRLF & "SJH_NEBIKI_KEI, "
        strSQL = strSQL & strCRLF & "SJH_TEI_FLG, "
        strSQL = strSQL & strCRLF & "SJH_FIL_CHR1, "
        strSQL = strSQL & strCRLF & "SJH_FIL_CHR2, "
        strSQL = strSQL & strCRLF & "SJH_FIL_CHR3, "
        strSQL = strSQL & strCRLF & "SJH_FIL_CHR4, "
        strSQL = strSQL & strCRLF & "SJH_FIL_CHR5, "
        strSQL = strSQL & strCRLF & "SJH_FIL_NUM1, "
        strSQL = strSQL & strCRLF & "SJH_FIL_NUM2, "
        strSQL = strSQL & strCRLF & "SJH_FIL_NUM3, "
        strSQL = strSQL & strCRLF & "SJH_FIL_NUM4, "
        strSQL = strSQL & strCRLF & "SJH_FIL_NUM5, "
        strSQL = strSQL & strCRLF & "SJH_ADD_KBN, "
        strSQL = strSQL & strCRLF & "SJH_ADD_DT, "
        strSQL = strSQL & strCRLF & "SJH_DEL_F "
        strSQL = strSQL & strCRLF & ") VALUES ("
        strSQL = strSQL & strCRLF & " " & LPstrEditSQL(drUpdated("SJH_SYA_CD"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_MSE_CD"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_TRI_CD"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_KEN_DT"), False)                  'ユーザーの入力に合わせる。　修正済　4/22
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_DEN_NO"), True)
        strSQL = strSQL & strCRLF & ", 'H1'"
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_BUMON_CD"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_DEN_KBN"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_URI_KBN"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_MSE_NM"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_SHIKI_KBN"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_KOU_CD"), True)
        ' GEN_KEI and NEBIKI_KEI are edited with blnString True, so they are written as quoted
        ' text.
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_GEN_KEI"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_NEBIKI_KEI"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_TEI_FLG"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJH_FIL_CHR1"), True)               '03で「返品」「納品」の文字出力　4/25
        strSQL = strSQL & strCRLF & ",'" & "'"
        strSQL = strSQL & strCRLF & ",'" & "'"
        strSQL = strSQL & strCRLF & ",'" & "'"
        strSQL = strSQL & strCRLF & ",'" & "'"
        strSQL = strSQL & strCRLF & ", " & c_LNGZERO                 'SJH_FIL_NUM1　　0
        strSQL = strSQL & strCRLF & ", " & c_LNGZERO                 'SJH_FIL_NUM2　　0
        strSQL = strSQL & strCRLF & ", " & c_LNGZERO                 'SJH_FIL_NUM3　　0
        strSQL = strSQL & strCRLF & ", " & c_LNGZERO                 'SJH_FIL_NUM4　　0
        strSQL = strSQL & strCRLF & ", " & srtGenkei                    'SJH_FIL_NUM5　　0の時、NULLが入る
        strSQL = strSQL & strCRLF & ", " & c_LNGONLINE                  'SJH_ADD_KBN
        strSQL = strSQL & strCRLF & ",'" & p_STRUpdateTime & "'"          'SJH_ADD_DT　時間追加


        strSQL = strSQL & strCRLF & ", " & c_LNGZERO                 'SJH_DEL_F　　0
        strSQL = strSQL & strCRLF & ") "
        Return strSQL
    End Function
    '==========================
    '   LPstrSQLKSHUpd
    '  　引数[in]          更新配列
    ' 　戻り値[String]
    '       Nothing:     異常
    '   上記以外:     呼出し元にて、ExecuteSQLに渡せる文字列
    ' 内容   手元データセットの中身を一行づつ　UPDATE用Stringにする。
    '==========================
    Private Function LPstrSQLKSHUpd(ByRef drUpdated As DataRow) As String
        '引数：更新配列
        Dim strCRLF As String = vbCrLf
        ' Builds the UPDATE for one header keyed by chain, shop, supplier and slip number; only
        ' the date, GEN_KEI and the correction flag come from the row, both ADD_DT and UPD_DT get
        ' the import stamp, and the remaining columns keep their stored values.
        Dim strSQL As String
        Dim dblGensyo As Double

        strSQL = ""
        strSQL = "UPDATE ITTSJH SET "
        strSQL = strSQL & strCRLF & " SJH_KEN_DT   = " & LPstrEditSQL(drUpdated("SJH_KEN_DT"), False)    'ユーザー入力に合わせる
        strSQL = strSQL & strCRLF & ",SJH_GEN_KEI  = " & LPstrEditSQL(drUpdated("SJH_GEN_KEI"), True)
        strSQL = strSQL & strCRLF & ",SJH_TEI_FLG  = " & LPstrEditSQL(drUpdated("SJH_TEI_FLG"), True)
        strSQL = strSQL & strCRLF & ",SJH_UPD_KBN  = " & c_LNGONLINE
        strSQL = strSQL & strCRLF & ",SJH_ADD_DT   = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & strCRLF & ",SJH_UPD_DT   = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & strCRLF & ",SJH_DEL_F    = " & c_LNGZERO
        strSQL = strSQL & strCRLF & " WHERE SJH_SYA_CD   = " & LPstrEditSQL(drUpdated("SJH_SYA_CD"), True)
        strSQL = strSQL & strCRLF & " AND   SJH_MSE_CD   = " & LPstrEditSQL(drUpdated("SJH_MSE_CD"), True)
        strSQL = strSQL & strCRLF & " AND   SJH_TRI_CD   = " & LPstrEditSQL(drUpdated("SJH_TRI_CD"), True)
        strSQL = strSQL & strCRLF & " AND   SJH_DEN_NO   = " & LPstrEditSQL(drUpdated("SJH_DEN_NO"), True)
        Return strSQL
    End Function
    '==========================
    ' LPstrSQLKSMIns
    ' 　引数[in]         更新対象データ
    ' 　戻り値[String]
    '       Nothing:     異常
    '   上記以外:     呼出し元にて、ExecuteSQLに渡せる文字列
    ' 内容   手元データセットの中身を一行づつ　INSERT用Stringにする。
    '==========================
    Private Function LPstrSQLKSMIns(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String
        '引数：更新配列
        Dim strCRLF As String = vbCrLf
        ' Builds the INSERT for one detail row: SJM_DAT_KBN is fixed to 'M1', SU, GEN_TAN and
        ' NEBIKI are written as quoted text, and FIL_CHR3 to FIL_CHR5 are empty, so the correction
        ' flag LPblnCheck puts in SJM_FIL_CHR3 is not stored.
        Dim strSQL As String
        Dim dblGensyo As Double
        ' Fix truncates toward zero after a Decimal multiply: 123.45 times 3 is 370.35 and stores
        ' 370, and -1.5 times 3 is -4.5 and stores -4; both columns must be non-null numbers for
        ' CDec.
        dblGensyo = CType(Fix(CDec(drUpdated("SJM_GEN_TAN")) * CDec(drUpdated("SJM_SU"))), Double)      '原価額＝原単価ｘ数量
        strSQL = ""
        strSQL = "INSERT INTO ITTSJM ("
        strSQL = strSQL & strCRLF & "SJM_SYA_CD, "
        strSQL = strSQL & strCRLF & "SJM_MSE_CD, "
        strSQL = strSQL & strCRLF & "SJM_TRI_CD, "
        strSQL = strSQL & strCRLF & "SJM_KEN_DT, "
        strSQL = strSQL & strCRLF & "SJM_DEN_NO, "
        strSQL = strSQL & strCRLF & "SJM_GYO_NO, "
        strSQL = strSQL & strCRLF & "SJM_DAT_KBN, "
        strSQL = strSQL & strCRLF & "SJM_SHO_KBN, "
        strSQL = strSQL & strCRLF & "SJM_JAN_CD, "
        strSQL = strSQL & strCRLF & "SJM_SU, "
        strSQL = strSQL & strCRLF & "SJM_GEN_TAN, "
        strSQL = strSQL & strCRLF & "SJM_NEBIKI, "
        strSQL = strSQL & strCRLF & "SJM_GEN_GAK, "
        strSQL = strSQL & strCRLF & "SJM_FIL_CHR1, "
        strSQL = strSQL & strCRLF & "SJM_FIL_CHR2, "
        strSQL = strSQL & strCRLF & "SJM_FIL_CHR3, "
        strSQL = strSQL & strCRLF & "SJM_FIL_CHR4, "
        strSQL = strSQL & strCRLF & "SJM_FIL_CHR5, "
        strSQL = strSQL & strCRLF & "SJM_FIL_NUM1, "
        strSQL = strSQL & strCRLF & "SJM_FIL_NUM2, "
        strSQL = strSQL & strCRLF & "SJM_FIL_NUM3, "
        strSQL = strSQL & strCRLF & "SJM_FIL_NUM4, "
        strSQL = strSQL & strCRLF & "SJM_FIL_NUM5, "
        strSQL = strSQL & strCRLF & "SJM_ADD_KBN, "
        strSQL = strSQL & strCRLF & "SJM_ADD_DT, "
        strSQL = strSQL & strCRLF & "SJM_DEL_F "
        strSQL = strSQL & strCRLF & ") VALUES ("
        strSQL = strSQL & strCRLF & " " & LPstrEditSQL(drUpdated("SJM_SYA_CD"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJM_MSE_CD"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJM_TRI_CD"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJM_KEN_DT"), False)                 'ユーザーの入力に合わせる　修正済
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJM_DEN_NO"), True)
        ' The line number is quoted here, as the padded two-character text set by LPblnCheck.
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJM_GYO_NO"), True)
        strSQL = strSQL & strCRLF & ", 'M1'"
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJM_SHO_KBN"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJM_JAN_CD"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJM_SU"), True)

        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJM_GEN_TAN"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJM_NEBIKI"), True)
        strSQL = strSQL & strCRLF & ", " & CStr(dblGensyo)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJM_FIL_CHR1"), True)
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("SJM_FIL_CHR2"), True)
        strSQL = strSQL & strCRLF & ",'" & "'"
        strSQL = strSQL & strCRLF & ",'" & "'"
        strSQL = strSQL & strCRLF & ",'" & "'"
        strSQL = strSQL & strCRLF & ", " & c_LNGZERO        'SJM_FIL_NUM1　　0
        strSQL = strSQL & strCRLF & ", " & c_LNGZERO        'SJM_FIL_NUM2　　0
        strSQL = strSQL & strCRLF & ", " & c_LNGZERO        'SJM_FIL_NUM3　　0
        strSQL = strSQL & strCRLF & ", " & c_LNGZERO        'SJM_FIL_NUM4　　0
        strSQL = strSQL & strCRLF & ", " & c_LNGZERO        'SJM_FIL_NUM5　　0
        strSQL = strSQL & strCRLF & ", " & c_LNGONLINE           'SJM_ADD_KBN

        strSQL = strSQL & strCRLF & ",'" & p_STRUpdateTime & "'"   'SJM_ADD_DT　時間追加

        strSQL = strSQL & strCRLF & ", " & c_LNGZERO        'SJM_DEL_F　0
        strSQL = strSQL & strCRLF & ") "
        Return strSQL
    End Function
    '==========================
    '   LPstrSQLKSMUpd
    '  　引数[in]          更新対象データ
    ' 　戻り値[String]
    '       Nothing:     異常
    '   上記以外:     呼出し元にて、ExecuteSQLに渡せる文字列
    ' 内容   手元データセットの中身を一行づつ　UPDATE用Stringにする。
    '==========================
    Private Function LPstrSQLKSMUpd(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String
        '引数：更新配列
        Dim strCRLF As String = vbCrLf
        ' Builds the UPDATE for one detail keyed by chain, shop, supplier, slip and line number;
        ' quantity, unit cost, date and the recomputed amount are replaced and both timestamps
        ' set.
        Dim strSQL As String
        Dim dblGensyo As Double
        ' The stored amount is recomputed from quantity and unit cost with the same truncation as
        ' the insert, not taken from the row.
        dblGensyo = CType(Fix(CDec(drUpdated("SJM_GEN_TAN")) * CDec(drUpdated("SJM_SU"))), Double)      '原価額＝原単価ｘ数量

        strSQL = ""
        strSQL = "UPDATE ITTSJM SET"
        strSQL = strSQL & strCRLF & "  SJM_SU        = " & LPstrEditSQL(drUpdated("SJM_SU"), True)         '数量
        strSQL = strSQL & strCRLF & " ,SJM_GEN_TAN   = " & LPstrEditSQL(drUpdated("SJM_GEN_TAN"), True)           '原単価
        strSQL = strSQL & strCRLF & " ,SJM_KEN_DT    = " & LPstrEditSQL(drUpdated("SJM_KEN_DT"), False)
        strSQL = strSQL & strCRLF & " ,SJM_GEN_GAK   = " & CStr(dblGensyo)        '原価額
        strSQL = strSQL & strCRLF & " ,SJM_UPD_KBN   = " & c_LNGONLINE             'SJM_UPD_KBNは「2」
        strSQL = strSQL & strCRLF & " ,SJM_ADD_DT    ='" & p_STRUpdateTime & "'"
        strSQL = strSQL & strCRLF & " ,SJM_UPD_DT    ='" & p_STRUpdateTime & "'"

        strSQL = strSQL & strCRLF & " ,SJM_DEL_F     = " & c_LNGZERO
        strSQL = strSQL & strCRLF & " WHERE SJM_SYA_CD   = " & LPstrEditSQL(drUpdated("SJM_SYA_CD"), True)
        strSQL = strSQL & strCRLF & " AND   SJM_MSE_CD   = " & LPstrEditSQL(drUpdated("SJM_MSE_CD"), True)
        strSQL = strSQL & strCRLF & " AND   SJM_TRI_CD   = " & LPstrEditSQL(drUpdated("SJM_TRI_CD"), True)
        strSQL = strSQL & strCRLF & " AND   SJM_DEN_NO   = " & LPstrEditSQL(drUpdated("SJM_DEN_NO"), True)
        ' SJM_GYO_NO is edited as a number, so the text 01 is written unquoted as 01.
        strSQL = strSQL & strCRLF & " AND   SJM_GYO_NO   = " & LPstrEditSQL(drUpdated("SJM_GYO_NO"), False)
        Return strSQL
    End Function
    '==========================
    '  　setFHdata2DH
    ' 　戻り値[Boolean]
    '       False:     異常
    '       True:      正常
    '
    '  内容   FHの伝票連番（ファイ明５）をDHに転送する処理
    '==========================
    Private Function setFHdata2DH(ByVal drFHw As DataRow, ByVal drDHw As DataRow) As Boolean
        ' Copies only SJH_FIL_NUM5 from the first row to the second and always returns True.
        drDHw("SJH_FIL_NUM5") = drFHw("SJH_FIL_NUM5")
        Return True
    End Function
    '==========================
    ' LPstrEditSQL
    ' 　引数[in]         更新対象データ
    ' 　戻り値[String]
    '       Nothing:     異常
    '   上記以外:     Update用SQL文格納バッファへの追加分
    ' 内容   SQL文(INSERT,UPDATE用)格納バッファへの値追加
    '                     (文字列はシングルコーテションでくくる）
    '==========================
    Private Function LPstrEditSQL(ByRef objCol As Object, _
                                    ByVal blnString As Boolean, _
                                    Optional ByVal blnReplace As Boolean = False, _
                                    Optional ByVal txtDefault As String = "") As String
        ' DBNull becomes the keyword NULL unless blnReplace is set; with blnReplace a string
        ' column gets txtDefault in quotes and a numeric one gets txtDefault, or 0 when txtDefault
        ' is empty.
        If IsDBNull(objCol) Then
            If blnReplace Then
                If blnString Then
                    LPstrEditSQL = "'" & txtDefault & "'"
                Else
                    If txtDefault = String.Empty Then
                        LPstrEditSQL = "0"
                    Else
                        LPstrEditSQL = txtDefault
                    End If
                End If
            Else
                LPstrEditSQL = "NULL"
            End If
        Else
            ' Non-null values go through CStr; string values have each single quote doubled and
            ' are wrapped, so O'NEIL becomes 'O''NEIL', which works both in SQL text and in
            ' DataTable.Select filters.
            Dim strWork As Object = CStr(objCol)
            If blnString Then
                strWork = Replace(strWork, "'", "''")
                LPstrEditSQL = "'" & strWork & "'"
            Else
                Dim decWork As Decimal
                ' A numeric value is emitted as its text when it parses under invariant Float
                ' rules: 12.5 stays 12.5 and 1E3 stays 1E3, but 1,200 fails because Float allows
                ' no group separators and is emitted as '1,200'.
                If Decimal.TryParse(CStr(strWork), System.Globalization.NumberStyles.Float, _
                                    System.Globalization.CultureInfo.InvariantCulture, decWork) Then
                    LPstrEditSQL = strWork
                Else
                    '数値として解釈できない値は文字列リテラルとして扱う
                    LPstrEditSQL = "'" & Replace(strWork, "'", "''") & "'"
                End If
            End If
        End If
    End Function
    '==========================
    ' LPstrEditUpdSQL
    ' 戻り値[string]（バッファへの追加分）
    ' 内容   SQL文(UPDATE用)格納バッファへの値追加
    ' 　パラメータ説明　
    '          [out]
    '          blnUpdate 　データを設定したかを返す
    '           [in]
    '          strColName　DataRow列名
    '          strColName2 テーブル列名
    '          dr          DataRow
    '          blnString   テーブル列が文字列ならTRUE　数字ならFALSE
    '          blnComma　　先頭に"，"つけるかどうか
    '==========================
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
                                        ByVal strColName As String, _
                                        ByVal strColName2 As String, _
                                        ByRef dr As DataRow, _
                                        ByVal blnString As Boolean, _
                                        Optional ByVal blnComma As Boolean = True) As String

        ' Returns empty text for DBNull, blank text or a value whose Val is 0, which includes
        ' non-numeric text such as abc; otherwise returns a new line, an optional comma and
        ' strColName2 = value, and sets blnUpdated, which is only ever set to True here.
        If IsDBNull(dr(strColName)) Then
            LPstrEditUpdSQL = String.Empty
        Else
            If blnString Then            '空かどうかチェック
                If Trim(CStr(dr(strColName))) = String.Empty Then
                    LPstrEditUpdSQL = String.Empty
                    Exit Function  '空ならチェックやめる
                End If
            Else
                If Val(dr(strColName)) = c_LNGZERO Then
                    LPstrEditUpdSQL = String.Empty
                    Exit Function  '0ならチェックやめる
                End If
            End If
            Dim strCRLF As String = vbCrLf
            LPstrEditUpdSQL = strCRLF    'UPDATEのバッファへ追加
            If blnComma Then
                LPstrEditUpdSQL = LPstrEditUpdSQL & ","         'カンマ付けるかどうかはパラメータ
            End If
            '列名 = ' 値' 作成
            LPstrEditUpdSQL = LPstrEditUpdSQL & strColName2 & " = " & LPstrEditSQL(dr(strColName), blnString)
            blnUpdated = True   'データを設定したことをマーク
        End If
    End Function
    '==========================
    ' LPblnCheck
    ' 戻り値[Boolean]
    '                      True)正常終了
    '   異常終了にて吐き出す項目を返す
    '        2013/03/28 追加　修正
    '          ＴＣ側　テスト伝票不具合対応
    '        2013/05/23 追加 修正
    '          同時取消のエラー内容条件追加
    '        2013/06/04 追加 修正
    '          訂正による、重複エラー条件追加
    ' 内容   データセットの整合性チェック
    '==========================
    Private Function LPblnCheck(ByRef ds As DataSet) As Boolean
        ' 追加用局所変数
        Dim lngFoundDen As Long
        ' Decides which converted slips reach the database. Each header and detail gets an error
        ' code in DEL_F, 0 meaning none, here 910 to 970. Pass one checks slips alone, pass two
        ' checks duplicates within the file and against ITTSJH and numbers slips in FIL_NUM3, and
        ' pass three copies slips without codes to OKSJH/OKSJM and spreads codes between header
        ' and details.
        Dim objBfRow As DataRow
        Dim objBfRowM() As DataRow
        Dim objBfRowN As DataRow
        ' Starts True and turns False whenever a code is assigned; it is the return value, except
        ' where a paired correction restores it from blnFHOK.
        Dim blnContainErr As Boolean = True
        Dim strSQL As String
        Dim strFilter As String
        Dim strTeiFlg As String
        Dim aryObj() As Object
        Dim lngSCH As Long = 0
        Dim lngCNT As Long = 0
        Dim lngI As Long
        Dim lngRecordIndex As Integer
        Dim intCounter As Integer = 0
        Dim intKB As Integer = 0
        Dim lngGYO As Long = 0
        Dim lngGYOTAISYOU As Long = 0
        ' lngDA pairs the nth header row with the details whose SJM_FIL_NUM1 is n, which holds
        ' while header rows sit in slip-number order 1, 2, 3 as LPblnConvert adds them.
        Dim lngDA As Long = 1
        Dim lngFilNum3 As Long = 1
        Dim strGyoWhere As String
        Dim blnFHOK As Boolean
        Dim lngErr As Boolean
        Dim aryTrisyaCD() As String
        Dim aryTRI() As String
        Dim arySIR() As String
        Dim aryMaked() As String
        Dim lngOK As Long = 1
        Dim lngOKG As Long = 0
        ' 追加用局所変数  20120328
        Dim aryTRI_DEN() As String
        Dim arySIR_DEN() As String
        Dim aryMSE_DEN() As String
        Dim aryMaked_DEN() As String
        Dim aryHantei() As String
        'List追加
        Dim hshClntCD As New Hashtable
        Dim hshClntCDM As New Hashtable

        '最大行数取得
        Dim maxRows As Integer = 0
        Dim datrows() As DataRow
        ' MAXROWS comes from the OPTION section of the sub configuration; Val turns a non-numeric
        ' value into 0.
        If ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "MAXROWS", _
        ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), datrows) = True Then
            maxRows = CInt(Val(datrows(0)("VALUE")))
        End If

        '画面デフォルト用
        strSQL = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM " & vbCrLf
        strSQL = strSQL & " FROM  ITMTRI " & vbCrLf
        strSQL = strSQL & " WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND   TRI_DEL_F = 0 " & vbCrLf

        ' Supplier codes of the current chain that are not deleted go into aryObj from index 1;
        ' index 0 is a placeholder, so the lookup loop starts at 1.
        ReDim aryObj(0)
        aryObj(0) = New Object
        With ITZ99Z.p_ITZ09D
            Dim row As Integer = 0
            If .OpenReader(.p_oleRdr, strSQL) Then
                Do While .p_oleRdr.Read
                    row = row + 1
                    ReDim Preserve aryObj(row)
                    aryObj(row) = New Object
                    aryObj(row) = CStr(.GetString(.p_oleRdr, 0))
                Loop
            End If
            ' The reader is closed after the loop whether or not OpenReader reported success.
            .p_oleRdr.Close()
        End With

        ' Pass one: each header starts at 0 and later checks overwrite it, so the last failing
        ' check decides the code; an unknown supplier (910) with no details ends as 940.
        For Each objBfRow In ds.Tables(c_STRITTKSH).Rows
            lngSCH = lngSCH + 1
            objBfRow("SJH_DEL_F") = 0        '中身が正常だとする
            '伝票明細読み込み
            strGyoWhere = "SJM_FIL_NUM1 = " + CStr(lngDA)
            lngDA = lngDA + 1
            ' The numeric filter SJM_FIL_NUM1 = n returns the nth slip's details sorted by line
            ' number.
            objBfRowM = ds.Tables(c_STRITTKSM).Select(strGyoWhere, "SJM_GYO_NO")

            ' 910: a non-blank supplier code missing from the master list; a blank supplier is not
            ' checked here and gets 960 below.
            If Trim(CStr(objBfRow("SJH_TRI_CD") & String.Empty)) <> String.Empty Then
                objBfRow("SJH_DEL_F") = 910
                For lngI = 1 To UBound(aryObj)
                    If objBfRow("SJH_TRI_CD") = aryObj(lngI) Then
                        objBfRow("SJH_DEL_F") = 0
                        Exit For
                    End If
                Next
                If objBfRow("SJH_DEL_F") = 910 Then
                    blnContainErr = False
                End If
            End If
            '伝票の明細数チェック
            If objBfRowM.GetLength(0) = 0 Then
                ' 940: no detail rows carry this slip's number.
                objBfRow("SJH_DEL_F") = 940
                blnContainErr = False
            End If
            'ヘッダー項目が空の時エラー出力
            If Trim(CStr(objBfRow("SJH_SYA_CD") & String.Empty)) <> String.Empty Then
                ' 950: a non-blank chain code that differs from p_strChainCD; a blank one is then
                ' filled with p_strChainCD, so 960 for the chain code arises only when
                ' p_strChainCD itself is blank.
                If objBfRow("SJH_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    objBfRow("SJH_DEL_F") = 950
                    blnContainErr = False
                End If
            End If
            If Trim(CStr(objBfRow("SJH_SYA_CD") & String.Empty)) = String.Empty Then
                objBfRow("SJH_SYA_CD") = ITZ99Z.p_strChainCD
            End If

            If Trim(CStr(objBfRow("SJH_SYA_CD") & String.Empty)) = String.Empty Then
                objBfRow("SJH_DEL_F") = 960
                blnContainErr = False
            End If
            ' 960: blank shop code, supplier code, slip number or FIL_CHR1, or a null date.
            If Trim(CStr(objBfRow("SJH_MSE_CD") & String.Empty)) = String.Empty Then
                objBfRow("SJH_DEL_F") = 960
                blnContainErr = False
            End If
            If Trim(CStr(objBfRow("SJH_TRI_CD") & String.Empty)) = String.Empty Then
                objBfRow("SJH_DEL_F") = 960
                blnContainErr = False
            End If
            If IsDBNull(objBfRow("SJH_KEN_DT")) Then
                objBfRow("SJH_DEL_F") = 960
                blnContainErr = False
            ElseIf Not ITO99Z.p_ITZ09B.EditDateSrash(Format(objBfRow("SJH_KEN_DT"), "000000")) Like "????/??/??" Then
                objBfRow("SJH_DEL_F") = 970
                blnContainErr = False
            End If
            If Trim(CStr(objBfRow("SJH_DEN_NO") & String.Empty)) = String.Empty Then
                objBfRow("SJH_DEL_F") = 960
                blnContainErr = False
            End If
            If Trim(CStr(objBfRow("SJH_FIL_CHR1") & String.Empty)) = String.Empty Then
                objBfRow("SJH_DEL_F") = 960
                blnContainErr = False
            End If
            '伝票明細の数だけ回す
            For lngRecordIndex = LBound(objBfRowM) To UBound(objBfRowM)
                ' Each detail starts at 0, gets 960 for a blank line number, then takes the
                ' header's keys, date and FIL_CHR1, including a chain code filled in above.
                objBfRowM(lngRecordIndex)("SJM_DEL_F") = 0
                If Trim(CStr(objBfRowM(lngRecordIndex)("SJM_GYO_NO") & String.Empty)) = String.Empty Then
                    objBfRowM(lngRecordIndex)("SJM_DEL_F") = 960
                    blnContainErr = False
                End If
                objBfRowM(lngRecordIndex)("SJM_SYA_CD") = objBfRow("SJH_SYA_CD")
                objBfRowM(lngRecordIndex)("SJM_MSE_CD") = objBfRow("SJH_MSE_CD")
                objBfRowM(lngRecordIndex)("SJM_TRI_CD") = objBfRow("SJH_TRI_CD")
                objBfRowM(lngRecordIndex)("SJM_DEN_NO") = objBfRow("SJH_DEN_NO")
                objBfRowM(lngRecordIndex)("SJM_KEN_DT") = objBfRow("SJH_KEN_DT")
                objBfRowM(lngRecordIndex)("SJM_FIL_CHR1") = objBfRow("SJH_FIL_CHR1")
                ' Line numbers are padded or cut to two characters from the right: 1 becomes 01,
                ' 12 stays 12, 123 becomes 23, and a blank one becomes 00.
                objBfRowM(lngRecordIndex)("SJM_GYO_NO") = Right((c_STR1ST & objBfRowM(lngRecordIndex)("SJM_GYO_NO")), 2)
            Next lngRecordIndex '明細読み込みループ
        Next '伝票読み込み
        '2013/06/04 登録待ちデータ訂正伝票同士重複チェック
        ReDim Array_Sya(lngSCH)
        ' Each array gets lngSCH + 1 slots, one more than the header count, which is enough for
        ' every slip key recorded below.
        ReDim Array_Tri(lngSCH)
        ReDim Array_Mse(lngSCH)
        ReDim Array_Den(lngSCH)
        ReDim Array_M_SYA(lngSCH)
        ReDim Array_M_TRI(lngSCH)
        ReDim Array_M_MSE(lngSCH)
        ReDim Array_M_DEN(lngSCH)
        ReDim aryTrisyaCD(lngSCH)
        ReDim aryTRI(lngSCH)
        ReDim arySIR(lngSCH)
        ReDim aryMaked(lngSCH)
        '2012/03/30追加
        lngFilNum3 = 1
        lngDA = 1
        ' Pass two walks the headers in the same order as pass one, so lngDA pairs them with the
        ' same details.
        For Each drW As DataRow In ds.Tables(c_STRITTKSH).Rows

            strGyoWhere = "SJM_FIL_NUM1 = " + CStr(lngDA)
            lngDA = lngDA + 1
            objBfRowM = ds.Tables(c_STRITTKSM).Select(strGyoWhere, "SJM_GYO_NO")
            '-------------------------------
            If drW("SJH_TEI_FLG") = c_STR1ST Then

                ' The hash key is supplier, shop, chain and slip number; the flag part is added
                ' only to the Select below.
                strFilter = "      SJH_TRI_CD = " & LPstrEditSQL(drW("SJH_TRI_CD"), True) & _
                            " AND SJH_MSE_CD = " & LPstrEditSQL(drW("SJH_MSE_CD"), True) & _
                            " AND SJH_SYA_CD = " & LPstrEditSQL(drW("SJH_SYA_CD"), True) & _
                            " AND SJH_DEN_NO = " & LPstrEditSQL(drW("SJH_DEN_NO"), True)
                strTeiFlg = " AND SJH_TEI_FLG = " & LPstrEditSQL(drW("SJH_TEI_FLG"), True)      '訂正フラグ追加 10/02

                ' 920 for a repeated new slip in the file: the first header with a key is recorded
                ' and later ones with the same key and flag 00 are marked, so three such headers
                ' leave the first unmarked and mark the other two.
                If ds.Tables(c_STRITTKSH).Select(strFilter & strTeiFlg).GetLength(0) > 1 Then
                    If hshClntCD.ContainsKey(strFilter) Then
                        drW("SJH_DEL_F") = 920
                        blnContainErr = False
                    End If
                End If
                If Not (hshClntCD.ContainsKey(strFilter)) Then
                    hshClntCD.Add(strFilter, strFilter)
                End If

            End If
            ' FIL_NUM3 numbers headers 1, 2, 3 in table order and is copied to their details with
            ' the correction flag in SJM_FIL_CHR3, letting later filters tell apart slips that
            ' share a key.
            drW("SJH_FIL_NUM3") = lngFilNum3
            For lngRecordIndex = LBound(objBfRowM) To UBound(objBfRowM)
                objBfRowM(lngRecordIndex)("SJM_FIL_NUM3") = lngFilNum3
                objBfRowM(lngRecordIndex)("SJM_FIL_CHR3") = drW("SJH_TEI_FLG")      '訂正フラグ　セット 2012/10/02
            Next
            lngFilNum3 = lngFilNum3 + 1
            '-------------------------------
            ' 新規時　重複行を検索

            If drW("SJH_TEI_FLG") = c_STR1ST Then
                ' blnFHOK keeps the result as it stands before this slip's duplicate-line checks;
                ' a later paired correction can restore it.
                blnFHOK = blnContainErr
                For lngRecordIndex = LBound(objBfRowM) To UBound(objBfRowM)

                    strSQL = "      SJM_SYA_CD = " & LPstrEditSQL(objBfRowM(lngRecordIndex)("SJM_SYA_CD"), True) & _
                        " AND SJM_MSE_CD = " & LPstrEditSQL(objBfRowM(lngRecordIndex)("SJM_MSE_CD"), True) & _
                        " AND SJM_TRI_CD = " & LPstrEditSQL(objBfRowM(lngRecordIndex)("SJM_TRI_CD"), True) & _
                        " AND SJM_DEN_NO = " & LPstrEditSQL(objBfRowM(lngRecordIndex)("SJM_DEN_NO"), True) & _
                        " AND SJM_GYO_NO = " & LPstrEditSQL(objBfRowM(lngRecordIndex)("SJM_GYO_NO"), False)
                    strSQL = strSQL & " AND SJM_FIL_CHR3 = " & LPstrEditSQL(drW("SJH_TEI_FLG"), True)      '訂正フラグ追加 10/03

                    ' Within a new slip, a second or later detail with the same key, line number
                    ' and flag gets 920, and the slip's key is saved at slot lngOKG for the
                    ' correction pairing.
                    If ds.Tables(c_STRITTKSM).Select(strSQL).GetLength(0) > 1 Then
                        If hshClntCDM.ContainsKey(strSQL) Then
                            objBfRowM(lngRecordIndex)("SJM_DEL_F") = 920
                            blnContainErr = False
                            aryTrisyaCD(lngOKG) = drW("SJH_SYA_CD")
                            aryTRI(lngOKG) = drW("SJH_TRI_CD")
                            arySIR(lngOKG) = drW("SJH_MSE_CD")
                            aryMaked(lngOKG) = drW("SJH_DEN_NO")
                            lngOK = 1
                        End If
                    End If
                    If Not (hshClntCDM.ContainsKey(strSQL)) Then
                        hshClntCDM.Add(strSQL, strSQL)
                    End If
                Next
                ' After a slip that recorded a key, lngOKG moves to the next slot and lngOK is
                ' cleared for the next slip.
                If lngOK = 1 Then
                    lngOKG = lngOKG + 1
                    lngOK = 0
                End If

            End If
            '-------------------------------
            '訂正時のエラー重複チェック
            If drW("SJH_TEI_FLG") = c_STR2ND Or drW("SJH_TEI_FLG") = c_STR3RD Then     '訂正
                'ヘッダー部
                strSQL = "SELECT COUNT(*) FROM ITTSJH WHERE"
                ' A correction slip (flag 01 or 02) is looked up in the ITTSJH database table by
                ' supplier, shop, chain and slip number.
                strSQL = strSQL & "      SJH_TRI_CD = " & LPstrEditSQL(drW("SJH_TRI_CD"), True) & _
                            " AND SJH_MSE_CD = " & LPstrEditSQL(drW("SJH_MSE_CD"), True) & _
                            " AND SJH_SYA_CD = " & LPstrEditSQL(drW("SJH_SYA_CD"), True) & _
                            " AND SJH_DEN_NO = " & LPstrEditSQL(drW("SJH_DEN_NO"), True)

                With ITO99Z.p_ITZ09D
                    '数え
                    .OpenReader(.p_oleRdr, strSQL)
                    .p_oleRdr.Read()
                    ' The count is read as text and converted to Long implicitly, which Option
                    ' Strict Off permits.
                    lngFoundDen = CStr(.p_oleRdr(0))
                    .p_oleRdr.Close()
                End With

                ' With no stored header, the correction escapes 930 only if an earlier new slip in
                ' this file with the same key passed the database check; a correction placed
                ' before its new slip is not paired.
                If lngFoundDen = 0 Then

                    ' Slots 0 to lngSCH - 1 cover every key recorded so far, because lngCNT cannot
                    ' pass the number of headers seen.
                    For intCounter = 0 To UBound(Array_Sya) - 1
                        If Array_Sya(intCounter) = drW("SJH_SYA_CD") And Array_Tri(intCounter) = drW("SJH_TRI_CD") And Array_Mse(intCounter) = drW("SJH_MSE_CD") And Array_Den(intCounter) = drW("SJH_DEN_NO") Then

                            ' Searches the keys saved for new slips with duplicate lines; a match
                            ' records the correction's key in Array_M_* so pass three tolerates
                            ' detail codes of that key.
                            For lngRecordIndex = LBound(aryTrisyaCD) To UBound(aryTrisyaCD)
                                If aryTrisyaCD(lngRecordIndex) = drW("SJH_SYA_CD") And aryTRI(lngRecordIndex) = drW("SJH_TRI_CD") And arySIR(lngRecordIndex) = drW("SJH_MSE_CD") And aryMaked(lngRecordIndex) = drW("SJH_DEN_NO") Then
                                    ' blnContainErr goes back to blnFHOK, the value saved before
                                    ' the duplicate-line checks of the most recently processed new
                                    ' slip.
                                    blnContainErr = blnFHOK
                                    Array_M_SYA(it2) = drW("SJH_SYA_CD")
                                    Array_M_TRI(it2) = drW("SJH_TRI_CD")
                                    Array_M_MSE(it2) = drW("SJH_MSE_CD")
                                    Array_M_DEN(it2) = drW("SJH_DEN_NO")
                                    it2 += 1
                                End If
                            Next lngRecordIndex
                            ' Jumping to the label skips the 930 code for a correction paired with
                            ' a new slip of this file.
                            GoTo NEXT_DENPYO

                        End If
                    Next
                    drW("SJH_DEL_F") = 930
                    blnContainErr = False
                End If
            Else
                '新規時のエラー重複チェック
                strSQL = "SELECT COUNT(*) FROM ITTSJH WHERE" & _
                            "      SJH_TRI_CD = " & LPstrEditSQL(drW("SJH_TRI_CD"), True) & _
                            " AND SJH_MSE_CD = " & LPstrEditSQL(drW("SJH_MSE_CD"), True) & _
                            " AND SJH_SYA_CD = " & LPstrEditSQL(drW("SJH_SYA_CD"), True) & _
                            " AND SJH_DEN_NO = " & LPstrEditSQL(drW("SJH_DEN_NO"), True)
                ' This count runs for flag 00 and for any flag other than 01 or 02.
                With ITO99Z.p_ITZ09D
                    '数え
                    .OpenReader(.p_oleRdr, strSQL)
                    .p_oleRdr.Read()
                    lngFoundDen = CStr(.p_oleRdr(0))
                    .p_oleRdr.Close()
                End With
                ' An existing database header gives 920; otherwise the key is recorded so a later
                ' correction in the same file can pair with it.
                If lngFoundDen > 0 Then
                    drW("SJH_DEL_F") = 920
                    blnContainErr = False
                Else
                    Array_Sya(lngCNT) = drW("SJH_SYA_CD")
                    Array_Tri(lngCNT) = drW("SJH_TRI_CD")
                    Array_Mse(lngCNT) = drW("SJH_MSE_CD")
                    Array_Den(lngCNT) = drW("SJH_DEN_NO")
                    lngCNT = lngCNT + 1                                                 'Arrayのカウント
                End If
            End If
NEXT_DENPYO:
        Next
        '-------------------------------
        lngFilNum3 = 5
        ' Pass three renumbers FIL_NUM3 on the source rows from 5 upward, copies slips without
        ' codes to OKSJH/OKSJM, and spreads codes between header and details.
        For Each drW As DataRow In ds.Tables(c_STRITTKSH).Rows


            lngErr = True   '条件にあう時は常にTrue

            intKB = 0       '同時取消フラグは常に0で初期化
            ' A header code blocks the copy; a detail code blocks it too unless the slip's key is
            ' in Array_M_* (intKB = 1).
            If drW("SJH_DEL_F") <> 0 Then lngErr = False
            For intCounter = LBound(Array_M_SYA) To UBound(Array_M_SYA) - 1
                If Array_M_SYA(intCounter) = drW("SJH_SYA_CD") And Array_M_TRI(intCounter) = drW("SJH_TRI_CD") And Array_M_MSE(intCounter) = drW("SJH_MSE_CD") And Array_M_DEN(intCounter) = drW("SJH_DEN_NO") Then
                    intKB = 1
                End If
            Next
            ' Details are found by key plus the pass-two FIL_NUM3, so slips sharing a key each get
            ' only their own lines.
            strFilter = "      SJM_TRI_CD = " & LPstrEditSQL(drW("SJH_TRI_CD"), True) & _
                        " AND SJM_MSE_CD = " & LPstrEditSQL(drW("SJH_MSE_CD"), True) & _
                        " AND SJM_SYA_CD = " & LPstrEditSQL(drW("SJH_SYA_CD"), True) & _
                        " AND SJM_DEN_NO = " & LPstrEditSQL(drW("SJH_DEN_NO"), True) & _
                        " AND SJM_FIL_NUM3 = " & LPstrEditSQL(drW("SJH_FIL_NUM3"), False)
            Dim drtest As DataRow() = ds.Tables(c_STRITTKSM).Select(strFilter, "SJM_GYO_NO")
            For intCounter = 0 To drtest.GetLength(0) - 1
                If drtest(intCounter)("SJM_DEL_F") <> 0 Then
                    If Not (intKB = 1) Then
                        lngErr = False
                    End If

                End If
            Next

            If lngErr Then     'エラーがなければ
                ' The copy is made before FIL_NUM3 is renumbered, so OKSJH and OKSJM keep matching
                ' pass-two numbers for LPblnInsertDB, while the source rows move to the numbers
                ' LPblnCreateDS matches on.
                LPblnOKds(ds, drW, drtest)
                drW("SJH_FIL_NUM3") = lngFilNum3
                For intCounter = 0 To drtest.GetUpperBound(0)
                    drtest(intCounter)("SJM_FIL_NUM3") = lngFilNum3
                    drtest(intCounter)("SJM_FIL_CHR3") = drW("SJH_TEI_FLG")      '訂正フラグ　セット 2012/10/02
                Next
            Else
                blnContainErr = False
                drW("SJH_FIL_NUM3") = lngFilNum3
                For intCounter = 0 To drtest.GetUpperBound(0)
                    drtest(intCounter)("SJM_FIL_NUM3") = lngFilNum3
                    drtest(intCounter)("SJM_FIL_CHR3") = drW("SJH_TEI_FLG")      '訂正フラグ　セット 2012/10/02
                Next
            End If
            intKB = 0                   '同時取消フラグは常に0で初期化
            lngFilNum3 = lngFilNum3 + 1
            ' A header at 0 takes the first nonzero detail code, and from then on details at 0
            ' take the header's: details 0, 920, 0 under header 0 end as 0, 920, 920 with header
            ' 920. This runs after the copy, so a slip let through by intKB can also appear on the
            ' proof list.
            For intCounter = 0 To drtest.GetUpperBound(0)
                '明細にエラーがあれば、ヘッダー部にもエラーを吐き出す。
                If drW("SJH_DEL_F") = 0 And drtest(intCounter)("SJM_DEL_F") <> 0 Then
                    drW("SJH_DEL_F") = drtest(intCounter)("SJM_DEL_F")
                ElseIf drW("SJH_DEL_F") <> 0 And drtest(intCounter)("SJM_DEL_F") = 0 Then
                    drtest(intCounter)("SJM_DEL_F") = drW("SJH_DEL_F")
                End If
            Next
        Next
        Return blnContainErr
    End Function

    '==========================
    ' LPblnOKds
    ' 　パラメータ説明　
    '          [in/out]
    '         ds        符号チェック後データセット
    '         drH       伝票ヘッダー
    '         drM       伝票明細
    ' 戻り値[Boolean]
    '                      True)正常終了
    '                      False)異常終了
    ' 内容   正常時データセット作成
    '==========================
    Private Function LPblnOKds(ByRef ds As DataSet, _
                                    ByVal drH As DataRow, _
                                    ByVal drM() As DataRow _
                                    ) As Boolean
        ' Adds copies of the header and each given detail to OKSJH and OKSJM through ItemArray, so
        ' later changes to the source rows do not reach the copies; it always returns True.
        Dim drMKinsert As DataRow = ds.Tables(c_STROKKSH).NewRow
        drMKinsert.ItemArray = drH.ItemArray
        ds.Tables(c_STROKKSH).Rows.Add(drMKinsert)
        Dim DRMinsert As DataRow
        For lngRecordIndex As Integer = 0 To drM.GetUpperBound(0)
            'データ作成
            DRMinsert = ds.Tables(c_STROKKSM).NewRow
            DRMinsert.ItemArray = drM(lngRecordIndex).ItemArray
            ds.Tables(c_STROKKSM).Rows.Add(DRMinsert)
        Next lngRecordIndex
        Return True
    End Function
    '==========================
    ' LPblnInitDS
    ' 戻り値[Boolean]
    '        True) データがある
    '        False) データなし 又は 取得失敗、データインポート不可
    ' 内容   移行先データセットの作成
    '==========================
    Private Function LPblnInitDS(ByRef ds As DataSet) As Boolean
        ' Fills ds with ITTSJH, ITTSJM and the combined ITTSJHM through GetMDBTableDataSet;
        ' nothing in this method returns False.
        ITO99Z.p_ITZ09D.GetMDBTableDataSet(c_STRITTKSH, ds)
        ITO99Z.p_ITZ09D.GetMDBTableDataSet(c_STRITTKSM, ds)
        ITO99Z.p_ITZ09D.GetMDBTableDataSet(c_STRITTKSM, c_STRITTKSH, c_STRITTKSHM, ds)
        Dim dt As DataTable
        ' OKSJH and OKSJM are clones, so they start empty with the same columns as the working
        ' tables and accept their ItemArray copies.
        dt = ds.Tables(c_STRITTKSH).Clone
        dt.TableName = c_STROKKSH
        ds.Tables.Add(dt)
        dt = ds.Tables(c_STRITTKSM).Clone
        dt.TableName = c_STROKKSM
        ds.Tables.Add(dt)
        Return True
    End Function
    '==========================
    ' LPblnGetConfigInfo
    ' 戻り値[Boolean]
    '                True)正常終了
    '                False)異常終了
    ' 内容   設定情報の取得
    '==========================
    Private Function LPblnGetConfigInfo() As Boolean
        ' 追加用局所変数
        Dim intCount As Integer             'レコード情報件数カウント
        ' Builds aryCol and the FILE layout values from the configuration rows for p_strFileID,
        ' then creates the record parsers and loads the layout of each record whose usage is YES.
        ' A record is validated and stored when KEY2 changes and once more after the loop for the
        ' last group. Any failure jumps to ERR_END, which drops every parser.
        Dim datrows2() As DataRow           'ループ用行配列
        Dim intW As Integer                 'ループ用カウンタ
        Dim strMSG As String                'メッセージ
        Dim structW As structRec            'レコード情報
        Dim strRecIDw As String
        '配列初期化
        aryCol = Nothing
        aryCol = New SortedList
        If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", p_strFileID) Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG12, c_STRClsITOPEP013)
            GoTo ERR_END
        End If
        ' Sorting by KEY1 and KEY2 keeps all rows of one record ID adjacent, which the
        ' group-by-KEY2 loop depends on.
        Dim datrow() As DataRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(p_strFileID) _
                                            .Select("", "KEY1 ASC,KEY2 ASC")

        ' An upper bound of 0 means one row and -1 means none, so at least two configuration rows
        ' are required.
        If datrow.GetUpperBound(0) <= 0 Then
            '設定情報なし
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG13, c_STRClsITOPEP013)
            GoTo ERR_END
        End If

        'レコード情報作成
        strRecIDw = String.Empty
        intBaseLen = 0
        intIdtPos = 0
        intIdtLen = 0
        strIdtLine = String.Empty
        intCount = 0
        structW = New structRec
        With structW
            .strIdent = String.Empty
            .strUsage = String.Empty
            .strMultiRec = "NO"
            .strMixedRec = "NO"
            .intRecLen = 0
            .strRecID = String.Empty
        End With
        '設定情報格納
        For intW = datrow.GetLowerBound(0) To datrow.GetUpperBound(0)
            ' KUBUN, KEY1 and KEY2 must be set on every row, each with its own message.
            If IsDBNull(datrow(intW)("KUBUN")) Then
                '区分で設定がされていない場合
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG14, c_STRClsITOPEP013)   '未設定
                GoTo ERR_END
            End If
            If IsDBNull(datrow(intW)("KEY1")) Then
                'KEY1がない場合
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG15, c_STRClsITOPEP013)   'キー１未設定
                GoTo ERR_END
            End If
            If IsDBNull(datrow(intW)("KEY2")) Then
                'KEY2がない場合
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG16, c_STRClsITOPEP013)
                GoTo ERR_END
            End If
            ' FILE rows set the layout values and unknown KEY2 names are skipped; every other KEY1
            ' value is treated as a record row.
            If datrow(intW)("KEY1") = "FILE" Then
                'KEY1がFILEの時
                Select Case datrow(intW)("KEY2")
                    Case "BASELEN"
                        intBaseLen = CInt(datrow(intW)("VALUE"))
                    Case "IDTPOS"
                        intIdtPos = CInt(datrow(intW)("VALUE"))
                    Case "IDTLEN"
                        intIdtLen = CInt(datrow(intW)("VALUE"))
                    Case "IDTLINE"
                        strIdtLine = CStr(datrow(intW)("VALUE"))
                    Case Else
                        Continue For
                End Select
            Else
                'KEY1がRECの時
                If IsDBNull(datrow(intW)("KEY3")) Then
                    ' A record row without KEY3 fails the load without a message.
                    GoTo ERR_END
                Else
                    '2つ目以降のレコードの時
                    If strRecIDw = String.Empty Then
                        strRecIDw = CStr(datrow(intW)("KEY2"))
                    End If
                    ' A new KEY2 closes the previous record: it needs a usage flag, and with flag
                    ' YES an identifier and, for FIXED, a nonzero length; this YES test is
                    ' case-sensitive, while LPblnConvert compares usage ignoring case.
                    If datrow(intW)("KEY2") <> strRecIDw Then
                        'レコード情報格納
                        If structW.strUsage = String.Empty Then
                            'レコード使用有無不明
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG17, c_STRClsITOPEP013)   'レコード使用有無未設定
                            GoTo ERR_END
                        ElseIf structW.strUsage = "YES" Then
                            If structW.strIdent = String.Empty Then
                                'レコード識別子不明
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG18, c_STRClsITOPEP013)   'レコード識別子未設定
                                GoTo ERR_END
                            End If
                            If p_strFormat = "FIXED" And structW.intRecLen = 0 Then
                                'レコード長が未設定の時
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG19, c_STRClsITOPEP013)   'レコード長未設定
                                GoTo ERR_END
                            End If
                        End If
                        'レコード情報格納
                        aryCol.Add(structW.strRecID, structW)
                        intCount = intCount + 1     'カウンタ追加
                        '構造体初期化
                        structW = New structRec
                        With structW
                            .strIdent = String.Empty
                            .strUsage = String.Empty
                            .strMultiRec = "NO"
                            .strMixedRec = "NO"
                            .intRecLen = 0
                            .strRecID = String.Empty
                        End With
                        strRecIDw = datrow(intW)("KEY2")
                    End If
                    '情報追加
                    structW.strRecID = datrow(intW)("KEY2")
                    Select Case datrow(intW)("KEY3")
                        Case "IDENT"    '識別
                            If IsDBNull(datrow(intW)("VALUE")) Then
                                structW.strIdent = String.Empty
                            Else
                                structW.strIdent = CStr(datrow(intW)("VALUE"))
                            End If
                        Case "USAGE"    '使用有無
                            If IsDBNull(datrow(intW)("VALUE")) Then
                                structW.strIdent = String.Empty
                            Else
                                structW.strUsage = CStr(datrow(intW)("VALUE"))
                            End If
                        Case "MULTIREC" '複数レコード利用可否
                            If Not IsDBNull(datrow(intW)("VALUE")) Then
                                structW.strMultiRec = CStr(datrow(intW)("VALUE"))
                            End If
                        Case "MIXEDREC" '兼用レコード利用可否
                            If Not IsDBNull(datrow(intW)("VALUE")) Then
                                structW.strMixedRec = CStr(datrow(intW)("VALUE"))
                            End If
                        Case "RECLEN"   'レコード長
                            '2012/10/09 追加 FIXED時 長さが数字でない場合のチェック
                            If p_strFormat = "FIXED" And IsNumeric(datrow(intW)("VALUE")) = False Then
                                structW.intRecLen = 0
                            Else
                                structW.intRecLen = CInt(datrow(intW)("VALUE"))
                            End If

                        Case Else
                    End Select
                End If
            End If
        Next
        ' The last group has no following KEY2 change, so it goes through the same checks here.
        If structW.strUsage = String.Empty Then
            'レコード使用有無不明
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG17, c_STRClsITOPEP013)   'レコード使用有無未設定
            GoTo ERR_END
        End If
        If structW.strUsage = "YES" Then
            If structW.strIdent = String.Empty Then
                'レコード識別子不明
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG18, c_STRClsITOPEP013)   'レコード識別子未設定
                GoTo ERR_END
            End If
            If p_strFormat = "FIXED" And structW.intRecLen = 0 Then
                'レコード長が未設定の時
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG19, c_STRClsITOPEP013)   'レコード長未設定
                GoTo ERR_END
            End If
        End If
        'レコード情報格納
        aryCol.Add(structW.strRecID, structW)
        intCount = intCount + 1     'カウンタ追加
        ' BASELEN and IDTLEN are required only for FIXED, while IDTPOS is required for every
        ' format.
        If p_strFormat = "FIXED" And intBaseLen = 0 Then
            '基本レコード長が不明
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG20, c_STRClsITOPEP013)   '基本レコード長未設定
            GoTo ERR_END
        End If
        If intIdtPos = 0 Then
            '識別子の位置が不明
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG21, c_STRClsITOPEP013)   '識別子位置未設定
            GoTo ERR_END
        End If
        If p_strFormat = "FIXED" And intIdtLen = 0 Then
            '識別子の長さが不明
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG22, c_STRClsITOPEP013)   '識別子項目長未設定
            GoTo ERR_END
        End If
        '構造体初期化
        structW = New structRec
        If aryCol.Count = 0 Then
            '設定情報なし
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG23, c_STRClsITOPEP013)   'ファイル構成情報未登録
            GoTo ERR_END
        End If
        With ITZ99Z
            ' Parsers are created only for the TSJFMT file ID; with any other ID the objConf
            ' fields keep whatever they held.
            Select Case p_strFileID
                Case c_STRTIYFMT
                    objConfFH = New ClsITZ09H(ITZ99Z, c_STRTIYRLFH)
                    objConfDH = New ClsITZ09H(ITZ99Z, c_STRTIYRLDH)
                    objConfHO = New ClsITZ09H(ITZ99Z, c_STRTIYRLHO)
                    objConfDM = New ClsITZ09H(ITZ99Z, c_STRTIYRLDM)
                    objConfMO = New ClsITZ09H(ITZ99Z, c_STRTIYRLMO)
                    objConfDT = New ClsITZ09H(ITZ99Z, c_STRTIYRLDT)
                    objConfFT = New ClsITZ09H(ITZ99Z, c_STRTIYRLFT)

            End Select
        End With
        'オブジェクト配列から取り出し
        Dim objWork As Object = aryCol("FH")
        Dim structWFH As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        objWork = aryCol("DH")
        Dim structWDH As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        objWork = aryCol("HO")
        Dim structWHO As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        objWork = aryCol("DM")
        Dim structWDM As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        objWork = aryCol("MO")
        Dim structWMO As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        objWork = aryCol("DT")
        Dim structWDT As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))
        objWork = aryCol("FT")
        Dim structWFT As structRec = If(objWork Is Nothing, New structRec, CType(objWork, structRec))

        '使用するレコードのみ、レコード構成情報を取得する
        If structWFH.strUsage = "YES" Then
            ' Only records with usage YES load their layout; the other parsers exist but are not
            ' loaded.
            If Not objConfFH.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG25, c_STRClsITOPEP013)
                GoTo ERR_END
            End If
        End If
        If structWDH.strUsage = "YES" Then
            If Not objConfDH.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG26, c_STRClsITOPEP013)
                GoTo ERR_END
            End If
        End If
        If structWHO.strUsage = "YES" Then
            If Not objConfHO.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG27, c_STRClsITOPEP013)
                GoTo ERR_END
            End If
        End If
        If structWDM.strUsage = "YES" Then
            If Not objConfDM.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG28, c_STRClsITOPEP013)
                GoTo ERR_END
            End If
        End If
        If structWMO.strUsage = "YES" Then
            If Not objConfMO.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG29, c_STRClsITOPEP013)
                GoTo ERR_END
            End If
        End If
        If structWDT.strUsage = "YES" Then
            If Not objConfDT.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG30, c_STRClsITOPEP013)
                GoTo ERR_END
            End If
        End If
        If structWFT.strUsage = "YES" Then
            If Not objConfFT.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG31, c_STRClsITOPEP013)
                GoTo ERR_END
            End If
        End If
        Return True
' Clearing all seven parsers means a failed load leaves none from this or an earlier run.
ERR_END:
        '異常終了時、設定Classを破棄する
        objConfFH = Nothing
        objConfDH = Nothing
        objConfHO = Nothing
        objConfDM = Nothing
        objConfMO = Nothing
        objConfDT = Nothing
        objConfFT = Nothing
        Return False
    End Function

    'オブジェクトがNothingの時、比較用の値を入れる
    Public Function GetDouble(ByVal objTarget As Object) As Double
        ' DBNull gives 0; other values go through Val, which reads leading digits, so 12abc gives
        ' 12 and abc gives 0.
        If IsDBNull(objTarget) Then
            GetDouble = 0
        Else
            GetDouble = CDbl(Val(objTarget))
        End If
    End Function
    'オブジェクトがNothingの時、比較用の値を入れる
    Public Function GetString(ByVal objTarget As Object) As String
        ' DBNull gives empty text; other values go through CStr and lose trailing spaces only, so
        ' a value with spaces on both sides keeps the leading ones.
        If IsDBNull(objTarget) Then
            GetString = String.Empty
        Else
            GetString = RTrim(CStr(objTarget))
        End If
    End Function

    '==========================
    ' LPblnCreateDS
    '　戻り値[Boolean]
    '       False:     異常
    '       True:      正常
    '  内容                   ITTSJHのエラーデータをもとにITTSJMを検索し、帳票用データセットを作成する。
    '   　最後の行処理　2013/06/13は不具合があったため
    '==========================
    Public Function LPblnCreateDS(ByRef dt As DataTable, ByRef dtt As DataTable) As Boolean
        '引数：更新配列
        Dim strSQL As String
        ' Fills dtTemp, built from the schema at strSchemaPath, with one proof list row per detail
        ' line of each flagged slip. Headers with a non-blank chain code and a nonzero code are
        ' taken in supplier, date, chain, shop and slip order, their details matched by supplier,
        ' chain, slip number and FIL_NUM3 and listed by line number. Any exception is shown,
        ' logged and returns False.
        Dim lngcnt As Integer = 0
        Dim datrows2() As DataRow           'ループ用行配列
        Dim datwork2() As DataRow           'ループ用行配列
        Dim intRecordIndex, intReadIndex As Integer
        Dim strFilter As String
        Dim strSort As String
        Dim strMamepath As String
        Dim strFilename As String
        Dim idwNonyu As String
        Dim strNonyu As String
        strSort = "SJH_TRI_CD, SJH_KEN_DT, SJH_SYA_CD, SJH_MSE_CD, SJH_DEN_NO"

        strFilter = "SJH_SYA_CD <> '' AND SJH_DEL_F <> 0 "                     'ブランクを検索していたが、全てのエラー行を検索する 2013/04/22
        datrows2 = dt.Select(strFilter, strSort)   'ここから3月31日追加
        '出力ファイル作成
        dtTemp = Nothing
        dtTemp = New Data.DataSet
        dtTemp.ReadXmlSchema(strSchemaPath)
        Try
            'アレイの数だけ回す
            'データセット作成　各伝票のヘッダーの数。
            For intReadIndex = 0 To datrows2.GetUpperBound(0)

                'データ　detail の行数だけ回す
                '新規作成
                '該当伝票のデータ数だけ回す

                strFilter = "  SJM_TRI_CD = " & LPstrEditSQL(datrows2(intReadIndex).Item("SJH_TRI_CD"), True) & _
                            " AND SJM_SYA_CD = " & LPstrEditSQL(datrows2(intReadIndex).Item("SJH_SYA_CD"), True) & _
                            " AND SJM_DEN_NO = " & LPstrEditSQL(datrows2(intReadIndex).Item("SJH_DEN_NO"), True) & _
                            " AND SJM_FIL_NUM3 = " & LPstrEditSQL(datrows2(intReadIndex).Item("SJH_FIL_NUM3"), False)

                datwork2 = dtt.Select(strFilter, "SJM_GYO_NO")
                '２次元検索　DTをもとに明細を検索。
                '明細の数だけ
                If datwork2.GetUpperBound(0) >= 0 Then
                    strFilter = "  SJM_TRI_CD = " & LPstrEditSQL(datrows2(intReadIndex).Item("SJH_TRI_CD"), True) & _
                                " AND SJM_SYA_CD = " & LPstrEditSQL(datrows2(intReadIndex).Item("SJH_SYA_CD"), True) & _
                                " AND SJM_DEN_NO = " & LPstrEditSQL(datrows2(intReadIndex).Item("SJH_DEN_NO"), True) & _
                                " AND SJM_FIL_NUM3 = " & LPstrEditSQL(datrows2(intReadIndex).Item("SJH_FIL_NUM3"), False)

                    datwork2 = dtt.Select(strFilter, "SJM_GYO_NO")
                    For intRecordIndex = 0 To datwork2.GetUpperBound(0)
                        tempDR = dtTemp.Tables(0).NewRow

                        ' Each row repeats the header fields, including the header's error code,
                        ' beside the fields of one detail.
                        tempDR("RA032_ERR_KBN") = datrows2(intReadIndex).Item("SJH_DEL_F")
                        tempDR("RA032_RCV_DT") = p_STRUpdateTime
                        tempDR("RA032_TRI_CD") = datrows2(intReadIndex).Item("SJH_TRI_CD")
                        tempDR("RA032_SYA_CD") = datrows2(intReadIndex).Item("SJH_SHIKI_KBN")
                        tempDR("RA032_MSE_CD") = datrows2(intReadIndex).Item("SJH_MSE_CD")
                        tempDR("RA032_DEN_NO") = datrows2(intReadIndex).Item("SJH_DEN_NO")
                        ' The date is cut with Mid into yyyy/MM/dd: 20130308 becomes 2013/03/08,
                        ' and a six-digit 130308 gives 1303/08/.
                        If CStr(datrows2(intReadIndex).Item("SJH_KEN_DT")) <> String.Empty Then
                            tempDR("RA032_KEN_DT") = Mid(datrows2(intReadIndex).Item("SJH_KEN_DT"), 1, 4) & "/" & Mid(datrows2(intReadIndex).Item("SJH_KEN_DT"), 5, 2) & "/" & Mid(datrows2(intReadIndex).Item("SJH_KEN_DT"), 7, 2)
                        Else
                            tempDR("RA032_KEN_DT") = ""
                        End If
                        tempDR("RA032_BUMON_CD") = datrows2(intReadIndex).Item("SJH_BUMON_CD")
                        tempDR("RA032_URI_KBN") = datrows2(intReadIndex).Item("SJH_URI_KBN")
                        tempDR("RA032_MSE_NM") = datrows2(intReadIndex).Item("SJH_MSE_NM")
                        tempDR("RA032_KOU_CD") = datrows2(intReadIndex).Item("SJH_KOU_CD")
                        tempDR("RA032_FIL_CHR1") = datrows2(intReadIndex).Item("SJH_FIL_CHR1")
                        tempDR("RA032_SJH_GEN_KEI") = datrows2(intReadIndex).Item("SJH_GEN_KEI")

                        tempDR("RA032_TEI_FLG") = datrows2(intReadIndex).Item("SJH_TEI_FLG")
                        tempDR("RA032_GYO_NO") = datwork2(intRecordIndex).Item("SJM_GYO_NO")
                        tempDR("RA032_JAN_CD") = datwork2(intRecordIndex).Item("SJM_JAN_CD")
                        tempDR("RA032_SHO_KBN") = datwork2(intRecordIndex).Item("SJM_SHO_KBN")
                        tempDR("RA032_SHO_NM") = datwork2(intRecordIndex).Item("SJM_SHO_NM")
                        tempDR("RA032_SJM_SU") = datwork2(intRecordIndex).Item("SJM_SU")
                        tempDR("RA032_SJM_GEN_TAN") = datwork2(intRecordIndex).Item("SJM_GEN_TAN")
                        Dim strWork As String = String.Empty
                        tempDR("RA032_NYH_DEN_NO") = ""

                        '取引先がマスタに存在しない場合、取引先名空白
                        If datrows2(intReadIndex).Item("SJH_DEL_F") = 910 Then
                            tempDR("RA032_TRI_NM") = ""
                        ElseIf Trim(CStr(datrows2(intReadIndex).Item("SJH_TRI_CD") & String.Empty)) <> String.Empty Then
                            idwNonyu = datrows2(intReadIndex).Item("SJH_TRI_CD")
                            tempDR("RA032_TRI_NM") = GET_TRI_NM(idwNonyu).ToString
                        Else
                            tempDR("RA032_TRI_NM") = ""
                        End If
                        lngcnt = lngcnt + 1
                        dtTemp.Tables(0).Rows.Add(tempDR)

                    Next

                End If

            Next intReadIndex


            Return True
        Catch ex As Exception
            ' The slips were committed before this runs, so a failure here loses only the proof
            ' list.
            MsgBox(ex.ToString)
            ITZ99Z.WriteLog("ClsITA014", "LPblnCreateDS", ex.Message)
            Return False
        End Try
    End Function

    ' 取引先名称を取得する
    Public Function GET_TRI_NM(ByVal TRI_CD As String) As String
        ' Returns the supplier name for the current chain, or empty text when no row matches; with
        ' several rows the last one read wins, and single quotes in both codes are doubled before
        ' going into the SQL.
        Dim strCRLF As String = vbCrLf
        Dim strHoS As String

        Dim strTRI_NM As String = ""
        Dim w_riyo_flg As String = ""

        strHoS = ""
        strHoS = "SELECT"
        strHoS = strHoS & strCRLF & "TRI_TRI_NM "
        strHoS = strHoS & strCRLF & "FROM ITMTRI"
        strHoS = strHoS & strCRLF & " WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
        strHoS = strHoS & strCRLF & " AND   TRI_TRI_CD = '" & Replace(TRI_CD, "'", "''") & "' " & vbCrLf

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strHoS) Then
                Do While .p_oleRdr.Read
                    strTRI_NM = .GetString(.p_oleRdr, "TRI_TRI_NM")
                Loop
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            Else
                ' When OpenReader fails, closing the reader may itself fail; that error is shown
                ' in a message box and the empty name returned.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            End If
        End With
        Return strTRI_NM
    End Function
    Private Sub CreateErrLogFile(ByVal ds As DataSet)

        ' Writes a Shift_JIS file named with the current time to the user's desktop, appending if
        ' it exists, with a title line and one line per slip.
        Dim streamWrit As System.IO.StreamWriter

        Dim strFile, strFilePath, strMsg, strBefDeno, strDeno As String

        Try

            'ディレクトリパス取得
            Dim strDeskTopPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
            strFile = "仕入実績データ整合性エラー_" & Format(Now, "yyyyMMddHHmmss") & ".log"
            strFilePath = System.IO.Path.Combine(strDeskTopPath, strFile)
            Dim FndJan As String = String.Empty
            strMsg = String.Empty
            strBefDeno = String.Empty
            strDeno = String.Empty


            streamWrit = New System.IO.StreamWriter(strFilePath, True, System.Text.Encoding.GetEncoding("shift_jis"))

            'タイトルを書く（項目名行）

            streamWrit.WriteLine("■仕入実績整合性エラー伝票情報")
            'ファイルの内容を書く
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Rows of one slip are adjacent in dtTemp, so comparing the joined supplier, shop
                ' and slip number with the previous row's writes each slip once; three detail rows
                ' of one slip give one line.
                strDeno = dr("RA032_TRI_CD").ToString & dr("RA032_MSE_CD").ToString & dr("RA032_DEN_NO").ToString

                If strDeno <> strBefDeno Then
                    strMsg = "・仕入先コード：" & dr("RA032_TRI_CD").ToString & "  "
                    strMsg = strMsg & "店コード：" & dr("RA032_MSE_CD").ToString & "  "
                    strMsg = strMsg & "仕入伝票番号：" & dr("RA032_DEN_NO").ToString & "  "
                    strMsg = strMsg & "検収日：" & dr("RA032_KEN_DT").ToString & "  "
                    strMsg = strMsg & "訂正フラグ：" & dr("RA032_TEI_FLG").ToString

                    streamWrit.WriteLine(strMsg)
                End If

                strBefDeno = strDeno

            Next dr

            streamWrit.Close()

            'インスタンスを破棄する（正常終了）
            streamWrit = Nothing

        Catch ex As Exception

            ' Any failure is reported in a message box, and ImportData still returns True
            ' afterwards.
            MsgBox("仕入実績データ整合性エラーログファイルの作成に失敗しました。" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "整合性エラーログファイル出力失敗")
        End Try
    End Sub

End Class

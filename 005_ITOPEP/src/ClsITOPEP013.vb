' Imports a slip data file into the order header and detail tables, and prints an error list when
' checks fail. ImportData drives everything. It loads the record layout from configuration, then
' parses the Shift_JIS file line by line into header and detail work tables. Slip and file
' trailers are merged back into those rows. LPblnCheck then validates the rows and copies the
' clean slips into separate OK tables. Only the OK rows are written, as inserts or updates inside
' one transaction. Rejected slips are turned into report rows by LPblnCreateDS and printed.
Imports System.IO
Imports ITZP
Imports ITOP
Imports ITBP

''' <summary>
''' Callers set p_strFileID, p_strFormat and p_strFilePath and then call ImportData. All other
''' members are helpers that share state through the fields below, so they only give correct results
''' when run in the order ImportData uses.
''' </summary>
Public Class ClsITOPEP013

#Region "メンバ変数宣言"
    '2006.02.01 f'以外を削除(from)
    Public p_strFileID As String
    '2006.02.01(to)

    Public p_strFormat As String
    ''' <summary>
    ''' p_strFileID picks both the configuration table and the set of record parsers. p_strFormat
    ''' equal to "FIXED" selects fixed-width parsing, and any other value means CSV. p_strFilePath
    ''' is the file that ImportData opens.
    ''' </summary>
    Public p_strFilePath As String
    ''' <summary>
    ''' p_intCMHNO is not read or written by any member of this class.
    ''' </summary>
    Public p_intCMHNO As Integer

    ''' <summary>
    ''' ImportData sets this to False when the file yields no header rows, and to True otherwise.
    ''' </summary>
    Public p_blnContainsData As Boolean
    ''' <summary>
    ''' Set to True when LPblnCheck rejects any slip; ImportData uses it to decide whether to print
    ''' the error list.
    ''' </summary>
    Public p_blnContainError As Boolean

    '2006.03.07 変数定義追加
    Public p_STRUpdateTime As String
    ''' <summary>
    ''' strTime is a scratch value for building p_STRUpdateTime in the two-argument constructor.
    ''' That constructor is the only place p_STRUpdateTime is set, and its text goes into the ADD_DT
    ''' and UPD_DT SQL literals and the printed list.
    ''' </summary>
    Public strTime As String


    '2006.02.20 変数定義(2品切れエリアに渡すデータセットの宣言)
    '2006.05.29  Datasetに変更
    Public dsTemp As DataSet
    ''' <summary>
    ''' dtTemp is the report DataSet that LPblnCreateDS rebuilds from the report schema and that
    ''' ImportData hands to PrepareReport. dsTemp is the working DataSet holding the work and OK
    ''' tables.
    ''' </summary>
    Public dtTemp As DataSet
    Private datReceive As DateTime
    '2006.02.20 変数定義(ここまで)

    '2006.03.07 変数定義追加
    Public tempDR As DataRow
    ''' <summary>
    ''' strReportPath and strSchemaPath are both filled by ImportData from the REPORT configuration
    ''' entries for strReportID, only when the data check failed.
    ''' </summary>
    Public strReportPath As String
    Private strReportID As String = "RPTOPE001"
    Private strReportID2 As String = "RPTOPE002"
    Public strSchemaPath As String
    ''' <summary>
    ''' ImportData resets this to True and overwrites it only with the result of PrintReport, so it
    ''' stays True whenever no list was printed.
    ''' </summary>
    Public blnPrinted As Boolean = True
#End Region

#Region "定数宣言"
    ''' <summary>
    ''' Used as the caller name in every message box and log entry from this class, except
    ''' LPblnCreateDS, which logs under its own literal.
    ''' </summary>
    Private Const c_STRClsITOPEP013 As String = "ITOPEP013"
    Private Const c_STRFUNCCONF As String = "ITOPEP01"

    '----追加 2005.1.21------------------------------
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
    '-------------------
    '----追加 2006.2.13--------------------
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

    '2006.05.06 (From) 表示項目内容にyyy/mm/dd HH:mm:ssがあるか比較し該当する場合は数字4桁を西暦変換
    Private Const c_STRMSG33 As String = ""
    Private Const c_STRMSG34 As String = ""
    Private Const c_STRMSG35 As String = ""
    '2006.05.06 (From) 表示項目内容にyyy/mm/dd HH:mm:ssがあるか比較し該当する場合は数字4桁を西暦変換

    Private Const c_STRTIYFMT As String = "TSJFMT"
    Private Const c_STRTIYRLFH As String = "TSJRLFH"
    Private Const c_STRTIYRLDH As String = "TSJRLDH"
    Private Const c_STRTIYRLHO As String = "TSJRLHO"
    Private Const c_STRTIYRLDM As String = "TSJRLDM"
    Private Const c_STRTIYRLMO As String = "TSJRLMO"
    Private Const c_STRTIYRLDT As String = "TSJRLDT"
    Private Const c_STRTIYRLFT As String = "TSJRLFT"

    ''' <summary>
    ''' These names serve both as DataSet table names and, for the first two, as the database tables
    ''' the generated SQL targets. The third names the combined layout whose rows LPblnConvert uses
    ''' as parse buffers.
    ''' </summary>
    Public Const c_STRITTKSH As String = "ITTSJH"
    Public Const c_STRITTKSM As String = "ITTSJM"
    Public Const c_STRITTKSHM As String = "ITTSJHM"
    '------------------------------------------
    '2006.02.20 定数定義、取込完了データのテーブル(OKKSH,OKKSM)に格納したデータを
    '一覧表作成処理に渡す為の定義(from)
    Public Const c_STROKKSH As String = "OKSJH"
    ''' <summary>
    ''' Names of the cloned OK tables that LPblnCheck fills through LPblnOKds. Only rows in these
    ''' tables reach the database.
    ''' </summary>
    Public Const c_STROKKSM As String = "OKSJM"
    '2006.02.20 定数定義(ここまで)

    '************************************************************************
    Private Const c_LNGONLINE As Long = 2           '処理区分(更新)
    ''' <summary>
    ''' c_LNGONLINE is written as ADD_KBN or UPD_KBN and c_LNGYUKO as DEL_F in every generated
    ''' INSERT and UPDATE.
    ''' </summary>
    Private Const c_LNGYUKO As Long = 0             '削除フラグ
    '************************************************************************

    Private Const c_STRSPACE As String = ""
    Private Const c_LNGZERO As Long = 0
    ''' <summary>
    ''' These SJH_TEI_FLG values choose insert (c_STR1ST) versus update (the other two) in
    ''' LPblnInsertDB. c_STR1ST also pads line numbers to two characters in LPblnCheck.
    ''' </summary>
    Private Const c_STR1ST As String = "00"     '2006.05.2 1品
    Private Const c_STR2ND As String = "01"     '2006.05.2 2品
    Private Const c_STR3RD As String = "02"     '2006.05.2 3品
#End Region

#Region "変数宣言"
    ''' <summary>
    ''' ITZ99Z is used for configuration, messages, logging and partner master reads. ITO99Z is used
    ''' for the work DataSet and for all transactional SQL.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ClsITO99Z
    Private ITOPEP098 As ClsITOPEP098
    ''' <summary>
    ''' Layout values read from the KEY1 = "FILE" configuration rows. intIdtPos is 1-based and,
    ''' together with intIdtLen, locates the record identifier in fixed-format lines.
    ''' </summary>
    Private intBaseLen As Integer
    Private intIdtPos As Integer
    Private intIdtLen As Integer
    Private strIdtLine As String
    ''' <summary>
    ''' One parser per record type: file header, slip header, header option, detail, detail option,
    ''' slip trailer and file trailer. They are created and prepared in LPblnGetConfigInfo, and all
    ''' are dropped again if that method fails.
    ''' </summary>
    Private objConfFH As ClsITZ09H
    Private objConfDH As ClsITZ09H
    Private objConfHO As ClsITZ09H
    Private objConfDM As ClsITZ09H
    Private objConfMO As ClsITZ09H
    Private objConfDT As ClsITZ09H
    Private objConfFT As ClsITZ09H
    ''' <summary>
    ''' Maps a record ID taken from the KEY2 column (for example "FH" or "DM") to its structRec,
    ''' holding the identifier, usage flag and record length.
    ''' </summary>
    Private aryCol As SortedList
    Private dsProof As DataSet
    Private dsPicking As DataSet

    Private dsDenpyo As DataSet
    '1品目の見出キー(DBに未登録のもの)
    Private Array_Sya() As String
    Private Array_Tri() As String
    Private Array_Mse() As String
    Private Array_Den() As String

    '1品目に明細重複があった見出キー
    Private Array_M_SYA() As String
    Private Array_M_TRI() As String
    Private Array_M_MSE() As String
    Private Array_M_DEN() As String

    ''' <summary>
    ''' it2 is the write index into the Array_M_* arrays. It is a class field, and LPblnCheck
    ''' resizes those arrays but never resets it2.
    ''' </summary>
    Private it2 As Long = 0
    ''' <summary>
    ''' mHantei counts detail records read since the last slip header. When it equals 1,
    ''' LPblnSetWork adds a new header row. When it is non-zero at the next slip header,
    ''' LPblnConvert advances the slip counter.
    ''' </summary>
    Private mHantei As Long
#End Region


#Region "コンストラクタ"
    ''' <summary>
    ''' Leaves ITO99Z and p_STRUpdateTime unset. LPblnInitDS, LPblnCheck and the transaction in
    ''' ImportData call through ITO99Z.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ITZ99Z = New ClsITZ99Z
        ITOPEP098 = New ClsITOPEP098
    End Sub

    ''' <summary>
    ''' Shares the caller's helper objects and stamps p_STRUpdateTime once. Every SQL statement and
    ''' list row produced by this instance uses that same timestamp text.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITO99Z As ClsITO99Z)
        MyBase.New()
        ITZ99Z = paraITZ99Z
        '2006.05.26(from)
        ITO99Z = paraITO99Z
        '2006.05.26(to)
        ITOPEP098 = New ClsITOPEP098

        '2006.03.11(from)
        ''2006.05.06 (From) 表示項目内容にyyy/mm/dd HH:mm:ssがあるか比較し該当する場合は数字4桁を西暦変換
        p_STRUpdateTime = System.DateTime.Now.ToString()

        ' When the four-digit year format gives fewer than four characters, the date is passed
        ' through GetSeireki with the iTeran configuration table. Otherwise the plain "yyyy/MM/dd
        ' HH:mm:ss" format is used directly.
        If Format(CDate(p_STRUpdateTime), "yyyy").Length < 4 Then
            ' 年月日を西暦変換し、時分秒を付加する

            strTime = ITZ99Z.p_ITZ09B.GetSeireki(Format(CDate(p_STRUpdateTime), "yyyyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            ' GetSeireki is expected to return an eight-character yyyyMMdd string. After the time
            ' is appended, the Mid calls below insert slashes after characters 4 and 6, and Mid(9,
            ' 11) takes the space and the HH:mm:ss part.
            strTime = strTime & " " & Format(CDate(p_STRUpdateTime), "HH:mm:ss")

            ' 年月日（上8桁）と時分秒（9桁以降）
            strTime = Mid(strTime, 1, 4) & "/" & Mid(strTime, 5, 2) & "/" & Mid(strTime, 7, 2) & Mid(strTime, 9, 11)

        Else
            strTime = Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss")

        End If
        p_STRUpdateTime = strTime
        '2006.05.06 (From) 表示項目内容にyyy/mm/dd HH:mm:ssがあるか比較し該当する場合は数字4桁を西暦変換

        '2006.03.11(to)
    End Sub
#End Region


#Region "デバッグメソッド"
    ''' <summary>
    ''' Overwrites the chain and vendor codes on ITZ99Z with fixed values. LPblnCheck compares
    ''' headers against the chain code, and the partner queries filter on it.
    ''' </summary>
    Private Sub LPsubSetDebugInfo()
        ITZ99Z.p_strChainCD = "4999999999999"
        ITZ99Z.p_strVenderCD = "999999"
    End Sub
#End Region


#Region "データ取り込み及び DBへの登録"
    ''' <summary>
    ''' Returns True only when the file was parsed, the OK rows were committed and, if there were
    ''' errors, the list was prepared and printed. Each failing step shows its own message and
    ''' returns False at once.
    ''' </summary>
    Public Function ImportData() As Boolean

        '----追加 2005.1.21------------------------------
        '---------------訂正 2005.06.23 3行追加
        Dim strBuffer As String = ""
        ' Reset here so a previous run's print result does not leak into this one.
        blnPrinted = True
        '-------------------

        '(1)初期処理
        If Not LPblnGetConfigInfo() Then Return False
        ' LPblnInitDS must run after LPblnGetConfigInfo and before LPblnConvert, because
        ' conversion writes into the tables it creates.
        If Not LPblnInitDS(dsTemp) Then Return False

        '(2)データ変換
        Dim rd As StreamReader
        Dim blnCnvt As Boolean
        Try
            '--------------------------2006/03/22
            rd = New StreamReader(p_strFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            '----追加 2005.1.21------------------------------
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG & p_strFilePath, c_STRClsITOPEP013)
            ' The file could not be opened, so the error is both shown and logged with the path.
            ' No DataSet work has been done yet.
            ITZ99Z.WriteLog(c_STRClsITOPEP013, "ImportData", ex.Message, c_STRMSG4 & p_strFilePath & "'")
            '-------------------
            Return False
        End Try
        ' The reader is closed whether or not conversion succeeds, including when LPblnConvert
        ' throws.
        Try
            ' On failure LPblnConvert has already shown a message for an unknown record type or a
            ' missing trailer match. The generic abort message below is shown in addition.
            blnCnvt = LPblnConvert(rd, dsTemp)
        Finally
            rd.Close()
        End Try
        ' Parser failures return False without their own message here, so this is the only message
        ' the user gets for them.
        If Not blnCnvt Then
            '----追加 2005.1.21------------------------------
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsITOPEP013)
            '-------------------
            Return False
        End If

        'データなしの場合、後半の処理に進まないようコントロールする
        p_blnContainsData = True
        ' Only the header work table is tested. A file holding just file headers, trailers or slip
        ' headers without detail lines counts as empty.
        If dsTemp.Tables(c_STRITTKSH).Rows.Count = 0 Then
            p_blnContainsData = False
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, c_STRMSG8, c_STRClsITOPEP013)
            Return False
        End If

        '(3)データ整合性チェック
        p_blnContainError = False
        ' A failed check does not stop the import. Rejected slips are simply absent from the OK
        ' tables, so only valid slips are written below, and the failures are listed afterwards.
        If Not LPblnCheck(dsTemp) Then
            p_blnContainError = True
            '###################################
            strBuffer &= c_STRMSG9
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, strBuffer, c_STRClsITOPEP013)
            '###################################
        End If

        '(4)DBへの書込み
        'DBﾄﾗﾝｻﾞｸｼｮﾝの開始
        ITO99Z.p_ITZ09D.BeginTrans()
        'DBへの書込み処理
        If Not LPblnInsertDB(dsTemp) Then
            'ﾛｰﾙﾊﾞｯｸ
            ITO99Z.p_ITZ09D.RollbackTrans()
            ' Any failed statement undoes every insert and update of this run, so the database
            ' never holds a partial import.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsITOPEP013)
            Return False
        End If

        'ｺﾐｯﾄ
        ITO99Z.p_ITZ09D.CommitTrans()

        '(5)結果メッセージの表示
        strBuffer = c_STRMSG3 & vbCrLf
        ' The count shown is the number of rows in the OK header table. Slips with a TEI_FLG other
        ' than "00", "01" or "02" are counted even though LPblnInsertDB writes nothing for them.
        strBuffer &= c_STRMSG11 & dsTemp.Tables(c_STROKKSH).Rows.Count
        ITZ99Z.p_ITZ09C.ShowMsgBox(93, strBuffer, c_STRClsITOPEP013)

        'データチェックでエラーがあった場合は一覧票を出力する
        If p_blnContainError = True Then
            '2006.02.23 一覧表を作成するための処理の追加(from)
            '（１）スキーマパスの取得

            '*****************************************************
            'RPTOPEから始まる一覧票は
            '一覧票用スキーマパス　+　一覧票名　のフルパスを取得する
            '*****************************************************
            strSchemaPath = String.Empty
            Dim drSchema As DataRow() = Nothing
            ' Looks up the SCHEMA entry for the report ID in the system configuration. A missing
            ' entry or a null value leaves strSchemaPath empty.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", _
                                ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSchema) Then
                Dim strSchema As String = drSchema(0).Item("VALUE")
                If Not IsDBNull(strSchema) Then
                    strSchemaPath = ITZ99Z.Combine( _
                        ITZ99Z.p_strSchemaPath, strSchema)
                End If
            End If
            ' The data is already committed at this point, so False here reports that the error
            ' list could not be produced, not that the import was undone.
            If strSchemaPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "")
                Return False
            End If

            ' Must run after strSchemaPath is set, because LPblnCreateDS rebuilds dtTemp from that
            ' schema file.
            If Not LPblnCreateDS(dsTemp.Tables(c_STRITTKSH), dsTemp.Tables(c_STRITTKSM)) Then
                Return False
            End If

            strReportPath = String.Empty
            ' ** レポートパスを取得
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSchema) Then
                Dim strSchema As String = drSchema(0).Item("VALUE")
                If Not IsDBNull(strSchema) Then
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strSchema)
                End If
            End If
            'レポートパスが取得できない場合
            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, "")
                Return False
            End If

            ' The report helper is given the same ITZ99Z instance, then prepared with the resolved
            ' report path, the report ID and the freshly built dtTemp before printing.
            Dim clsITZ014 As New ITZP.ClsITZ014(ITZ99Z)
            '印刷処理の準備をする
            clsITZ014.PrepareReport(strReportPath, strReportID, dtTemp)
            'レポートの印刷をする
            blnPrinted = clsITZ014.PrintReport()

            clsITZ014 = Nothing

            '2006.02.23 一覧表を作成するための処理の追加(ここまで)

        End If

        Return True

    End Function

    ''' <summary>
    ''' Parses each line into the shared buffer rows and turns detail records into header and detail
    ''' work rows. Slip trailers are matched by slip number and file trailers by file number.
    ''' Returns False on the first parser failure, unknown identifier or unmatched trailer.
    ''' </summary>
    Private Function LPblnConvert(ByRef rd As StreamReader, _
                                  ByRef ds As DataSet) As Boolean

        Dim strBuffer As String
        Dim strRec As String
        Dim lngFileCount As Long
        Dim lngFH As Long
        Dim strID As String
        Dim strIDL As String
        Dim drH As DataRow
        Dim drM As DataRow
        Dim drT As DataRow

        ' Identifiers for the seven record types come from aryCol. Each is compared with the
        ' identifier read from each line.
        Dim rcFH As structRec
        rcFH = aryCol(CObj("FH"))
        Dim FHID As String = rcFH.strIdent
        Dim rcDH As structRec
        rcDH = aryCol(CObj("DH"))
        Dim HeaderID As String = rcDH.strIdent
        Dim rcHO As structRec
        rcHO = aryCol(CObj("HO"))
        Dim HeaderOptionID As String = rcHO.strIdent
        Dim rcDM As structRec
        rcDM = aryCol(CObj("DM"))
        Dim MeisaiID As String = rcDM.strIdent
        Dim rcMO As structRec
        rcMO = aryCol(CObj("MO"))
        Dim MeisaiOptionID As String = rcMO.strIdent
        Dim rcDT As structRec
        rcDT = aryCol(CObj("DT"))
        Dim FooterID As String = rcDT.strIdent
        Dim rcFT As structRec
        rcFT = aryCol(CObj("FT"))
        Dim TrailerID As String = rcFT.strIdent

        Dim FHUsage As String
        Dim DHUsage As String
        Dim HOUsage As String
        Dim DMUsage As String
        Dim MOUsage As String
        Dim DTUsage As String
        Dim FTUsage As String
        ' Usage flags are trimmed here and compared case-insensitively below, whereas
        ' LPblnGetConfigInfo compares them with "YES" exactly.
        rcFH = aryCol(CObj("FH"))
        FHUsage = CStr(rcFH.strUsage).Trim
        rcDH = aryCol(CObj("DH"))
        DHUsage = CStr(rcDH.strUsage).Trim
        rcHO = aryCol(CObj("HO"))
        HOUsage = CStr(rcHO.strUsage).Trim
        rcDM = aryCol(CObj("DM"))
        DMUsage = CStr(rcDM.strUsage).Trim
        rcMO = aryCol(CObj("MO"))
        MOUsage = CStr(rcMO.strUsage).Trim
        rcDT = aryCol(CObj("DT"))
        DTUsage = CStr(rcDT.strUsage).Trim
        rcFT = aryCol(CObj("FT"))
        FTUsage = CStr(rcFT.strUsage).Trim

        '2006.02.23 データテーブルを追加(from)
        drH = ds.Tables(c_STRITTKSHM).NewRow
        drM = ds.Tables(c_STRITTKSHM).NewRow
        drT = ds.Tables(c_STRITTKSHM).NewRow
        '2006.02.23 データテーブルを追加(ここまで)


        '見出部の項目を初期化
        drH.Item("SJH_SYA_CD") = String.Empty
        drH.Item("SJH_MSE_CD") = String.Empty
        drH.Item("SJH_TRI_CD") = String.Empty
        drH.Item("SJH_KEN_DT") = 0
        drH.Item("SJH_DEN_NO") = String.Empty

        '伝票カウント
        Dim intDENCNT As Long = 1

        'ファイルのカレントポインタは先頭にある
        'lngFileCount　-> 処理レコードカウント
        'lngFH > 処理ファイルカウント
        mHantei = 0
        ' Reading stops at end of file or at the first empty line, and any lines after an empty
        ' line are ignored.
        Do While rd.Peek() > -1

            strRec = rd.ReadLine()
            If strRec = c_STRSPACE Then
                Exit Do
            End If
            '処理レコードカウント
            lngFileCount += 1
            '識別子が含まれるレコードをフォーマットに応じて取得する
            If p_strFormat = "FIXED" Then
                ' Identifier position is 1-based, hence the minus one. For example, IDTPOS 3 with
                ' IDTLEN 2 reads characters 3 and 4 of the line.
                strIDL = strRec.Substring(intIdtPos - 1, intIdtLen)
            Else
                ' In CSV format every line is treated as a detail record, so header, option and
                ' trailer branches are never taken.
                strIDL = MeisaiID   '2006.01.20　識別子判定は不必要
            End If

            ' Select Case takes the first matching Case, so if two record types are configured
            ' with the same identifier, the earlier branch always wins.
            Select Case strIDL
                Case FHID
                    '　(1) ファイルヘッダ
                    If String.Compare(FHUsage, "YES", True) = 0 Then

                        ' A "T" in column 43 of the file header is replaced with "1" before
                        ' parsing; the Mid statement converts the assigned 1 to text.
                        strBuffer = Mid(strRec, 43, 1)
                        If strBuffer = "T" Then
                            Mid(strRec, 43, 1) = 1
                        End If

                        If Not LPblnConvData(strRec, objConfFH, drH) Then Return False
                        ' lngFH numbers the files in the input and becomes UPD_KBN on every work
                        ' row. File trailers later use it to find their rows.
                        lngFH += 1

                    End If

                Case HeaderID
                    '　(2)伝票ヘッダ(見出部)
                    If Not LPblnConvData(strRec, objConfDH, drH) Then Return False

                    '前の伝票に明細があった場合は伝票カウントを加算する
                    If mHantei <> 0 Then
                        intDENCNT = intDENCNT + 1
                    End If
                    mHantei = 0


                Case HeaderOptionID
                    If String.Compare(HOUsage, "YES", True) = 0 Then

                        '　(3)見出部オプション
                        If Not LPblnConvData(strRec, objConfHO, drH) Then Return False
                    End If
                Case MeisaiID
                    '　(4)明細部
                    If Not LPblnConvData(strRec, objConfDM, drH) Then Return False

                    ' Counting details lets LPblnSetWork tell the first detail of a slip (mHantei
                    ' = 1) from later ones.
                    mHantei = mHantei + 1

                    '明細部オプションが無いときはここで格納する
                    If String.Compare(MOUsage, "NO", True) = 0 Then

                        If Not LPblnSetWork(drH, ds.Tables(c_STRITTKSH), ds.Tables(c_STRITTKSM), _
                                            intDENCNT, lngFH) Then Return False

                    End If

                Case MeisaiOptionID

                    If String.Compare(MOUsage, "YES", True) = 0 Then

                        '　(5)明細部オプション
                        If Not LPblnConvData(strRec, objConfMO, drH) Then Return False

                        If Not LPblnSetWork(drH, ds.Tables(c_STRITTKSH), ds.Tables(c_STRITTKSM), _
                                            intDENCNT, lngFH) Then Return False

                    End If

                ' The slip trailer is parsed into the separate drM buffer so its columns do not
                ' overwrite the header fields held in drH.
                Case FooterID
                    If String.Compare(DTUsage, "YES", True) = 0 Then

                        '　(6)伝票トレーラー(見出部トレーラー)
                        If Not LPblnConvData(strRec, objConfDT, drM) Then Return False

                        '２．見出部 ＝ ３．明細部　までを　更新（取込）する
                        If Not LPblnUpdWork(drM, ds.Tables(c_STRITTKSH), ds.Tables(c_STRITTKSM), _
                                            intDENCNT, True) Then Return False


                    End If

                ' The file trailer updates every work row whose UPD_KBN equals the current file
                ' number.
                Case TrailerID
                    If String.Compare(FTUsage, "YES", True) = 0 Then

                        '　(7)ファイルトレーラー
                        If Not LPblnConvData(strRec, objConfFT, drT) Then Return False
                        '２．見出部 ＝ ３．明細部　までを　更新（取込）する

                        If Not LPblnUpdWork(drT, ds.Tables(c_STRITTKSH), ds.Tables(c_STRITTKSM), _
                                            lngFH, False) Then Return False

                        ' When file headers are unused, this is the only place the file number
                        ' advances. The first file's rows therefore carry 0, the second file's
                        ' rows 1, and so on.
                        If String.Compare(FHUsage, "NO", True) = 0 Then lngFH += 1

                    End If

                ' Any identifier not configured aborts the whole conversion, and the message shows
                ' the line count and the identifier read.
                Case Else
                    strBuffer = "不正なレコード識別区分が設定されています。" & vbCrLf
                    strBuffer &= c_STRMSG6 & lngFileCount.ToString() & vbCrLf
                    strBuffer &= c_STRMSG7 & strIDL
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strBuffer, "ClsITOPEP013")
                    Return False
            End Select
            strID = strIDL
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Passes the record and the buffer row to the parser's fixed-width or CSV method according to
    ''' p_strFormat and returns the parser's result unchanged.
    ''' </summary>
    Private Function LPblnConvData(ByVal strRec As String, _
                                   ByRef ITZ09H As ClsITZ09H, _
                                   ByRef dr As DataRow) As Boolean
        Dim blnRet As Boolean = True
        If p_strFormat = "FIXED" Then
            blnRet = ITZ09H.ConvData(strRec, dr)
        Else
            blnRet = ITZ09H.ConvDataCSV(strRec, dr)
        End If
        Return blnRet '2006/01/20
    End Function

    ''' <summary>
    ''' Stores one detail line. It adds a header row for the first detail of a slip, or reuses the
    ''' header already stored for later details, then adds a detail row. Both rows are stamped with
    ''' the file number (UPD_KBN) and slip number (FIL_NUM1). Always returns True.
    ''' </summary>
    Private Function LPblnSetWork(ByRef drInput As DataRow, _
                                  ByRef dtKSH As DataTable, _
                                  ByRef dtKSM As DataTable, _
                                  ByVal lngD As Long, _
                                  ByVal lngF As Long) As Boolean

        Dim strBufferKSH As String
        Dim drNEW As DataRow

        ''''''''''''''V1.0 得意先コードは条件にいれない。（伝票番号は一意）
        strBufferKSH = _
                    "      SJH_TRI_CD = " & LPstrEditSQL(drInput("SJH_TRI_CD"), True) & _
                    " AND SJH_MSE_CD = " & LPstrEditSQL(drInput("SJH_MSE_CD"), True) & _
                    " AND SJH_DEN_NO = " & LPstrEditSQL(drInput("SJH_DEN_NO"), True)

        Dim drKSH() As DataRow  '得意先処理のWORK

        drKSH = dtKSH.Select(strBufferKSH)

        ' On the first detail, every header column that is non-null in drInput is copied to the
        ' new row. Later details of the same slip leave the header's copied fields as they are.
        If mHantei = 1 Then

            drNEW = dtKSH.NewRow

            dtKSH.Rows.Add(drNEW)

            Dim dc As DataColumn

            For Each dc In dtKSH.Columns


                If Not Convert.IsDBNull(drInput(dc.ColumnName)) Then

                    drNEW(dc.ColumnName) = drInput(dc.ColumnName)

                End If

            Next

            '2006/02/06 必須キー
        Else
            ' For later details, the first header row already added with the same three keys
            ' receives the stamps below.
            drNEW = drKSH(0)

        End If

        ' Null keys are replaced with empty values or zero so that later key filters and string
        ' comparisons in LPblnCheck do not meet DBNull.
        If Convert.IsDBNull(drNEW("SJH_SYA_CD")) Then
            drNEW("SJH_SYA_CD") = String.Empty
        End If
        If Convert.IsDBNull(drNEW("SJH_MSE_CD")) Then
            drNEW("SJH_MSE_CD") = String.Empty
        End If
        If Convert.IsDBNull(drNEW("SJH_TRI_CD")) Then
            drNEW("SJH_TRI_CD") = String.Empty
        End If
        If Convert.IsDBNull(drNEW("SJH_DEN_NO")) Then
            drNEW("SJH_DEN_NO") = String.Empty
        End If
        If Convert.IsDBNull(drNEW("SJH_KEN_DT")) Then
            drNEW("SJH_KEN_DT") = 0
        End If
        If Convert.IsDBNull(drNEW("SJH_FIL_CHR1")) Then
            drNEW("SJH_FIL_CHR1") = String.Empty
        End If

        ' These stamps are what LPblnUpdWork and LPblnCheck later select on.
        drNEW("SJH_UPD_KBN") = lngF '2006.02.01
        drNEW("SJH_FIL_NUM1") = lngD   'データカウント

        '-------------------------
        '明細行の追加
        '-------------------------
        Dim drNEWM As DataRow

        ' The detail row takes every non-null column from the same combined buffer. This works
        ' because the buffer's layout spans both the header and the detail tables.
        drNEWM = dtKSM.NewRow

        dtKSM.Rows.Add(drNEWM)

        Dim dcM As DataColumn

        For Each dcM In dtKSM.Columns


            If Not Convert.IsDBNull(drInput(dcM.ColumnName)) Then

                drNEWM(dcM.ColumnName) = drInput(dcM.ColumnName)

            End If

        Next
        '-------------------------------------------
        '見出をキーに置き換える
        '-------------------------------------------
        drNEWM("SJM_SYA_CD") = drInput("SJH_SYA_CD")
        drNEWM("SJM_MSE_CD") = drInput("SJH_MSE_CD")
        drNEWM("SJM_TRI_CD") = drInput("SJH_TRI_CD")
        drNEWM("SJM_DEN_NO") = drInput("SJH_DEN_NO")
        drNEWM("SJM_KEN_DT") = drInput("SJH_KEN_DT")
        drNEWM("SJM_FIL_CHR1") = drInput("SJH_FIL_CHR1")
        '-------------------------------------------
        drNEWM("SJM_UPD_KBN") = lngF '2006.02.01
        drNEWM("SJM_FIL_NUM1") = lngD   'データカウント


        Return True
    End Function

    ''' <summary>
    ''' Merges one trailer's fields into the work rows it closes. Header rows are updated before
    ''' detail rows, and lngCount is either the slip number or the file number.
    ''' </summary>
    Private Function LPblnUpdWork(ByRef drInput As DataRow, _
                                      ByRef dtKSH As DataTable, _
                                      ByRef dtKSM As DataTable, _
                                      ByVal lngCount As Long, _
                                      ByVal blnD As Boolean) As Boolean

        Dim strBufferKSH As String

        ' The slip trailer matches rows by FIL_NUM1 and the file trailer by UPD_KBN. Every non-null
        ' trailer column is copied onto all matching header and detail rows. No match shows a
        ' message and returns False, which stops the conversion.
        If blnD Then
            ' For example, the third slip gives the filter "SJH_FIL_NUM1 = '3'".
            strBufferKSH = "SJH_FIL_NUM1 = '" & lngCount.ToString & "'"
        Else
            strBufferKSH = "SJH_UPD_KBN = '" & lngCount.ToString & "'"
        End If

        Dim drKSH() As DataRow  '得意先処理のWORK
        Dim i As Integer
        Dim drNEW As DataRow

        drKSH = dtKSH.Select(strBufferKSH)
        ' If headers matched but no detail rows do, the header changes already made stay in place
        ' while False is returned.
        If drKSH.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG32, c_STRClsITOPEP013)
            Return False
        End If

        Dim dc As DataColumn

        For i = 0 To drKSH.GetUpperBound(0)

            drNEW = drKSH(i)

            For Each dc In dtKSH.Columns

                If Not Convert.IsDBNull(drInput(dc.ColumnName)) Then
                    drNEW(dc.ColumnName) = drInput(dc.ColumnName)
                End If

            Next


        Next

        ' The same number is applied to the detail table under its SJM_ column names.
        If blnD Then
            strBufferKSH = "SJM_FIL_NUM1 = '" & lngCount.ToString & "'"
        Else
            strBufferKSH = "SJM_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        drKSH = dtKSM.Select(strBufferKSH)

        If drKSH.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG32, c_STRClsITOPEP013)
            Return False
        End If

        Dim dcM As DataColumn
        For i = 0 To drKSH.GetUpperBound(0)

            drNEW = drKSH(i)

            For Each dcM In dtKSM.Columns


                If Not Convert.IsDBNull(drInput(dcM.ColumnName)) Then

                    drNEW(dcM.ColumnName) = drInput(dcM.ColumnName)

                End If

            Next

        Next
        Return True

    End Function

    ''' <summary>
    ''' Writes each OK slip. Headers flagged "00" get their detail lines inserted and then the
    ''' header; headers flagged "01" or "02" get their lines and header updated. Any other flag
    ''' writes nothing. Returns False at the first failed statement so ImportData can roll back.
    ''' </summary>
    Private Function LPblnInsertDB(ByRef ds As DataSet) As Boolean

        Dim drM() As DataRow
        Dim strSQL As String
        Dim ixJ As Integer
        Dim drH() As DataRow
        Dim ixI As Integer
        ' Only OK headers with a non-empty chain code are written, taken in chain-code order.
        Dim strWhere As String = "SJH_SYA_CD <> ''"
        Dim strSort As String = "SJH_SYA_CD "

        '取込OKの見出を取得
        drH = ds.Tables(c_STROKKSH).Select(strWhere, strSort)

        For ixI = 0 To drH.GetUpperBound(0)

            ' FIL_NUM3 keeps each header paired with its own OK detail rows. LPblnOKds copied both
            ' with the same sequence number, even when several slips share the four keys.
            strSQL = "      SJM_TRI_CD = " & LPstrEditSQL(drH(ixI)("SJH_TRI_CD"), True) & _
                     " AND SJM_MSE_CD = " & LPstrEditSQL(drH(ixI)("SJH_MSE_CD"), True) & _
                     " AND SJM_SYA_CD = " & LPstrEditSQL(drH(ixI)("SJH_SYA_CD"), True) & _
                     " AND SJM_DEN_NO = " & LPstrEditSQL(drH(ixI)("SJH_DEN_NO"), True) & _
                     " AND SJM_FIL_NUM3 = " & LPstrEditSQL(drH(ixI)("SJH_FIL_NUM3"), False)
            drM = ds.Tables(c_STROKKSM).Select(strSQL, "SJM_GYO_NO")

            ' Details are written before the header in both branches.
            If drH(ixI)("SJH_TEI_FLG") = c_STR1ST Then
                '1品目は新規登録
                For ixJ = 0 To drM.GetUpperBound(0)
                    ' Each detail line becomes its own INSERT, in line-number order.
                    strSQL = LPstrSQLKSMIns(drH(ixI), drM(ixJ))
                    If Not ITO99Z.p_ITZ09D.Execute(strSQL) Then Return False
                Next
                strSQL = LPstrSQLKSHIns(drH(ixI))
                If Not ITO99Z.p_ITZ09D.Execute(strSQL) Then Return False

            ElseIf drH(ixI)("SJH_TEI_FLG") = c_STR2ND Or drH(ixI)("SJH_TEI_FLG") = c_STR3RD Then
                '2,3品目は更新
                For ixJ = 0 To drM.GetUpperBound(0)
                    ' Updates match on the four keys and the line number, so a line missing from
                    ' the database is silently not changed.
                    strSQL = LPstrSQLKSMUpd(drH(ixI), drM(ixJ))
                    If Not ITO99Z.p_ITZ09D.Execute(strSQL) Then Return False
                Next
                strSQL = LPstrSQLKSHUpd(drH(ixI))
                If Not ITO99Z.p_ITZ09D.Execute(strSQL) Then Return False

            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Builds the header INSERT. Key and descriptive columns come from the row; the spare fields
    ''' are filled with empty strings or zero; ADD_KBN is 2, ADD_DT is the instance timestamp and
    ''' DEL_F is 0.
    ''' </summary>
    Private Function LPstrSQLKSHIns(ByRef drUpdated As DataRow) As String

        Dim strSQL As String
        Dim wk1 As String = vbNewLine
        ' FIL_NUM5 is written as NULL when its rendered value equals zero, and as its literal
        ' value otherwise.
        Dim strFilNum5 As String

        'SJH_FIL_NUM5が0の場合はNULLを登録する
        If LPstrEditSQL(drUpdated("SJH_FIL_NUM5"), False) = 0 Then
            strFilNum5 = "NULL"
        Else
            strFilNum5 = LPstrEditSQL(drUpdated("SJH_FIL_NUM5"), False)
        End If

        'SQL文の作成()
        strSQL = ""
        strSQL = "INSERT INTO ITTSJH ("
        strSQL &= wk1 & "SJH_SYA_CD, "
        strSQL &= wk1 & "SJH_MSE_CD, "
        strSQL &= wk1 & "SJH_TRI_CD, "
        strSQL &= wk1 & "SJH_KEN_DT, "
        strSQL &= wk1 & "SJH_DEN_NO, "
        strSQL &= wk1 & "SJH_DAT_KBN, "
        strSQL &= wk1 & "SJH_BUMON_CD, "
        strSQL &= wk1 & "SJH_DEN_KBN, "
        strSQL &= wk1 & "SJH_URI_KBN, "
        strSQL &= wk1 & "SJH_MSE_NM, "
        strSQL &= wk1 & "SJH_SHIKI_KBN, "
        strSQL &= wk1 & "SJH_KOU_CD, "
        strSQL &= wk1 & "SJH_GEN_KEI, "
        strSQL &= wk1 & "SJH_NEBIKI_KEI, "
        strSQL &= wk1 & "SJH_TEI_FLG, "
        strSQL &= wk1 & "SJH_FIL_CHR1, "
        strSQL &= wk1 & "SJH_FIL_CHR2, "
        strSQL &= wk1 & "SJH_FIL_CHR3, "
        strSQL &= wk1 & "SJH_FIL_CHR4, "
        strSQL &= wk1 & "SJH_FIL_CHR5, "
        strSQL &= wk1 & "SJH_FIL_NUM1, "
        strSQL &= wk1 & "SJH_FIL_NUM2, "
        strSQL &= wk1 & "SJH_FIL_NUM3, "
        strSQL &= wk1 & "SJH_FIL_NUM4, "
        strSQL &= wk1 & "SJH_FIL_NUM5, "
        strSQL &= wk1 & "SJH_ADD_KBN, "
        strSQL &= wk1 & "SJH_ADD_DT, "
        strSQL &= wk1 & "SJH_DEL_F "
        strSQL &= wk1 & ") VALUES ("
        strSQL &= wk1 & " " & LPstrEditSQL(drUpdated("SJH_SYA_CD"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_MSE_CD"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_TRI_CD"), True)
        ' KEN_DT is rendered unquoted as a number, while the totals below are rendered as quoted
        ' strings.
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_KEN_DT"), False)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_DEN_NO"), True)
        ' Data kind is always the literal 'H1' for headers.
        strSQL &= wk1 & ", " & "'H1'"               '固定 H1
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_BUMON_CD"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_DEN_KBN"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_URI_KBN"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_MSE_NM"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_SHIKI_KBN"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_KOU_CD"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_GEN_KEI"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_NEBIKI_KEI"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_TEI_FLG"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJH_FIL_CHR1"), True)
        strSQL &= wk1 & ",'" & "'"
        strSQL &= wk1 & ",'" & "'"
        strSQL &= wk1 & ",'" & "'"
        strSQL &= wk1 & ",'" & "'"
        strSQL &= wk1 & ", " & c_LNGZERO
        strSQL &= wk1 & ", " & c_LNGZERO
        strSQL &= wk1 & ", " & c_LNGZERO
        strSQL &= wk1 & ", " & c_LNGZERO
        strSQL &= wk1 & ", " & strFilNum5
        strSQL &= wk1 & ", " & c_LNGONLINE      '処理区分
        strSQL &= wk1 & ",'" & p_STRUpdateTime & "'"     '日付
        strSQL &= wk1 & ", " & c_LNGYUKO        '削除フラグ
        strSQL &= wk1 & ") "

        Return strSQL

    End Function

    ''' <summary>
    ''' Updates only the date, cost total, item flag, process flag, timestamps and delete flag of an
    ''' existing header. Both ADD_DT and UPD_DT are set to the instance timestamp.
    ''' </summary>
    Private Function LPstrSQLKSHUpd(ByRef drUpdated As DataRow) As String

        Dim strSQL As String
        Dim wk1 As String = vbNewLine

        strSQL = ""
        strSQL = "UPDATE ITTSJH SET "
        strSQL &= wk1 & " SJH_KEN_DT   = " & LPstrEditSQL(drUpdated("SJH_KEN_DT"), False)
        strSQL &= wk1 & ",SJH_GEN_KEI  = " & LPstrEditSQL(drUpdated("SJH_GEN_KEI"), True)
        strSQL &= wk1 & ",SJH_TEI_FLG  = " & LPstrEditSQL(drUpdated("SJH_TEI_FLG"), True)
        strSQL &= wk1 & ",SJH_UPD_KBN  = " & c_LNGONLINE         '処理区分(更新)
        strSQL &= wk1 & ",SJH_ADD_DT   = '" & p_STRUpdateTime & "'"
        strSQL &= wk1 & ",SJH_UPD_DT   = '" & p_STRUpdateTime & "'"
        strSQL &= wk1 & ",SJH_DEL_F    = " & c_LNGYUKO           '削除フラグ
        '---------------------------------------------
        'この部分より処理条件
        '---------------------------------------------
        strSQL &= wk1 & " WHERE SJH_SYA_CD   = " & LPstrEditSQL(drUpdated("SJH_SYA_CD"), True)
        strSQL &= wk1 & " AND   SJH_MSE_CD   = " & LPstrEditSQL(drUpdated("SJH_MSE_CD"), True)
        strSQL &= wk1 & " AND   SJH_TRI_CD   = " & LPstrEditSQL(drUpdated("SJH_TRI_CD"), True)
        strSQL &= wk1 & " AND   SJH_DEN_NO   = " & LPstrEditSQL(drUpdated("SJH_DEN_NO"), True)

        Return strSQL

    End Function

    Private Function LPstrSQLKSMUpd(ByRef drH As DataRow, _
                                    ByRef drUpdated As DataRow) As String

        Dim strSQL As String
        ' The amount is SJM_GEN_TAN × SJM_SU computed in Decimal and truncated toward zero by Fix.
        ' For example, 12.5 × 3 = 37.5 becomes 37, and −37.5 becomes −37.
        Dim dblGENGAK As Double
        '2009.5.28追加
        dblGENGAK = Fix(CDec(drUpdated("SJM_GEN_TAN")) * CDec(drUpdated("SJM_SU")))

        strSQL = ""
        strSQL = "UPDATE ITTSJM SET"

        '---------------------------------------------
        'この部分より処理集計データをセット
        '---------------------------------------------
        strSQL = strSQL & vbNewLine & "  SJM_SU        = " & LPstrEditSQL(drUpdated("SJM_SU"), True)
        strSQL = strSQL & vbCrLf & " ,SJM_GEN_TAN   = " & LPstrEditSQL(drUpdated("SJM_GEN_TAN"), True)
        strSQL = strSQL & vbCrLf & " ,SJM_KEN_DT    = " & LPstrEditSQL(drUpdated("SJM_KEN_DT"), False)
        strSQL = strSQL & vbCrLf & " ,SJM_GEN_GAK   = " & dblGENGAK
        strSQL = strSQL & vbCrLf & " ,SJM_UPD_KBN   = " & c_LNGONLINE           '処理区分(更新)
        strSQL = strSQL & vbCrLf & " ,SJM_ADD_DT    =" & "'" & p_STRUpdateTime & "'"
        strSQL = strSQL & vbCrLf & " ,SJM_UPD_DT    =" & "'" & p_STRUpdateTime & "'"
        strSQL = strSQL & vbCrLf & " ,SJM_DEL_F     = " & c_LNGYUKO               '削除フラグ
        '---------------------------------------------
        'この部分より処理条件
        '---------------------------------------------
        strSQL = strSQL & vbCrLf & " WHERE SJM_SYA_CD   = " & LPstrEditSQL(drUpdated("SJM_SYA_CD"), True)
        strSQL = strSQL & vbCrLf & " AND   SJM_MSE_CD   = " & LPstrEditSQL(drUpdated("SJM_MSE_CD"), True)
        strSQL = strSQL & vbCrLf & " AND   SJM_TRI_CD   = " & LPstrEditSQL(drUpdated("SJM_TRI_CD"), True)
        strSQL = strSQL & vbCrLf & " AND   SJM_DEN_NO   = " & LPstrEditSQL(drUpdated("SJM_DEN_NO"), True)
        ' GYO_NO is rendered unquoted here but quoted in the INSERT, so the matching depends on
        ' the database converting the literal.
        strSQL = strSQL & vbCrLf & " AND   SJM_GYO_NO   = " & LPstrEditSQL(drUpdated("SJM_GYO_NO"), False)

        Return strSQL

    End Function

    ''' <summary>
    ''' Builds the detail INSERT with data kind 'M1', the computed amount, the first two spare text
    ''' fields from the row, empty strings for the other three and zero for the numeric spares.
    ''' </summary>
    Private Function LPstrSQLKSMIns(ByRef drH As DataRow, _
                                    ByRef drUpdated As DataRow) As String

        Dim strSQL As String
        Dim wk1 As String = vbNewLine

        Dim dblGENGAK As Double

        ' Same truncated amount rule as in LPstrSQLKSMUpd, so inserted and updated lines compute
        ' SJM_GEN_GAK identically.
        dblGENGAK = Fix(CDec(drUpdated("SJM_GEN_TAN")) * CDec(drUpdated("SJM_SU")))

        'SQL文の作成()
        strSQL = ""
        strSQL = "INSERT INTO ITTSJM ("
        strSQL &= wk1 & "SJM_SYA_CD, "
        strSQL &= wk1 & "SJM_MSE_CD, "
        strSQL &= wk1 & "SJM_TRI_CD, "
        strSQL &= wk1 & "SJM_KEN_DT, "
        strSQL &= wk1 & "SJM_DEN_NO, "
        strSQL &= wk1 & "SJM_GYO_NO, "
        strSQL &= wk1 & "SJM_DAT_KBN, "
        strSQL &= wk1 & "SJM_SHO_KBN, "
        strSQL &= wk1 & "SJM_JAN_CD, "
        strSQL &= wk1 & "SJM_SU, "
        strSQL &= wk1 & "SJM_GEN_TAN, "
        strSQL &= wk1 & "SJM_NEBIKI, "
        strSQL &= wk1 & "SJM_GEN_GAK, "
        strSQL &= wk1 & "SJM_FIL_CHR1, "
        strSQL &= wk1 & "SJM_FIL_CHR2, "
        strSQL &= wk1 & "SJM_FIL_CHR3, "
        strSQL &= wk1 & "SJM_FIL_CHR4, "
        strSQL &= wk1 & "SJM_FIL_CHR5, "
        strSQL &= wk1 & "SJM_FIL_NUM1, "
        strSQL &= wk1 & "SJM_FIL_NUM2, "
        strSQL &= wk1 & "SJM_FIL_NUM3, "
        strSQL &= wk1 & "SJM_FIL_NUM4, "
        strSQL &= wk1 & "SJM_FIL_NUM5, "
        strSQL &= wk1 & "SJM_ADD_KBN, "
        strSQL &= wk1 & "SJM_ADD_DT, "
        strSQL &= wk1 & "SJM_DEL_F "
        strSQL &= wk1 & ") VALUES ("
        strSQL &= wk1 & " " & LPstrEditSQL(drUpdated("SJM_SYA_CD"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJM_MSE_CD"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJM_TRI_CD"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJM_KEN_DT"), False)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJM_DEN_NO"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJM_GYO_NO"), True)
        strSQL &= wk1 & ", " & "'M1'"               '固定 M1
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJM_SHO_KBN"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJM_JAN_CD"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJM_SU"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJM_GEN_TAN"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJM_NEBIKI"), True)
        strSQL &= wk1 & ", " & dblGENGAK
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJM_FIL_CHR1"), True)
        strSQL &= wk1 & ", " & LPstrEditSQL(drUpdated("SJM_FIL_CHR2"), True)

        ' FIL_CHR3, which LPblnCheck fills with the item flag in the work rows, is written as an
        ' empty string here.
        strSQL &= wk1 & ",'" & "'"
        strSQL &= wk1 & ",'" & "'"
        strSQL &= wk1 & ",'" & "'"
        strSQL &= wk1 & ", " & c_LNGZERO
        strSQL &= wk1 & ", " & c_LNGZERO
        strSQL &= wk1 & ", " & c_LNGZERO
        strSQL &= wk1 & ", " & c_LNGZERO
        strSQL &= wk1 & ", " & c_LNGZERO
        strSQL &= wk1 & ", " & c_LNGONLINE      '処理区分
        strSQL &= wk1 & ",'" & p_STRUpdateTime & "'"     '日付
        strSQL &= wk1 & ", " & c_LNGYUKO        '削除フラグセット
        strSQL &= wk1 & ") "

        Return strSQL

    End Function

    ''' <summary>
    ''' Copies FIL_NUM5 from the first row to the second and always returns True.
    ''' </summary>
    Private Function setFHdata2DH(ByVal drFHw As DataRow, ByVal drDHw As DataRow) As Boolean

        drDHw("SJH_FIL_NUM5") = drFHw("SJH_FIL_NUM5")

        Return True

    End Function

    ''' <summary>
    ''' Renders a column value as an SQL literal. Non-null strings are quoted with embedded quotes
    ''' doubled, so AB'C becomes 'AB''C'. Other non-null values are returned as their text. Null
    ''' becomes NULL unless blnReplace asks for the default instead.
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object, _
                                  ByVal blnString As Boolean, _
                                  Optional ByVal blnReplace As Boolean = False, _
                                  Optional ByVal txtDefault As String = "") As String

        If Convert.IsDBNull(objCol) Then
            If blnReplace Then
                If blnString Then
                    Return "'" & txtDefault & "'"
                Else
                    ' With replacement on, a null numeric value becomes "0" when no default text
                    ' is given.
                    If txtDefault = String.Empty Then
                        Return "0"
                    Else
                        Return txtDefault
                    End If
                End If
            Else
                Return "NULL"
            End If
        Else
            Dim objReturn As Object
            ' CStr gives the same text for strings and numbers; only the quoting step below
            ' differs.
            objReturn = CStr(objCol)
            If blnString Then
                '********************************************
                'SQL文字列が「'」を含んでいた場合の処理
                '********************************************
                objReturn = Replace(CStr(objReturn), "'", "''")
                Return "'" & objReturn & "'"
            Else
                Return CStr(objReturn)
            End If
        End If

    End Function

    ''' <summary>
    ''' Emits ",COL2 = value" on a new line for an UPDATE SET list, or the same without the comma
    ''' when blnComma is False. Columns that are null, blank strings or numerically zero produce an
    ''' empty string and leave blnUpdated untouched, so the caller can tell whether anything was
    ''' added.
    ''' </summary>
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
                                     ByVal strColName As String, _
                                     ByVal strColName2 As String, _
                                     ByRef dr As DataRow, _
                                     ByVal blnString As Boolean, _
                                     Optional ByVal blnComma As Boolean = True) As String
        Dim strSQL As String

        '********************************************
        '2006.02.04 項目がNULLの場合、SQLなしを追加
        '********************************************
        If Convert.IsDBNull(dr.Item(strColName)) Then
            Return String.Empty
        Else
            If blnString Then
                If Trim(CStr(dr.Item(strColName))) = String.Empty Then
                    Return String.Empty
                End If
            Else
                ' Val reads leading digits only: "0012" gives 12 and is emitted, while "0" or
                ' "abc" give 0 and are skipped.
                If Val(dr.Item(strColName)) = 0 Then
                    Return String.Empty
                End If
            End If
        End If

        ' The value is rendered through LPstrEditSQL with the same string flag used for the
        ' emptiness test.
        strSQL = vbNewLine
        If blnComma Then
            strSQL &= ","
        End If

        strSQL &= strColName2 & " = "
        strSQL &= LPstrEditSQL(dr.Item(strColName), blnString)
        blnUpdated = True

        Return strSQL

    End Function

    ''' <summary>
    ''' Validates every work slip in three passes. The first marks field errors, the second marks
    ''' duplicates and checks the first-item rule against the database, and the third copies clean
    ''' slips into the OK tables and aligns header and detail error codes. Returns False if any slip
    ''' was rejected; rejected slips are kept in the work tables with a non-zero DEL_F.
    ''' </summary>
    Private Function LPblnCheck(ByRef ds As DataSet) As Boolean

        Dim strBuffer, strAdd As String
        Dim strDEN As String
        Dim drK As DataRow
        Dim drM() As DataRow
        Dim drConf() As DataRow
        Dim lngDBCount As Long
        Dim blnRet As Boolean = True
        Dim blnChk_Flg As Boolean
        Dim ixMaxSu As Integer          'MAXROWSの行数
        Dim aryData() As Object
        Dim intInCnt As Integer
        Dim lngH_COUNT As Long = 0
        Dim lngMSUCOUNT As Long = 0
        Dim lngDupCnt As Long = 0
        Dim lngI As Long
        Dim intDupFlg As Integer = 0
        Dim blnDeni_Flg As Boolean
        Dim strBufM As String
        Dim intRetuM As Integer = 0
        ' lngCnt first numbers slips 1, 2, 3… in FIL_NUM3 during the second pass, then restarts at
        ' 5 for the renumbering in the third pass.
        Dim lngCnt As Long = 1                  'SJM_FIL_NUM3に入る順番
        Dim strDupSya() As String
        Dim strDupTri() As String
        Dim strDupMse() As String
        Dim strDupDen() As String
        Dim lngCount_D As Long = 1
        Dim ixI As Integer

        'ADD 2010.6.30 30,50,100に対応
        With ITZ99Z.p_ITZ09E
            ' Reads the MAXROWS option into ixMaxSu when present; no later step of this method
            ' uses it.
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), drConf) Then
                ixMaxSu = CInt(Val(drConf(0).Item("VALUE")))
            End If
        End With

        '取引先マスタからコードを取得する
        strBuffer = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM " & vbCrLf
        strBuffer &= " FROM  ITMTRI " & vbCrLf
        strBuffer &= " WHERE TRI_SYA_CD = " & "'" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strBuffer &= " AND   TRI_DEL_F = 0 " & vbCrLf

        ' Slot 0 is a placeholder, so partner codes occupy indexes 1 to UBound. The membership
        ' loop below starts at 1 accordingly.
        aryData = New Object(0) {}
        aryData(0) = New Object
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strBuffer) Then
                Do While .p_oleRdr.Read
                    intInCnt += 1
                    ReDim Preserve aryData(intInCnt)
                    aryData(intInCnt) = New Object
                    aryData(intInCnt) = .GetString(.p_oleRdr, 0)    'TRI_TRI_CD
                Loop
            End If

            ' The reader is closed whether or not OpenReader succeeded.
            .p_oleRdr.Close()
        End With

        '===================================================見出部のチェック
        For Each drK In ds.Tables(c_STRITTKSH).Rows

            ' Header rows are visited in table order, and the Nth row is paired with details whose
            ' FIL_NUM1 is N. This relies on LPblnSetWork adding exactly one header per slip, with
            ' consecutive slip numbers.
            lngH_COUNT += 1

            drK("SJH_DEL_F") = 0

            strBuffer = "SJM_FIL_NUM1 = " & lngCount_D
            lngCount_D += 1
            drM = ds.Tables(c_STRITTKSM).Select(strBuffer, "SJM_GYO_NO")

            '取引先マスタに登録されているか
            If Trim(drK.Item("SJH_TRI_CD") & String.Empty) <> String.Empty Then

                ' The partner check runs only when a code is present, and assumes failure (910)
                ' until the code is found in the master list. A blank code is caught by the
                ' required-field check below instead.
                drK("SJH_DEL_F") = 910

                For ixI = 1 To UBound(aryData)
                    If drK("SJH_TRI_CD") = aryData(ixI) Then
                        drK("SJH_DEL_F") = 0
                        Exit For
                    End If
                Next

                If drK("SJH_DEL_F") = 910 Then
                    blnRet = False
                End If
            End If

            '明細がない
            If drM.GetLength(0) = 0 Then
                ' Several checks can fail on one header; each overwrites SJH_DEL_F, so the last
                ' failing check's code is the one kept. A missing partner (910) and no details
                ' (940) leave 940.
                drK("SJH_DEL_F") = 940
                blnRet = False
            End If

            'チェーンコードが異なる
            If Trim(drK.Item("SJH_SYA_CD") & String.Empty) <> String.Empty Then
                ' A header carrying a different chain code than the current one gets 950.
                If drK.Item("SJH_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    drK("SJH_DEL_F") = 950
                    blnRet = False
                End If
            End If

            ' A blank chain code is filled from the current chain code, so the required check that
            ' follows fails only if the current chain code itself is blank.
            If Trim(drK.Item("SJH_SYA_CD") & String.Empty) = String.Empty Then
                '2009.12.4 追加
                drK("SJH_SYA_CD") = ITZ99Z.p_strChainCD
            End If

            '必須項目
            If Trim(drK.Item("SJH_SYA_CD") & String.Empty) = String.Empty Then
                ' Each required field missing gives 960: chain code, shop, partner, slip date,
                ' slip number and FIL_CHR1.
                drK("SJH_DEL_F") = 960
                blnRet = False
            End If

            If Trim(drK.Item("SJH_MSE_CD") & String.Empty) = String.Empty Then
                drK("SJH_DEL_F") = 960
                blnRet = False
            End If

            If Trim(drK.Item("SJH_TRI_CD") & String.Empty) = String.Empty Then
                drK("SJH_DEL_F") = 960
                blnRet = False
            End If

            '見出日付チェック
            If IsDBNull(drK.Item("SJH_KEN_DT")) Then
                drK("SJH_DEL_F") = 960
                blnRet = False
            Else
                ' The date is zero-padded to six digits and formatted by EditDateSrash before
                ' IsDate is applied. A value that fails gives 970.
                strDEN = ITO99Z.p_ITZ09B.EditDateSrash(Format(drK.Item("SJH_KEN_DT"), "000000"))
                If Not IsDate(strDEN) Then
                    drK("SJH_DEL_F") = 970
                    blnRet = False
                End If
            End If

            If Trim(drK.Item("SJH_DEN_NO") & String.Empty) = String.Empty Then
                drK("SJH_DEL_F") = 960
                blnRet = False
            End If

            If Trim(drK.Item("SJH_FIL_CHR1") & String.Empty) = String.Empty Then
                drK("SJH_DEL_F") = 960
                blnRet = False
            End If

            '明細部に見出のキーを設定する
            For ixI = 0 To drM.GetUpperBound(0)

                ' Each detail line starts clean and gets 960 only if its line number is blank. Its
                ' keys are then overwritten from the header, so later key-based selects find it.
                drM(ixI)("SJM_DEL_F") = 0

                If Trim(drM(ixI).Item("SJM_GYO_NO") & String.Empty) = String.Empty Then
                    drM(ixI)("SJM_DEL_F") = 960
                    blnRet = False
                End If

                drM(ixI)("SJM_SYA_CD") = drK.Item("SJH_SYA_CD")
                drM(ixI)("SJM_MSE_CD") = drK.Item("SJH_MSE_CD")
                drM(ixI)("SJM_TRI_CD") = drK.Item("SJH_TRI_CD")
                drM(ixI)("SJM_DEN_NO") = drK.Item("SJH_DEN_NO")
                drM(ixI)("SJM_KEN_DT") = drK.Item("SJH_KEN_DT")
                drM(ixI)("SJM_FIL_CHR1") = drK.Item("SJH_FIL_CHR1")

                ' Line numbers are left-padded to two characters: "5" becomes "05", and "123"
                ' keeps only its last two characters, "23".
                drM(ixI)("SJM_GYO_NO") = Right(c_STR1ST & drM(ixI)("SJM_GYO_NO"), 2)

            Next

        Next

        '見出件数分の配列を作る
        ReDim Array_Sya(lngH_COUNT)
        ReDim Array_Tri(lngH_COUNT)
        ReDim Array_Mse(lngH_COUNT)
        ReDim Array_Den(lngH_COUNT)

        ReDim Array_M_SYA(lngH_COUNT)
        ReDim Array_M_TRI(lngH_COUNT)
        ReDim Array_M_MSE(lngH_COUNT)
        ReDim Array_M_DEN(lngH_COUNT)

        ReDim strDupSya(lngH_COUNT)
        ReDim strDupTri(lngH_COUNT)
        ReDim strDupMse(lngH_COUNT)
        ReDim strDupDen(lngH_COUNT)

        lngCount_D = 1

        '===================================================重複チェック
        For Each drK In ds.Tables(c_STRITTKSH).Rows

            ' The second pass repeats the FIL_NUM1 pairing from the first pass, so both passes see
            ' the same details for each header.
            strBuffer = "SJM_FIL_NUM1 = " & lngCount_D
            lngCount_D += 1
            drM = ds.Tables(c_STRITTKSM).Select(strBuffer, "SJM_GYO_NO")

            '1品目の見出重複
            If drK.Item("SJH_TEI_FLG") = c_STR1ST Then

                ' A first-item header whose four keys and flag occur more than once in the file is
                ' marked 920. Every copy is marked, not just the later ones.
                strBuffer = "      SJH_TRI_CD = " & LPstrEditSQL(drK("SJH_TRI_CD"), True) & _
                            " AND SJH_MSE_CD = " & LPstrEditSQL(drK("SJH_MSE_CD"), True) & _
                            " AND SJH_SYA_CD = " & LPstrEditSQL(drK("SJH_SYA_CD"), True) & _
                            " AND SJH_DEN_NO = " & LPstrEditSQL(drK("SJH_DEN_NO"), True)
                strAdd = " AND SJH_TEI_FLG = " & LPstrEditSQL(drK("SJH_TEI_FLG"), True)

                If ds.Tables(c_STRITTKSH).Select(strBuffer & strAdd).GetLength(0) > 1 Then
                    drK("SJH_DEL_F") = 920
                    blnRet = False
                End If

            End If

            '見出と明細に連番をふる
            drK.Item("SJH_FIL_NUM3") = lngCnt

            ' Details share their header's sequence number and record the header's item flag in
            ' FIL_CHR3. Later selects rely on both.
            For ixI = 0 To drM.GetUpperBound(0)
                drM(ixI).Item("SJM_FIL_NUM3") = lngCnt
                drM(ixI).Item("SJM_FIL_CHR3") = drK.Item("SJH_TEI_FLG")
            Next

            lngCnt += 1

            '1品目の明細重複
            If drK.Item("SJH_TEI_FLG") = c_STR1ST Then

                ' blnDeni_Flg holds the result as it stood before this header's duplicate-line
                ' check. A matching second- or third-item header later restores it.
                blnDeni_Flg = blnRet

                For ixI = 0 To drM.GetUpperBound(0)
                    ' A line is a duplicate when another line has the same four keys, the same
                    ' line number and the same item flag.
                    strBufM = "      SJM_SYA_CD = " & LPstrEditSQL(drM(ixI)("SJM_SYA_CD"), True) & _
                              " AND SJM_MSE_CD = " & LPstrEditSQL(drM(ixI)("SJM_MSE_CD"), True) & _
                              " AND SJM_TRI_CD = " & LPstrEditSQL(drM(ixI)("SJM_TRI_CD"), True) & _
                              " AND SJM_DEN_NO = " & LPstrEditSQL(drM(ixI)("SJM_DEN_NO"), True) & _
                              " AND SJM_GYO_NO = " & LPstrEditSQL(drM(ixI)("SJM_GYO_NO"), False) & _
                              " AND SJM_FIL_CHR3 = " & LPstrEditSQL(drK("SJH_TEI_FLG"), True)

                    If ds.Tables(c_STRITTKSM).Select(strBufM).GetLength(0) > 1 Then
                        drM(ixI)("SJM_DEL_F") = 920
                        blnRet = False

                        '重複のあった見出キーを記憶
                        strDupSya(lngDupCnt) = drK("SJH_SYA_CD")
                        strDupTri(lngDupCnt) = drK("SJH_TRI_CD")
                        strDupMse(lngDupCnt) = drK("SJH_MSE_CD")
                        strDupDen(lngDupCnt) = drK("SJH_DEN_NO")
                        intDupFlg = 1
                    End If
                Next

                If intDupFlg = 1 Then
                    lngDupCnt += 1
                    intDupFlg = 0
                End If
            End If

            ' Second- and third-item slips must update an existing header. They pass if the header
            ' is already in the database, or if a first-item header with the same keys appeared
            ' earlier in this file.
            If drK.Item("SJH_TEI_FLG") = c_STR2ND Or drK.Item("SJH_TEI_FLG") = c_STR3RD Then

                '2,3品目はDBに見出が存在すること
                strBuffer = "SELECT COUNT(*) FROM ITTSJH WHERE"
                strBuffer = strBuffer & _
                            "      SJH_TRI_CD = " & LPstrEditSQL(drK("SJH_TRI_CD"), True) & _
                            " AND SJH_MSE_CD = " & LPstrEditSQL(drK("SJH_MSE_CD"), True) & _
                            " AND SJH_SYA_CD = " & LPstrEditSQL(drK("SJH_SYA_CD"), True) & _
                            " AND SJH_DEN_NO = " & LPstrEditSQL(drK("SJH_DEN_NO"), True)

                ' COUNT(*) always returns one row, so a single Read suffices. The reader is closed
                ' before the next query.
                With ITO99Z.p_ITZ09D
                    .OpenReader(.p_oleRdr, strBuffer)
                    .p_oleRdr.Read()
                    lngDBCount = CLng(.p_oleRdr(0))
                    .p_oleRdr.Close()
                End With

                If lngDBCount = 0 Then
                    'DBにない場合は同じファイルの1品目にあるか
                    For lngI = 0 To Array_Sya.Length - 1
                        ' The search only sees first-item headers processed earlier in this pass,
                        ' so a first item must precede its later items in the file.
                        If Array_Sya(lngI) = drK("SJH_SYA_CD") _
                            And Array_Tri(lngI) = drK("SJH_TRI_CD") _
                                And Array_Mse(lngI) = drK("SJH_MSE_CD") _
                                    And Array_Den(lngI) = drK("SJH_DEN_NO") Then

                            ' If the matching first item had duplicate lines, the earlier result
                            ' is restored and this header's key is recorded, so the third pass
                            ' ignores detail errors on it.
                            For ixI = 0 To strDupSya.Length - 1
                                If strDupSya(ixI) = drK("SJH_SYA_CD") _
                                    And strDupTri(ixI) = drK("SJH_TRI_CD") _
                                        And strDupMse(ixI) = drK("SJH_MSE_CD") _
                                            And strDupDen(ixI) = drK("SJH_DEN_NO") Then

                                    blnRet = blnDeni_Flg

                                    Array_M_SYA(it2) = drK("SJH_SYA_CD")
                                    Array_M_TRI(it2) = drK("SJH_TRI_CD")
                                    Array_M_MSE(it2) = drK("SJH_MSE_CD")
                                    Array_M_DEN(it2) = drK("SJH_DEN_NO")

                                    it2 += 1
                                End If
                            Next
                            ' Leaving the loop early keeps lngI within bounds, which the following
                            ' test uses to detect that no match was found.
                            Exit For
                        End If
                    Next

                    ' After a full pass without a match, lngI equals the array length, so the slip
                    ' gets 930.
                    If lngI > Array_Sya.Length - 1 Then
                        drK.Item("SJH_DEL_F") = 930
                        blnRet = False
                    End If

                End If

            Else
                '1品目はDBに見出が存在しないこと
                strBuffer = "SELECT COUNT(*) FROM ITTSJH WHERE" & _
                            "      SJH_TRI_CD = " & LPstrEditSQL(drK("SJH_TRI_CD"), True) & _
                            " AND SJH_MSE_CD = " & LPstrEditSQL(drK("SJH_MSE_CD"), True) & _
                            " AND SJH_SYA_CD = " & LPstrEditSQL(drK("SJH_SYA_CD"), True) & _
                            " AND SJH_DEN_NO = " & LPstrEditSQL(drK("SJH_DEN_NO"), True)

                ' Any flag other than "01" or "02", including "00", takes this branch: the slip
                ' must not yet be in the database, otherwise it gets 920.
                With ITO99Z.p_ITZ09D
                    .OpenReader(.p_oleRdr, strBuffer)
                    .p_oleRdr.Read()
                    lngDBCount = CLng(.p_oleRdr(0))
                    .p_oleRdr.Close()
                End With

                If lngDBCount > 0 Then
                    drK.Item("SJH_DEL_F") = 920
                    blnRet = False
                Else
                    ' Only first-item headers not found in the database are recorded here for
                    ' later items to match against.
                    Array_Sya(lngMSUCOUNT) = drK.Item("SJH_SYA_CD")
                    Array_Tri(lngMSUCOUNT) = drK.Item("SJH_TRI_CD")
                    Array_Mse(lngMSUCOUNT) = drK.Item("SJH_MSE_CD")
                    Array_Den(lngMSUCOUNT) = drK.Item("SJH_DEN_NO")

                    lngMSUCOUNT += 1
                End If
            End If

        Next

        '===================================================OKデータの作成
        lngCnt = 5

        ' Third pass: a slip goes to the OK tables when its header code is 0 and all its lines are
        ' 0, or, for keys recorded in Array_M_*, when the header is 0 regardless of line codes.
        For Each drK In ds.Tables(c_STRITTKSH).Rows

            blnChk_Flg = True

            intRetuM = 0

            ' Starting from True, any non-zero header code rejects the slip outright.
            If drK.Item("SJH_DEL_F") <> 0 Then
                blnChk_Flg = False
            End If

            ' The whole list is scanned, so intRetuM is 1 if any recorded key matches.
            For lngI = 0 To Array_M_SYA.Length - 1
                If Array_M_SYA(lngI) = drK.Item("SJH_SYA_CD") _
                    And Array_M_TRI(lngI) = drK.Item("SJH_TRI_CD") _
                        And Array_M_MSE(lngI) = drK.Item("SJH_MSE_CD") _
                            And Array_M_DEN(lngI) = drK.Item("SJH_DEN_NO") Then

                    intRetuM = 1
                End If
            Next

            ' Details are selected by the four keys plus the second-pass sequence number. Earlier
            ' slips of this pass have already been renumbered from 5, so mostly only this slip's
            ' lines match.
            strBuffer = "      SJM_TRI_CD = " & LPstrEditSQL(drK("SJH_TRI_CD"), True) & _
                        " AND SJM_MSE_CD = " & LPstrEditSQL(drK("SJH_MSE_CD"), True) & _
                        " AND SJM_SYA_CD = " & LPstrEditSQL(drK("SJH_SYA_CD"), True) & _
                        " AND SJM_DEN_NO = " & LPstrEditSQL(drK("SJH_DEN_NO"), True) & _
                        " AND SJM_FIL_NUM3 = " & LPstrEditSQL(drK("SJH_FIL_NUM3"), False)

            drM = ds.Tables(c_STRITTKSM).Select(strBuffer, "SJM_GYO_NO")

            For ixI = 0 To drM.GetLength(0) - 1
                ' A line error rejects the slip unless its key was recorded in Array_M_*.
                If drM(ixI).Item("SJM_DEL_F") <> 0 And Not (intRetuM = 1) Then
                    blnChk_Flg = False
                End If
            Next

            If blnChk_Flg Then
                'OKに追加
                LPblnOKds(ds, drK, drM)

                ' The OK copies keep the second-pass sequence number, which LPblnInsertDB uses for
                ' pairing. The work rows get the new number, which LPblnCreateDS uses.
                drK.Item("SJH_FIL_NUM3") = lngCnt
                For ixI = 0 To drM.GetUpperBound(0)
                    drM(ixI).Item("SJM_FIL_NUM3") = lngCnt
                    drM(ixI).Item("SJM_FIL_CHR3") = drK.Item("SJH_TEI_FLG")
                Next

            Else
                ' Any rejected slip makes the whole check return False.
                blnRet = False
                drK.Item("SJH_FIL_NUM3") = lngCnt
                For ixI = 0 To drM.GetUpperBound(0)
                    drM(ixI).Item("SJM_FIL_NUM3") = lngCnt
                    drM(ixI).Item("SJM_FIL_CHR3") = drK.Item("SJH_TEI_FLG")
                Next
            End If

            intRetuM = 0
            lngCnt += 1

            '見出と明細のエラー区分をそろえる
            For ixI = 0 To drM.GetUpperBound(0)
                If drK.Item("SJH_DEL_F") = 0 _
                    And drM(ixI).Item("SJM_DEL_F") <> 0 Then

                    drK.Item("SJH_DEL_F") = drM(ixI).Item("SJM_DEL_F")

                ElseIf drK.Item("SJH_DEL_F") <> 0 _
                    And drM(ixI).Item("SJM_DEL_F") = 0 Then

                    drM(ixI).Item("SJM_DEL_F") = drK.Item("SJH_DEL_F")
                End If
            Next

        Next

        Return blnRet
    End Function

    ''' <summary>
    ''' Appends copies of one header and its lines to the OK tables. ItemArray copies the values, so
    ''' later changes to the work rows do not reach the copies. Always returns True.
    ''' </summary>
    Private Function LPblnOKds(ByRef ds As DataSet, ByVal drH As DataRow, ByVal drM() As DataRow) As Boolean

        Dim drNew As DataRow
        Dim ixI As Integer

        drNew = ds.Tables(c_STROKKSH).NewRow
        drNew.ItemArray = drH.ItemArray

        ds.Tables(c_STROKKSH).Rows.Add(drNew)

        For ixI = 0 To drM.GetUpperBound(0)

            drNew = ds.Tables(c_STROKKSM).NewRow
            drNew.ItemArray = drM(ixI).ItemArray
            ds.Tables(c_STROKKSM).Rows.Add(drNew)

        Next

        Return True

    End Function

    '************************************************
    '2006.03.10 アンダーフィールド対応のため修正
    '************************************************
    Private Function LPblnInitDS(ByRef ds As DataSet) As Boolean
        ' Loads the header, detail and combined layouts into ds through ITO99Z, then adds the OK
        ' tables as structure-only clones of the header and detail tables. Always returns True.
        With ITO99Z
            .p_ITZ09D.GetMDBTableDataSet(c_STRITTKSH, ds)

            .p_ITZ09D.GetMDBTableDataSet(c_STRITTKSM, ds)
            .p_ITZ09D.GetMDBTableDataSet(c_STRITTKSM, c_STRITTKSH, c_STRITTKSHM, ds)

        End With
        Dim dt As DataTable
        ' Clone copies columns and constraints but no rows, so the OK tables start empty on each
        ' run.
        dt = ds.Tables(c_STRITTKSH).Clone
        dt.TableName = c_STROKKSH
        ds.Tables.Add(dt)

        dt = ds.Tables(c_STRITTKSM).Clone
        dt.TableName = c_STROKKSM
        ds.Tables.Add(dt)

        Return True
    End Function
#End Region

#Region "設定情報の取得"
    ''' <summary>
    ''' Rebuilds aryCol and the seven parsers from the configuration table for p_strFileID. Returns
    ''' True only when every record group and the file layout pass validation and every used parser
    ''' loads its record information. The Finally block discards the parsers on any failure,
    ''' including exceptions.
    ''' </summary>
    Private Function LPblnGetConfigInfo() As Boolean

        Dim intCount As Integer
        Dim dt As DataTable
        Dim dr() As DataRow
        Dim strID As String
        Dim rc As structRec
        Dim lngRecCount As Integer
        Dim blnRet As Boolean = False

        'アレイリストを初期化
        aryCol = Nothing
        ' A new SortedList per call keeps record definitions from an earlier file ID from leaking
        ' in.
        aryCol = New SortedList

        Try
            '設定情報の取得
            If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", p_strFileID) Then
                ' The configuration could not be read for this file ID.
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG12, c_STRClsITOPEP013)
                Return False
            End If


            dt = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(p_strFileID)
            dr = dt.Select("", "KEY1 ASC,KEY2 ASC")
            ' GetUpperBound of 0 means a single row, so at least two configuration rows are
            ' required.
            If dr.GetUpperBound(0) <= 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG13, c_STRClsITOPEP013)
                Return False
            End If

            'レイアウト初期値
            '**********************************
            strID = String.Empty
            intBaseLen = 0
            intIdtPos = 0
            intIdtLen = 0
            strIdtLine = String.Empty

            lngRecCount = 0
            rc = Nothing
            ' rc collects one record group at a time, with usage and identifier empty and the
            ' multi/mixed flags "NO" until the group's rows set them.
            rc.strIdent = String.Empty          'レコード識別ID
            rc.strUsage = String.Empty
            rc.strMultiRec = "NO"   '複数レコード有無
            rc.strMixedRec = "NO"   '複数機関有無
            rc.intRecLen = 0                    'レコード長
            rc.strRecID = String.Empty

            For intCount = dr.GetLowerBound(0) To dr.GetUpperBound(0)

                If IsDBNull(dr(intCount).Item("KUBUN")) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG14, c_STRClsITOPEP013)
                    Return False
                End If
                If IsDBNull(dr(intCount).Item("KEY1")) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG15, c_STRClsITOPEP013)
                    Return False
                End If
                If IsDBNull(dr(intCount).Item("KEY2")) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG16, c_STRClsITOPEP013)
                    Return False
                End If
                ' FILE rows set the global layout and never touch rc, so they may sort anywhere
                ' among the record rows.
                If dr(intCount).Item("KEY1") = "FILE" Then
                    Select Case dr(intCount).Item("KEY2")
                        Case "BASELEN"
                            intBaseLen = CInt(dr(intCount).Item("VALUE"))
                        Case "IDTPOS"
                            intIdtPos = CInt(dr(intCount).Item("VALUE"))
                        Case "IDTLEN"
                            intIdtLen = CInt(dr(intCount).Item("VALUE"))
                        Case "IDTLINE"
                            strIdtLine = CStr(dr(intCount).Item("VALUE"))
                    End Select
                Else
                    'FILE以外の時
                    If IsDBNull(dr(intCount).Item("KEY3")) Then
                        ' A record row without KEY3 aborts the load without any message.
                        Return False
                    End If

                    ' Rows are sorted by KEY1, then KEY2, so a record's rows must be contiguous. A
                    ' KEY2 change closes the previous group.
                    If strID = String.Empty Then
                        strID = CStr(dr(intCount).Item("KEY2"))
                    End If

                    ' A closed group must have a usage value. When used, it also needs an
                    ' identifier and, in fixed format, a non-zero record length.
                    If dr(intCount).Item("KEY2") <> strID Then
                        'レコードが変わったので前のレコード情報を登録する
                        If rc.strUsage = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG17, c_STRClsITOPEP013)
                            Return False
                        End If
                        If rc.strUsage = "YES" Then

                            If rc.strIdent = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG18, c_STRClsITOPEP013)
                                Return False
                            End If

                            If p_strFormat = "FIXED" _
                                And rc.intRecLen = 0 Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG19, c_STRClsITOPEP013)
                                Return False
                            End If
                        End If
                        ' SortedList.Add throws on a key it already holds, so a record ID that
                        ' reappears in a second group ends the method through the exception.
                        aryCol.Add(rc.strRecID, rc)
                        lngRecCount += 1

                        rc = Nothing
                        rc = Nothing
                        rc.strIdent = String.Empty          'レコード識別ID
                        rc.strUsage = String.Empty
                        rc.strMultiRec = "NO"   '複数レコード有無
                        rc.strMixedRec = "NO"   '複数機関有無
                        rc.intRecLen = 0                    'レコード長
                        rc.strRecID = String.Empty
                        strID = CStr(dr(intCount).Item("KEY2"))
                    End If

                    ' Each row in the group repeats the record ID; the KEY3 name decides which
                    ' field its VALUE fills.
                    rc.strRecID = CStr(dr(intCount).Item("KEY2"))

                    Select Case dr(intCount).Item("KEY3")
                        Case "IDENT"
                            If IsDBNull(dr(intCount).Item("VALUE")) Then
                                rc.strIdent = String.Empty
                            Else
                                rc.strIdent = CStr(dr(intCount).Item("VALUE"))
                            End If
                        Case "USAGE"
                            If IsDBNull(dr(intCount).Item("VALUE")) Then
                                rc.strUsage = String.Empty
                            Else
                                rc.strUsage = CStr(dr(intCount).Item("VALUE"))
                            End If
                        Case "MULTIREC"
                            If Not IsDBNull(dr(intCount).Item("VALUE")) Then
                                rc.strMultiRec = CStr(dr(intCount).Item("VALUE"))
                            End If
                        Case "MIXEDREC"
                            If Not IsDBNull(dr(intCount).Item("VALUE")) Then
                                rc.strMixedRec = CStr(dr(intCount).Item("VALUE"))
                            End If
                        ' In fixed format a non-numeric length becomes 0, which the group
                        ' validation rejects when the record is used.
                        Case "RECLEN"
                            'CSVの場合RECLENは0になる
                            If p_strFormat = "FIXED" _
                                And Not IsNumeric(dr(intCount).Item("VALUE")) Then
                                rc.intRecLen = 0
                            Else
                                rc.intRecLen = CInt(dr(intCount).Item("VALUE"))
                            End If
                    End Select
                End If
            Next

            '最終レコードの処理

            If rc.strUsage = String.Empty Then
                ' The last group is never closed by a KEY2 change, so the same validation is
                ' repeated here before it is added.
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG17, c_STRClsITOPEP013)
                Return False
            End If

            If rc.strUsage = "YES" Then

                If rc.strIdent = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG18, c_STRClsITOPEP013)
                    Return False
                End If

                If p_strFormat = "FIXED" _
                    And rc.intRecLen = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG19, c_STRClsITOPEP013)
                    Return False
                End If

            End If

            '*************************************************
            '2006.02.09
            'ここで 最後のレコードレイアウト
            '******************************************************
            aryCol.Add(rc.strRecID, rc)
            lngRecCount += 1

            'チェックエリア->Checklist
            If p_strFormat = "FIXED" _
                And intBaseLen = 0 Then
                ' Fixed format needs a base length and an identifier length. Both formats need an
                ' identifier position.
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG20, c_STRClsITOPEP013)
                Return False
            End If
            If intIdtPos = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG21, c_STRClsITOPEP013)
                Return False
            End If
            If p_strFormat = "FIXED" _
                And intIdtLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG22, c_STRClsITOPEP013)
                Return False
            End If
            rc = Nothing
            If aryCol.Count = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG23, c_STRClsITOPEP013)
                Return False
            End If
            ' Parsers are created only when the file ID equals c_STRTIYFMT; each receives the
            ' layout name for its record type.
            Select Case p_strFileID
                '----暫定----
                Case c_STRTIYFMT
                    objConfFH = New ClsITZ09H(ITZ99Z, c_STRTIYRLFH)
                    objConfDH = New ClsITZ09H(ITZ99Z, c_STRTIYRLDH)
                    objConfHO = New ClsITZ09H(ITZ99Z, c_STRTIYRLHO)
                    objConfDM = New ClsITZ09H(ITZ99Z, c_STRTIYRLDM)
                    objConfMO = New ClsITZ09H(ITZ99Z, c_STRTIYRLMO)
                    objConfDT = New ClsITZ09H(ITZ99Z, c_STRTIYRLDT)
                    objConfFT = New ClsITZ09H(ITZ99Z, c_STRTIYRLFT)
                    '-------------
            End Select

            '2006.01.23

            Dim rcFH As structRec
            ' For record IDs missing from aryCol, the lookup yields a default structure whose
            ' usage is not "YES", so no parser is prepared for them.
            rcFH = aryCol(CObj("FH"))
            If rcFH.strUsage = "YES" Then
                If Not objConfFH.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG25, c_STRClsITOPEP013)
                    Return False
                End If
            End If
            Dim rcDH As structRec
            rcDH = aryCol(CObj("DH"))
            If rcDH.strUsage = "YES" Then
                If Not objConfDH.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG26, c_STRClsITOPEP013)

                    Return False
                End If
            End If
            Dim rcHO As structRec
            rcHO = aryCol(CObj("HO"))
            If rcHO.strUsage = "YES" Then
                If Not objConfHO.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG27, c_STRClsITOPEP013)

                    Return False
                End If
            End If
            Dim rcDM As structRec
            rcDM = aryCol(CObj("DM"))
            If rcDM.strUsage = "YES" Then
                If Not objConfDM.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG28, c_STRClsITOPEP013)

                    Return False
                End If
            End If
            Dim rcMO As structRec
            rcMO = aryCol(CObj("MO"))
            If rcMO.strUsage = "YES" Then
                If Not objConfMO.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG29, c_STRClsITOPEP013)

                    Return False
                End If
            End If
            Dim rcDT As structRec
            rcDT = aryCol(CObj("DT"))
            If rcDT.strUsage = "YES" Then
                If Not objConfDT.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG30, c_STRClsITOPEP013)

                    Return False
                End If
            End If
            Dim rcFT As structRec
            rcFT = aryCol(CObj("FT"))
            If rcFT.strUsage = "YES" Then
                If Not objConfFT.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG31, c_STRClsITOPEP013)
                    Return False
                End If
            End If
            '2006.01.23
            blnRet = True
            Return True

        Finally
            '取得に失敗した場合はレコード情報を破棄する
            If Not blnRet Then
                ' Runs on every exit path; blnRet is True only on the successful return, so any
                ' failure or exception leaves the parsers empty.
                objConfFH = Nothing
                objConfDH = Nothing
                objConfHO = Nothing
                objConfDM = Nothing
                objConfMO = Nothing
                objConfDT = Nothing
                objConfFT = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Val reads leading digits: "12abc" gives 12, "abc" gives 0, and DBNull gives 0.
    ''' </summary>
    Public Function GetDouble(ByVal objTarget As Object) As Double
        If IsDBNull(objTarget) Then
            Return 0
        End If
        Return Val(objTarget)
    End Function

    ''' <summary>
    ''' Trailing spaces are removed and leading spaces kept; DBNull becomes an empty string.
    ''' </summary>
    Public Function GetString(ByVal objTarget As Object) As String
        If IsDBNull(objTarget) Then
            Return String.Empty
        End If
        Return RTrim(CStr(objTarget))
    End Function

    '2009.07.21

    Public Function LPblnCreateDS(ByRef dt As DataTable, ByRef dtt As DataTable) As Boolean

        'dt KSH
        'dtt KSM

        '_____________________________________________________________
        'エラーデータの一覧票出力データ作成
        '_____________________________________________________________
        Dim errcount As Integer
        ' Builds one print row per detail line of every rejected slip. dt is the header work table
        ' and dtt the detail work table. Exceptions are shown, logged and turned into False.
        errcount = 0

        Dim strBuffer, strBufferKSM As String
        Dim drTGK() As DataRow
        Dim strCode As String
        Dim lngI As Integer
        Dim ixI As Integer

        Dim drM() As DataRow
        ' Error headers are those with a non-empty chain code and a non-zero DEL_F, sorted by
        ' partner, date, chain, shop and slip number, which sets the print order.
        strBuffer = "SJH_SYA_CD <> '' AND SJH_DEL_F <> 0 "
        strBufferKSM = "SJH_TRI_CD, SJH_KEN_DT, SJH_SYA_CD, SJH_MSE_CD, SJH_DEN_NO"
        ' ソートキー
        drM = dt.Select(strBuffer, strBufferKSM)
        '1:印刷データキャッシュ
        dtTemp = Nothing
        dtTemp = New DataSet

        ' strSchemaPath must already point to the report schema; ImportData resolves it before
        ' calling here.
        dtTemp.ReadXmlSchema(strSchemaPath)

        Try
            ' Lines are matched on partner, chain, slip number and the third-pass sequence number,
            ' which LPblnCheck gave both a header and its lines.
            For lngI = 0 To drM.GetUpperBound(0)

                strBuffer = _
                  "  SJM_TRI_CD = " & LPstrEditSQL(drM(lngI)("SJH_TRI_CD"), True) & _
                 " AND SJM_SYA_CD = " & LPstrEditSQL(drM(lngI)("SJH_SYA_CD"), True) & _
                 " AND SJM_DEN_NO = " & LPstrEditSQL(drM(lngI)("SJH_DEN_NO"), True) & _
                 " AND SJM_FIL_NUM3 = " & LPstrEditSQL(drM(lngI)("SJH_FIL_NUM3"), False)
                drTGK = dtt.Select(strBuffer, "SJM_GYO_NO")

                ' Slips without lines produce no print rows, so a 940 slip never appears on the
                ' list.
                If drTGK.GetUpperBound(0) < 0 Then
                    Continue For
                End If

                strBuffer = _
                  "  SJM_TRI_CD = " & LPstrEditSQL(drM(lngI)("SJH_TRI_CD"), True) & _
                 " AND SJM_SYA_CD = " & LPstrEditSQL(drM(lngI)("SJH_SYA_CD"), True) & _
                 " AND SJM_DEN_NO = " & LPstrEditSQL(drM(lngI)("SJH_DEN_NO"), True) & _
                 " AND SJM_FIL_NUM3 = " & LPstrEditSQL(drM(lngI)("SJH_FIL_NUM3"), False)
                drTGK = dtt.Select(strBuffer, "SJM_GYO_NO")

                For ixI = 0 To drTGK.GetUpperBound(0)
                    ' Header fields are repeated on every line of the slip, together with the
                    ' shared update timestamp.
                    tempDR = dtTemp.Tables(0).NewRow
                    tempDR.Item("RA032_ERR_KBN") = drM(lngI).Item("SJH_DEL_F") 'エラー区分
                    tempDR.Item("RA032_RCV_DT") = p_STRUpdateTime '更新日付
                    tempDR.Item("RA032_TRI_CD") = drM(lngI).Item("SJH_TRI_CD") '取引先コード
                    ' The SYA_CD print column receives SJH_SHIKI_KBN, not the chain code.
                    tempDR.Item("RA032_SYA_CD") = drM(lngI).Item("SJH_SHIKI_KBN") '識別コード
                    tempDR.Item("RA032_MSE_CD") = drM(lngI).Item("SJH_MSE_CD") '店コード
                    tempDR.Item("RA032_DEN_NO") = drM(lngI).Item("SJH_DEN_NO") '伝票番号

                    If CStr(drM(lngI).Item("SJH_KEN_DT")) <> String.Empty Then
                        ' The date text is split into 4, 2 and 2 characters with slashes, so
                        ' "12345678" prints as "1234/56/78".
                        tempDR.Item("RA032_KEN_DT") = Mid(drM(lngI).Item("SJH_KEN_DT"), 1, 4) & "/" _
                                                    & Mid(drM(lngI).Item("SJH_KEN_DT"), 5, 2) & "/" _
                                                    & Mid(drM(lngI).Item("SJH_KEN_DT"), 7, 2)
                    Else
                        tempDR.Item("RA032_KEN_DT") = "" '見出日付
                    End If

                    tempDR.Item("RA032_BUMON_CD") = drM(lngI).Item("SJH_BUMON_CD") '部門コード
                    tempDR.Item("RA032_URI_KBN") = drM(lngI).Item("SJH_URI_KBN") '売上区分
                    tempDR.Item("RA032_MSE_NM") = drM(lngI).Item("SJH_MSE_NM") '店名
                    tempDR.Item("RA032_KOU_CD") = drM(lngI).Item("SJH_KOU_CD")
                    tempDR.Item("RA032_FIL_CHR1") = drM(lngI).Item("SJH_FIL_CHR1")

                    tempDR.Item("RA032_SJH_GEN_KEI") = drM(lngI).Item("SJH_GEN_KEI")
                    tempDR.Item("RA032_TEI_FLG") = drM(lngI).Item("SJH_TEI_FLG")

                    '明細部
                    tempDR.Item("RA032_GYO_NO") = drTGK(ixI).Item("SJM_GYO_NO")
                    tempDR.Item("RA032_JAN_CD") = drTGK(ixI).Item("SJM_JAN_CD")
                    tempDR.Item("RA032_SHO_KBN") = drTGK(ixI).Item("SJM_SHO_KBN")
                    tempDR.Item("RA032_SHO_NM") = drTGK(ixI).Item("SJM_SHO_NM")
                    tempDR.Item("RA032_SJM_SU") = drTGK(ixI).Item("SJM_SU")
                    tempDR.Item("RA032_SJM_GEN_TAN") = drTGK(ixI).Item("SJM_GEN_TAN")

                    tempDR.Item("RA032_NYH_DEN_NO") = "" '入荷伝票NO

                    '2006/02/27 取引先名
                    If drM(lngI).Item("SJH_DEL_F") = 910 Then
                        ' A 910 slip's code is not in the partner master, so no name lookup is
                        ' attempted.
                        tempDR.Item("RA032_TRI_NM") = ""
                    ElseIf Trim(drM(lngI).Item("SJH_TRI_CD") & String.Empty) <> String.Empty Then
                        strCode = drM(lngI).Item("SJH_TRI_CD")
                        ' GET_TRI_NM returns Nothing when no partner row matches; If turns that
                        ' into an empty string.
                        tempDR.Item("RA032_TRI_NM") = If(GET_TRI_NM(strCode), "").ToString
                    Else
                        tempDR.Item("RA032_TRI_NM") = ""
                    End If

                    errcount = errcount + 1
                    dtTemp.Tables(0).Rows.Add(tempDR)

                Next

            Next

            Return True

        Catch ex As Exception
            ' The error is shown in a message box and logged under the caller name "ClsITA014".
            MsgBox(ex.ToString)
            ITZ99Z.WriteLog("ClsITA014", _
                              "LPblnCreateDS", _
                              ex.Message)
            Return (False)
        End Try

    End Function


    '2006/06/16追加 取引先名取得
    Public Function GET_TRI_NM(ByVal TRI_CD As String) As String
        ' Returns the partner name for the current chain code and the given partner code. If
        ' several rows match, the last one read wins; if none match, Nothing is returned.
        Dim strSQL As String
        Dim strNL As String = vbCrLf
        Dim TRI_NM As String
        strSQL = ""

        strSQL = "SELECT"
        strSQL = strSQL & strNL & "TRI_TRI_NM "

        strSQL = strSQL & strNL & "FROM ITMTRI"
        ' The partner code's single quotes are doubled before it is embedded in the query.
        strSQL = strSQL & strNL & " WHERE TRI_SYA_CD = " & "'" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & strNL & " AND   TRI_TRI_CD = '" & Replace(TRI_CD, "'", "''") & "' " & vbCrLf

        With ITZ99Z.p_ITZ09D

            If .OpenReader(.p_oleRdr, strSQL) Then
                ' Every row is read, so only the last name is kept.
                While .p_oleRdr.Read
                    TRI_NM = .GetString(.p_oleRdr, 0) 'TRI_TRI_NM
                End While

                .p_oleRdr.Close()
                .p_oleRdr = Nothing

            Else
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                Catch ex As Exception
                    MsgBox(ex.ToString)

                End Try
            End If

        End With
        ' TRI_NM is only assigned inside the read loop, so it stays Nothing when the query returns
        ' no rows or cannot be opened.
        Return TRI_NM
    End Function

#End Region

#Region "構造体"
    ''' <summary>
    ''' One record type's configuration as collected by LPblnGetConfigInfo: its ID (KEY2),
    ''' identifier, usage flag, multi and mixed flags, and record length.
    ''' </summary>
    Private Structure structRec
        Dim strRecID As String      'レコードID
        Dim strIdent As String
        Dim strUsage As String
        Dim strMultiRec As String
        Dim strMixedRec As String
        Dim intRecLen As Integer
    End Structure
#End Region
End Class

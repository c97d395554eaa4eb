' Reads one Shift_JIS import file, fixed-width or CSV, into a working DataSet, checks it, inserts
' it into ITTSHH and ITTSHT, and prints a proof list when the check fails. ImportData drives the
' sequence: LPblnGetConfigInfo loads the record layout, LPblnInitDS shapes dsTemp, LPblnConvert
' parses each line into ITTSHH and ITTSHT rows, LPblnCheck stamps each header with an SHH_DEL_F
' status and copies clean rows into OKSKH and OKSKT, and LPblnInsertDB writes those copies inside
' one transaction. The layout fields (aryCol, the objConf objects and the identifier position and
' length) are filled by LPblnGetConfigInfo and must be set before LPblnConvert reads them. The TL_
' fields carry the last detail's partner and period into the file trailer row.
Imports System.IO

Public Class ClsITOPF113
    ''' <summary>
    ''' Selects the configuration table and, in LPblnGetConfigInfo, picks which layout objects are
    ''' built; only the value matching c_STRTIYFMT gets layouts.
    ''' </summary>
    Public p_strFileID As String                           '取込対象のファイルID
    ''' <summary>
    ''' "FIXED" selects fixed-width parsing; any other value is handled as CSV in LPblnConvert,
    ''' LPblnConvData and the config checks.
    ''' </summary>
    Public p_strFormat As String                           '取込対象のファイル形式
    Public p_strFilePath As String                         '取込対象のファイルパス
    Public p_intCMHNO As Integer                           'CMH識別
    Public p_blnContainsData As Boolean                    '取込データあり
    Public p_blnContainError As Boolean                    'エラーデータあり
    ''' <summary>
    ''' Set by the two-argument constructor to yyyy/MM/dd HH:mm:ss and written verbatim into
    ''' SHH_ADD_DT and SHT_ADD_DT of every inserted row.
    ''' </summary>
    Public p_STRUpdateTime As String                       '更新日時
    Public strTime As String                               '時間
    ''' <summary>
    ''' Working DataSet: LPblnInitDS adds ITTSHH and ITTSHT from the database plus their empty
    ''' clones OKSKH and OKSKT, and the later steps fill all four.
    ''' </summary>
    Public dsTemp As DataSet
    ''' <summary>
    ''' Despite its type, this is the proof-list DataSet that LPblnCreateDS builds from the XML
    ''' schema and ImportData hands to the report viewer.
    ''' </summary>
    Public dtTemp As DataSet
    Private datReceive As Date
    Public tempDR As DataRow
    Public strReportPath As String                         ' /*　ODINレポート出力元の格納されているパス   */
    ''' <summary>
    ''' Used as the configuration key for both the SCHEMA and the REPORT lookups in ImportData.
    ''' </summary>
    Private strReportID As String = "RPTOPF101"                         ' /*　固定値。レポート出力ファイルの確認用   */
    Private strReportID2 As String = ""                         ' /*　固定値。レポート出力ファイルの確認用   */
    Private strReportID3 As String = ""                         ' /*　固定値。レポート出力ファイルの確認用   */
    Public strSchemaPath As String                         ' /*　スキーマファイルの格納されているパス   */
    ''' <summary>
    ''' Reset to True at the start of ImportData and overwritten only by the result of PrintReport
    ''' when a proof list is printed.
    ''' </summary>
    Public blnPrinted As Boolean = True

    Private Const c_STRClsITOPF113 As String = "ClsITOPF113"     '当クラスのIDを示す文字列定数。ログ出力に使用

    'パラメータ指定された場合のエラーメッセージ
    Private Const c_STRFUNCCONF As String = "ITOPF01"  '取込設定情報

    ''' <summary>
    ''' Filled by LPblnSetWork on every detail record, so they hold the last detail's values when
    ''' LPblnUpdWork stamps them onto the file trailer.
    ''' </summary>
    Private TL_TRI_CD As String                                   'トレーラー用に取引先コード、契約満期日、契約期間を保管
    Private TL_SYA_CD As String
    Private TL_KIKAN_ST As String
    Private TL_KIKAN_ED As String

    Private Const c_STRMSG As String = "ファイルが存在しません。ファイル名"
    Private Const c_STRMSG2 As String = "データの取込処理を中止しました。"      '0002
    Private Const c_STRMSG3 As String = "データの取り込みが完了しました。"      '0003
    Private Const c_STRMSG4 As String = "ファイル名 = "
    Private Const c_STRMSG5 As String = "不正なレコード識別区分が設定されています。"
    Private Const c_STRMSG6 As String = "レコード番号 = "
    Private Const c_STRMSG7 As String = "レコード識別 = "
    Private Const c_STRMSG8 As String = "取り込むデータはありません。"      '0004
    Private Const c_STRMSG9 As String = "データの整合性に矛盾がありました。"                 'mod 2007/02/19
    Private Const c_STRMSG10 As String = "プルーフリストを確認してください。"                 'mod 2007/02/19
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
    Private Const c_STRMSG32 As String = "トレーラーの取込で異常が発生しました"                 'add 2005.08.18
    Private Const c_STRMSG33 As String = ""
    Private Const c_STRMSG34 As String = ""                                                     '0020
    Private Const c_STRMSG35 As String = ""                                                     '0020

    Private Const c_STRTIYFMT As String = "TSHFMT"                                              'ADD 2007/02/19
    Private Const c_STRTIYRLFH As String = "TSHRLFH"                                            'ADD 2007/02/19
    Private Const c_STRTIYRLDH As String = "TSHRLDH"                                            'ADD 2007/02/18
    Private Const c_STRTIYRLDM As String = "TSHRLDM"                                            'ADD 2007/02/19
    Private Const c_STRTIYRLFT As String = "TSHRLFT"                                            'ADD 2007/02/17

    '取込元レコードのID定数
    Public Const c_STRITTSHH As String = "ITTSHH"
    Public Const c_STRITTSHT As String = "ITTSHT"
    ''' <summary>
    ''' OKSKH and OKSKT are the names of the column-identical clones of ITTSHH and ITTSHT that
    ''' receive only rows passing LPblnCheck.
    ''' </summary>
    Public Const c_STROKKSH As String = "OKSKH"
    Public Const c_STROKKST As String = "OKSKT"
    '作成レコードの設定値定数
    Private Const c_LNGONLINE As Long = 2                                                       '2:オンライン
    Private Const c_LNGYUKO As Long = 0                                                         '0:有効
    Private Const c_STRSPACE As String = ""
    Private Const c_LNGZERO As Long = 0                                                         '0

    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITOPF198 As ClsITOPF198
    ''' <summary>
    ''' These four are reset and reloaded from the FILE rows of the configuration on every
    ''' LPblnGetConfigInfo call.
    ''' </summary>
    Private intBaseLen As Integer       '接頭文字長
    Private intIdtPos As Integer        '識別子文字位置
    Private intIdtLen As Integer        '識別子文字長
    Private strIdtLine As String        '識別子且つ行区分

    ''' <summary>
    ''' One layout object per record kind; each turns a raw line into column values of a DataRow
    ''' through ConvData (fixed) or ConvDataCSV (CSV).
    ''' </summary>
    Private objConfFH As ITZP.ClsITZ09H
    Private objConfDH As ITZP.ClsITZ09H
    Private objConfDM As ITZP.ClsITZ09H
    Private objConfFT As ITZP.ClsITZ09H

    ''' <summary>
    ''' Keyed by record ID (the KEY2 value, e.g. FH, DH, DM, FT) and holding one structRec per
    ''' record kind; LPblnConvert and LPblnGetConfigInfo index it by those four keys.
    ''' </summary>
    Private aryCol As SortedList        'mod 2007/02/18
    Private dsProof As DataSet          'プルーフリスト印字用
    Private dsPicking As DataSet        '請求書ピッキングリスト印字用
    Private dsDenpyo As DataSet         '請求伝票印刷（タテ型）用

    '取込設定情報の構成単位の定義
    Private Structure structRec
        Dim strRecID As String          'レコード識別
        Dim strIdent As String          'レコード識別ID
        Dim strUsage As String          'レコードタイプ有無
        Dim strMultiRec As String       '単位使用有無
        Dim strMixedRec As String       '混合使用有無
        Dim intRecLen As Integer        '単位レコード長
    End Structure

    ''' <summary>
    ''' Only ITZ99Z and ITOPF198 are set here; ITO99Z and p_STRUpdateTime, which the import path
    ''' reads, are set by the two-argument constructor.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        ITZ99Z = New ITZP.ClsITZ99Z(False)

        ITOPF198 = New ClsITOPF198()

    End Sub
    ''' <summary>
    ''' Takes the shared helper objects from the caller and fixes the update timestamp once, so
    ''' every row inserted by this instance carries the same ADD_DT.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)

        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPF198 = New ClsITOPF198()
        p_STRUpdateTime = DateTime.Now.ToString()
        ' A formatted year shorter than four characters means the current culture does not give a
        ' Western year, so the date goes through GetSeireki instead.
        If Format(CDate(p_STRUpdateTime), "yyyy").Length < 4 Then
            strTime = ITZ99Z.p_ITZ09B.GetSeireki(Format(CDate(p_STRUpdateTime), "yyyyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)) '西暦日付にする
            strTime = strTime & " " & Format(CDate(p_STRUpdateTime), "HH:mm:ss")
            ' Expects strTime to start with eight digits yyyyMMdd followed by " HH:mm:ss"; the
            ' slices insert slashes, and Mid from position 9 for 11 characters keeps the space and
            ' the nine-character time.
            strTime = Mid(strTime, 1, 4) & "/" & Mid(strTime, 5, 2) & "/" & Mid(strTime, 7, 2) & Mid(strTime, 9, 11) 'add 2007/02/15 for 新元号対応
        Else
            strTime = Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss")
        End If
        p_STRUpdateTime = strTime

    End Sub
    'スケジュール時の処理内容と同期　データの取込処理
    Public Function ImportData() As Boolean    '0017
        ' Returns True only when every header passed LPblnCheck and the inserts committed; any
        ' check failure leads to the proof-list path, which always ends with False, including when
        ' the report path is missing and the function falls through with its default value.
        Dim strMsg As String
        Dim retsDR() As DataRow
        Dim objViewer As ITZP.ClsITZ014
        Dim paraFilePath As String = String.Empty
        blnPrinted = True

        ' Configuration must load first: LPblnConvert reads aryCol and the layout objects it
        ' builds.
        If LPblnGetConfigInfo() = False Then
            ImportData = False
            Exit Function
        End If

        '一時DS初期化
        If LPblnInitDS(dsTemp) <> True Then
            ImportData = False
            Exit Function
        End If

        '取込ファイルのオープン
        Dim rd As StreamReader
        ' Any failure to open the file, not just a missing one, is reported as file-not-found and
        ' logged with the path.
        Try
            rd = New StreamReader(p_strFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch Exp As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG & p_strFilePath, c_STRClsITOPF113)
            ITZ99Z.WriteLog(c_STRClsITOPF113, "ImportData", Exp.Message, c_STRMSG4 & p_strFilePath & "'")
            ImportData = False
            Exit Function
        End Try
        '一時DSにコンバート
        Dim blnConv As Boolean
        ' Finally closes the reader even when LPblnConvert throws, for example on a fixed-width
        ' line shorter than the identifier position; the exception itself still leaves ImportData.
        Try
            blnConv = LPblnConvert(rd, dsTemp)
        Finally
            rd.Close()
        End Try
        ' A parse failure has already shown its own message inside LPblnConvert; this adds the
        ' general abort message.
        If blnConv = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsITOPF113)
            ImportData = False
            Exit Function
        End If

        ' Only ITTSHH rows are counted, so a file with header or trailer records but no detail
        ' lines counts as empty.
        p_blnContainsData = True
        '一時DSに１件もデータが無い場合
        If dsTemp.Tables(c_STRITTSHH).Rows.Count = 0 Then
            ' A file with no detail rows counts as no data rather than an error, leaving
            ' p_blnContainError untouched.
            p_blnContainsData = False
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, c_STRMSG8, c_STRClsITOPF113)
            ImportData = False
            Exit Function
        End If

        '一時DS内容チェック
        p_blnContainError = False
        ' When any row fails, nothing is written to the database; LPblnCheck has already stamped
        ' every header with its status code for the proof list.
        If LPblnCheck(dsTemp) = False Then
            p_blnContainError = True 'add 2006.02.19
            strMsg &= c_STRMSG9
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMsg, c_STRClsITOPF113)
        Else
            'DB更新処理
            ITO99Z.p_ITZ09D.BeginTrans()

            ' All header inserts and the trailer insert share one transaction, so a failed
            ' statement rolls back every row of this file.
            If LPblnInsertDB(dsTemp) Then
                ITO99Z.p_ITZ09D.CommitTrans()
            Else
                ITO99Z.p_ITZ09D.RollbackTrans()
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsITOPF113)
                ImportData = False
                Exit Function
            End If
            strMsg = c_STRMSG3 & vbCrLf
            ' The reported count is of OKSKH rows, the headers that passed the check and were
            ' inserted.
            strMsg &= c_STRMSG11 & CStr(dsTemp.Tables(c_STROKKSH).Rows.Count)

            ITZ99Z.p_ITZ09C.ShowMsgBox(93, strMsg, c_STRClsITOPF113)

        End If

        ' The schema path must resolve before LPblnCreateDS runs, because that method loads it
        ' with ReadXmlSchema.
        If p_blnContainError Then

            'add 2007/02/19 for プルーフリスト出力 & report file name の取得
            strSchemaPath = String.Empty
            ' GetConfInfo fills retsDR; only its first row's VALUE is used, combined with the
            ' shared schema folder.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), retsDR) = True Then    'add 2006.02.13
                If Not IsDBNull(retsDR(0).Item("VALUE")) Then
                    paraFilePath = retsDR(0).Item("VALUE")
                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, paraFilePath)
                End If
            End If 'add 2006.02.14
            If strSchemaPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "")
                ImportData = False
                Exit Function
            End If

            'プルーフリスト dataset の作成
            'プルーフリスト用DataSet作成処理
            Dim drProofH As DataTable
            Dim drProofT As DataTable

            ' The proof list takes every working header row, passing and failing, so each prints
            ' with its SHH_DEL_F status.
            drProofH = dsTemp.Tables(c_STRITTSHH)
            drProofT = dsTemp.Tables(c_STRITTSHT)

            ' drProofT is handed over as well, but LPblnCreateDS builds its rows from the header
            ' table only.
            If LPblnCreateDS(drProofH, drProofT) = False Then
                ImportData = False
                Exit Function
            End If
            'end add 2007/02/19

            strReportPath = String.Empty
            ' Same lookup as for the schema, but the REPORT entry under the same report ID and
            ' combined with the report folder.
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), retsDR) = True Then    'add 2006.02.13
                If Not IsDBNull(retsDR(0).Item("VALUE")) Then
                    paraFilePath = retsDR(0).Item("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, paraFilePath)
                End If
            End If 'add 2006.02.14
            ' A missing report path only shows a message; the return value then stays at its
            ' default False.
            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, "")
            Else
                ' The viewer is prepared with the proof-list DataSet built above, printed, and
                ' released; blnPrinted records whether printing succeeded.
                objViewer = New ITZP.ClsITZ014(ITZ99Z)
                objViewer.PrepareReport(strReportPath, strReportID, dtTemp)
                blnPrinted = objViewer.PrintReport()   'add 2007/04/26
                objViewer = Nothing
                ImportData = False  'エラーがある場合は処理終了時に失敗と表示する　'mod 2007/04/19
            End If
        Else 'end add 2007/02/19
            ' Reached only when LPblnCheck passed and the database insert committed.
            ImportData = True
        End If

    End Function
    '一時DS構築メソッド
    Private Function LPblnConvert(ByRef rd As StreamReader, ByRef ds As DataSet) As Boolean
        'レコード識別定数
        Dim StrWork As String
        ' Reads lines until end of stream or the first empty line and dispatches each by its
        ' record identifier, reusing one header-side row and one trailer-side row as accumulators.
        Dim strIdt As String
        Dim drkosin As DataRow
        Dim drkosinT As DataRow
        Dim strIdentFH As String    'mod 2007/02/18
        Dim strIdentDH As String    'mod 2007/02/18
        Dim strIdentDM As String    'mod 2007/02/18
        Dim strIdentFT As String    'mod 2007/02/18
        Dim strUsageFH As String    'add 2005.09.02
        Dim strUsageDH As String    'add 2005.09.02
        Dim strUsageDM As String    'add 2005.09.02
        Dim strUsageFT As String    'add 2005.09.02

        Dim lngF As Long
        Dim lngD As Long
        Dim lngCount As Long


        ' Requires FH, DH, DM and FT entries in aryCol; LPblnGetConfigInfo must have loaded all
        ' four record kinds.
        strIdentFH = CType(aryCol.Item("FH"), ClsITOPF113.structRec).strIdent  'mod 2007/02/18
        strIdentDH = CType(aryCol.Item("DH"), ClsITOPF113.structRec).strIdent  'mod 2007/02/18
        strIdentDM = CType(aryCol.Item("DM"), ClsITOPF113.structRec).strIdent  'mod 2007/02/18
        strIdentFT = CType(aryCol.Item("FT"), ClsITOPF113.structRec).strIdent
        'add 2005.09.02
        strUsageFH = CType(aryCol.Item("FH"), ClsITOPF113.structRec).strUsage.Trim
        ' Usage values are trimmed so the later case-insensitive "YES" test ignores padding.
        strUsageDH = CType(aryCol.Item("DH"), ClsITOPF113.structRec).strUsage.Trim
        strUsageDM = CType(aryCol.Item("DM"), ClsITOPF113.structRec).strUsage.Trim
        strUsageFT = CType(aryCol.Item("FT"), ClsITOPF113.structRec).strUsage.Trim

        'MOVE DH(プルーフリスト用トレーラーDS）にデーター作成
        drkosinT = ds.Tables(c_STRITTSHT).NewRow()
        ' drkosin is never added to a table; file-header and slip-header fields parsed into it
        ' stay there and are copied into each following detail row, so a detail inherits its
        ' headers' values until a later record overwrites them.
        drkosin = ds.Tables(c_STRITTSHH).NewRow()
        ' Peek returns -1 at end of stream; a blank line also ends the import early, so records
        ' after it are ignored.
        Do While rd.Peek() > -1

            StrWork = rd.ReadLine

            ' c_STRSPACE is the empty string, so only a completely empty line stops the loop, not
            ' one containing spaces.
            If StrWork = c_STRSPACE Then Exit Do

            lngCount += 1

            ' Fixed format takes intIdtLen characters starting at 1-based position intIdtPos; with
            ' IDTPOS 3 and IDTLEN 2 the identifier is characters 3 and 4.
            If p_strFormat = "FIXED" Then
                strIdt = StrWork.Substring(intIdtPos - 1, intIdtLen)
            Else    'CSV
                ' A CSV line carries its identifier in field IDTPOS (1-based), quoted or not, as
                ' the download (ClsITOPF112) reads it.
                strIdt = StrWork.Split(","c)(intIdtPos - 1).Trim(""""c)
            End If

            ' Cases are tested in order, so if two record kinds share an identifier the earlier
            ' case wins.
            Select Case strIdt
                Case strIdentFH  'ファイルヘッダー　mod 2007/02/18
                    ' A file header whose usage is not YES is skipped silently; it neither fails
                    ' nor increments lngF.
                    If String.Compare(strUsageFH, "YES", True) = 0 Then     'mod 2005.09.02
                        If LPblnConvData(StrWork, objConfFH, drkosin) <> True Then
                            LPblnConvert = False
                            Exit Function
                        End If
                        lngF += 1
                    End If
                Case strIdentDH  '伝票ヘッダ　mod 2007/02/18
                    ' Slip headers are parsed without checking their usage setting, and each one
                    ' increments lngD.
                    If LPblnConvData(StrWork, objConfDH, drkosin) <> True Then                      'mod 2007/02/18
                        LPblnConvert = False
                        Exit Function
                    End If
                    lngD += 1

                Case strIdentDM  '伝票明細　mod 2007/02/18
                    If LPblnConvData(StrWork, objConfDM, drkosin) <> True Then  'mod 2007/02/18
                        LPblnConvert = False
                        Exit Function
                    End If
                    ' Each detail line produces one new ITTSHH row carrying the accumulated header
                    ' fields plus the current slip-header and file-header counts.
                    If LPblnSetWork(drkosin, ds.Tables(c_STRITTSHH), lngD, lngF) = False Then
                        LPblnConvert = False
                        Exit Function
                    End If

                Case strIdentFT  'ファイルトレーラ　mod 2007/02/18
                    ' The trailer fields go into a separate row, so they never mix with header
                    ' fields; LPblnUpdWork then merges them into the ITTSHT table.
                    If String.Compare(strUsageFT, "YES", True) = 0 Then 'mod 2005.09.02
                        If LPblnConvData(StrWork, objConfFT, drkosinT) <> True Then
                            LPblnConvert = False
                            Exit Function
                        End If
                        ' The trailer takes the partner and period of the most recent detail, held
                        ' in the TL_ fields, so it must follow at least one detail to carry
                        ' values.
                        If LPblnUpdWork(drkosinT, ds.Tables(c_STRITTSHT), lngF, False) = False Then
                            LPblnConvert = False
                            Exit Function
                        End If
                    End If
                ' Any identifier not matching one of the four configured record kinds aborts the
                ' whole conversion, reporting the line count and the identifier read.
                Case Else   'ERROR
                    StrWork = c_STRMSG5 & vbCrLf
                    StrWork &= c_STRMSG6 & lngCount.ToString & vbCrLf
                    StrWork &= c_STRMSG7 & strIdt
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, StrWork, c_STRClsITOPF113)
                    LPblnConvert = False
                    Exit Function
            End Select
        Loop

        LPblnConvert = True
    End Function
    'データのコンバート
    Private Function LPblnConvData(ByVal strRec As String, ByRef ITZ09H As ITZP.ClsITZ09H, ByRef dr As DataRow) As Boolean

        'ファイルレイアウト取得、データ抽出　mod 2007/03/11
        LPblnConvData = True
        ' Defaults to True, but whatever the layout object's method returns overrides it in both
        ' branches.
        If p_strFormat = "FIXED" Then
            LPblnConvData = ITZ09H.ConvData(strRec, dr)
        Else
            LPblnConvData = ITZ09H.ConvDataCSV(strRec, dr)
        End If

    End Function

    'ワークDSのUpdate                                         'mod 2007/02/18
    Private Function LPblnUpdWork(ByRef drInput As DataRow, ByRef dtKSH As DataTable, ByVal lngCount As Long, ByVal blnD As Boolean) As Boolean

        ' Writes the trailer row into the ITTSHT table, adding it on first use and merging into
        ' the existing row afterwards; lngCount and blnD do not affect the result.
        Dim addDR As DataRow
        Dim dc As DataColumn
        Dim strFilter As String = ""
        Dim dra() As DataRow

        ' An empty filter selects every row, so after the first call dra(0) is always the first
        ' row and later trailers merge into it.
        dra = dtKSH.Select(strFilter)

        'フィルタ、プライマリキーで抽出できない場合（初回）は新規行追加
        If dra.GetLength(0) = 0 Then
            ' NewRow only creates the row; Rows.Add attaches it, after which the column
            ' assignments below write straight into the table.
            addDR = dtKSH.NewRow
            dtKSH.Rows.Add(addDR)
        Else
            addDR = dra(0)
        End If

        ' The company code comes from ITZ99Z and the partner and period from the last detail,
        ' overriding whatever the trailer line itself held in these columns.
        drInput("SHT_SYA_CD") = ITZ99Z.p_strChainCD
        drInput("SHT_TRI_CD") = TL_TRI_CD
        drInput("SHT_KIKAN_ST") = TL_KIKAN_ST
        drInput("SHT_KIKAN_ED") = TL_KIKAN_ED

        ' Only non-null input columns are copied, so a column absent from this trailer keeps its
        ' value from an earlier one; the loop expects every ITTSHT column to exist on drInput.
        For Each dc In dtKSH.Columns
            If Not IsDBNull(drInput(dc.ColumnName)) Then
                addDR(dc.ColumnName) = drInput(dc.ColumnName)
            End If
        Next

        Return True
    End Function

    'ワークDSのデータ追加メソッド                             'mod 2007/02/18
    Private Function LPblnSetWork(ByRef drInput As DataRow, ByRef dtKSH As DataTable, ByVal lngD As Long, ByVal lngF As Long) As Boolean

        ' Appends one ITTSHH row per detail, filled from the accumulated parse row, and always
        ' returns True.
        Dim addDR As DataRow
        Dim dc As DataColumn

        ' The row is attached before it is filled, so it appears in the table even if a later
        ' assignment throws.
        addDR = dtKSH.NewRow
        dtKSH.Rows.Add(addDR)

        For Each dc In dtKSH.Columns
            If Not IsDBNull(drInput(dc.ColumnName)) Then
                addDR(dc.ColumnName) = drInput(dc.ColumnName)
            End If
        Next

        ' Key columns left null become empty strings, so the filter built in LPblnCheck compares
        ' with '' rather than NULL, which Select never matches, and the TL_ assignments below
        ' receive a string.
        If IsDBNull(addDR("SHH_SYA_CD")) Then
            addDR("SHH_SYA_CD") = String.Empty
        End If

        If IsDBNull(addDR("SHH_MSE_CD")) Then
            addDR("SHH_MSE_CD") = String.Empty
        End If

        If IsDBNull(addDR("SHH_TRI_CD")) Then
            addDR("SHH_TRI_CD") = String.Empty
        End If

        If IsDBNull(addDR("SHH_KIKAN_ST")) Then
            addDR("SHH_KIKAN_ST") = String.Empty
        End If

        If IsDBNull(addDR("SHH_KIKAN_ED")) Then
            addDR("SHH_KIKAN_ED") = String.Empty
        End If

        If IsDBNull(addDR("SHH_DEN_NO")) Then
            addDR("SHH_DEN_NO") = String.Empty
        End If

        If IsDBNull(addDR("SHH_SEQ_NO")) Then   'add
            addDR("SHH_SEQ_NO") = 0             'add
        End If                                  'add

        ' ADD_KBN and UPD_KBN hold the running slip-header and file-header counts at the time of
        ' this detail; LPstrSQLKSHHIns writes the constant online value into SHH_ADD_KBN instead.
        addDR("SHH_ADD_KBN") = lngD
        addDR("SHH_UPD_KBN") = lngF

        'トレーラー用に取引先コード、契約満期日、契約期間を保管
        TL_TRI_CD = addDR("SHH_TRI_CD")
        TL_KIKAN_ST = addDR("SHH_KIKAN_ST")
        TL_KIKAN_ED = addDR("SHH_KIKAN_ED")

        Return True
    End Function

    'DB追加処理　　　'mod 2007/02/18
    Private Function LPblnInsertDB(ByRef ds As DataSet) As Boolean

        ' Inserts each OKSKH row as one ITTSHH statement, then at most one ITTSHT row, stopping at
        ' the first failed Execute; the caller owns the transaction.
        Dim stsSHSQL As String
        Dim rsSHDR() As DataRow
        Dim index As Integer
        Dim boolKSHI As Boolean
        boolKSHI = True
        'update for SHH 1:N 2006/10/20
        rsSHDR = ds.Tables(c_STROKKSH).Select("")
        ' An empty selection has an upper bound of -1, so the loop runs zero times; the 0-based
        ' index becomes SHH_SEQ_NO, giving 0, 1, 2 for three headers.
        For index = 0 To rsSHDR.GetUpperBound(0)
            stsSHSQL = LPstrSQLKSHHIns(rsSHDR(index), index)
            If Not ITO99Z.p_ITZ09D.Execute(stsSHSQL) Then

                LPblnInsertDB = False
                Exit Function
            End If
            ' Cleared after each successful header insert, so the trailer is written only when at
            ' least one header was.
            boolKSHI = False
        Next
        'update for END

        '伝票明細がなければスキップ  　'mod 2007/02/18
        If boolKSHI = False Then
            ' The trailer comes from ITTSHT, not OKSKT, and only its first row is inserted.
            rsSHDR = ds.Tables(c_STRITTSHT).Select("")
            If rsSHDR.GetUpperBound(0) >= 0 Then
                stsSHSQL = LPstrSQLKSHTIns(rsSHDR(0))
                If Not ITO99Z.p_ITZ09D.Execute(stsSHSQL) Then
                    LPblnInsertDB = False
                    Exit Function
                End If
            End If
        End If

        Return True

    End Function

    '伝票ヘッダSQL作成
    Private Function LPstrSQLKSHHIns(ByRef drUpdated As DataRow, ByVal intSEQ As Integer) As String

        ' Builds the header INSERT, formatting each working-row value through LPstrEditSQL as a
        ' quoted string or NULL; the sequence number, online flag, update timestamp and the valid
        ' value 0 for DEL_F are supplied directly.
        Dim strSQL As String
        Dim strSpace As String

        strSpace = vbCrLf
        strSQL = "INSERT INTO ITTSHH("
        strSQL = strSQL & strSpace & "SHH_SYA_CD,"
        strSQL = strSQL & strSpace & "SHH_MSE_CD,"
        strSQL = strSQL & strSpace & "SHH_TRI_CD,"
        strSQL = strSQL & strSpace & "SHH_KIKAN_ST,"
        strSQL = strSQL & strSpace & "SHH_KIKAN_ED,"
        strSQL = strSQL & strSpace & "SHH_DEN_NO,"
        strSQL = strSQL & strSpace & "SHH_SEQ_NO,"
        strSQL = strSQL & strSpace & "SHH_CMH_NO,"
        strSQL = strSQL & strSpace & "SHH_DAT_KBN,"
        strSQL = strSQL & strSpace & "SHH_DEN_KBN,"
        strSQL = strSQL & strSpace & "SHH_DEN_SYU,"
        strSQL = strSQL & strSpace & "SHH_URI_KBN,"
        strSQL = strSQL & strSpace & "SHH_BIN,"
        strSQL = strSQL & strSpace & "SHH_SYA_NM,"
        strSQL = strSQL & strSpace & "SHH_MSE_NM,"
        strSQL = strSQL & strSpace & "SHH_SIME_DT,"
        strSQL = strSQL & strSpace & "SHH_KEN_DT,"
        strSQL = strSQL & strSpace & "SHH_HAT_DT,"
        strSQL = strSQL & strSpace & "SHH_SHIKI_KBN,"
        strSQL = strSQL & strSpace & "SHH_BUMON_CD,"
        strSQL = strSQL & strSpace & "SHH_KOU_CD,"
        strSQL = strSQL & strSpace & "SHH_SK_GAK,"
        strSQL = strSQL & strSpace & "SHH_SHO_GAK,"
        strSQL = strSQL & strSpace & "SHH_INS_KBN,"
        strSQL = strSQL & strSpace & "SHH_SK_KBN,"
        strSQL = strSQL & strSpace & "SHH_SHR_GAK,"
        strSQL = strSQL & strSpace & "SHH_SHR_SHO,"
        strSQL = strSQL & strSpace & "SHH_SHR_HO,"
        strSQL = strSQL & strSpace & "SHH_SHR_KBN,"
        strSQL = strSQL & strSpace & "SHH_SHR_ISAN,"
        strSQL = strSQL & strSpace & "SHH_BIKO,"
        strSQL = strSQL & strSpace & "SHH_FIL_CHR1,"
        strSQL = strSQL & strSpace & "SHH_FIL_CHR2,"
        strSQL = strSQL & strSpace & "SHH_FIL_CHR3,"
        strSQL = strSQL & strSpace & "SHH_FIL_CHR4,"
        strSQL = strSQL & strSpace & "SHH_FIL_CHR5,"
        strSQL = strSQL & strSpace & "SHH_FIL_NUM1,"
        strSQL = strSQL & strSpace & "SHH_FIL_NUM2,"
        strSQL = strSQL & strSpace & "SHH_FIL_NUM3,"
        strSQL = strSQL & strSpace & "SHH_FIL_NUM4,"
        strSQL = strSQL & strSpace & "SHH_FIL_NUM5,"
        strSQL = strSQL & strSpace & "SHH_SHL_DT,"
        strSQL = strSQL & strSpace & "SHH_YOBI_FLG,"
        strSQL = strSQL & strSpace & "SHH_ADD_KBN,"
        strSQL = strSQL & strSpace & "SHH_ADD_DT,"
        strSQL = strSQL & strSpace & "SHH_DEL_F"
        strSQL = strSQL & strSpace & ") VALUES ("
        strSQL = strSQL & strSpace & LPstrEditSQL(drUpdated("SHH_SYA_CD"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_MSE_CD"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_TRI_CD"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_KIKAN_ST"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_KIKAN_ED"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_DEN_NO"), True)
        strSQL = strSQL & strSpace & "," & CStr(intSEQ) '一時DSにSEQが無いのでカウンタを渡す。
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_CMH_NO"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_DAT_KBN"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_DEN_KBN"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_DEN_SYU"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_URI_KBN"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_BIN"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_SYA_NM"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_MSE_NM"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_SIME_DT"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_KEN_DT"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_HAT_DT"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_SHIKI_KBN"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_BUMON_CD"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_KOU_CD"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_SK_GAK"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_SHO_GAK"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_INS_KBN"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_SK_KBN"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_SHR_GAK"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_SHR_SHO"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_SHR_HO"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_SHR_KBN"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_SHR_ISAN"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_BIKO"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_FIL_CHR1"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_FIL_CHR2"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_FIL_CHR3"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_FIL_CHR4"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_FIL_CHR5"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_FIL_NUM1"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_FIL_NUM2"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_FIL_NUM3"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_FIL_NUM4"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_FIL_NUM5"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_SHL_DT"), True)
        strSQL = strSQL & strSpace & "," & LPstrEditSQL(drUpdated("SHH_YOBI_FLG"), True)
        ' These last three values fill SHH_ADD_KBN, SHH_ADD_DT and SHH_DEL_F, in the same order as
        ' the column list.
        strSQL = strSQL & strSpace & ", " & CStr(c_LNGONLINE)
        strSQL = strSQL & strSpace & ",'" & p_STRUpdateTime & "'"                       'add 2005.08.26
        strSQL = strSQL & strSpace & ", " & CStr(c_LNGYUKO)
        strSQL = strSQL & strSpace & ") "

        Return strSQL
    End Function

    '伝票明細SQL作成
    Private Function LPstrSQLKSHTIns(ByRef drUpdated As DataRow) As String

        ' Builds the trailer INSERT in the same way as the header one; the company code was set by
        ' LPblnCheck and the partner and period by LPblnUpdWork.
        Dim strSQL As String
        Dim strSpace As String
        '2006/08/26 VBのコーディング規約に合うように修正
        strSpace = vbCrLf
        strSQL = ""
        strSQL = "INSERT INTO ITTSHT("
        strSQL = strSQL & strSpace & "SHT_SYA_CD,"
        strSQL = strSQL & strSpace & "SHT_TRI_CD,"
        strSQL = strSQL & strSpace & "SHT_KIKAN_ST,"
        strSQL = strSQL & strSpace & "SHT_KIKAN_ED,"
        strSQL = strSQL & strSpace & "SHT_DAT_KBN,"
        strSQL = strSQL & strSpace & "SHT_CMH_NO,"
        strSQL = strSQL & strSpace & "SHT_DEN_SU,"
        strSQL = strSQL & strSpace & "SHT_SK_KEI,"
        strSQL = strSQL & strSpace & "SHT_SHO_KEI,"
        strSQL = strSQL & strSpace & "SHT_SHR_DEN,"
        strSQL = strSQL & strSpace & "SHT_SHR_TEI,"
        strSQL = strSQL & strSpace & "SHT_MI_DEN,"
        strSQL = strSQL & strSpace & "SHT_SHR_KEI,"
        strSQL = strSQL & strSpace & "SHT_SHSHO_KEI,"   'mod 2007/02/18
        strSQL = strSQL & strSpace & "SHT_ZEI_KEI,"
        strSQL = strSQL & strSpace & "SHT_BIKO,"
        strSQL = strSQL & strSpace & "SHT_FIL_CHR1,"
        strSQL = strSQL & strSpace & "SHT_FIL_CHR2,"
        strSQL = strSQL & strSpace & "SHT_FIL_CHR3,"
        strSQL = strSQL & strSpace & "SHT_FIL_CHR4,"
        strSQL = strSQL & strSpace & "SHT_FIL_CHR5,"
        strSQL = strSQL & strSpace & "SHT_FIL_NUM1,"
        strSQL = strSQL & strSpace & "SHT_FIL_NUM2,"
        strSQL = strSQL & strSpace & "SHT_FIL_NUM3,"
        strSQL = strSQL & strSpace & "SHT_FIL_NUM4,"
        strSQL = strSQL & strSpace & "SHT_FIL_NUM5,"
        strSQL = strSQL & strSpace & "SHT_YOBI_FLG,"
        strSQL = strSQL & strSpace & "SHT_ADD_KBN,"
        strSQL = strSQL & strSpace & "SHT_ADD_DT,"
        strSQL = strSQL & strSpace & "SHT_DEL_F"
        strSQL = strSQL & strSpace & ") VALUES ("
        strSQL = strSQL & strSpace & " " & LPstrEditSQL(drUpdated("SHT_SYA_CD"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_TRI_CD"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_KIKAN_ST"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_KIKAN_ED"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_DAT_KBN"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_CMH_NO"), True)
        ' SHT_DEN_SU and SHT_SHR_KEI are passed as non-strings, so a numeric value is written
        ' unquoted; every other column is quoted.
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_DEN_SU"), False)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_SK_KEI"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_SHO_KEI"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_SHR_DEN"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_SHR_TEI"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_MI_DEN"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_SHR_KEI"), False)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_SHSHO_KEI"), True) 'mod 2007/02/18
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_ZEI_KEI"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_BIKO"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_FIL_CHR1"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_FIL_CHR2"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_FIL_CHR3"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_FIL_CHR4"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_FIL_CHR5"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_FIL_NUM1"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_FIL_NUM2"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_FIL_NUM3"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_FIL_NUM4"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_FIL_NUM5"), True)
        strSQL = strSQL & strSpace & ", " & LPstrEditSQL(drUpdated("SHT_YOBI_FLG"), True)
        strSQL = strSQL & strSpace & ", " & CStr(c_LNGONLINE)
        strSQL = strSQL & strSpace & ",'" & p_STRUpdateTime & "'"                       'add 2005.08.26
        strSQL = strSQL & strSpace & ", " & CStr(c_LNGYUKO)
        strSQL = strSQL & strSpace & ") "

        Return strSQL
    End Function

    'FIXED　チェック処理
    Private Function LPblnCheck(ByRef ds As DataSet) As Boolean

        ' Marks every ITTSHH row with an SHH_DEL_F status: 0 if it passes, otherwise the code of
        ' the last check it failed, since each check overwrites the previous one; returns False
        ' when any row is non-zero.
        Dim dr As DataRow
        Dim stsql As String
        Dim lngCount As Integer
        Dim arystrData() As Object
        Dim blnOk As Boolean
        Dim blnOK2 As Boolean
        Dim rsDR() As DataRow
        Dim lngDataCtr As Long

        Dim max As Integer                              'upd 2007/02/18

        Dim blnKSHIchr As Boolean       'add 2007/02/19
        Dim blnKOSSHTNum As Boolean       'add 2007/02/19

        blnOk = True
        blnKOSSHTNum = False

        With ITZ99Z.p_ITZ09E
            ' The MAXROWS option is read into max when present.
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), rsDR) Then
                max = Val(rsDR(0).Item("VALUE"))
            End If
        End With


        '一時ＤＳの各行の処理

        stsql = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbCrLf
        stsql &= "FROM  ITMTRI" & vbCrLf
        stsql &= "WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        stsql &= "AND   TRI_DEL_F = 0" & vbCrLf

        ' Slot 0 is a placeholder object; partner codes are stored from index 1, which is why the
        ' search loop below starts at 1.
        ReDim arystrData(0)
        arystrData(0) = New Object

        ' Loads every non-deleted partner code for the current company once, growing the array by
        ' one slot per row read.
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, stsql) Then

                While .p_oleRdr.Read()

                    lngCount += 1
                    ReDim Preserve arystrData(lngCount)
                    arystrData(lngCount) = New Object

                    arystrData(lngCount) = .GetString(.p_oleRdr, 0)

                End While

            End If

            .p_oleRdr.Close()
        End With

        ' With no trailer row at all, every header later gets status 910.
        If ds.Tables(c_STRITTSHT).Rows.Count > 0 Then    'add 2007/02/19 for データの整合性　伝票明細が存在しない
            blnKOSSHTNum = True
        End If

        '契約書ファイル用の処理　（明細がある場合（SCMF）と、ひとつのレコード){
        For Each dr In ds.Tables(c_STRITTSHH).Rows

            ' Each row starts at 0, so a rerun of the check does not keep earlier codes.
            dr("SHH_DEL_F") = 0

            '   INC 財務 2005.11.16
            If Trim(dr("SHH_TRI_CD") & String.Empty) <> String.Empty Then

                ' A non-blank partner code starts at 905 and returns to 0 only if it matches one
                ' of the codes loaded above.
                dr("SHH_DEL_F") = 905

                ' UBound is 0 when no partners were loaded, so the loop does not run and the row
                ' keeps 905.
                For lngCount = 1 To UBound(arystrData)

                    If dr("SHH_TRI_CD") = arystrData(lngCount) Then
                        dr("SHH_DEL_F") = 0
                        Exit For
                    End If
                Next

                If dr("SHH_DEL_F") = 905 Then
                    blnOk = False
                End If

            End If
            '   END  財務 2005.11.16

            If Trim(dr("SHH_TRI_CD") & String.Empty) = String.Empty Then
                ' A blank partner code gets 904; a blank slip number then overrides it with 909,
                ' so a row blank in both ends with 909.
                dr("SHH_DEL_F") = 904
                blnOk = False
            End If

            If Trim(dr("SHH_DEN_NO") & String.Empty) = String.Empty Then
                dr("SHH_DEL_F") = 909                       'add 2005.09.08　伝票NOのチェックを追加
                blnOk = False
            End If

            ' The company code is stamped before the duplicate filter is built, so every row is
            ' compared under the same company.
            dr("SHH_SYA_CD") = ITZ99Z.p_strChainCD

            ' The same condition serves both the in-memory Select and the database COUNT, with the
            ' two period columns passed as non-strings so numeric values appear unquoted.
            stsql = "      SHH_SYA_CD = " & LPstrEditSQL(dr("SHH_SYA_CD"), True)
            stsql = stsql & " AND SHH_MSE_CD = " & LPstrEditSQL(dr("SHH_MSE_CD"), True)
            stsql = stsql & " AND SHH_TRI_CD = " & LPstrEditSQL(dr("SHH_TRI_CD"), True)
            stsql = stsql & " AND SHH_KIKAN_ST = " & LPstrEditSQL(dr("SHH_KIKAN_ST"), False)
            stsql = stsql & " AND SHH_KIKAN_ED = " & LPstrEditSQL(dr("SHH_KIKAN_ED"), False)
            stsql = stsql & " AND SHH_DEN_NO = " & LPstrEditSQL(dr("SHH_DEN_NO"), True)
            stsql = stsql & " AND SHH_DEN_KBN = " & LPstrEditSQL(dr("SHH_DEN_KBN"), True)

            ' The row always matches itself, so more than one match means another row in this file
            ' has the same key; both such rows get 998.
            If ds.Tables(c_STRITTSHH).Select(stsql).GetLength(0) > 1 Then
                dr("SHH_DEL_F") = 998
                blnOk = False
            End If

            ' Appending the condition to "WHERE" works because it begins with spaces; a count
            ' above zero means the key already exists in ITTSHH and the row gets 999.
            stsql = "SELECT COUNT(*) FROM ITTSHH WHERE" & stsql
            With ITO99Z.p_ITZ09D
                .OpenReader(.p_oleRdr, stsql)
                .p_oleRdr.Read()

                lngDataCtr = .p_oleRdr(0)
                .p_oleRdr.Close()
            End With

            If lngDataCtr > 0 Then
                dr("SHH_DEL_F") = 999
                blnOk = False
            End If

            ' This check comes last, so with no trailer row every header ends with 910 whatever it
            ' failed before.
            If blnKOSSHTNum = False Then '伝票明細が存在しない
                dr("SHH_DEL_F") = 910
                blnOk = False
            End If
        Next

        blnKSHIchr = False
        ' Copies every row left at 0 into OKSKH, in table order.
        For Each dr In ds.Tables(c_STRITTSHH).Rows

            blnOK2 = True
            ' SHH_DEL_F here is always numeric, having been set to a code in the loop above.
            If dr("SHH_DEL_F") <> 0 Then blnOK2 = False

            If blnOK2 Then
                blnKSHIchr = True
                LPblnOKds(ds, dr)
            End If
        Next

        ' Rows(0) exists here: a row can stay at 0 only when the trailer table is non-empty, since
        ' otherwise every row was set to 910.
        If blnKSHIchr Then
            For Each dr In ds.Tables(c_STRITTSHT).Rows
                dr("SHT_SYA_CD") = ITZ99Z.p_strChainCD

            Next

            LPblnOKdsT(ds, ds.Tables(c_STRITTSHT).Rows(0))

        End If
        Return blnOk

    End Function

    ''' <summary>
    ''' Copies by ItemArray, which relies on OKSKH being a Clone of ITTSHH with the same columns in
    ''' the same order; always returns True.
    ''' </summary>
    Private Function LPblnOKds(ByRef ds As DataSet, ByVal drH As DataRow) As Boolean

        Dim dr As DataRow
        dr = ds.Tables(c_STROKKSH).NewRow
        dr.ItemArray = drH.ItemArray
        ds.Tables(c_STROKKSH).Rows.Add(dr)

        Return True
    End Function

    ''' <summary>
    ''' Same copy for the trailer, relying on OKSKT being a Clone of ITTSHT.
    ''' </summary>
    Private Function LPblnOKdsT(ByRef ds As DataSet, ByVal drH As DataRow) As Boolean

        Dim dr As DataRow
        dr = ds.Tables(c_STROKKST).NewRow
        dr.ItemArray = drH.ItemArray
        ds.Tables(c_STROKKST).Rows.Add(dr)

        Return True
    End Function

    '一時ＤＳの構造をデーターベースから取得する。
    Private Function LPblnInitDS(ByRef ds As DataSet) As Boolean
        ' Loads the ITTSHH and ITTSHT structures into ds under those names, then adds an empty
        ' clone of each as OKSKH and OKSKT; returns True without checking the loads.
        Dim dtKSH As DataTable
        ITO99Z.p_ITZ09D.GetMDBTableDataSet(c_STRITTSHH, ds)
        ITO99Z.p_ITZ09D.GetMDBTableDataSet(c_STRITTSHT, ds)

        ' Clone copies columns and constraints but no rows, so the OK tables start empty.
        dtKSH = ds.Tables(c_STRITTSHH).Clone
        dtKSH.TableName = c_STROKKSH
        ds.Tables.Add(dtKSH)

        dtKSH = ds.Tables(c_STRITTSHT).Clone 'add 20050919
        dtKSH.TableName = c_STROKKST

        ds.Tables.Add(dtKSH)
        Return True
    End Function

    '取込用設定情報の取得
    Private Function LPblnGetConfigInfo() As Boolean

        ' Loads the import settings for p_strFileID, groups the non-FILE rows into one structRec
        ' per record kind, validates them, then builds and initialises the layout objects; on any
        ' failure it clears those objects and returns False.
        Dim index As Integer
        Dim strPreKey As String
        Dim recinf As ClsITOPF113.structRec

        ' A fresh list on every call keeps record kinds from an earlier file out of this one.
        aryCol = Nothing                            'add 2007/02/18
        aryCol = New SortedList                     'add 2007/02/18

        '取込対象ファイルに対する設定情報を取得する
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", p_strFileID) = False Then
            'スケジュールのログに記録
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG12, c_STRClsITOPF113)
            LPblnGetConfigInfo = False
            GoTo EXIT_PROC
        End If

        '取込対象ファイルに対する設定情報を取得する
        Dim dr() As DataRow
        ' Sorting by KEY1 then KEY2 keeps each record kind's rows contiguous, which the
        ' KEY2-change grouping below depends on.
        dr = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(p_strFileID).Select("", "KEY1 ASC,KEY2 ASC")

        ' GetUpperBound is -1 for no rows and 0 for one row, so at least two configuration rows
        ' are required.
        If dr.GetUpperBound(0) <= 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG13, c_STRClsITOPF113)
            LPblnGetConfigInfo = False
            GoTo EXIT_PROC
        End If

        strPreKey = String.Empty
        '変数の初期化
        intBaseLen = 0                                        '接頭文字長
        intIdtPos = 0                                         '識別子文字位置
        intIdtLen = 0                                         '識別子文字長
        strIdtLine = String.Empty                             '識別子行
        Dim lngCount As Integer = 0

        ' The default struct holds NO for the multi-record flags and empty or zero values
        ' elsewhere, so unset entries can be detected when the group closes.
        recinf = Nothing
        recinf.strIdent = String.Empty
        recinf.strUsage = String.Empty
        recinf.strMultiRec = "NO"
        recinf.strMixedRec = "NO"
        recinf.intRecLen = 0
        recinf.strRecID = String.Empty

        ' Each row must have KUBUN, KEY1 and KEY2; a null in any stops the load with its own
        ' message.
        For index = dr.GetLowerBound(0) To dr.GetUpperBound(0)
            '区分値判定
            If IsDBNull(dr(index).Item("KUBUN")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG14, c_STRClsITOPF113)
                LPblnGetConfigInfo = False
                GoTo EXIT_PROC
            End If

            If IsDBNull(dr(index).Item("KEY1")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG15, c_STRClsITOPF113)
                LPblnGetConfigInfo = False
                GoTo EXIT_PROC
            End If

            If IsDBNull(dr(index).Item("KEY2")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG16, c_STRClsITOPF113)
                LPblnGetConfigInfo = False
                GoTo EXIT_PROC
            End If

            ' FILE rows set the file-wide layout values; any other KEY1 value describes a record
            ' kind named by KEY2.
            Select Case dr(index).Item("KEY1")
                Case "FILE"
                    Select Case dr(index).Item("KEY2")
                        Case "BASELEN"
                            intBaseLen = dr(index).Item("VALUE")
                        Case "IDTPOS"
                            intIdtPos = dr(index).Item("VALUE")
                        Case "IDTLEN"
                            intIdtLen = dr(index).Item("VALUE")
                        Case "IDTLINE"
                            strIdtLine = dr(index).Item("VALUE")
                    End Select

                Case Else
                    ' A missing KEY3 fails the load without showing a message.
                    If IsDBNull(dr(index).Item("KEY3")) Then
                        LPblnGetConfigInfo = False
                        GoTo EXIT_PROC
                    End If
                    ' The first record row seeds strPreKey, so the change test below does not
                    ' close an empty group.
                    If strPreKey = String.Empty Then
                        strPreKey = dr(index).Item("KEY2")
                    End If
                    ' When KEY2 changes, the finished group is validated and stored; with rows
                    ' DH/IDENT, DH/USAGE, DM/IDENT, reaching DM stores the DH struct and starts a
                    ' fresh one. Usage is compared exactly with "YES".
                    If dr(index).Item("KEY2") <> strPreKey Then
                        If recinf.strUsage = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG17, c_STRClsITOPF113)
                            LPblnGetConfigInfo = False
                            GoTo EXIT_PROC
                        Else
                            If recinf.strUsage = "YES" Then
                                If recinf.strIdent = String.Empty Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG18, c_STRClsITOPF113)
                                    LPblnGetConfigInfo = False
                                    GoTo EXIT_PROC
                                End If
                                If p_strFormat = "FIXED" And recinf.intRecLen = 0 Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG19, c_STRClsITOPF113)
                                    LPblnGetConfigInfo = False
                                    GoTo EXIT_PROC
                                End If
                            End If

                            ' SortedList.Add rejects a duplicate key, so a record ID stored twice
                            ' would throw rather than return False.
                            aryCol.Add(recinf.strRecID, recinf)      'ADD 2006/08/25
                            lngCount += 1
                            recinf = Nothing
                            recinf = New ClsITOPF113.structRec
                            recinf.strIdent = String.Empty
                            recinf.strUsage = String.Empty
                            recinf.strMultiRec = "NO"
                            recinf.strMixedRec = "NO"
                            recinf.intRecLen = 0
                            recinf.strRecID = String.Empty
                            strPreKey = dr(index).Item("KEY2")

                        End If
                    End If
                    ' The record ID is set on every row, so the struct always carries the KEY2 of
                    ' the group it belongs to.
                    recinf.strRecID = dr(index).Item("KEY2")
                    Select Case dr(index).Item("KEY3")
                        Case "IDENT"
                            If IsDBNull(dr(index).Item("VALUE")) Then
                                recinf.strIdent = String.Empty
                            Else
                                recinf.strIdent = dr(index).Item("VALUE")
                            End If
                        Case "USAGE"
                            If IsDBNull(dr(index).Item("VALUE")) Then
                                recinf.strUsage = String.Empty
                            Else
                                recinf.strUsage = dr(index).Item("VALUE")
                            End If
                        Case "MULTIREC"
                            If Not IsDBNull(dr(index).Item("VALUE")) Then
                                recinf.strMultiRec = dr(index).Item("VALUE")
                            End If
                        Case "MIXEDREC"
                            If Not IsDBNull(dr(index).Item("VALUE")) Then
                                recinf.strMixedRec = dr(index).Item("VALUE")
                            End If
                        Case "RECLEN"
                            ' A non-numeric length counts as unset, and a FIXED file rejects it as
                            ' missing.
                            If IsNumeric(dr(index).Item("VALUE")) = False Then
                                recinf.intRecLen = 0
                            Else
                                recinf.intRecLen = dr(index).Item("VALUE")
                            End If
                    End Select
            End Select
        Next
        ' The loop never stores the final group, so it is validated and stored here with the same
        ' rules.
        If recinf.strUsage = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG17, c_STRClsITOPF113)
            LPblnGetConfigInfo = False
            GoTo EXIT_PROC
        Else
            If recinf.strUsage = "YES" Then
                If recinf.strIdent = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG18, c_STRClsITOPF113)
                    LPblnGetConfigInfo = False
                    GoTo EXIT_PROC
                End If
                If p_strFormat = "FIXED" And recinf.intRecLen = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG19, c_STRClsITOPF113)
                    LPblnGetConfigInfo = False
                    GoTo EXIT_PROC
                End If
            End If

            aryCol.Add(recinf.strRecID, recinf)             'ADD 2006/08/25
            lngCount += 1
            ' BASELEN and IDTLEN are required only for fixed format; a value of 0 counts as
            ' missing.
            If p_strFormat = "FIXED" And intBaseLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG20, c_STRClsITOPF113)
                LPblnGetConfigInfo = False
                GoTo EXIT_PROC
            End If
            ' IDTPOS is required for CSV as well, where it is the field holding the identifier.
            If intIdtPos = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG21, c_STRClsITOPF113)
                LPblnGetConfigInfo = False
                GoTo EXIT_PROC
            End If
            If p_strFormat = "FIXED" And intIdtLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG22, c_STRClsITOPF113)
                LPblnGetConfigInfo = False
                GoTo EXIT_PROC
            End If
        End If
        recinf = Nothing
        ' Counts the groups stored; the earlier validations already fail when no record rows
        ' exist.
        If aryCol.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG23, c_STRClsITOPF113)
            LPblnGetConfigInfo = False
            GoTo EXIT_PROC
        End If

        ' Layout objects are created only for the TSHFMT file ID; for any other ID they keep their
        ' previous values, which are Nothing after a failed load.
        Select Case p_strFileID

            Case c_STRTIYFMT
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, c_STRTIYRLFH)     'ADD 2007/02/18
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, c_STRTIYRLDH)     'ADD 2007/02/18
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, c_STRTIYRLDM)     'ADD 2007/02/18
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, c_STRTIYRLFT)     'ADD 2007/02/18

        End Select
        ' GetRecordInf is called only for record kinds whose usage is exactly "YES", and each
        ' failure has its own message.
        If CType(aryCol.Item("FH"), ClsITOPF113.structRec).strUsage = "YES" Then     'add 2005.09.02
            If objConfFH.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG25, c_STRClsITOPF113)
                LPblnGetConfigInfo = False
                GoTo EXIT_PROC
            End If
        End If
        If CType(aryCol.Item("DH"), ClsITOPF113.structRec).strUsage = "YES" Then     'add 2005.09.02
            If objConfDH.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG26, c_STRClsITOPF113)
                LPblnGetConfigInfo = False
                GoTo EXIT_PROC
            End If
        End If
        If CType(aryCol.Item("DM"), ClsITOPF113.structRec).strUsage = "YES" Then     'add 2005.09.02
            If objConfDM.GetRecordInf() = False Then        'mod 2007/02/18
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG28, c_STRClsITOPF113)
                LPblnGetConfigInfo = False
                GoTo EXIT_PROC
            End If
        End If
        If CType(aryCol.Item("FT"), ClsITOPF113.structRec).strUsage = "YES" Then     'add 2005.09.02
            If objConfFT.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG31, c_STRClsITOPF113)
                LPblnGetConfigInfo = False
                GoTo EXIT_PROC
            End If
        End If

        LPblnGetConfigInfo = True

EXIT_PROC:
        ' Every failing branch jumps here, so failure always leaves all four layout objects at
        ' Nothing.
        If Not LPblnGetConfigInfo Then
            objConfFH = Nothing
            objConfDH = Nothing
            objConfDM = Nothing
            objConfFT = Nothing
        End If
    End Function

    ''' <summary>
    ''' Builds dtTemp, the proof-list DataSet, from the header rows: loads the table structure from
    ''' strSchemaPath and adds one row per header with its status code and display fields; dtt is
    ''' not read.
    ''' </summary>
    Public Function LPblnCreateDS(ByRef dt As DataTable, ByRef dtt As DataTable) As Boolean

        Dim index As Integer
        Dim rsDR() As DataRow
        Dim stsFilterString As String        'add 2007/02/19
        Dim intRownum As Integer = 0           'add 2007/02/19

        ' Although named a filter, this string is the sort argument of Select: rows come out
        ' ordered by partner, add date, period, closing date, store, check date and slip number.
        stsFilterString = " SHH_TRI_CD , SHH_ADD_DT , SHH_KIKAN_ST, SHH_KIKAN_ED, " & _
                            "SHH_SIME_DT ,SHH_MSE_CD ,SHH_KEN_DT,SHH_DEN_NO " 'ADD 2007/02/19

        rsDR = dt.Select("", stsFilterString)

        dtTemp = Nothing
        dtTemp = New DataSet
        ' strSchemaPath must already be set; ImportData resolves it before calling here.
        dtTemp.ReadXmlSchema(strSchemaPath)

        '二重行防止 for 単元 2006/09/11
        Try
            '前処理　（１）フィールドへの転送

            For index = 0 To rsDR.GetUpperBound(0)

                ' The columns are mapped by name into the first table of the schema, so each F101
                ' column used here must exist in that schema.
                tempDR = dtTemp.Tables(0).NewRow() 'mod 2007/02/19
                'mod 2007/03/07 構造が異なるためSHHSHTの処理は区別しない
                tempDR.Item("F101_ERR") = rsDR(index).Item("SHH_DEL_F")
                tempDR.Item("F101_TRI_CD") = rsDR(index).Item("SHH_TRI_CD")
                tempDR.Item("F101_SIME_DT") = Format(rsDR(index).Item("SHH_SIME_DT"), "")
                ' The "####/##/##" pattern inserts slashes into an eight-digit number, e.g.
                ' 12345678 prints as 1234/56/78, and the two ends of the period are joined with "
                ' ～ ".
                tempDR.Item("F101_KIKAN") = Format(rsDR(index).Item("SHH_KIKAN_ST"), "####/##/##") & " ～ " & Format(rsDR(index).Item("SHH_KIKAN_ED"), "####/##/##")
                tempDR.Item("F101_MSE_CD") = rsDR(index).Item("SHH_MSE_CD")
                tempDR.Item("F101_SYA_NM") = rsDR(index).Item("SHH_SYA_NM")
                tempDR.Item("F101_MSE_NM") = rsDR(index).Item("SHH_MSE_NM")
                tempDR.Item("F101_KEN_DT") = Format(rsDR(index).Item("SHH_KEN_DT"), "####/##/##")
                'add 2007/03/20 for others's reconstruction
                tempDR.Item("F101_DEN_KBN") = rsDR(index).Item("SHH_DEN_KBN")
                tempDR.Item("F101_DEN_NO") = rsDR(index).Item("SHH_DEN_NO")
                tempDR.Item("F101_URI_KBN") = rsDR(index).Item("SHH_URI_KBN")
                tempDR.Item("F101_BUMON_CD") = rsDR(index).Item("SHH_BUMON_CD")
                tempDR.Item("F101_KOUMOKU_CD") = rsDR(index).Item("SHH_KOU_CD")
                tempDR.Item("F101_HAT_DT") = Format(rsDR(index).Item("SHH_HAT_DT"), "####/##/##")
                tempDR.Item("F101_SEI_KIN") = rsDR(index).Item("SHH_SK_GAK")
                tempDR.Item("F101_SEI_TAX") = rsDR(index).Item("SHH_SHO_GAK")
                tempDR.Item("F101_SEI_KBN") = rsDR(index).Item("SHH_SK_KBN")
                tempDR.Item("F101_SHR_KIN") = rsDR(index).Item("SHH_SHR_GAK")
                tempDR.Item("F101_SHR_CD") = rsDR(index).Item("SHH_SHR_HO")
                tempDR.Item("F101_SHR_KBN") = rsDR(index).Item("SHH_SHR_KBN")
                'end add

                intRownum = intRownum + 1
                dtTemp.Tables(0).Rows.Add(tempDR)
            Next

            ' Any exception during the copy is shown and logged, and the method returns False,
            ' which makes ImportData stop before printing.
            Return True
        Catch Exp As Exception
            MsgBox(Exp.ToString)
            ITZ99Z.WriteLog("ClsITA014", "LPblnCreateDS", Exp.Message)
            Return False
        End Try
        '前処理は終了

    End Function

    'add 060627
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean,
                                  Optional ByVal blnReplace As Boolean = False,
                                  Optional ByVal txtDefault As String = "") As String
        '2006/08/23 by VBのコーディング規約に合うように変更
        If IsDBNull(objCol) Then
            ' Turns a column value into an SQL literal. Null gives NULL unless blnReplace is set,
            ' in which case txtDefault is used quoted for strings, or bare for numbers, with 0
            ' when it is empty. A non-null string value is quoted with single quotes doubled, so
            ' AB'C becomes 'AB''C'.
            If blnReplace = True Then
                If blnString = True Then
                    Return "'" & txtDefault & "'"
                Else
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
            ' CType to String fails for a value with no string conversion.
            Dim txtTemp As Object = CType(objCol, String)
            If blnString = True Then
                txtTemp = Replace(CType(txtTemp, String), "'", "''")
                Return "'" & txtTemp & "'"
            Else
                ' For non-string columns a numeric value is returned bare, e.g. 150 stays 150, and
                ' anything else is quoted and escaped like a string.
                If IsNumeric(txtTemp) Then
                    Return txtTemp
                Else
                    Return "'" & Replace(CType(txtTemp, String), "'", "''") & "'"
                End If
            End If
        End If
        'END 2006/08/23
    End Function

    'NEW FUNCTION   'mod 20060810
    '概要　：　UPDATE文を作成する。
    '引数　：　in blnUpdated : ひとつでもフィールドのUPDATEが生じた際にTrue
    '         in strColName : テーブルのフィールド名
    '         in dr : 対象のワークレーブル
    '戻り値：　フィールドのUPDATE文

    '備考　：　"drUpdated['aaa']"は"aaa = '内容'"の文字列として返す。'内容'が存在しなかったら、何も返さない。

    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, ByVal strColName As String,
                                     ByVal strColName2 As String, ByRef dr As DataRow,
                                     ByVal blnString As Boolean, Optional blnComma As Boolean = True) As String

        '文字列が設定されている場合
        If Not IsDBNull(dr(strColName)) Then

            ' Skips blank strings and, for numeric columns, any value whose Val is 0, returning an
            ' empty string so the column is left out of the UPDATE.
            If blnString = True Then
                'nullだったら抜き。
                If Trim(dr(strColName)) = String.Empty Then Return String.Empty
            Else
                'nullかゼロだったら抜き。
                If Val(dr(strColName)) = 0 Then Return String.Empty
            End If

            Dim stext As String
            stext = vbCrLf
            If blnComma = True Then
                'カンマを先に入れる
                stext = stext & ","
            End If
            ' Produces a line break, an optional leading comma and "COL = value"; for value 5 in a
            ' numeric column named COL the result is a line break followed by ",COL = 5".
            ' blnUpdated is set True only when something is returned.
            stext = stext & strColName2 & " = " & LPstrEditSQL(dr(strColName), blnString)
            blnUpdated = True

            Return stext
        End If

        Return String.Empty

    End Function

    ''' <summary>
    ''' Val reads the leading number and ignores the rest, so "12abc" gives 12 and a non-numeric
    ''' string gives 0; null also gives 0.
    ''' </summary>
    Public Function GetDouble(ByVal objTarget As Object) As Double

        If IsDBNull(objTarget) Then
            GetDouble = 0
        Else
            GetDouble = Val(objTarget)
        End If

    End Function
    ''' <summary>
    ''' Null becomes an empty string; any other value is converted to String with trailing spaces
    ''' removed, which strips the padding of fixed-width fields.
    ''' </summary>
    Public Function GetString(ByVal objTarget As Object) As String
        If IsDBNull(objTarget) Then
            GetString = String.Empty
        Else
            GetString = RTrim(CType(objTarget, String))
        End If
    End Function
End Class

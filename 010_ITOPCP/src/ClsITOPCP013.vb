' Imports a Shift_JIS slip file, in fixed-length or CSV layout, into the ITTSKH, ITTSKG and ITTSKM
' tables, and prints a proof list when rows fail the checks. ImportData drives the whole sequence.
' LPblnGetConfigInfo loads the record layout into aryCol and the ClsITZ09H converters, and
' LPblnInitDS builds the working tables in dsTemp. LPblnConvert reads the lines and merges them
' into header and detail rows, LPblnCheck flags bad rows and copies clean slips into OKSKG/OKSKM,
' and LPblnInsertDB writes those in one transaction. When anything was flagged, LPblnCreateDS
' fills dtTemp from the schema path that ImportData stores in strSchemaPath, and ClsITZ014 prints
' it. p_strFileID, p_strFormat and p_strFilePath must be set before ImportData runs, and only the
' two-argument constructor sets ITO99Z and the p_STRUpdateTime stamp used by every insert.
Option Explicit On

Imports ITZP

Public Class ClsITOPCP013

#Region "データセット（帳票出力用）"
    ''' <summary>
    ''' Names the configuration table read by LPblnGetConfigInfo; only the value TIYFMT makes that
    ''' method create the four record converters.
    ''' </summary>
    Public p_strFileID As String
    ''' <summary>
    ''' "FIXED" selects fixed-length parsing, where the identifier is cut out by position and length
    ''' and ConvData is used. Any other value is treated as CSV: every line is taken as a detail
    ''' record and converted with ConvDataCSV.
    ''' </summary>
    Public p_strFormat As String
    ''' <summary>
    ''' Path of the input file, which ImportData opens as Shift_JIS text.
    ''' </summary>
    Public p_strFilePath As String
    Public p_intCMHNO As Integer
    ''' <summary>
    ''' Set to False when conversion leaves ITTSKG empty; ImportData then stops before any checking
    ''' or writing.
    ''' </summary>
    Public p_blnContainsData As Boolean
    ''' <summary>
    ''' True when LPblnCheck flagged at least one header or detail row; this decides whether
    ''' ImportData prints the proof list.
    ''' </summary>
    Public p_blnContainError As Boolean
    ''' <summary>
    ''' Import timestamp in yyyy/MM/dd HH:mm:ss form, set once by the two-argument constructor. It
    ''' is written into the JYU_DT and ADD_DT columns of every inserted row and into RA032_RCV_DT of
    ''' every report row, so all rows of one import carry the same value.
    ''' </summary>
    Public p_STRUpdateTime As String
    Public strTime As String
    ''' <summary>
    ''' Working tables built by LPblnInitDS and filled by LPblnConvert and LPblnCheck. CreateDSProof
    ''' reads them as well, so they hold data only after ImportData has run.
    ''' </summary>
    Public dsTemp As DataSet
    ''' <summary>
    ''' Report data set rebuilt from the proof-list schema by LPblnCreateDS and passed to
    ''' ClsITZ014.PrepareReport.
    ''' </summary>
    Public dtTemp As DataSet
#End Region

#Region " 共用プロパティ宣言 "

#End Region

#Region " 構造体の定義 "


    ''' <summary>
    ''' Layout settings for one record type, stored in aryCol under strRecID, the KEY2 value of its
    ''' configuration rows. strIdent is compared with the identifier cut from each line. strUsage is
    ''' compared with YES to decide whether FH and FT records are converted.
    ''' </summary>
    Private Structure structRec
        Dim strRecID As String
        Dim strIdent As String
        Dim strUsage As String
        Dim strMultiRec As String
        Dim strMixedRec As String
        Dim intRecLen As Integer
    End Structure

#End Region

#Region " 定数の定義 "

    Private Const c_STRClsITOPCP013 As String = "ClsITOPCP013"
    '設定ファイル関連処理コードの追加
    Private Const c_STRFUNCCONF As String = "ITOPCP01"

    'メッセージ番号の追加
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
    ''' Configuration table ID that triggers creation of the converter set. The four TIYRL names are
    ''' the layout IDs passed to ClsITZ09H for the file header, slip header, detail and file trailer
    ''' records.
    ''' </summary>
    Private Const c_STRTIYFMT As String = "TIYFMT"
    Private Const c_STRTIYRLFH As String = "TIYRLFH"
    Private Const c_STRTIYRLDH As String = "TIYRLDH"
    Private Const c_STRTIYRLDM As String = "TIYRLDM"
    Private Const c_STRTIYRLFT As String = "TIYRLFT"

    ''' <summary>
    ''' Database table names, also used as DataTable names inside dsTemp. ITTSKGM exists only as an
    ''' in-memory working table. OKSKG and OKSKM hold copies of the slips that passed LPblnCheck and
    ''' are the only source for the inserts.
    ''' </summary>
    Public Const c_STRITTKS_H As String = "ITTSKH"
    Public Const c_STRITTKSG As String = "ITTSKG"
    Public Const c_STRITTKSM As String = "ITTSKM"
    Public Const c_STRITTKSHM As String = "ITTSKGM"
    Public Const c_STROKKSH As String = "OKSKG"
    Public Const c_STROKKSM As String = "OKSKM"

    ''' <summary>
    ''' Written to the ADD_KBN column by all three INSERT builders.
    ''' </summary>
    Private Const c_LNGONLINE As Long = 2
    Private Const c_LNGYUKO As Long = 0  ' 有効
    ''' <summary>
    ''' Empty string; a line equal to it ends reading in LPblnConvert.
    ''' </summary>
    Private Const c_STRSPACE As String = ""
    ''' <summary>
    ''' Fills the numeric filler columns and DEL_F in the INSERT statements, and is the zero default
    ''' for intRecLen.
    ''' </summary>
    Private Const c_LNGZERO As Long = 0
#End Region

#Region " 変数の定義 "

    ''' <summary>
    ''' Shared helper that supplies message boxes, logging, configuration lookup and database
    ''' access. ITO99Z is cast to ClsITZ99Z for table loading and inserts, so both must be usable
    ''' before ImportData runs.
    ''' </summary>
    Private ITZ99Z As ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITOPCP098 As ClsITOPCP098


    ''' <summary>
    ''' Record-layout values from the FILE rows of the configuration. intIdtPos is 1-based, so
    ''' LPblnConvert cuts the identifier with Substring(intIdtPos - 1, intIdtLen); for example,
    ''' position 3 and length 2 take the third and fourth characters.
    ''' </summary>
    Private intBaseLen As Integer
    Private intIdtPos As Integer
    Private intIdtLen As Integer
    Private strIdtLine As String
    ''' <summary>
    ''' Per-record converters for the file header, slip header, detail and file trailer. They are
    ''' created only for TIYFMT and are set to Nothing whenever LPblnGetConfigInfo fails.
    ''' </summary>
    Private objConfFH As ClsITZ09H
    Private objConfDH As ClsITZ09H
    Private objConfDM As ClsITZ09H
    Private objConfFT As ClsITZ09H

    ''' <summary>
    ''' SortedList of structRec keyed by record ID, rebuilt on every LPblnGetConfigInfo call.
    ''' LPblnConvert reads its FH, DH, DM and FT entries directly.
    ''' </summary>
    Private aryCol As SortedList
    Private dsProof As DataSet
    Private dsPicking As DataSet
    Private dsDenpyo As DataSet
    Private datReceive As Date
    Public tempDR As DataRow
    Public strReportPath As String
    ''' <summary>
    ''' Report key used by ImportData for both its SCHEMA and REPORT lookups when errors were found.
    ''' </summary>
    Private strReportID As String = "RPTITOPC032"
    Private strReportID2 As String = "RPTITOPC042"
    Private strReportID3 As String = "RPTITOPC043"
    ' 帳票スキーマパス
    Public strSchemaPath As String
    ''' <summary>
    ''' Reset to True at the start of each ImportData and overwritten with PrintReport's result only
    ''' when a proof list is printed, so True also covers imports that needed no list.
    ''' </summary>
    Public blnPrinted As Boolean = True

#End Region

#Region "  コンストラクタ  "
    ''' <summary>
    ''' Creates its own ITZ99Z but leaves ITO99Z and p_STRUpdateTime unset. LPblnInitDS and
    ''' LPblnInsertDB reach the database through ITO99Z.
    ''' </summary>
    Public Sub New()
        Dim blnFlag As Boolean
        ITZ99Z = New ClsITZ99Z(blnFlag)
        ITOPCP098 = New ClsITOPCP098
    End Sub

    ''' <summary>
    ''' Shares the caller's helper objects and fixes the import timestamp once, so every row written
    ''' by this instance carries the same value.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPCP098 = New ClsITOPCP098

        p_STRUpdateTime = DateTime.Now.ToString
        ' Under a Japanese era calendar the yyyy pattern yields fewer than four digits. In that
        ' case the Western year comes from GetSeireki, using the era table held in the
        ' configuration.
        If Format(CDate(p_STRUpdateTime), "yyyy").Length < 4 Then ' 和暦の場合
            strTime = ITZ99Z.p_ITZ09B.GetSeireki(Format(CDate(p_STRUpdateTime), "yyyyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            strTime = strTime & " " & Format(CDate(p_STRUpdateTime), "HH:mm:ss")
            ' Reshapes an eight-digit yyyyMMdd value followed by " HH:mm:ss" into yyyy/MM/dd
            ' HH:mm:ss. For that 17-character string, characters 1-4, 5-6 and 7-8 become the date
            ' parts, and Mid(…, 9, 11) keeps the space and the time.
            strTime = Mid(strTime, 1, 4) & "/" & Mid(strTime, 5, 2) & "/" & Mid(strTime, 7, 2) & Mid(strTime, 9, 11)
        Else
            ' Four-digit years format directly into the same yyyy/MM/dd HH:mm:ss form.
            strTime = Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss")
        End If
        p_STRUpdateTime = strTime
    End Sub

#End Region


#Region "メイン処理"

    ''' <summary>
    ''' データ取込処理を行う
    ''' </summary>
    Public Function ImportData() As Boolean

        Dim strRd As System.IO.StreamReader
        Dim strMsg As String
        Dim drTemp() As DataRow
        Dim strTemp As String = ""
        blnPrinted = True               '印刷状態のクリア

        ' Configuration must load first because it fills aryCol and the converters that
        ' LPblnConvert depends on. Failures inside it have already shown their own message.
        If Not LPblnGetConfigInfo() Then
            ImportData = False
            Exit Function
        End If

        ' LPblnInitDS returns True on every path that completes, so this branch only guards
        ' against a future False.
        If Not LPblnInitDS(dsTemp) Then
            ImportData = False
            Exit Function
        End If

        Try
            ' Opening the file is the only step here with a Catch. A missing or unreadable file
            ' shows the not-found message with the path and logs the exception text.
            strRd = New System.IO.StreamReader(p_strFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As System.Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG & p_strFilePath, c_STRClsITOPCP013)
            ITZ99Z.WriteLog(c_STRClsITOPCP013, "ImportData", ex.Message, c_STRMSG4 & p_strFilePath & "'")
            ImportData = False
            Exit Function
        End Try

        Try
            ' The Finally closes the reader on every exit from conversion. That includes the early
            ' return and any exception LPblnConvert lets through, such as
            ' ArgumentOutOfRangeException from Substring on a fixed-length line shorter than
            ' intIdtPos - 1 + intIdtLen.
            If Not LPblnConvert(strRd, dsTemp) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsITOPCP013)
                ImportData = False
                Exit Function
            End If
        Finally
            strRd.Close()
        End Try


        p_blnContainsData = True
        ' ITTSKG gets rows only from DM lines, through LPblnSetWork. A file without detail
        ' records, or one whose first line is empty, therefore stops here.
        If dsTemp.Tables(c_STRITTKSG).Rows.Count = 0 Then
            p_blnContainsData = False
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, c_STRMSG8, c_STRClsITOPCP013)
            ImportData = False
            Exit Function
        End If

        p_blnContainError = False
        ' A failed check does not stop the import. Flagged slips are kept out of OKSKG/OKSKM, the
        ' clean ones are still written below, and the flag triggers the proof list.
        If Not LPblnCheck(dsTemp) Then '整合性チェック
            p_blnContainError = True
            strMsg = strMsg & c_STRMSG9
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMsg, c_STRClsITOPCP013)
        End If

        ' All INSERTs for the file run in one transaction, so one failing statement rolls back
        ' every row of this import.
        ITZ99Z.p_ITZ09D.BeginTrans()
        If LPblnInsertDB(dsTemp) Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsITOPCP013)
            ImportData = False
            Exit Function
        End If

        strMsg = c_STRMSG3 & vbCrLf
        ' Reports the number of slips that passed the check and were written, not the number read
        ' from the file.
        strMsg = strMsg & c_STRMSG11 & dsTemp.Tables(c_STROKKSH).Rows.Count
        ITZ99Z.p_ITZ09C.ShowMsgBox(93, strMsg, c_STRClsITOPCP013)

        ' The data is already committed at this point, so a False return from the report steps
        ' below does not undo the inserts.
        If p_blnContainError Then

            strSchemaPath = String.Empty
            ' A False result from GetConfInfo is handled like a null VALUE: strSchemaPath stays
            ' empty and the check below stops the method.
            If Not ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drTemp) Then
            Else
                If Not IsDBNull(drTemp(0)("VALUE")) Then
                    strTemp = drTemp(0)("VALUE")
                    ' Kept in the field because LPblnCreateDS reads strSchemaPath to build dtTemp,
                    ' so that call must come after this assignment.
                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strTemp)
                End If
            End If

            If strSchemaPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "")
                ImportData = False
                Exit Function
            End If

            Dim dtTbl, dtTbl2 As DataTable

            dtTbl = dsTemp.Tables(c_STRITTKSG)
            dtTbl2 = dsTemp.Tables(c_STRITTKSM)


            ' The proof list is built from every converted row in ITTSKG/ITTSKM, not just from the
            ' flagged ones.
            If Not LPblnCreateDS(dtTbl, dtTbl2) Then
                ImportData = False
                Exit Function
            End If

            'プルーフリストは、とりあえずベタ書き
            strReportPath = String.Empty
            ' Same lookup with the REPORT key, combining the configured file name with
            ' ITZ99Z.p_strReportPath.
            If Not ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drTemp) Then
            Else
                If Not IsDBNull(drTemp(0)("VALUE")) Then
                    strTemp = drTemp(0)("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strTemp)
                End If
            End If

            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, "")
                ImportData = False
                Exit Function
            End If

            Dim objR As ITZP.ClsITZ014

            objR = New ITZP.ClsITZ014(ITZ99Z)
            ' PrintReport's result goes into blnPrinted so the caller can tell whether the list
            ' came out. ImportData itself still returns True.
            objR.PrepareReport(strReportPath, strReportID, dtTemp)
            blnPrinted = objR.PrintReport
            objR = Nothing

        End If
        ImportData = True

    End Function


#End Region

#Region " 変換処理 "
    ''' <summary>
    ''' Reads the file line by line and routes each line by its record identifier. FH and FT fill
    ''' the file-level row drKSH, DH and DM fill the shared working row drDtl, and each DM line is
    ''' merged into ITTSKG/ITTSKM through LPblnSetWork. It returns False at the first bad line, but
    ''' rows already added to ds stay there.
    ''' </summary>
    Private Function LPblnConvert(ByRef rd As System.IO.StreamReader, ByRef ds As DataSet) As Boolean

        Dim strRec As String
        Dim strKey As String
        Dim strMsg As String
        Dim drTemp As DataRow
        Dim drDtl As DataRow
        Dim drKSH As DataRow
        Dim strFH_Idt As String
        Dim strDH_Idt As String
        Dim strDM_Idt As String
        Dim strFT_Idt As String
        Dim strFH_Usage As String
        Dim strDH_Usage As String
        Dim strDM_Usage As String
        Dim strFT_Usage As String

        Dim lngCount_M_H As Long
        Dim lngCount_M_D As Long
        Dim lngCount_T_D As Long

        ' These casts need FH, DH, DM and FT in aryCol. A missing key casts to a default structRec
        ' whose strUsage is Nothing, and the .Trim calls below then throw.
        strFH_Idt = CType(aryCol("FH"), structRec).strIdent
        strDH_Idt = CType(aryCol("DH"), structRec).strIdent
        strDM_Idt = CType(aryCol("DM"), structRec).strIdent
        strFT_Idt = CType(aryCol("FT"), structRec).strIdent

        strFH_Usage = CType(aryCol("FH"), structRec).strUsage.Trim
        strDH_Usage = CType(aryCol("DH"), structRec).strUsage.Trim
        strDM_Usage = CType(aryCol("DM"), structRec).strUsage.Trim
        strFT_Usage = CType(aryCol("FT"), structRec).strUsage.Trim

        ' drDtl and drKSH are created once, reused for every line and never added to a table.
        ' Fields from an earlier record stay set until a later conversion overwrites them, and
        ' LPblnSetWork copies every non-null column from drDtl.
        drDtl = ds.Tables(c_STRITTKSHM).NewRow
        drTemp = ds.Tables(c_STRITTKSHM).NewRow
        drTemp = ds.Tables(c_STRITTKSHM).NewRow
        drKSH = ds.Tables(c_STRITTKS_H).NewRow

        ' Reading stops at the end of the stream or at the first empty line; any lines after an
        ' empty line are ignored.
        Do While rd.Peek > -1
            strRec = rd.ReadLine
            If strRec = c_STRSPACE Then
                '空レコードに達した場合、処理終了
                Exit Do
            End If

            ' 1-based number of the line being processed, shown in the invalid-identifier message.
            lngCount_M_H = lngCount_M_H + 1

            If p_strFormat = "FIXED" Then
                ' In CSV mode no identifier is cut out, so every line takes the first Case equal
                ' to the DM identifier; normally that is the DM branch.
                strKey = strRec.Substring(intIdtPos - 1, intIdtLen)
            Else
                strKey = strDM_Idt
            End If

            ' The first matching Case wins, so if configured identifiers coincide, FH beats DH, DH
            ' beats DM, and DM beats FT.
            Select Case strKey
                Case strFH_Idt
                    ' FH is converted only when its trimmed USAGE equals YES, ignoring case;
                    ' otherwise FH lines are skipped silently. Each converted FH increments
                    ' lngCount_M_D, which later becomes SKG_UPD_KBN and SKM_UPD_KBN.
                    If String.Compare(strFH_Usage, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfFH, drKSH) Then
                            LPblnConvert = False
                            Exit Function
                        End If
                        lngCount_M_D = lngCount_M_D + 1
                    End If

                Case strDH_Idt
                    ' DH lines are converted whatever their USAGE, then receive the file header's
                    ' JYU_DT, KEIJO, TRI_CD, TRI_NM and SIHARAI. lngCount_T_D counts them and
                    ' becomes the ADD_KBN of later details: after the third DH, each DM gets 3
                    ' until the next DH.
                    If Not LPblnConvData(strRec, objConfDH, drDtl) Then
                        LPblnConvert = False
                        Exit Function
                    End If

                    If Not setFHdata2DH(drKSH, drDtl) Then
                        LPblnConvert = False
                        Exit Function
                    End If
                    lngCount_T_D = lngCount_T_D + 1

                Case strDM_Idt
                    ' Each DM line converts into the same drDtl, so the slip-header fields left by
                    ' the preceding DH travel with it into LPblnSetWork, which groups details
                    ' under a header row by key.
                    If Not LPblnConvData(strRec, objConfDM, drDtl) Then
                        LPblnConvert = False
                        Exit Function
                    End If

                    If Not setFHdata2DM(drKSH, drDtl) Then
                        LPblnConvert = False
                        Exit Function
                    End If
                    If LPblnSetWork(drDtl, ds.Tables(c_STRITTKSG), ds.Tables(c_STRITTKSM), lngCount_T_D, lngCount_M_D) Then
                    Else
                        LPblnConvert = False
                        Exit Function
                    End If

                Case strFT_Idt

                    If String.Compare(strFT_Usage, "YES", True) = 0 Then        '使用する

                        ' The file trailer converts on top of the file-header values already in
                        ' drKSH, and LPblnUpdWork merges the result into the single ITTSKH row.
                        If Not LPblnConvData(strRec, objConfFT, drKSH) Then
                            LPblnConvert = False
                            Exit Function
                        End If
                        If LPblnUpdWork(drKSH, ds.Tables(c_STRITTKS_H), lngCount_M_D, False) Then
                        Else
                            LPblnConvert = False
                            Exit Function
                        End If
                    End If

                Case Else
                    ' Any identifier that matches none of the four configured ones aborts the
                    ' whole conversion, showing the line number and the identifier found.
                    strMsg = c_STRMSG5 & vbCrLf
                    strMsg = strMsg & c_STRMSG6 & lngCount_M_H.ToString & vbCrLf
                    strMsg = strMsg & c_STRMSG7 & strKey
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMsg, c_STRClsITOPCP013)
                    LPblnConvert = False
                    Exit Function

            End Select
        Loop

        LPblnConvert = True

    End Function

    ''' <summary>
    ''' Chooses the fixed-length or CSV converter of the given layout and returns False only when
    ''' that converter reports failure; both Exit Function branches keep the True set first.
    ''' </summary>
    Private Function LPblnConvData(ByVal strRec As String, ByRef ITZ09H As ClsITZ09H, ByRef dr As DataRow) As Boolean
        LPblnConvData = True
        If p_strFormat = "FIXED" Then
            If Not ITZ09H.ConvData(strRec, dr) Then
                LPblnConvData = False
            Else
                Exit Function
            End If
        Else
            If Not ITZ09H.ConvDataCSV(strRec, dr) Then
                LPblnConvData = False
            Else
                Exit Function
            End If
        End If

    End Function


#End Region

#Region " 更新用データの編集処理 "
    ''' <summary>
    ''' Keeps ITTSKH at one row. The empty filter selects every row, the first one is reused or a
    ''' new one is added, and each non-null column of drInput overwrites it. drInput must carry
    ''' every column of dtKSH, because each one is read by name.
    ''' </summary>
    Private Function LPblnUpdWork(ByRef drInput As DataRow, ByRef dtKSH As DataTable, ByVal lngCount As Long, ByVal blnD As Boolean) As Boolean

        Dim strWork As String = ""
        Dim drTemp() As DataRow = dtKSH.Select(strWork)
        Dim dr As DataRow
        Dim dcCol As DataColumn

        If drTemp.GetLength(0) = 0 Then
            dr = dtKSH.NewRow
            dtKSH.Rows.Add(dr)
        Else
            dr = drTemp(0)
        End If

        For Each dcCol In dtKSH.Columns
            If Not IsDBNull(drInput(dcCol.ColumnName)) Then
                dr(dcCol.ColumnName) = drInput(dcCol.ColumnName)
            End If
        Next

        Return (True)

    End Function

    ''' <summary>
    ''' Merges one converted detail into the slip tables. It finds or adds the ITTSKG header
    ''' matching TRI_CD, KEIJO, DAT_KBN2, DEN_NO, NOU_DT, SEI_CD and MSE_CD, fills nulls in those
    ''' key columns, and stamps the counters. It then always adds one ITTSKM row, so DM lines
    ''' sharing a key share one header and each add a detail.
    ''' </summary>
    Private Function LPblnSetWork(ByRef drInput As DataRow, ByRef dtKSH As DataTable, ByRef dtKSM As DataTable, _
                                    ByVal lngD As Long, ByVal lngF As Long) As Boolean

        Dim strWork As String = "      SKG_TRI_CD = "
        Dim drTemp() As DataRow
        Dim dr As DataRow
        Dim drM As DataRow
        Dim dcCol As DataColumn

        strWork = strWork & LPstrEditSQL(drInput("SKG_TRI_CD"), True)
        strWork = strWork & "  AND SKG_KEIJO = " & LPstrEditSQL(drInput("SKG_KEIJO"), False)
        strWork = strWork & " AND SkG_DAT_KBN2 = " & LPstrEditSQL(drInput("SkG_DAT_KBN2"), True)
        strWork = strWork & " AND SkG_DEN_NO = " & LPstrEditSQL(drInput("SkG_DEN_NO"), True)
        ' A null NOU_DT becomes '' in the filter because stored headers hold String.Empty for it,
        ' as set below. LPstrEditSQL(DBNull, False, True, "''") returns the two quote characters,
        ' giving SkG_NOU_DT = ''.
        strWork = strWork & " AND SkG_NOU_DT = " & LPstrEditSQL(drInput("SkG_NOU_DT"), False, True, "''")      '設定値が固定DBNull
        strWork = strWork & " AND SkG_SEI_CD = " & LPstrEditSQL(drInput("SkG_SEI_CD"), True)
        strWork = strWork & " AND SkG_MSE_CD = " & LPstrEditSQL(drInput("SkG_MSE_CD"), True)

        drTemp = dtKSH.Select(strWork)
        If drTemp.GetLength(0) = 0 Then
            dr = dtKSH.NewRow
            dtKSH.Rows.Add(dr)
        Else
            dr = drTemp(0)
        End If
        ' Only non-null input columns are copied, so a later detail with the same key can fill
        ' header columns but never blank them.
        For Each dcCol In dtKSH.Columns
            If Not IsDBNull(drInput(dcCol.ColumnName)) Then
                dr(dcCol.ColumnName) = drInput(dcCol.ColumnName)
            End If
        Next

        'キー項目のDBNullチェック  2010/04/13 追加
        If IsDBNull(dr("SKG_TRI_CD")) Then
            ' Nulls in the key columns become an empty string or 0, so that LPblnCheck and
            ' LPblnInsertDB, which filter on these columns, compare real values. For NOU_DT the
            ' stored String.Empty is what their ISNULL(…, '') = '' filters match.
            dr("SKG_TRI_CD") = String.Empty
        End If
        If IsDBNull(dr("SKG_KEIJO")) Then
            dr("SKG_KEIJO") = 0
        End If
        If IsDBNull(dr("SkG_DAT_KBN2")) Then
            dr("SkG_DAT_KBN2") = String.Empty
        End If
        If IsDBNull(dr("SkG_DEN_NO")) Then
            dr("SkG_DEN_NO") = String.Empty
        End If
        If IsDBNull(dr("SkG_NOU_DT")) Then
            dr("SkG_NOU_DT") = String.Empty
        End If
        If IsDBNull(dr("SkG_SEI_CD")) Then
            dr("SkG_SEI_CD") = 0
        End If
        If IsDBNull(dr("SkG_MSE_CD")) Then
            dr("SkG_MSE_CD") = String.Empty
        End If

        ' ADD_KBN receives the DH count and UPD_KBN the FH count at the time this detail was read;
        ' the header keeps the values from its latest detail.
        dr("SKG_ADD_KBN") = lngD
        dr("SKG_UPD_KBN") = lngF

        ' Every call adds a new detail row and details are never merged, so repeated DM lines give
        ' repeated ITTSKM rows.
        drM = dtKSM.NewRow
        dtKSM.Rows.Add(drM)
        For Each dcCol In dtKSM.Columns
            If Not IsDBNull(drInput(dcCol.ColumnName)) Then
                drM(dcCol.ColumnName) = drInput(dcCol.ColumnName)
            End If
        Next
        ' The detail's SEI_CD and MSE_CD come from the slip-header columns of drInput rather than
        ' from any SKM_ values it carries.
        drM("SKM_SEI_CD") = drInput("SkG_SEI_CD")
        drM("SKM_MSE_CD") = drInput("SkG_MSE_CD")
        drM("SKM_ADD_KBN") = lngD
        drM("SKM_UPD_KBN") = lngF


        Return (True)

    End Function
#End Region

#Region " DB INSERT 処理"

    ''' <summary>
    ''' Writes only slips that passed LPblnCheck. For each OKSKG header it inserts the matching
    ''' OKSKM details, then the header, and finally the ITTSKH file row once. It returns False at
    ''' the first failed Execute so that ImportData can roll back.
    ''' </summary>
    Private Function LPblnInsertDB(ByRef ds As DataSet) As Boolean

        Dim drKSH() As DataRow
        Dim drKSM() As DataRow
        Dim strSQL As String
        Dim strCheck As Boolean = True
        Dim intKSM As Integer
        Dim intKSH As Integer

        drKSH = ds.Tables(c_STROKKSH).Select("")
        For intKSH = 0 To drKSH.GetUpperBound(0)
            ' strCheck starts True and turns False as soon as any header is processed, so the
            ' ITTSKH row below is written only when at least one slip is stored.
            strCheck = False

            strSQL = "      SKM_TRI_CD = " & LPstrEditSQL(drKSH(intKSH)("SKG_TRI_CD"), True)
            strSQL = strSQL & " AND SKM_KEIJO = " & LPstrEditSQL(drKSH(intKSH)("SKG_KEIJO"), False)
            strSQL = strSQL & " AND SkM_DAT_KBN2 = " & LPstrEditSQL(drKSH(intKSH)("SkG_DAT_KBN2"), True)
            strSQL = strSQL & " AND SkM_DEN_NO = " & LPstrEditSQL(drKSH(intKSH)("SkG_DEN_NO"), True)
            ' ISNULL makes a null SKM_NOU_DT equal to ''. With the header NOU_DT set to
            ' String.Empty by LPblnSetWork, the condition reads ISNULL(SkM_NOU_DT, '') = ''.
            strSQL = strSQL & " AND ISNULL(SkM_NOU_DT, '') = " & LPstrEditSQL(drKSH(intKSH)("SkG_NOU_DT"), True)    '設定値が固定DBNull
            strSQL = strSQL & " AND SkM_SEI_CD = " & LPstrEditSQL(drKSH(intKSH)("SkG_SEI_CD"), True)
            strSQL = strSQL & " AND SkM_MSE_CD = " & LPstrEditSQL(drKSH(intKSH)("SkG_MSE_CD"), True)
            ' Details are inserted in SKM_DEN_GYO order. After LPblnCheck padded the numbers to
            ' two digits, text order equals numeric order, so 09 comes before 10.
            drKSM = ds.Tables(c_STROKKSM).Select(strSQL, "SKM_DEN_GYO")
            For intKSM = 0 To drKSM.GetUpperBound(0)
                strSQL = LPstrSQLKSMIns(drKSH(intKSH), drKSM(intKSM))
                If CType(ITO99Z, ClsITZ99Z).p_ITZ09D.Execute(strSQL) Then
                Else
                    Return False
                End If
            Next
            strSQL = LPstrSQLKSHIns(drKSH(intKSH))
            If CType(ITO99Z, ClsITZ99Z).p_ITZ09D.Execute(strSQL) Then
            Else
                Return False
            End If
        Next

        If Not strCheck Then
            drKSH = ds.Tables(c_STRITTKS_H).Select("")
            If drKSH.GetUpperBound(0) >= 0 Then
                ' Only the first ITTSKH row is written; LPblnUpdWork keeps that table at a single
                ' row.
                strSQL = LPstrSQLKSHHIns(drKSH(0))
                If CType(ITO99Z, ClsITZ99Z).p_ITZ09D.Execute(strSQL) Then
                Else
                    Return False
                End If
            End If
        End If



        Return True
    End Function

    ''' <summary>
    ''' Builds the INSERT for the ITTSKH file row, putting each column name and value on its own
    ''' line. SKH_JYU_DT takes p_STRUpdateTime instead of the file's value, fillers get '' or 0,
    ''' ADD_KBN gets 2 and DEL_F gets 0. The column list and the VALUES list must keep the same
    ''' order and count.
    ''' </summary>
    Private Function LPstrSQLKSHHIns(ByRef drUpdated As DataRow) As String

        Dim strRet As String
        Dim spc As String = vbCrLf
        strRet = c_STRSPACE      'VBは、初期化必須
        strRet = "INSERT INTO " & c_STRITTKS_H & "("
        strRet = strRet & spc & "SKH_JYU_DT ,"
        strRet = strRet & spc & "SKH_TRI_CD,"
        strRet = strRet & spc & "SKH_TRI_NM,"
        strRet = strRet & spc & "SKH_KEIJO,"
        strRet = strRet & spc & "SKH_SIHARAI,"
        strRet = strRet & spc & "SKH_ALL_CNT,"
        strRet = strRet & spc & "SKH_KIN_HUGO,"
        strRet = strRet & spc & "SKH_KINGAKU,"
        strRet = strRet & spc & "SKH_FIL_CHR1,"
        strRet = strRet & spc & "SKH_FIL_CHR2,"
        strRet = strRet & spc & "SKH_FIL_CHR3,"
        strRet = strRet & spc & "SKH_FIL_CHR4,"
        strRet = strRet & spc & "SKH_FIL_CHR5,"
        strRet = strRet & spc & "SKH_FIL_NUM1,"
        strRet = strRet & spc & "SKH_FIL_NUM2,"
        strRet = strRet & spc & "SKH_FIL_NUM3,"
        strRet = strRet & spc & "SKH_FIL_NUM4,"
        strRet = strRet & spc & "SKH_FIL_NUM5,"
        strRet = strRet & spc & "SKH_ADD_KBN,"
        strRet = strRet & spc & "SKH_ADD_DT,"
        strRet = strRet & spc & "SKH_DEL_F"
        strRet = strRet & spc & ") VALUES ("

        strRet = strRet & spc & " '" & CStr(p_STRUpdateTime) & "'"
        strRet = strRet & spc & "," & LPstrEditSQL(drUpdated("SKH_TRI_CD"), True)
        strRet = strRet & spc & "," & LPstrEditSQL(drUpdated("SKH_TRI_NM"), True)
        ' KEIJO, SIHARAI, ALL_CNT, KIN_HUGO and KINGAKU are all sent quoted here, because
        ' blnString is True.
        strRet = strRet & spc & "," & LPstrEditSQL(drUpdated("SKH_KEIJO"), True)
        strRet = strRet & spc & "," & LPstrEditSQL(drUpdated("SKH_SIHARAI"), True)
        strRet = strRet & spc & "," & LPstrEditSQL(drUpdated("SKH_ALL_CNT"), True)
        strRet = strRet & spc & "," & LPstrEditSQL(drUpdated("SKH_KIN_HUGO"), True)
        strRet = strRet & spc & "," & LPstrEditSQL(drUpdated("SKH_KINGAKU"), True)
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGONLINE)
        strRet = strRet & spc & ",'" & CStr(p_STRUpdateTime) & "'"
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ") "

        Return strRet
    End Function
    ''' <summary>
    ''' Builds the ITTSKG INSERT from one OKSKG row. Key and data columns come from the row,
    ''' SKG_JYU_DT and SKG_ADD_DT take p_STRUpdateTime, ADD_KBN is the constant 2 rather than the
    ''' counter set in LPblnSetWork, and DEL_F is 0.
    ''' </summary>
    Private Function LPstrSQLKSHIns(ByRef drUpdated As DataRow) As String

        Dim strRet As String
        Dim spc As String = vbCrLf

        strRet = c_STRSPACE  'VBは、初期化必須
        strRet = "INSERT INTO " & c_STRITTKSG & "("
        strRet = strRet & spc & "SKG_TRI_CD,"
        strRet = strRet & spc & "SKG_KEIJO,"
        strRet = strRet & spc & "SKG_DAT_KBN2,"
        strRet = strRet & spc & "SKG_DEN_NO,"
        strRet = strRet & spc & "SKG_NOU_DT,"
        strRet = strRet & spc & "SKG_SEI_CD,"
        strRet = strRet & spc & "SKG_MSE_CD,"
        strRet = strRet & spc & "SKG_DAT_KBN,"
        strRet = strRet & spc & "SKG_TRI_NM,"
        strRet = strRet & spc & "SKG_S_SIDE,"
        strRet = strRet & spc & "SKG_DEN_KIN,"
        strRet = strRet & spc & "SKG_BUMON_CD,"
        strRet = strRet & spc & "SKG_DEN_KBN,"
        strRet = strRet & spc & "SKG_TA_KBN,"
        strRet = strRet & spc & "SKG_JYU_DT,"
        strRet = strRet & spc & "SKG_FIL_CHR1,"
        strRet = strRet & spc & "SKG_FIL_CHR2,"
        strRet = strRet & spc & "SKG_FIL_CHR3,"
        strRet = strRet & spc & "SKG_FIL_CHR4,"
        strRet = strRet & spc & "SKG_FIL_CHR5,"
        strRet = strRet & spc & "SKG_FIL_NUM1,"
        strRet = strRet & spc & "SKG_FIL_NUM2,"
        strRet = strRet & spc & "SKG_FIL_NUM3,"
        strRet = strRet & spc & "SKG_FIL_NUM4,"
        strRet = strRet & spc & "SKG_FIL_NUM5,"
        strRet = strRet & spc & "SKG_ADD_KBN,"
        strRet = strRet & spc & "SKG_ADD_DT,"
        strRet = strRet & spc & "SKG_DEL_F"
        strRet = strRet & spc & ") VALUES ("

        strRet = strRet & spc & " " & LPstrEditSQL(drUpdated("SKG_TRI_CD"), True)
        ' KEIJO, NOU_DT and DEN_KIN go out unquoted because blnString is False, so the row must
        ' hold values that read as plain SQL literals; a DBNull becomes NULL.
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_KEIJO"), False)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_DAT_KBN2"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_DEN_NO"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_NOU_DT"), False)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_SEI_CD"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_MSE_CD"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_DAT_KBN"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_TRI_NM"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_S_SIDE"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_DEN_KIN"), False)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_BUMON_CD"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_DEN_KBN"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKG_TA_KBN"), True)
        strRet = strRet & spc & ",'" & CStr(p_STRUpdateTime) & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGONLINE)
        strRet = strRet & spc & ",'" & CStr(p_STRUpdateTime) & "'"
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ") "

        Return strRet
    End Function

    ''' <summary>
    ''' Builds the ITTSKM INSERT, taking every value from drUpdated. KEIJO is quoted, while DEN_GYO,
    ''' SU, GEN_TAN, GEN_KIN and IRISU are unquoted; JYU_DT and ADD_DT take the import timestamp,
    ''' and the fillers, ADD_KBN and DEL_F follow the same pattern as the header insert.
    ''' </summary>
    Private Function LPstrSQLKSMIns(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String

        Dim strRet As String
        Dim spc As String = vbCrLf

        strRet = c_STRSPACE  'VBは、初期化必須
        strRet = "INSERT INTO " & c_STRITTKSM & "("
        strRet = strRet & spc & "SKM_TRI_CD,"
        strRet = strRet & spc & "SKM_KEIJO,"
        strRet = strRet & spc & "SKM_DAT_KBN2,"
        strRet = strRet & spc & "SKM_DEN_NO,"
        strRet = strRet & spc & "SKM_NOU_DT,"
        strRet = strRet & spc & "SKM_SEI_CD,"
        strRet = strRet & spc & "SKM_MSE_CD,"
        strRet = strRet & spc & "SKM_DEN_GYO,"
        strRet = strRet & spc & "SKM_DAT_KBN,"
        strRet = strRet & spc & "SKM_SU,"
        strRet = strRet & spc & "SKM_GEN_TAN,"
        strRet = strRet & spc & "SKM_GEN_KIN,"
        strRet = strRet & spc & "SKM_SHO_NM,"
        strRet = strRet & spc & "SKM_JAN_CD,"
        strRet = strRet & spc & "SKM_IRISU,"
        strRet = strRet & spc & "SKM_SHO_CD,"
        strRet = strRet & spc & "SKM_TSHO_CD,"
        strRet = strRet & spc & "SKM_SIHARAI,"
        strRet = strRet & spc & "SKM_JYU_DT,"
        strRet = strRet & spc & "SKM_FIL_CHR1,"
        strRet = strRet & spc & "SKM_FIL_CHR2,"
        strRet = strRet & spc & "SKM_FIL_CHR3,"
        strRet = strRet & spc & "SKM_FIL_CHR4,"
        strRet = strRet & spc & "SKM_FIL_CHR5,"
        strRet = strRet & spc & "SKM_FIL_NUM1,"
        strRet = strRet & spc & "SKM_FIL_NUM2,"
        strRet = strRet & spc & "SKM_FIL_NUM3,"
        strRet = strRet & spc & "SKM_FIL_NUM4,"
        strRet = strRet & spc & "SKM_FIL_NUM5,"
        strRet = strRet & spc & "SKM_ADD_KBN,"
        strRet = strRet & spc & "SKM_ADD_DT,"
        strRet = strRet & spc & "SKM_DEL_F"
        strRet = strRet & spc & ") VALUES ("

        strRet = strRet & spc & " " & LPstrEditSQL(drUpdated("SKM_TRI_CD"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_KEIJO"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_DAT_KBN2"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_DEN_NO"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_NOU_DT"), False)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_SEI_CD"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_MSE_CD"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_DEN_GYO"), False)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_DAT_KBN"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_SU"), False)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_GEN_TAN"), False)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_GEN_KIN"), False)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_SHO_NM"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_JAN_CD"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_IRISU"), False)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_SHO_CD"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_TSHO_CD"), True)
        strRet = strRet & spc & ", " & LPstrEditSQL(drUpdated("SKM_SIHARAI"), True)
        strRet = strRet & spc & ",'" & CStr(p_STRUpdateTime) & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ",'" & "'"
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ", " & CStr(c_LNGONLINE)
        strRet = strRet & spc & ",'" & CStr(p_STRUpdateTime) & "'"
        strRet = strRet & spc & ", " & CStr(c_LNGZERO)
        strRet = strRet & spc & ") "

        Return strRet
    End Function

    ''' <summary>
    ''' Copies the file-header values in drFHw onto the slip-header columns of the working row, with
    ''' SIHARAI landing in SKG_S_SIDE. Whatever drFHw holds is copied, including nulls when no FH
    ''' line was converted.
    ''' </summary>
    Private Function setFHdata2DH(ByVal drFHw As DataRow, ByVal drDHw As DataRow) As Boolean
        drDHw("SKG_JYU_DT") = drFHw("SKH_JYU_DT")
        drDHw("SKG_KEIJO") = drFHw("SKH_KEIJO")
        drDHw("SKG_TRI_CD") = drFHw("SKH_TRI_CD")
        drDHw("SKG_TRI_NM") = drFHw("SKH_TRI_NM")
        drDHw("SKG_S_SIDE") = drFHw("SKH_SIHARAI")
        Return (True)
    End Function
    ''' <summary>
    ''' Detail counterpart of setFHdata2DH: only JYU_DT, KEIJO and TRI_CD are carried into the SKM_
    ''' columns.
    ''' </summary>
    Private Function setFHdata2DM(ByVal drFHw As DataRow, ByVal drDMw As DataRow) As Boolean
        drDMw("SKM_JYU_DT") = drFHw("SKH_JYU_DT")
        drDMw("SKM_KEIJO") = drFHw("SKH_KEIJO")
        drDMw("SKM_TRI_CD") = drFHw("SKH_TRI_CD")
        Return (True)
    End Function


    ''' <summary>
    ''' Turns a value into a literal for SQL text or a DataTable filter. DBNull gives NULL, or with
    ''' blnReplace the default: quoted txtDefault for strings, else txtDefault, or 0 when txtDefault
    ''' is empty. Other values go through CStr; strings have each ' doubled and are wrapped in
    ''' quotes, so ab'c becomes 'ab''c', while 12 with blnString False stays 12.
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean _
        , Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String

        If IsDBNull(objCol) Then
            If blnReplace Then
                'Null値の置き換え

                If blnString Then
                    Return ("'" & txtDefault & "'")
                Else
                    If txtDefault = String.Empty Then
                        Return ("0")
                    Else
                        Return (txtDefault)
                    End If
                End If
            Else

                Return ("NULL")
            End If
        Else
            Dim objWork As Object
            objWork = CStr(objCol)
            If blnString Then
                objWork = Replace(objWork, "'", "''")
                Return ("'" & objWork & "'")
            Else
                ' Numbers pass through CStr, so the current culture's decimal separator appears in
                ' the output.
                Return (CStr(objWork))
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds one SET fragment for an UPDATE and returns empty for DBNull, a blank string, or a
    ''' non-string value whose Val is 0; Val is also 0 for non-numeric text. Otherwise it returns a
    ''' new line, an optional leading comma and strColName2 = literal, and sets blnUpdated. For
    ''' example, 5 in a numeric column with blnComma gives ",COL = 5".
    ''' </summary>
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, ByVal strColName As String, ByVal strColName2 As String, ByRef dr As DataRow, ByVal blnString As Boolean, Optional ByVal blnComma As Boolean = True) _
    As String

        Dim strRet As String


        If IsDBNull(dr(strColName)) Then
            Return (String.Empty)
        Else
            If blnString Then
                If Trim(CStr(dr(strColName))) = String.Empty Then
                    Return (String.Empty)
                End If
            Else
                If Val(dr(strColName)) = 0 Then
                    Return (String.Empty)
                End If
            End If
        End If


        strRet = vbCrLf

        If blnComma Then
            strRet = strRet & ","
        End If

        strRet = strRet & strColName2 & " = "
        strRet = strRet & LPstrEditSQL(dr(strColName), blnString)

        blnUpdated = True

        Return (strRet)

    End Function


#End Region

#Region " CHECK 処理"

    ''' <summary>
    ''' Validates every ITTSKG header and its ITTSKM details, writes an error code into DEL_F, then
    ''' copies each clean slip into OKSKG/OKSKM. It returns False when anything was flagged. Header
    ''' codes are 905 (TRI_CD not among the ITMTRI codes), 999 (no details), 904 (blank TRI_CD) and
    ''' 909 (blank DEN_NO); later tests overwrite earlier codes, so a blank DEN_NO with no details
    ''' ends as 909.
    ''' </summary>
    Private Function LPblnCheck(ByRef ds As DataSet) As Boolean

        Dim intOutMaxRows As Integer
        Dim drTemp() As DataRow
        Dim objTemp() As Object
        Dim strCheck As Boolean = True
        Dim blnOK As Boolean
        Dim drHTmp As DataRow
        Dim drMTmp() As DataRow
        Dim strSQL As String
        Dim intLpCnt As Integer


        With ITZ99Z.p_ITZ09E
            'レポートファイルのスキーマ出力件数は、MAXROWS対応していない

            '出力レコード数の取得
            If Not .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), drTemp) Then
            Else
                intOutMaxRows = Val(drTemp(0)("VALUE"))
            End If
        End With

        '代表者ｸﾞﾙｰﾌﾟヘッダの処理
        strSQL = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbCrLf
        strSQL = strSQL & "FROM  ITMTRI" & vbCrLf
        ' Loads the non-deleted TRI_TRI_CD values of ITMTRI for the current chain code, with any
        ' quotes in that code doubled before it is embedded in the SQL.
        strSQL = strSQL & "WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND   TRI_DEL_F = 0" & vbCrLf

        ' objTemp(0) is a placeholder and codes are stored from index 1, which is why the lookup
        ' loop runs from 1 to UBound. With no ITMTRI rows, UBound is 0 and every non-blank TRI_CD
        ' stays at 905.
        ReDim objTemp(0)
        objTemp(0) = New Object
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then

                Do While .p_oleRdr.Read
                    intLpCnt += 1
                    ReDim Preserve objTemp(intLpCnt)
                    'オブジェクトの再生成 VBのバグ       2009/02/18
                    objTemp(intLpCnt) = New Object
                    objTemp(intLpCnt) = .GetString(.p_oleRdr, 0)
                Loop
            End If
            .p_oleRdr.Close()
        End With

        For Each drHTmp In ds.Tables(c_STRITTKSG).Rows

            '初期DELきーを0に
            drHTmp("SKG_DEL_F") = 0

            ' The detail filter uses all seven key columns. NOU_DT is compared through ISNULL, so
            ' a null detail date matches a header holding String.Empty.
            strSQL = "     SKM_TRI_CD = " & LPstrEditSQL(drHTmp("SKG_TRI_CD"), True)
            strSQL = strSQL & " AND SKM_SEI_CD = " & LPstrEditSQL(drHTmp("SKG_SEI_CD"), True)
            strSQL = strSQL & " AND SKM_MSE_CD = " & LPstrEditSQL(drHTmp("SKG_MSE_CD"), True)
            strSQL = strSQL & " AND ISNULL(SKM_NOU_DT, '') = " & LPstrEditSQL(drHTmp("SKG_NOU_DT"), True)    '設定値が固定DBNull
            strSQL = strSQL & " AND SKM_DEN_NO = " & LPstrEditSQL(drHTmp("SKG_DEN_NO"), True)
            strSQL = strSQL & " AND SKM_DAT_KBN2 = " & LPstrEditSQL(drHTmp("SKG_DAT_KBN2"), True)
            strSQL = strSQL & " AND SKM_KEIJO = " & LPstrEditSQL(drHTmp("SKG_KEIJO"), False)

            drMTmp = ds.Tables(c_STRITTKSM).Select(strSQL, "SkM_DEN_GYO")

            If Trim(CStr(drHTmp("SKG_TRI_CD") & String.Empty)) <> String.Empty Then
                ' Marked 905 first and cleared on the first match, so TRI_CD must equal an ITMTRI
                ' code exactly.
                drHTmp("SKG_DEL_F") = 905
                For intLpCnt = 1 To UBound(objTemp)
                    If drHTmp("SKG_TRI_CD") = objTemp(intLpCnt) Then
                        drHTmp("SKG_DEL_F") = 0
                        Exit For
                    End If
                Next

                If drHTmp("SKG_DEL_F") = 905 Then
                    strCheck = False
                End If
            End If

            If drMTmp.GetLength(0) = 0 Then
                drHTmp("SKG_DEL_F") = 999   '明細が存在しない場合
                strCheck = False
            End If


            If Trim(CStr(drHTmp("SKG_TRI_CD") & String.Empty)) = String.Empty Then
                drHTmp("SKG_DEL_F") = 904
                strCheck = False
            End If

            If Trim(CStr(drHTmp("SKG_DEN_NO") & String.Empty)) = String.Empty Then
                drHTmp("SKG_DEL_F") = 909
                strCheck = False
            End If

            '明細行番号の左列に「0（ゼロ）」を付加して右から2桁をSKM_DEN_GYO
            '格納する
            For intLpCnt = 0 To drMTmp.GetUpperBound(0)
                drMTmp(intLpCnt)("SKM_DEL_F") = 0
                ' The blank test runs before padding, so a blank line number is flagged 912 even
                ' though it is then stored as 00.
                If Trim(CStr(drMTmp(intLpCnt)("SKM_DEN_GYO") & String.Empty)) = String.Empty Then
                    drMTmp(intLpCnt)("SKM_DEL_F") = 912
                    strCheck = False
                End If

                ' Left-pads with zeros and keeps the rightmost two characters: 5 becomes 05, 12
                ' stays 12, and 123 becomes 23.
                drMTmp(intLpCnt)("SKM_DEN_GYO") = Right("00" & drMTmp(intLpCnt)("SKM_DEN_GYO"), 2)

            Next

        Next

        ' This second pass runs after every code is set. A slip reaches the OK tables only when
        ' its header and all of its details have DEL_F 0, so one bad detail keeps the whole slip
        ' out.
        For Each drHTmp In ds.Tables(c_STRITTKSG).Rows

            blnOK = True
            If drHTmp("SKG_DEL_F") <> 0 Then
                blnOK = False
            End If

            strSQL = "     SKM_TRI_CD = " & LPstrEditSQL(drHTmp("SKG_TRI_CD"), True)
            strSQL = strSQL & " AND SKM_SEI_CD = " & LPstrEditSQL(drHTmp("SKG_SEI_CD"), True)
            strSQL = strSQL & " AND SKM_MSE_CD = " & LPstrEditSQL(drHTmp("SKG_MSE_CD"), True)
            strSQL = strSQL & " AND ISNULL(SKM_NOU_DT, '') = " & LPstrEditSQL(drHTmp("SKG_NOU_DT"), True)     '設定値がNULL
            strSQL = strSQL & " AND SKM_DEN_NO = " & LPstrEditSQL(drHTmp("SKG_DEN_NO"), True)
            strSQL = strSQL & " AND SKM_DAT_KBN2 = " & LPstrEditSQL(drHTmp("SKG_DAT_KBN2"), True)
            strSQL = strSQL & " AND SKM_KEIJO = " & LPstrEditSQL(drHTmp("SKG_KEIJO"), False)

            ' Details are re-selected after padding, so these rows come ordered by the two-digit
            ' SKM_DEN_GYO.
            drMTmp = ds.Tables(c_STRITTKSM).Select(strSQL, "SkM_DEN_GYO")

            For intLpCnt = 0 To drMTmp.GetUpperBound(0)
                If drMTmp(intLpCnt)("SKM_DEL_F") <> 0 Then
                    blnOK = False
                End If
            Next

            If blnOK Then
                LPblnOKds(ds, drHTmp, drMTmp)
            End If
        Next

        Return (strCheck)

    End Function

    ''' <summary>
    ''' Copies the header and its details into OKSKG/OKSKM through ItemArray. This works because
    ''' those tables were cloned from ITTSKG and ITTSKM and keep the same column order.
    ''' </summary>
    Private Function LPblnOKds(ByRef ds As DataSet, ByVal drH As DataRow, ByVal drM() As DataRow) As Boolean


        Dim intLpCnt As Integer
        Dim drNewH As DataRow

        drNewH = ds.Tables(c_STROKKSH).NewRow()
        drNewH.ItemArray = drH.ItemArray
        ds.Tables(c_STROKKSH).Rows.Add(drNewH)

        Dim drNewM As DataRow
        For intLpCnt = 0 To drM.GetUpperBound(0)

            drNewM = ds.Tables(c_STROKKSM).NewRow
            drNewM.ItemArray = drM(intLpCnt).ItemArray
            ds.Tables(c_STROKKSM).Rows.Add(drNewM)

        Next

        Return (True)

    End Function


#End Region

#Region " INIT_DS 処理"

    ''' <summary>
    ''' Has GetMDBTableDataSet place ITTSKH, ITTSKG, ITTSKM and the combined ITTSKGM working table
    ''' into ds. It then adds OKSKG and OKSKM as clones of ITTSKG and ITTSKM; Clone copies structure
    ''' but no rows, so the OK tables start empty.
    ''' </summary>
    Private Function LPblnInitDS(ByRef ds As DataSet) As Boolean
        Dim dtKSMH As DataTable


        CType(ITO99Z, ClsITZ99Z).p_ITZ09D.GetMDBTableDataSet(c_STRITTKS_H, ds)
        CType(ITO99Z, ClsITZ99Z).p_ITZ09D.GetMDBTableDataSet(c_STRITTKSG, ds)
        CType(ITO99Z, ClsITZ99Z).p_ITZ09D.GetMDBTableDataSet(c_STRITTKSM, ds)
        CType(ITO99Z, ClsITZ99Z).p_ITZ09D.GetMDBTableDataSet(c_STRITTKSM, c_STRITTKSG, c_STRITTKSHM, ds)

        dtKSMH = ds.Tables(c_STRITTKSG).Clone

        dtKSMH.TableName = c_STROKKSH
        ds.Tables.Add(dtKSMH)

        dtKSMH = ds.Tables(c_STRITTKSM).Clone
        dtKSMH.TableName = c_STROKKSM
        ds.Tables.Add(dtKSMH)

        Return (True)

    End Function

#End Region

#Region "設定ﾌｧｲﾙ読込処理"
    ''' <summary>
    '''  設定ファイルの読込処理及び必要な情報の設定を行う
    ''' </summary>
    ''' <returns>True=取得成功/False=取得失敗</returns>
    ''' 
    Private Function LPblnGetConfigInfo() As Boolean

        Dim intLpCnt As Integer
        Dim drTemp() As DataRow

        ' Rebuilt on every call so that record settings from an earlier file ID never remain.
        aryCol = Nothing
        aryCol = New SortedList

        '設定ファイルの読込み
        If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", p_strFileID) Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG12, c_STRClsITOPCP013)
            LPblnGetConfigInfo = False
            GoTo EndProc
        End If

        Dim strKey As String
        ' Sorting by KEY1 then KEY2 keeps the rows of one record ID together, which the grouping
        ' below relies on. A record ID whose rows are split by another KEY1 value would be added
        ' twice, and SortedList.Add throws on the duplicate key.
        drTemp = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(p_strFileID).Select("", "KEY1 ASC,KEY2 ASC")
        ' GetUpperBound <= 0 rejects both zero and one row, so at least two configuration rows are
        ' required.
        If drTemp.GetUpperBound(0) <= 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG13, c_STRClsITOPCP013)
            LPblnGetConfigInfo = False
            GoTo EndProc
        End If

        Dim strIdt As String = String.Empty
        ' Reset so that values from an earlier call cannot pass the file-level checks after the
        ' loop.
        intBaseLen = 0
        intIdtPos = 0
        intIdtLen = 0
        strIdtLine = String.Empty

        Dim intSortNo As Integer = 0
        Dim stcRec As New structRec


        With stcRec
            .strIdent = String.Empty
            .strUsage = String.Empty
            .strMultiRec = "NO"
            .strMixedRec = "NO"
            .intRecLen = c_LNGZERO
            .strRecID = String.Empty
        End With

        For intLpCnt = drTemp.GetLowerBound(0) To drTemp.GetUpperBound(0)

            '区分の取得
            If IsDBNull(drTemp(intLpCnt)("KUBUN")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG14, c_STRClsITOPCP013)
                LPblnGetConfigInfo = False
                GoTo EndProc
            End If

            If IsDBNull(drTemp(intLpCnt)("KEY1")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG15, c_STRClsITOPCP013)
                LPblnGetConfigInfo = False
                GoTo EndProc
            End If

            If IsDBNull(drTemp(intLpCnt)("KEY2")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG16, c_STRClsITOPCP013)
                LPblnGetConfigInfo = False
                GoTo EndProc
            End If
            ' FILE rows set the file-wide layout values, and other KEY2 values under FILE are
            ' ignored. VALUE is converted implicitly, so it must be numeric for BASELEN, IDTPOS
            ' and IDTLEN.
            If drTemp(intLpCnt)("KEY1") = "FILE" Then
                'FILE区分
                strKey = drTemp(intLpCnt)("KEY2")
                Select Case strKey
                    Case "BASELEN"
                        intBaseLen = drTemp(intLpCnt)("VALUE")
                    Case "IDTPOS"
                        intIdtPos = drTemp(intLpCnt)("VALUE")
                    Case "IDTLEN"
                        intIdtLen = drTemp(intLpCnt)("VALUE")
                    Case "IDTLINE"
                        strIdtLine = drTemp(intLpCnt)("VALUE")
                End Select

            Else

                ' A record row without KEY3 fails the load without showing a message.
                If IsDBNull(drTemp(intLpCnt)("KEY3")) Then  '' 2009/01/12 異常時の復活
                    LPblnGetConfigInfo = False
                    GoTo EndProc
                End If

                If strIdt = String.Empty Then
                    strIdt = drTemp(intLpCnt)("KEY2")
                End If

                ' A new KEY2 closes the previous record: it is validated, stored in aryCol under
                ' its record ID, and replaced by a fresh default structRec.
                If drTemp(intLpCnt)("KEY2") <> strIdt Then
                    If stcRec.strUsage = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG17, c_STRClsITOPCP013)
                        LPblnGetConfigInfo = False
                        GoTo EndProc
                    End If
                    ' USAGE must be exactly YES here to require an identifier and a length, while
                    ' LPblnConvert trims it and compares with YES ignoring case.
                    If stcRec.strUsage = "YES" Then
                        If stcRec.strIdent = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG18, c_STRClsITOPCP013)
                            LPblnGetConfigInfo = False
                            GoTo EndProc
                        End If
                        If p_strFormat = "FIXED" And stcRec.intRecLen = 0 Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG19, c_STRClsITOPCP013)
                            LPblnGetConfigInfo = False
                            GoTo EndProc
                        End If
                    End If

                    aryCol.Add(stcRec.strRecID, stcRec)
                    intSortNo = intSortNo + 1

                    stcRec = Nothing
                    stcRec = New structRec

                    'VB2005になって構造体の初期化ができなくなった 2009/08/17
                    With stcRec
                        .strIdent = String.Empty
                        .strUsage = String.Empty
                        .strMultiRec = "NO"
                        .strMixedRec = "NO"
                        .intRecLen = c_LNGZERO
                        .strRecID = String.Empty
                    End With

                    strIdt = drTemp(intLpCnt)("KEY2")

                End If

                ' Every row of a group sets strRecID, so it holds the group's KEY2 when the record
                ' is added.
                stcRec.strRecID = drTemp(intLpCnt)("KEY2")

                strKey = drTemp(intLpCnt)("KEY3")
                Select Case strKey
                    Case "IDENT"
                        If IsDBNull(drTemp(intLpCnt)("VALUE")) Then
                            stcRec.strIdent = String.Empty
                        Else
                            stcRec.strIdent = drTemp(intLpCnt)("VALUE")
                        End If

                    Case "USAGE"
                        If IsDBNull(drTemp(intLpCnt)("VALUE")) Then
                            stcRec.strUsage = String.Empty
                        Else
                            stcRec.strUsage = drTemp(intLpCnt)("VALUE")
                        End If

                    Case "MULTIREC"
                        If Not IsDBNull(drTemp(intLpCnt)("VALUE")) Then
                            stcRec.strMultiRec = drTemp(intLpCnt)("VALUE")
                        End If

                    Case "MIXEDREC"
                        If Not IsDBNull(drTemp(intLpCnt)("VALUE")) Then
                            stcRec.strMixedRec = drTemp(intLpCnt)("VALUE")
                        End If

                    Case "RECLEN"
                        ' A non-numeric RECLEN in fixed-length mode is stored as 0, so the check
                        ' at record close reports the length as unset.
                        If p_strFormat = "FIXED" And Not IsNumeric(drTemp(intLpCnt)("VALUE")) Then
                            '固定長時に、、レコード長が設定されていない
                            stcRec.intRecLen = c_LNGZERO
                        Else
                            stcRec.intRecLen = drTemp(intLpCnt)("VALUE")
                        End If

                End Select

            End If
        Next
        ' The loop stores a record only when the next one starts, so the last group is validated
        ' and added here.
        If stcRec.strUsage = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG17, c_STRClsITOPCP013)
            LPblnGetConfigInfo = False
            GoTo EndProc
        End If

        If stcRec.strUsage = "YES" Then
            If stcRec.strIdent = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG18, c_STRClsITOPCP013)
                LPblnGetConfigInfo = False
                GoTo EndProc
            End If
            If p_strFormat = "FIXED" And stcRec.intRecLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG19, c_STRClsITOPCP013)
                LPblnGetConfigInfo = False
                GoTo EndProc
            End If
        End If

        aryCol.Add(stcRec.strRecID, stcRec)
        intSortNo = intSortNo + 1

        If p_strFormat = "FIXED" And intBaseLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG20, c_STRClsITOPCP013)
            LPblnGetConfigInfo = False
            GoTo EndProc
        End If
        ' IDTPOS is required in both formats, while BASELEN and IDTLEN are required only for
        ' FIXED.
        If intIdtPos = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG21, c_STRClsITOPCP013)
            LPblnGetConfigInfo = False
            GoTo EndProc
        End If
        If p_strFormat = "FIXED" And intIdtLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG22, c_STRClsITOPCP013)
            LPblnGetConfigInfo = False
            GoTo EndProc
        End If
        'VB2005になって構造体の初期化ができなくなった 2009/08/17
        stcRec = New structRec

        If aryCol.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG23, c_STRClsITOPCP013)
            LPblnGetConfigInfo = False
            GoTo EndProc
        End If

        ' Only TIYFMT creates converters. For any other file ID the four objects keep whatever
        ' they held, and GetRecordInf below is called on them.
        Select Case p_strFileID

            Case c_STRTIYFMT

                objConfFH = New ClsITZ09H(ITZ99Z, c_STRTIYRLFH)
                objConfDH = New ClsITZ09H(ITZ99Z, c_STRTIYRLDH)
                objConfDM = New ClsITZ09H(ITZ99Z, c_STRTIYRLDM)
                objConfFT = New ClsITZ09H(ITZ99Z, c_STRTIYRLFT)

        End Select

        'TIYFMT  ヘッダーレコードバージョン  2009/08/10

        'ファイルヘッダ
        If CType(aryCol("FH"), structRec).strUsage = "YES" Then
            ' Each used record type loads its field layout now, so a layout problem stops the
            ' import before the file is opened. A record type absent from aryCol casts to a
            ' default structRec whose strUsage is not YES, so its block is skipped.
            If Not objConfFH.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG25, c_STRClsITOPCP013)
                LPblnGetConfigInfo = False
                GoTo EndProc
            End If
        End If

        '伝票ヘッダ
        If CType(aryCol("DH"), structRec).strUsage = "YES" Then
            If Not objConfDH.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG26, c_STRClsITOPCP013)
                LPblnGetConfigInfo = False
                GoTo EndProc
            End If
        End If
        '伝票ヘッダオプション
        If CType(aryCol("HO"), structRec).strUsage = "YES" Then
        End If
        '商品明細
        If CType(aryCol("DM"), structRec).strUsage = "YES" Then
            If Not objConfDM.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG28, c_STRClsITOPCP013)
                LPblnGetConfigInfo = False
                GoTo EndProc
            End If
        End If
        '商品明細オプション
        If CType(aryCol("MO"), structRec).strUsage = "YES" Then
        End If

        'ファイル部トレーラ
        If CType(aryCol("DT"), structRec).strUsage = "YES" Then
        End If

        'ファイルトレーラ
        If CType(aryCol("FT"), structRec).strUsage = "YES" Then
            If Not objConfFT.GetRecordInf Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG31, c_STRClsITOPCP013)
                LPblnGetConfigInfo = False
                GoTo EndProc
            End If
        End If

        LPblnGetConfigInfo = True

EndProc:
        ' On any failure the converters are dropped, so a later ImportData cannot run with a
        ' half-loaded set.
        If Not LPblnGetConfigInfo Then
            objConfFH = Nothing
            objConfDH = Nothing
            objConfDM = Nothing
            objConfFT = Nothing
        End If

    End Function
#End Region

#Region "帳票用データセット作成処理"
    ''' <summary>
    ''' 帳票用データセットを作成する
    ''' </summary>
    ''' <param name="ds">帳票用データセット</param>
    ''' <returns>True=取得成功/False=取得失敗</returns>
    ''' 
    Public Function CreateDSProof(ByRef ds As DataSet) As Boolean

        ' This local report ID and schema path shadow the class fields of the same names, so
        ' ImportData's strReportID and strSchemaPath are left untouched.
        Dim strReportID As String = "RPTITA032"
        Dim strSchemaPath As String
        Dim drTemp() As DataRow
        Dim strTemp As String

        ds = Nothing
        ds = New DataSet()


        ' The result of GetConfFile does not change the flow; the schema lookup below decides
        ' whether the method succeeds.
        ITZ99Z.p_ITZ09E.GetConfFile("ITIP")

        'スキーマの読込み
        strSchemaPath = String.Empty
        If Not ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drTemp) Then
        Else
            If Not IsDBNull(drTemp(0)("VALUE")) Then
                strTemp = drTemp(0)("VALUE")
                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strTemp)
            End If
        End If

        If strSchemaPath = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, c_STRClsITOPCP013)
            CreateDSProof = False
            Exit Function
        End If

        ' The schema defines ds.Tables(0), which LP_blnDataSet fills. dsTemp must already hold the
        ' data converted by ImportData.
        ds.ReadXmlSchema(strSchemaPath)

        If Not LP_blnDataSet(ds, dsTemp.Tables(c_STRITTKSG), dsTemp.Tables(c_STRITTKSM)) Then
            CreateDSProof = False
            Exit Function
        Else
            CreateDSProof = True
        End If

    End Function

    ''' <summary>
    ''' Adds one report row per detail of every ITTSKG header, with the header fields repeated on
    ''' each row. Details are matched on JYU_DT, TRI_CD, NOU_DT and DEN_NO and taken in SKM_DEN_GYO
    ''' order. It returns False with a message when no row was produced.
    ''' </summary>
    Public Function LP_blnDataSet(ByRef ds As DataSet, ByRef dt As DataTable, ByRef dtt As DataTable) As Boolean
        Dim dr As DataRow
        Dim dr1() As DataRow
        Dim str As String
        Dim i As Integer = 0
        For Each dr In dt.Rows
            str = "      SKM_JYU_DT = " & LPstrEditSQL(dr("SKG_JYU_DT"), True)
            str = str & " AND SKM_TRI_CD = " & LPstrEditSQL(dr("SKG_TRI_CD"), True)
            str = str & " AND ISNULL(SKM_NOU_DT, '') = " & LPstrEditSQL(dr("SKG_NOU_DT"), True)
            str = str & " AND SKM_DEN_NO = " & LPstrEditSQL(dr("SKG_DEN_NO"), True)
            dr1 = dtt.Select(str, "SKM_DEN_GYO")
            For n As Integer = 0 To dr1.GetUpperBound(0)
                Dim p_rowPicking As DataRow
                p_rowPicking = ds.Tables(0).NewRow
                p_rowPicking("RA032_RCV_DT") = p_STRUpdateTime
                p_rowPicking("RA032_DAT_KBN") = dr("SKG_DAT_KBN2")
                p_rowPicking("RA032_TRI_CD") = dr("SKG_TRI_CD")
                p_rowPicking("RA032_TRI_NM") = dr("SKG_TRI_NM")
                p_rowPicking("RA032_S_SIDE") = dr("SKG_S_SIDE")
                p_rowPicking("RA032_KEIJO") = dr("SKG_KEIJO")
                p_rowPicking("RA032_BUMON") = dr("SKG_BUMON_CD")
                ' A non-empty NOU_DT is shown as yyyy/MM/dd built from its first eight characters,
                ' so 12345678 becomes 1234/56/78.
                If dr("SKG_NOU_DT") <> String.Empty Then
                    p_rowPicking("RA032_NOU_DT") = Mid(dr("SKG_NOU_DT"), 1, 4) + "/" + Mid(dr("SKG_NOU_DT"), 5, 2) + "/" + Mid(dr("SKG_NOU_DT"), 7, 2)
                Else
                    p_rowPicking("RA032_NOU_DT") = ""
                End If
                p_rowPicking("RA032_SEI_CD") = dr("SKG_SEI_CD")
                p_rowPicking("RA032_MSE_CD") = dr("SKG_MSE_CD")
                p_rowPicking("RA032_DEN_KBN") = dr("SKG_DEN_KBN")
                p_rowPicking("RA032_TA_KBN") = dr("SKG_TA_KBN")
                p_rowPicking("RA032_DEN_NO") = dr("SKG_DEN_NO")
                p_rowPicking("RA032_DEN_KIN") = dr("SKG_DEN_KIN")
                p_rowPicking("RA032_GYO_NO") = dr1(n)("SKM_DEN_GYO")
                p_rowPicking("RA032_JAN_CD") = dr1(n)("SKM_JAN_CD")
                p_rowPicking("RA032_SHO_CD") = dr1(n)("SKM_SHO_CD")
                p_rowPicking("RA032_TSHO_CD") = dr1(n)("SKM_TSHO_CD")
                p_rowPicking("RA032_SHO_NM") = dr1(n)("SKM_SHO_NM")
                p_rowPicking("RA032_IRISU") = dr1(n)("SKM_IRISU")
                p_rowPicking("RA032_SU") = dr1(n)("SKM_SU")
                p_rowPicking("RA032_GEN_TAN") = dr1(n)("SKM_GEN_TAN")
                p_rowPicking("RA032_GEN_GAK") = dr1(n)("SKM_GEN_KIN")
                i += 1
                ds.Tables(0).Rows.Add(p_rowPicking)
            Next
        Next
        If i = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, c_STRClsITOPCP013)
            LP_blnDataSet = False
        Else
            LP_blnDataSet = True
        End If
    End Function


    ''' <summary>
    ''' Builds dtTemp for the proof list from strSchemaPath, which ImportData must set first.
    ''' Headers are taken sorted by TRI_CD, S_SIDE, KEIJO, NOU_DT and DEN_NO. Each detail matched on
    ''' TRI_CD, NOU_DT and DEN_NO gives one row with RA032_ERR_KBN 1, so headers without details
    ''' produce nothing, and headers sharing those three values draw the same details.
    ''' </summary>
    Public Function LPblnCreateDS(ByRef dt As DataTable, ByRef dtt As DataTable) As Boolean
        '電票（商品台帳）
        Dim intLpCnt As Integer
        Dim intLpCnt2 As Integer
        Dim drDTemp() As DataRow
        Dim drA() As DataRow
        Dim intLpCntA As Integer = 0
        drDTemp = dt.Select("", "SKG_TRI_CD,SKG_S_SIDE,SKG_KEIJO,SKG_NOU_DT,SKG_DEN_NO ")


        dtTemp = Nothing
        dtTemp = New DataSet
        ' dtTemp is replaced on every call, so rows from an earlier proof list never carry over.
        dtTemp.ReadXmlSchema(strSchemaPath)

        Try

            For intLpCnt = 0 To drDTemp.GetUpperBound(0)
                Dim strD As String


                strD = "  SKM_TRI_CD = " & LPstrEditSQL(drDTemp(intLpCnt)("SKG_TRI_CD"), True)
                strD = strD & " AND ISNULL(SKM_NOU_DT, '') = " & LPstrEditSQL(drDTemp(intLpCnt)("SKG_NOU_DT"), True)
                strD = strD & " AND SKM_DEN_NO = " & LPstrEditSQL(drDTemp(intLpCnt)("SKG_DEN_NO"), True)

                drA = dtt.Select(strD, "SKM_DEN_GYO")
                If drA.GetUpperBound(0) >= 0 Then
                    strD = "  SKM_TRI_CD = " & LPstrEditSQL(drDTemp(intLpCnt)("SKG_TRI_CD"), True)
                    strD = strD & " AND ISNULL(SKM_NOU_DT, '') = " & LPstrEditSQL(drDTemp(intLpCnt)("SKG_NOU_DT"), True)
                    strD = strD & " AND SKM_DEN_NO = " & LPstrEditSQL(drDTemp(intLpCnt)("SKG_DEN_NO"), True)

                    drA = dtt.Select(strD, "SKM_DEN_GYO")

                    For intLpCnt2 = 0 To drA.GetUpperBound(0)
                        tempDR = dtTemp.Tables(0).NewRow
                        tempDR("RA032_ERR_KBN") = 1
                        tempDR("RA032_RCV_DT") = p_STRUpdateTime
                        tempDR("RA032_DAT_KBN") = drDTemp(intLpCnt)("SKG_DAT_KBN2")
                        tempDR("RA032_TRI_CD") = drDTemp(intLpCnt)("SKG_TRI_CD")
                        tempDR("RA032_TRI_NM") = drDTemp(intLpCnt)("SKG_TRI_NM")
                        tempDR("RA032_S_SIDE") = drDTemp(intLpCnt)("SKG_S_SIDE")
                        tempDR("RA032_KEIJO") = drDTemp(intLpCnt)("SKG_KEIJO")
                        tempDR("RA032_BUMON") = drDTemp(intLpCnt)("SKG_BUMON_CD")

                        ' CStr would throw on DBNull; NOU_DT holds String.Empty instead because
                        ' LPblnSetWork replaced the null.
                        If CStr(drDTemp(intLpCnt)("SKG_NOU_DT")) <> String.Empty Then
                            tempDR("RA032_NOU_DT") =
                                Mid(drDTemp(intLpCnt)("SKG_NOU_DT"), 1, 4) + "/" + Mid(drDTemp(intLpCnt)("SKG_NOU_DT"), 5, 2) +
                                "/" + Mid(drDTemp(intLpCnt)("SKG_NOU_DT"), 7, 2)
                        Else
                            tempDR("RA032_NOU_DT") = ""
                        End If


                        tempDR("RA032_SEI_CD") = drDTemp(intLpCnt)("SKG_SEI_CD")
                        tempDR("RA032_MSE_CD") = drDTemp(intLpCnt)("SKG_MSE_CD")
                        tempDR("RA032_DEN_KBN") = drDTemp(intLpCnt)("SKG_DEN_KBN")
                        tempDR("RA032_TA_KBN") = drDTemp(intLpCnt)("SKG_TA_KBN")

                        tempDR("RA032_DEN_NO") = drDTemp(intLpCnt)("SKG_DEN_NO")
                        tempDR("RA032_DEN_KIN") = drDTemp(intLpCnt)("SKG_DEN_KIN")
                        tempDR("RA032_GYO_NO") = drA(intLpCnt2)("SKM_DEN_GYO")
                        tempDR("RA032_JAN_CD") = drA(intLpCnt2)("SKM_JAN_CD")
                        tempDR("RA032_SHO_CD") = drA(intLpCnt2)("SKM_SHO_CD")

                        tempDR("RA032_TSHO_CD") = drA(intLpCnt2)("SKM_TSHO_CD")
                        tempDR("RA032_SHO_NM") = drA(intLpCnt2)("SKM_SHO_NM")
                        tempDR("RA032_IRISU") = drA(intLpCnt2)("SKM_IRISU")
                        tempDR("RA032_SU") = drA(intLpCnt2)("SKM_SU")
                        tempDR("RA032_GEN_TAN") = drA(intLpCnt2)("SKM_GEN_TAN")
                        tempDR("RA032_GEN_GAK") = drA(intLpCnt2)("SKM_GEN_KIN")

                        intLpCntA = intLpCntA + 1
                        dtTemp.Tables(0).Rows.Add(tempDR)
                    Next
                End If
            Next

            Return True

        Catch ex As Exception

            ' Any exception while filling shows its full text, is logged and returns False, so
            ' ImportData stops without printing.
            MsgBox(ex.ToString())
            ITZ99Z.WriteLog("ClsITA014", "LPblnCreateDS", ex.Message)
            LPblnCreateDS = False
            Exit Function
        End Try
    End Function
#End Region

#Region " DBエンプティー対応"
    ''' <summary>
    ''' Null-safe numeric read. DBNull gives 0; other values go through Val, which reads the leading
    ''' number and ignores the rest, so 12abc gives 12 and abc gives 0.
    ''' </summary>
    Public Function GetDouble(ByVal objTarget As Object) As Double
        If IsDBNull(objTarget) Then
            Return (c_LNGZERO)
        Else
            Return (Val(objTarget))
        End If
    End Function
    ''' <summary>
    ''' Null-safe text read. DBNull gives an empty string, and other values are converted and
    ''' right-trimmed, so "AB  " becomes "AB".
    ''' </summary>
    Public Function GetString(ByVal objTarget As Object) As String
        If IsDBNull(objTarget) Then
            Return (String.Empty)
        Else
            Return (RTrim(CStr(objTarget)))
        End If
    End Function
#End Region

End Class

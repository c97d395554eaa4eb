' Imports a Shift_JIS text file of slip records into a working DataSet, checks it, and writes it
' to the database inside a transaction. ImportData drives the sequence: it loads the configuration
' and builds the working tables, then LPblnConvert reads each line, picks its record kind by a
' signature and has LPblnConvData fill a staging row using that kind's ClsITZ09H layout, for
' either fixed-length or CSV input. Staged header data goes to LPblnSetWork with the running
' counters, while detail and trailer records are copied onto rows already in ITTDNH and ITTDNM by
' LPblnUpdWork, which matches them on those counters. ITZ99Z.p_intChainMod chooses which check,
' duplicate test and insert routine run. Callers set p_strFilePath and p_strFormat before
' ImportData and read p_blnContainsData and p_blnContainError afterwards.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.IO
Imports ITZP
Imports ITEP
Imports ITYP

Partial Public Class ClsITA013
    Public p_strFileID As String
    ''' <summary>
    ''' "FIXED" selects fixed-length parsing by column position; any other value makes every line be
    ''' read as CSV.
    ''' </summary>
    Public p_strFormat As String
    Public p_strFilePath As String
    Public p_intCMHNO As Integer
    ''' <summary>
    ''' Set True once conversion finishes, and reset to False when ITTDNH ends up with no rows.
    ''' </summary>
    Public p_blnContainsData As Boolean
    Public p_blnContainError As Boolean
    ''' <summary>
    ''' Working DataSet built by LPblnInitDS and filled by LPblnConvert; ImportData reads its ITTDNH
    ''' and OKDNH tables.
    ''' </summary>
    Friend dsTemp As DataSet
    ''' <summary>
    ''' Receive timestamp fixed at construction, as yyyy/MM/dd HH:mm:ss.
    ''' </summary>
    Dim strReceive As String
    Private Const c_STRFUNCCONF As String = "ITA01"
    Private ITZ99Z As ClsITZ99Z
    Private ITA099 As ClsITA099
    Dim intBaseLen As Integer
    ''' <summary>
    ''' 1-based position of the record signature in a fixed-length line, e.g. intIdtPos 3 and
    ''' intIdtLen 2 take characters 3 and 4.
    ''' </summary>
    Dim intIdtPos As Integer
    Dim intIdtLen As Integer
    Dim strIdtLine As String
    ''' <summary>
    ''' One layout per record kind, used in the same order as the seven keys of aryCol.
    ''' </summary>
    Dim objConfFH As ClsITZ09H
    Dim objConfDH As ClsITZ09H
    Dim objConfHO As ClsITZ09H
    Dim objConfDM As ClsITZ09H
    Dim objConfMO As ClsITZ09H
    Dim objConfDT As ClsITZ09H
    Dim objConfFT As ClsITZ09H
    ''' <summary>
    ''' Keyed by "FH", "DH", "HO", "DM", "MO", "DT" and "FT"; each value is read as a structRec
    ''' holding the signature (strIdent) and a YES/NO usage flag (strUsage).
    ''' </summary>
    Dim aryCol As SortedList
    Dim dsProof As DataSet
    Dim dsPicking As DataSet
    Dim dsDenpyo As DataSet
    Public p_strDenNo As String
    Public p_lngDenNo As Long
    Public p_lngDenMAX As Long
    Public p_lngDenMIN As Long
    Public p_strDenFmt As String
    Public p_lngDenNEXTNo As Long
    Public p_lngDenENDNo As Long
    Public strDen_ST As String
    Public strDen_ED As String
    Public dbl_Gentan As Double
    Public dbl_GenKin As Double
    ''' <summary>
    ''' Builds its own ITZ99Z and ITA099; the chain and vendor codes are set on ITZ99Z before ITA099
    ''' is created.
    ''' </summary>
    Public Sub New()
        'デバック用
        'デバック開始
        ITZ99Z = New ClsITZ99Z(False)
        'デバック用
        'デバック開始
        LPsubSetDebugInfo()
        ITA099 = New ClsITA099

        'スクリプト使用H26.1
        If Format(Date.Now, "yyyy").Length < 4 Then
            strReceive = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strReceive = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

    End Sub
    ''' <summary>
    ''' Shares the caller's ITZ99Z and ITA099 instead of creating new ones, so chain settings and
    ''' the database connection come from the caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITA099 As ClsITA099)

        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099

        'スクリプト使用H26.1
        If Format(Date.Now, "yyyy").Length < 4 Then
            strReceive = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strReceive = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

    End Sub
    Private Sub LPsubSetDebugInfo()
        ITZ99Z.p_strChainCD = "53854455"
        ITZ99Z.p_strVenderCD = "111111"
        ITZ99Z.p_ITZ09E.p_strChainID = "53854455"
    End Sub
    ''' <summary>
    ''' Returns False when configuration, table setup, file reading, conversion, the duplicate test
    ''' or the insert fails, or when nothing was read; returns True after a commit, and also when
    ''' mode 8 finds inconsistent data, so callers must check p_blnContainError.
    ''' </summary>
    Public Function ImportData() As Boolean
        '設定情報取得
        If Not LPblnGetConfigInfo() Then Return False

        '###テンポラリデータテーブル作成
        If Not LPblnInitDS(dsTemp) Then Return False

        'インポートファイルの読込
        Dim strErrMsg As String
        Dim rd As StreamReader
        Try
            ' Any exception while opening the reader is reported as a missing file.
            rd = New StreamReader(p_strFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルが存在しません。" & "ファイル名 '" & p_strFilePath & "'", "CLSITA013")
            ITZ99Z.WriteLog("CLSITA013", "ImportData", ex.Message, "ファイル名 = " & p_strFilePath & "'")
            Return False
        End Try

        ' Finally closes the reader on every path, including exceptions thrown during conversion.
        Try
            If Not LPblnConvert(rd, dsTemp) Then
                rd.Close()

                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "CLSITA013")
                Return False
            End If
        Finally
            rd.Close()
        End Try
        p_blnContainsData = True

        ' Zero rows in ITTDNH means no record produced a slip, so nothing is checked or inserted.
        If dsTemp.Tables("ITTDNH").Rows.Count = 0 Then
            p_blnContainsData = False
            strErrMsg = "取り込むデータはありません。"
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, strErrMsg, "CLSITA013")
            Return False
        End If

        p_blnContainError = False

        ' Mode 8 stops at a failed check, returning True without inserting; mode 9 and the other
        ' modes only set p_blnContainError and still go on to insert.
        Select Case ITZ99Z.p_intChainMod
            Case 8
                'データの整合性チェック
                If Not LPblnCheck_Joyful(dsTemp) Then
                    p_blnContainError = True
                    strErrMsg = "データの整合性に矛盾がありました。" & vbCrLf
                    strErrMsg = strErrMsg & "プルーフリストを確認してください。"
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strErrMsg, "CLSITA013")
                    Return True
                End If
            Case 9
                'データの整合性チェック
                If Not LPblnCheck_RensaRix(dsTemp) Then
                    p_blnContainError = True
                    strErrMsg = "データの整合性に矛盾がありました。" & vbCrLf
                    strErrMsg = strErrMsg & "プルーフリストを確認してください。"
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strErrMsg, "CLSITA013")
                End If
            Case Else
                'データの整合性チェック
                If Not LPblnCheck(dsTemp) Then
                    p_blnContainError = True
                    strErrMsg = "データの整合性に矛盾がありました。" & vbCrLf
                    strErrMsg = strErrMsg & "プルーフリストを確認してください。"
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strErrMsg, "CLSITA013")
                End If
        End Select

        '●既に存在した場合、エラーとする
        Select Case ITZ99Z.p_intChainMod
            ' Only mode 8 tests for slip numbers that already exist, passing the OKDNH row count.
            Case 8
                If Not Check_DenCnt_Joyful(dsTemp.Tables("OKDNH").Rows.Count) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "既に存在する伝票番号を格納しようとしています。" & vbCrLf & "古いデータを削除して下さい。", "CLSITA013")
                    Return False
                End If
        End Select

        'DB番号
        Select Case ITZ99Z.p_intChainMod

            Case 8

                ' The whole insert runs in one transaction, so a failure rolls back every slip
                ' from this file.
                ITZ99Z.p_ITZ09D.BeginTrans()
                If Not LPblnInsertDB_Joyful(dsTemp) Then
                    ITZ99Z.p_ITZ09D.RollbackTrans()

                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "CLSITA013")
                    Return False
                End If
                ITZ99Z.p_ITZ09D.CommitTrans()

            Case Else

                ITZ99Z.p_ITZ09D.BeginTrans()
                If Not LPblnInsertDB(dsTemp) Then
                    ITZ99Z.p_ITZ09D.RollbackTrans()
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "CLSITA013")
                    Return False
                End If

                ITZ99Z.p_ITZ09D.CommitTrans()
        End Select

        strErrMsg = "データの取り込みが完了しました。" & vbCrLf
        ' The reported slip count is the number of rows in OKDNH.
        strErrMsg = strErrMsg & "伝票件数 = " & CStr(dsTemp.Tables("OKDNH").Rows.Count)
        ITZ99Z.p_ITZ09C.ShowMsgBox(93, strErrMsg, "CLSITA013")

        Return True

    End Function

    ''' <summary>
    ''' Reads until end of file or the first empty line; drHead collects header fields across
    ''' several records, while drDetail and drDenpyo stage detail and trailer data, and the two
    ''' counters tag staged rows so later records can find them.
    ''' </summary>
    Private Function LPblnConvert(ByRef rd As StreamReader, ByRef ds As DataSet) As Boolean
        Dim line As String
        Dim strErrMsg As String
        Dim lngRecCount As Long
        Dim lngHeadCount As Long
        Dim lngDetailCount As Long

        Dim drHead As DataRow
        Dim drDetail As DataRow
        Dim drDenpyo As DataRow

        Dim strFH As String
        Dim strDH As String
        Dim strHO As String
        Dim strDM As String
        Dim strMO As String
        Dim strDT As String
        Dim strFT As String
        Dim strFH_USAGE As String
        Dim strDH_USAGE As String
        Dim strHO_USAGE As String
        Dim strDM_USAGE As String
        Dim strMO_USAGE As String
        Dim strDT_USAGE As String
        Dim strFT_USAGE As String

        strFH = CType(aryCol.Item("FH"), structRec).strIdent
        strDH = CType(aryCol.Item("DH"), structRec).strIdent
        strHO = CType(aryCol.Item("HO"), structRec).strIdent
        strDM = CType(aryCol.Item("DM"), structRec).strIdent
        strMO = CType(aryCol.Item("MO"), structRec).strIdent
        strDT = CType(aryCol.Item("DT"), structRec).strIdent
        strFT = CType(aryCol.Item("FT"), structRec).strIdent

        strFH_USAGE = CType(aryCol.Item("FH"), structRec).strUsage.Trim
        strDH_USAGE = CType(aryCol.Item("DH"), structRec).strUsage.Trim
        strHO_USAGE = CType(aryCol.Item("HO"), structRec).strUsage.Trim
        strDM_USAGE = CType(aryCol.Item("DM"), structRec).strUsage.Trim
        strMO_USAGE = CType(aryCol.Item("MO"), structRec).strUsage.Trim
        strDT_USAGE = CType(aryCol.Item("DT"), structRec).strUsage.Trim
        strFT_USAGE = CType(aryCol.Item("FT"), structRec).strUsage.Trim

        Dim setDNH As DataTable, setDNM As DataTable
        drHead = ds.Tables("ITTDNHM").NewRow()
        drDetail = ds.Tables("ITTDNHM").NewRow()
        drDenpyo = ds.Tables("ITTDNHM").NewRow()

        '初期化
        drHead("DNH_SYA_CD") = String.Empty
        drHead("DNH_BST_CD") = String.Empty
        drHead("DNH_GRP_CD") = String.Empty
        drHead("DNH_MSE_CD") = String.Empty
        drHead("DNH_TRI_CD") = String.Empty
        drHead("DNH_NOU_DT") = 0
        drHead("DNH_DEN_NO") = String.Empty

        'レコード読込
        Dim recSig As String
        While rd.Peek > -1
            line = rd.ReadLine
            ' An empty line ends reading, and any lines after it are ignored.
            If line = String.Empty Then Exit While

            lngRecCount = lngRecCount + 1

            ' In CSV mode no signature is read, so every line is handled as a DM record.
            If p_strFormat = "FIXED" Then
                recSig = line.Substring(intIdtPos - 1, intIdtLen)
            Else
                recSig = strDM
            End If

            ' Only the first Case whose identifier equals recSig runs, so when kinds share an
            ' identifier, the earlier kind's usage flag decides whether the line is converted or
            ' skipped.
            Select Case recSig
                Case strFH
                    '#### INSERTS AND UPDATES "IF" STATEMENTS TO CHECK FOR USAGE
                    '#### DUE TO SHARED IDENTIFIERS FOR DIFFERENT USAGE LEVELS.
                    If Not String.Compare(strFH_USAGE, "YES", True) = 0 Then GoTo CONTINUE_WHILE
                    If Not LPblnConvData(line, objConfFH, drHead) Then Return False
                    lngHeadCount = lngHeadCount + 1
                Case strDH
                    If Not LPblnConvData(line, objConfDH, drHead) Then Return False
                    lngDetailCount = lngDetailCount + 1
                Case strHO
                    If Not String.Compare(strHO_USAGE, "YES", True) = 0 Then GoTo CONTINUE_WHILE
                    If Not LPblnConvData(line, objConfHO, drHead) Then Return False
                ' When MO usage is "NO", the DM line completes the slip and it is staged at once;
                ' otherwise DM data waits in drHead for an MO record.
                Case strDM
                    If Not LPblnConvData(line, objConfDM, drHead) Then Return False
                    If Not String.Compare(strMO_USAGE, "NO", True) = 0 Then GoTo CONTINUE_WHILE
                    setDNH = ds.Tables("ITTDNH")
                    setDNM = ds.Tables("ITTDNM")
                    If Not LPblnSetWork(drHead, setDNH, setDNM, lngDetailCount, lngHeadCount) Then Return False
                Case strMO
                    If Not String.Compare(strMO_USAGE, "YES", True) = 0 Then GoTo CONTINUE_WHILE
                    If Not LPblnConvData(line, objConfMO, drHead) Then Return False
                    setDNH = ds.Tables("ITTDNH")
                    setDNM = ds.Tables("ITTDNM")
                    If Not LPblnSetWork(drHead, setDNH, setDNM, lngDetailCount, lngHeadCount) Then Return False
                Case strDT
                    ' DT data is copied onto rows whose ADD_KBN equals the current detail count.
                    If Not String.Compare(strDT_USAGE, "YES", True) = 0 Then GoTo CONTINUE_WHILE
                    If Not LPblnConvData(line, objConfDT, drDetail) Then Return False
                    setDNH = ds.Tables("ITTDNH")
                    setDNM = ds.Tables("ITTDNM")
                    If Not LPblnUpdWork(drDetail, setDNH, setDNM, lngDetailCount, True) Then Return False
                Case strFT
                    If Not String.Compare(strFT_USAGE, "YES", True) = 0 Then GoTo CONTINUE_WHILE
                    ' FT data is copied onto rows whose UPD_KBN equals the current head count.
                    If Not LPblnConvData(line, objConfFT, drDenpyo) Then Return False

                    setDNH = ds.Tables("ITTDNH")
                    setDNM = ds.Tables("ITTDNM")
                    If Not LPblnUpdWork(drDenpyo, setDNH, setDNM, lngHeadCount, False) Then Return False

                    ' Without FH records the trailer advances the head count, e.g. from 0 to 1
                    ' after the first trailer, so the next group of rows is matched by the next
                    ' trailer.
                    If String.Compare(strFH_USAGE, "NO", True) = 0 Then
                        lngHeadCount = lngHeadCount + 1
                    End If
                ' Any unrecognised signature aborts the whole conversion and reports the record
                ' number.
                Case Else
                    strErrMsg = "不正なレコード識別区分が設定されています。" & vbCrLf
                    strErrMsg = strErrMsg & "レコード番号 = " & lngRecCount.ToString & vbCrLf
                    strErrMsg = strErrMsg & "レコード識別 = " & recSig

                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strErrMsg, "CLSITA013")

                    Return False
            End Select
CONTINUE_WHILE:
        End While

        Return True

    End Function

    ''' <summary>
    ''' Fills dr in place with the layout's fixed-length or CSV conversion and returns its result.
    ''' </summary>
    Private Function LPblnConvData(ByVal strRec As String, ByRef ITZ09H As ClsITZ09H, ByRef dr As DataRow) As Boolean
        Dim blnRet As Boolean = True    '返り値
        If p_strFormat = "FIXED" Then
            '固定長ファイル処理
            blnRet = ITZ09H.ConvData(strRec, dr)
        Else
            'CSVファイル処理
            blnRet = ITZ09H.ConvDataCSV(strRec, dr)
        End If
        Return blnRet
    End Function

    ''' <summary>
    ''' With blnD True, rows are matched on ADD_KBN, otherwise on UPD_KBN; the count is compared as
    ''' a quoted string in the Select filter.
    ''' </summary>
    Private Function LPblnUpdWork(ByRef drInput As DataRow, ByRef dtDNH As DataTable, _
                                  ByRef dtDNM As DataTable, ByVal lngCount As Long, ByVal blnD As Boolean) As Boolean
        Dim filter As String
        If blnD Then
            filter = "DNH_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            filter = "DNH_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        Dim drs As DataRow() = dtDNH.Select(filter)
        ' Both tables must hold a matching row, or the trailer import fails; header updates
        ' already made are not undone.
        If drs.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", "CLSITA013")
            Return False
        End If

        Dim drDNH As DataRow
        Dim i As Integer
        For i = 0 To drs.GetUpperBound(0)
            drDNH = drs(i)
            Dim dc As DataColumn
            ' Every non-null value in drInput is copied over the matched row, so drInput's table
            ' must contain each column of ITTDNH and ITTDNM by name.
            For Each dc In dtDNH.Columns
                If Not IsDBNull(drInput.Item(dc.ColumnName)) Then
                    drDNH.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
                End If
            Next
        Next

        If blnD Then
            filter = "DNM_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            filter = "DNM_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        drs = dtDNM.Select(filter)
        If drs.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", "CLSITA013")
            Return False
        End If

        Dim drDNM As DataRow
        Dim j As Integer
        For j = 0 To drs.GetUpperBound(0)
            drDNM = drs(j)
            Dim dc As DataColumn
            For Each dc In dtDNM.Columns
                If Not IsDBNull(drInput.Item(dc.ColumnName)) Then
                    drDNM.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
                End If
            Next
        Next

        Return True
    End Function

End Class

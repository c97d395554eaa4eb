' Imports a Shift_JIS order file, either fixed-width or CSV, into the work tables ITTDSH (slip
' headers) and ITTDSM (slip details) of dsTemp, then validates the data and writes it inside a
' database transaction. ImportData loads configuration and the dataset, and then LPblnConvert
' reads each line by its record identifier and turns it into fields of a scratch row through the
' matching ITZ09H converter. Detail lines create header and detail rows through LPblnSetWork.
' Detail-trailer and file-trailer lines are merged back into earlier rows through LPblnUpdWork.
' The merge works because every row is tagged with running header and footer counters in
' DSH_ADD_KBN/DSH_UPD_KBN and DSM_ADD_KBN/DSM_UPD_KBN.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA014

    Public p_strFileID As String
    Public p_strFormat As String
    ''' <summary>
    ''' Path of the input file, opened by ImportData with Shift_JIS encoding.
    ''' </summary>
    Public p_strFilePath As String
    ''' <summary>
    ''' Set to True by ImportData once conversion succeeds, and reset to False when no header rows
    ''' were produced.
    ''' </summary>
    Public p_intCMHNO As Integer

    Public p_blnContainsData As Boolean
    ''' <summary>
    ''' Set to True only when the check fails and ImportData was called with blnGaibu False; in that
    ''' case the user is told to look at the proof list.
    ''' </summary>
    Public p_blnContainError As Boolean


    Private dsTemp As DataSet
    Private strReceive As String
    Private ITZ99Z As ITZP.ClsITZ99Z


    Private ITA099 As ClsITA099

    Private intBaseLen As Integer
    ''' <summary>
    ''' One-based start of the record identifier in a fixed-width line, because LPblnConvert
    ''' subtracts 1 before Substring; with position 1 and length 2, the identifier is the first two
    ''' characters.
    ''' </summary>
    Private intIdtPos As Integer
    Private intIdtLen As Integer

    Private strIdtLine As String

    ''' <summary>
    ''' One converter per record type (FH, DH, HO, DM, MO, DT, FT), chosen in LPblnConvert by the
    ''' identifier of each line.
    ''' </summary>
    Private objConfFH As ITZP.ClsITZ09H
    Private objConfDH As ITZP.ClsITZ09H
    Private objConfHO As ITZP.ClsITZ09H
    Private objConfDM As ITZP.ClsITZ09H
    Private objConfMO As ITZP.ClsITZ09H
    Private objConfDT As ITZP.ClsITZ09H
    Private objConfFT As ITZP.ClsITZ09H


    Private intDenSu As Integer
    Private intHuDenSu As Integer
    ''' <summary>
    ''' Error code that selects the message ImportData shows when the check fails and blnGaibu is
    ''' True; values 901 to 913 have texts, and any other value gives an empty reason.
    ''' </summary>
    Public p_intErrFlg As Integer

    ''' <summary>
    ''' Per-record-type settings keyed "FH", "DH", "HO", "DM", "MO", "DT", "FT", read as structRec
    ''' for the identifier and the YES/NO usage flag; every key must be present before LPblnConvert
    ''' runs.
    ''' </summary>
    Private aryCol As System.Collections.SortedList

    Private ITA098 As ClsITA098
    ''' <summary>
    ''' Builds its own ITZ99Z and ITA099 and assigns fixed chain and vendor codes through
    ''' LPsubSetDebugInfo. The receive timestamp is normally formatted with a four-digit year; if
    ''' the formatted year is shorter than four characters, the date is rebuilt through GetSeireki
    ''' with the configuration table and EditDateSrash.
    ''' </summary>
    Public Sub New()
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        LPsubSetDebugInfo()
        ITA099 = New ClsITA099()
        If Format(Date.Now, "yyyy").Length() < 4 Then
            strReceive = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strReceive = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If
    End Sub
    ''' <summary>
    ''' Shares the caller's ITZ99Z and ITA099 instead of creating new ones, and does not call
    ''' LPsubSetDebugInfo, so the chain and vendor codes stay as the caller set them. The timestamp
    ''' logic is the same as in the other constructor.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
        If Format(Date.Now, "yyyy").Length() < 4 Then
            strReceive = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strReceive = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the chain ID and vendor code on ITZ99Z with fixed literal values.
    ''' </summary>
    Private Sub LPsubSetDebugInfo()
        ITZ99Z.p_strChainCD = "4902220000005"
        ITZ99Z.p_strVenderCD = "999999"
        ITZ99Z.p_ITZ09E.p_strChainID = "4902220000005"
    End Sub

    ''' <summary>
    ''' Returns True only after conversion, at least one header row, and a committed insert. Every
    ''' False path shows a message first, except when LPblnGetConfigInfo or LPblnInitDS fail. The
    ''' blnGaibu flag changes the wording of the check-failure message and is passed to
    ''' LPblnInsertDB.
    ''' </summary>
    Public Function ImportData(ByVal blnGaibu As Boolean) As Boolean

        Dim strMsg As String = ""
        Dim strErr As String = ""
        Dim objStreamReader As System.IO.StreamReader

        ' Configuration must load before the dataset is initialised and before conversion, because
        ' LPblnConvert reads aryCol and the converter fields.
        If LPblnGetConfigInfo() = False Then
            Return False
        End If

        If LPblnInitDS(dsTemp) = False Then
            Return False
        End If

        Try
            ' Any failure to open the reader is reported as a missing file, and the exception text
            ' is logged.
            objStreamReader = New System.IO.StreamReader(p_strFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch oExcept As Exception
            '-------------------------------------------------
            'コントロール情報のセット（共通I/F）
            '-------------------------------------------------
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルが存在しません。ファイル名 '" & p_strFilePath & "'", "CLSITA014")
            '-------------------------------------------------
            'エラートレース（共通I/F）
            '-------------------------------------------------
            ITZ99Z.WriteLog("CLSITA014", "ImportData", oExcept.Message, "ファイル名 = " & p_strFilePath & "'")

            Return False
        End Try

        '-------------------------------------------------
        'コンバート
        '-------------------------------------------------
        Try
        ' The reader is closed on both a False result and an exception; the exception is then
        ' rethrown unchanged to the caller.
        If LPblnConvert(objStreamReader, dsTemp) = False Then
            objStreamReader.Close()
            '-------------------------------------------------
            'コントロール情報のセット（共通I/F）
            '-------------------------------------------------
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "CLSITA014")
            Return False
        End If
        Catch
            objStreamReader.Close()
            Throw
        End Try
        'StreamReaderオブジェクトを閉じる
        objStreamReader.Close()

        p_blnContainsData = True
        Dim dtEDIDSH As DataTable

        dtEDIDSH = dsTemp.Tables("ITTDSH")

        ' No header rows means no detail record completed a slip, so the import stops here with an
        ' information message instead of an error.
        If dtEDIDSH.Rows.Count = 0 Then
            p_blnContainsData = False
            strMsg = "取り込むデータはありません。"
            '-------------------------------------------------
            'コントロール情報のセット（共通I/F）
            '-------------------------------------------------
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, strMsg, "CLSITA014")
            Return False
        End If
        p_blnContainError = False

        '-------------------------------------------------
        'チェック処理
        '-------------------------------------------------
        If LPblnCheck(dsTemp) = False Then

            ' A failed check only shows a message; execution still continues to the transaction
            ' and the insert below.
            If blnGaibu = True Then
                strMsg = "データの整合性に矛盾がありました。" & vbCrLf
                Select Case p_intErrFlg
                    Case 901
                        strErr = "メニューで選択したチェーンと異なるデータが存在します。"
                    Case 902
                        strErr = "マスタに未登録の取引先コードがあります。"
                    Case 903
                        strErr = "会員生協コードが設定されていません。"
                    Case 904
                        strErr = "伝票番号が設定されていません。"
                    Case 905
                        strErr = "日生協伝票番号が設定されていません。"
                    Case 906
                        strErr = "納品日が設定されていません。"
                    Case 907
                        strErr = "納品日が有効日付ではありません。"
                    Case 908
                        strErr = "発注日が有効日付ではありません。"
                    Case 909
                        strErr = "部支所区分が設定されていません。"
                    Case 911
                        strErr = "日生協商品コードが設定されていません。"
                    Case 912
                        strErr = "同じ伝票が既に存在します。"
                    Case 913
                        strErr = "入力ファイル内に同じ伝票が存在します。"
                    Case Else
                        strErr = ""
                End Select
                strMsg = strMsg & "入力チェックエラー：" & strErr
            Else
                p_blnContainError = True
                strMsg = "データの整合性に矛盾がありました。" & vbCrLf
                strMsg = strMsg & "プルーフリストを確認してください。"
            End If
            '-------------------------------------------------
            'コントロール情報のセット（共通I/F）
            '-------------------------------------------------
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMsg, "CLSITA014")
        End If

        ' Everything LPblnInsertDB writes is committed together, or rolled back together when it
        ' returns False.
        ITZ99Z.p_ITZ09D.BeginTrans()

        '-------------------------------------------------
        'データ登録前処理
        '-------------------------------------------------
        If LPblnInsertDB(dsTemp, blnGaibu) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            '-------------------------------------------------
            'コントロール情報のセット（共通I/F）
            '-------------------------------------------------
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "CLSITA014")
            Return False
        End If

        strMsg = "データの取り込みが完了しました。" & vbCrLf
        ' The reported slip count is the number of rows in the OKDSH table of dsTemp after the
        ' insert.
        strMsg = strMsg & "伝票件数 = " & dsTemp.Tables("OKDSH").Rows.Count
        '-------------------------------------------------
        'コントロール情報のセット（共通I/F）
        '-------------------------------------------------
        ITZ99Z.p_ITZ09C.ShowMsgBox(93, strMsg, "CLSITA014")

        ImportData = True

    End Function

    ''' <summary>
    ''' Reads lines until end of stream or the first empty line, and returns False on the first
    ''' conversion, merge, or identifier failure. lngDCnt counts DH lines and lngFCnt counts FH
    ''' lines (when used) or FT lines, and both are stamped on rows so that trailers find their
    ''' groups.
    ''' </summary>
    Private Function LPblnConvert(ByRef rd As System.IO.StreamReader, ByRef ds As DataSet) As Boolean

        Dim strIdt As String
        Dim strLine As String
        Dim strLineOld As String
        Dim strMsg As String
        Dim lngCnt As Long = 0
        Dim lngDCnt As Long = 0
        Dim lngFCnt As Long = 0

        Dim strFH As String = CType(aryCol("FH"), structRec).strIdent
        Dim strDH As String = CType(aryCol("DH"), structRec).strIdent
        Dim strHO As String = CType(aryCol("HO"), structRec).strIdent
        Dim strDM As String = CType(aryCol("DM"), structRec).strIdent
        Dim strMO As String = CType(aryCol("MO"), structRec).strIdent
        Dim strDT As String = CType(aryCol("DT"), structRec).strIdent
        Dim strFT As String = CType(aryCol("FT"), structRec).strIdent

        Dim strFH_USAGE As String = CType(aryCol("FH"), structRec).strUsage.Trim
        Dim strDH_USAGE As String = CType(aryCol("DH"), structRec).strUsage.Trim
        Dim strHO_USAGE As String = CType(aryCol("HO"), structRec).strUsage.Trim
        Dim strDM_USAGE As String = CType(aryCol("DM"), structRec).strUsage.Trim
        Dim strMO_USAGE As String = CType(aryCol("MO"), structRec).strUsage.Trim
        Dim strDT_USAGE As String = CType(aryCol("DT"), structRec).strUsage.Trim
        Dim strFT_USAGE As String = CType(aryCol("FT"), structRec).strUsage.Trim

        Dim drDSH As DataRow, drDSM As DataRow, drDTR As DataRow

        ' All three scratch rows take the ITTDSHM layout, so they carry every header and detail
        ' column that the merge loops in LPblnSetWork and LPblnUpdWork read by name. Each row is
        ' created once and reused, so a value set by one line stays set until a later line
        ' overwrites it.
        drDSH = ds.Tables("ITTDSHM").NewRow
        drDSM = ds.Tables("ITTDSHM").NewRow
        drDTR = ds.Tables("ITTDSHM").NewRow

        ' The key columns start as empty strings or 0, so the key filter in LPblnSetWork has
        ' values even when a file has no header line filling them.
        drDSH.Item("DSH_SYA_CD") = String.Empty
        drDSH.Item("DSH_BST_CD") = String.Empty
        drDSH.Item("DSH_SEI_CD") = String.Empty
        drDSH.Item("DSH_MSE_CD") = String.Empty
        drDSH.Item("DSH_TRI_CD") = String.Empty
        drDSH.Item("DSH_NOU_DT") = 0
        drDSH.Item("DSH_DEN_NO") = String.Empty
        drDSH.Item("DSH_REN_NO") = String.Empty

        While rd.Peek > -1

            strLine = rd.ReadLine()
            '空行時、取込処理を打ち切る
            If strLine = String.Empty Then
                Exit While
            End If
            lngCnt = lngCnt + 1

            ' In CSV format no identifier is read; every line is handled as a DM detail record.
            If p_strFormat = "FIXED" Then

                strIdt = strLine.Substring(intIdtPos - 1, intIdtLen)

            Else

                strIdt = strDM

            End If

            ' The cases are variables, so the first identifier that matches wins. Lines of a type
            ' whose usage is not YES (FH, HO, MO, DT, FT) are skipped without error.
            Select Case strIdt
                Case strFH
                    If String.Compare(strFH_USAGE, "YES", True) = 0 Then
                        If LPblnConvData(strLine, objConfFH, drDSH) = False Then
                            Return False
                        End If
                        lngFCnt = lngFCnt + 1
                    End If
                Case strDH
                    ' DH lines are always converted and counted, whatever their usage flag; the
                    ' count becomes the DSH_ADD_KBN tag of the details that follow.
                    If LPblnConvData(strLine, objConfDH, drDSH) = False Then
                        Return False
                    End If
                    lngDCnt = lngDCnt + 1
                Case strHO
                    If String.Compare(strHO_USAGE, "YES", True) = 0 Then
                        If LPblnConvData(strLine, objConfHO, drDSH) = False Then
                            Return False
                        End If
                    End If
                ' Header and DM fields accumulate in drDSH, so each detail row inherits the latest
                ' header values. When MO usage is NO, the DM line itself completes a detail;
                ' otherwise the detail waits for the MO line.
                Case strDM
                    If LPblnConvData(strLine, objConfDM, drDSH) = False Then
                        Return False
                    End If
                    If String.Compare(strMO_USAGE, "NO", True) = 0 Then
                        If LPblnSetWork(drDSH, ds.Tables("ITTDSH"), ds.Tables("ITTDSM"), lngDCnt, lngFCnt) = False Then
                            Return False
                        End If
                    End If
                Case strMO
                    If String.Compare(strMO_USAGE, "YES", True) = 0 Then
                        If LPblnConvData(strLine, objConfMO, drDSH) = False Then
                            Return False
                        End If
                        If LPblnSetWork(drDSH, ds.Tables("ITTDSH"), ds.Tables("ITTDSM"), lngDCnt, lngFCnt) = False Then
                            Return False
                        End If
                    End If
                Case strDT
                    If String.Compare(strDT_USAGE, "YES", True) = 0 Then
                        If LPblnConvData(strLine, objConfDT, drDSM) = False Then
                            Return False
                        End If
                        ' Merges the DT fields into every header and detail tagged with the
                        ' current DH count. For example, with DH, DM, DM, DT, the DT line updates
                        ' one header and both detail rows, which are all tagged 1.
                        If LPblnUpdWork(drDSM, ds.Tables("ITTDSH"), ds.Tables("ITTDSM"), lngDCnt, True) = False Then
                            Return False
                        End If
                    End If
                Case strFT
                    If String.Compare(strFT_USAGE, "YES", True) = 0 Then
                        If LPblnConvData(strLine, objConfFT, drDTR) = False Then
                            Return False
                        End If
                        If LPblnUpdWork(drDTR, ds.Tables("ITTDSH"), ds.Tables("ITTDSM"), lngFCnt, False) = False Then
                            Return False
                        End If
                        ' Without file headers, lngFCnt advances after each footer. Details before
                        ' the first FT are tagged 0 and updated by it, and later details are
                        ' tagged 1 for the next footer.
                        If String.Compare(strFH_USAGE, "NO", True) = 0 Then
                            '伝票内商品がフッターの後にあるパターンの対応
                            lngFCnt = lngFCnt + 1
                        End If
                    End If
                Case Else
                    ' An identifier with no matching case stops the import, and the message shows
                    ' the one-based line count and the identifier.
                    strMsg = "不正なレコード識別区分が設定されています。" & vbCrLf
                    strMsg = strMsg & "レコード番号 = " & lngCnt.ToString & vbCrLf
                    strMsg = strMsg & "レコード識別 = " & strIdt
                    '-------------------------------------------------
                    'コントロール情報のセット（共通I/F）
                    '-------------------------------------------------
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMsg, "CLSITA014")
                    Return False
            End Select

            strLineOld = strIdt

        End While

        LPblnConvert = True

    End Function

    ''' <summary>
    ''' The result comes straight from the converter; the initial True is always replaced.
    ''' </summary>
    Private Function LPblnConvData(ByVal strRec As String, ByRef ITZ09H As ITZP.ClsITZ09H, ByRef dr As DataRow) As Boolean

        LPblnConvData = True

        If p_strFormat = "FIXED" Then
            LPblnConvData = ITZ09H.ConvData(strRec, dr)
        Else
            LPblnConvData = ITZ09H.ConvDataCSV(strRec, dr)
        End If

    End Function

    ''' <summary>
    ''' blnD True matches rows by the add tag (DT lines, keyed by DH count), and False matches by
    ''' the update tag (FT lines, keyed by footer count). The tag is compared as a quoted string.
    ''' Non-null input columns overwrite the same-named columns in every matching header and then
    ''' every matching detail row. Finding no header or no detail row is a trailer-import error, and
    ''' headers already updated stay changed.
    ''' </summary>
    Private Function LPblnUpdWork(ByRef drInput As DataRow, ByRef dtDSH As DataTable, ByRef dtDSM As DataTable, ByVal lngCount As Long, ByVal blnD As Boolean) As Boolean

        Dim strFilter As String
        If blnD = True Then
            strFilter = "DSH_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            strFilter = "DSH_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        Dim dr As DataRow() = dtDSH.Select(strFilter)
        Dim drDSH As DataRow, drDSM As DataRow
        Dim dc As DataColumn

        If dr.GetLength(0) = 0 Then
            '-------------------------------------------------
            'コントロール情報のセット（共通I/F）
            '-------------------------------------------------
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", "CLSITA014")
            Return False
        End If
        For i As Integer = 0 To dr.GetUpperBound(0)
            drDSH = dr(i)
            '-------------------------------------------------
            'ヘッダー処理
            '-------------------------------------------------
            For Each dc In dtDSH.Columns
                ' Columns are looked up by name in drInput, so every column of dtDSH and dtDSM
                ' must also exist in the ITTDSHM layout.
                If IsDBNull(drInput(dc.ColumnName)) = False Then
                    drDSH(dc.ColumnName) = drInput(dc.ColumnName)
                End If
            Next
        Next

        If blnD = True Then
            strFilter = "DSM_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            strFilter = "DSM_UPD_KBN = '" & lngCount.ToString & "'"
        End If

        dr = dtDSM.Select(strFilter)
        If dr.GetLength(0) = 0 Then
            '-------------------------------------------------
            'コントロール情報のセット（共通I/F）
            '-------------------------------------------------
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", "CLSITA014")
            Return False
        End If
        For i As Integer = 0 To dr.GetUpperBound(0)
            drDSM = dr(i)
            '-------------------------------------------------
            '明細処理
            '-------------------------------------------------
            For Each dc In dtDSM.Columns
                If IsDBNull(drInput(dc.ColumnName)) = False Then
                    drDSM(dc.ColumnName) = drInput(dc.ColumnName)
                End If
            Next
        Next

        LPblnUpdWork = True

    End Function

    ''' <summary>
    ''' Finds the header row whose eight key columns equal those of drInput, or adds a new one. It
    ''' copies the non-null input fields into that header, then always adds a new detail row with
    ''' the same key and the same counter tags.
    ''' </summary>
    Private Function LPblnSetWork(ByRef drInput As DataRow, ByRef dtDSH As DataTable, ByRef dtDSM As DataTable, ByVal lngD As Long, ByVal lngF As Long) As Boolean

        Dim strKey As String

        ' LPstrEditSQL is called with True for the string key columns and False only for
        ' DSH_NOU_DT.
        strKey = "      DSH_SYA_CD = " & LPstrEditSQL(drInput.Item("DSH_SYA_CD"), True, False, "")
        strKey = strKey & " AND DSH_BST_CD = " & LPstrEditSQL(drInput.Item("DSH_BST_CD"), True, False, "")
        strKey = strKey & " AND DSH_SEI_CD = " & LPstrEditSQL(drInput.Item("DSH_SEI_CD"), True, False, "")
        strKey = strKey & " AND DSH_MSE_CD = " & LPstrEditSQL(drInput.Item("DSH_MSE_CD"), True, False, "")
        strKey = strKey & " AND DSH_TRI_CD = " & LPstrEditSQL(drInput.Item("DSH_TRI_CD"), True, False, "")
        strKey = strKey & " AND DSH_NOU_DT = " & LPstrEditSQL(drInput.Item("DSH_NOU_DT"), False, False, "")
        strKey = strKey & " AND DSH_DEN_NO = " & LPstrEditSQL(drInput.Item("DSH_DEN_NO"), True, False, "")
        strKey = strKey & " AND DSH_REN_NO = " & LPstrEditSQL(drInput.Item("DSH_REN_NO"), True, False, "")

        Dim dr As DataRow() = dtDSH.Select(strKey)
        Dim drDSH As DataRow
        If dr.GetLength(0) = 0 Then
            drDSH = dtDSH.NewRow
            dtDSH.Rows.Add(drDSH)
        Else
            drDSH = dr(0)
        End If
        Dim dc As DataColumn
        '-------------------------------------------------
        'ヘッダー処理
        '-------------------------------------------------
        For Each dc In dtDSH.Columns
            If IsDBNull(drInput(dc.ColumnName)) = False Then
                drDSH(dc.ColumnName) = drInput(dc.ColumnName)
            End If
        Next
        ' Null key columns become empty strings so that the detail copy below gets concrete
        ' values.
        If IsDBNull(drDSH.Item("DSH_SYA_CD")) = True Then
            drDSH.Item("DSH_SYA_CD") = String.Empty
        End If
        If IsDBNull(drDSH.Item("DSH_BST_CD")) = True Then
            drDSH.Item("DSH_BST_CD") = String.Empty
        End If
        If IsDBNull(drDSH.Item("DSH_SEI_CD")) = True Then
            drDSH.Item("DSH_SEI_CD") = String.Empty
        End If
        If IsDBNull(drDSH.Item("DSH_MSE_CD")) = True Then
            drDSH.Item("DSH_MSE_CD") = String.Empty
        End If
        If IsDBNull(drDSH.Item("DSH_TRI_CD")) = True Then
            drDSH.Item("DSH_TRI_CD") = String.Empty
        End If
        If IsDBNull(drDSH.Item("DSH_NOU_DT")) = True Then
            drDSH.Item("DSH_NOU_DT") = String.Empty
        End If
        If IsDBNull(drDSH.Item("DSH_DEN_NO")) = True Then
            drDSH.Item("DSH_DEN_NO") = String.Empty
        End If
        If IsDBNull(drDSH.Item("DSH_REN_NO")) = True Then
            drDSH.Item("DSH_REN_NO") = String.Empty
        End If


        ' On an existing header these tags are overwritten, so the header always carries the
        ' counters of its most recent detail.
        drDSH("DSH_ADD_KBN") = lngD
        drDSH("DSH_UPD_KBN") = lngF

        Dim drDSM As DataRow
        '-------------------------------------------------
        '明細処理
        '-------------------------------------------------
        drDSM = dtDSM.NewRow
        dtDSM.Rows.Add(drDSM)
        For Each dc In dtDSM.Columns
            If IsDBNull(drInput(dc.ColumnName)) = False Then
                drDSM(dc.ColumnName) = drInput(dc.ColumnName)
            End If
        Next

        ' The key is copied from the header, not from the input, so the detail matches its header
        ' exactly, including any nulls replaced above.
        drDSM("DSM_SYA_CD") = drDSH.Item("DSH_SYA_CD")
        drDSM("DSM_BST_CD") = drDSH.Item("DSH_BST_CD")
        drDSM("DSM_SEI_CD") = drDSH.Item("DSH_SEI_CD")
        drDSM("DSM_MSE_CD") = drDSH.Item("DSH_MSE_CD")
        drDSM("DSM_TRI_CD") = drDSH.Item("DSH_TRI_CD")
        drDSM("DSM_NOU_DT") = drDSH.Item("DSH_NOU_DT")
        drDSM("DSM_DEN_NO") = drDSH.Item("DSH_DEN_NO")
        drDSM("DSM_REN_NO") = drDSH.Item("DSH_REN_NO")

        ' Same tags as the header, so LPblnUpdWork finds the header and its details with the same
        ' counter value.
        drDSM("DSM_ADD_KBN") = lngD
        drDSM("DSM_UPD_KBN") = lngF

        LPblnSetWork = True

    End Function

End Class

''' <summary>
''' Writes the rows in dsTemp out as an order file and, for the file ID TNYFMT, sends it and records
''' the send in two databases. ControlProc drives the run: LP_GetConfigInfo turns the configuration
''' table named by strFileID into aryCol, one structRec per record kind (FH, DH, HO, DM, MO, DT,
''' FT), reads file-wide line settings and builds a ClsITZ09H converter per kind. CreateSndFileCSV
''' writes one line per converted record. CreateSndFile numbers the records, counts them per
''' DNH_FIL_CHR2 group and packs them into intBaseLen-wide lines through LP_WriteRecords; both
''' writers share objSwriter. After a successful send in a normal run, UpdateStatus stamps the order
''' rows and inserts arrival rows inside paired transactions. The caller sets dsTemp, strFileID and
''' strFormat, and optionally strFileName and strReRunMode, before calling ControlProc.
''' </summary>
Public Class ClsITOPD022

    ''' <summary>
    ''' Settings for one record kind, filled from configuration rows whose KEY2 is the record ID and
    ''' whose KEY3 names the field. A writer emits a kind only when its strUsage is "YES".
    ''' strMultiRec and strMixedRec default to "NO" and decide in LP_WriteRecords whether the record
    ''' may share an output line. intRecLen is only checked, and only under the FIXED format.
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
    ''' Supplies configuration loading (p_ITZ09E), message boxes (p_ITZ09C), logging, path
    ''' combining, the RPadB and LenB string helpers (p_ITZ09A) and the connection that receives the
    ''' ITTDNH updates.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Set only by the three-argument constructor. Its connection receives the ITTNYH and ITTNYM
    ''' inserts, so it must be present whenever ControlProc reaches the status update after a TNYFMT
    ''' send.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITOPD099 As ClsITOPD099
    ''' <summary>
    ''' Table 0 holds one row per order detail line, with the slip header columns repeated on each
    ''' row. The writers and UpdateStatus treat consecutive rows sharing DNH_BST_CD, DNH_GRP_CD,
    ''' DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO and DNH_DEN_EDA as one slip, so the rows of a slip must
    ''' be adjacent.
    ''' </summary>
    Public dsTemp As DataSet
    ''' <summary>
    ''' Set to the current time just before either writer starts emitting records.
    ''' </summary>
    Public datEnd As DateTime

    ''' <summary>
    ''' One converter per record kind, created in LP_GetConfigInfo from the file ID and used by both
    ''' writers. All seven are set back to Nothing when configuration loading does not succeed.
    ''' </summary>
    Private objConfFH As ITZP.ClsITZ09H
    Private objConfDH As ITZP.ClsITZ09H
    Private objConfHO As ITZP.ClsITZ09H
    Private objConfDM As ITZP.ClsITZ09H
    Private objConfMO As ITZP.ClsITZ09H
    Private objConfDT As ITZP.ClsITZ09H
    Private objConfFT As ITZP.ClsITZ09H

    ''' <summary>
    ''' strFileID picks the configuration table, the converter layouts and the ControlProc branch.
    ''' strFormat "FIXED" turns on the length checks. An empty strFileName is resolved by the
    ''' writers. An empty strReRunMode lets ControlProc update the database after sending.
    ''' </summary>
    Public strFileID As String
    Public strFormat As String
    Public strFileName As String
    Public strReRunMode As String

    ''' <summary>
    ''' Filled from the FILE rows of the configuration. intBaseLen is the width every CreateSndFile
    ''' line is padded to with RPadB; intIdtPos must be nonzero; intIdtLen is required under FIXED;
    ''' strIdtLine selects the line separator.
    ''' </summary>
    Public intBaseLen As Integer
    Private intIdtLen As Integer
    Public intIdtPos As Integer
    Public strIdtLine As String

    ''' <summary>
    ''' Holds the timestamp UpdateStatus wrote to the database; it stays empty until UpdateStatus
    ''' runs.
    ''' </summary>
    Public InsTime As String = ""

#Region " ファイル処理定義 "
    ''' <summary>
    ''' Opened by one writer at a time and closed in that writer's Finally. LP_WriteRecords writes
    ''' through it, so it may only be called while a writer has it open.
    ''' </summary>
    Private objSwriter As System.IO.StreamWriter
    ''' <summary>
    ''' Maps each record ID to its structRec. The writers look up the keys FH, DH, HO, DM, MO, DT
    ''' and FT by name.
    ''' </summary>
    Private aryCol As System.Collections.SortedList
#End Region

    ''' <summary>
    ''' Leaves ITO99Z as Nothing, so the three-argument form is needed whenever the TNYFMT status
    ''' update can run.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z,
                                ByRef paraITOPD099 As ClsITOPD099)
        ITZ99Z = paraITZ99Z
        ITOPD099 = paraITOPD099
    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z,
                                ByRef paraITOPD099 As ClsITOPD099,
                                ByVal paraITO99Z As ITOP.ClsITO99Z)
        ITZ99Z = paraITZ99Z
        ITOPD099 = paraITOPD099
        ITO99Z = paraITO99Z
    End Sub

    ''' <summary>
    ''' コントロールプロシージャ
    ''' </summary>
    ''' <returns>True:成功/False:失敗</returns>
    Public Function ControlProc() As Boolean
        Dim objITB011 As ITBP.ClsITB011
        Dim blnRet As Boolean = False
        Dim blnSend As Boolean = False

        ' An empty input table fails before any configuration is read, yet the DropConfData call
        ' at the end of ControlProc still runs.
        If dsTemp.Tables(0).Rows.Count = 0 Then
            blnRet = False
        ElseIf Not LP_GetConfigInfo() Then
            blnRet = False
        Else
            ' blnSend starts True and each branch that must not transmit clears it. A file ID
            ' outside the three cases writes nothing but still goes on to send, and its result
            ' comes from the communication class.
            blnSend = True
            Select Case strFileID
                ' CNYFMT and FNYFMT only write the file, so ControlProc returns the write result
                ' and nothing is sent or updated.
                Case "CNYFMT" '新規発注書
                    blnRet = CreateSndFileCSV()
                    blnSend = False
                Case "FNYFMT" '発注書固定
                    blnRet = CreateSndFile()
                    blnSend = False
                ' On success blnRet stays False here and is replaced by the send result below;
                ' only a failed write stops the send.
                Case "TNYFMT" '発注書任意
                    If Not CreateSndFile() Then
                        blnRet = False
                        blnSend = False
                    End If
                Case Else
            End Select
        End If

        If blnSend Then
            '通信用クラス呼び出し
            objITB011 = New ITBP.ClsITB011(ITZ99Z)

            ' The communication class is given the file ID to transmit, the send mode "SND" and
            ' the rerun mode unchanged.
            objITB011.ITB099.strFileID = strFileID
            objITB011.ITB099.strProcMode = "SND"
            objITB011.ITB099.strReRunMode = strReRunMode
            blnRet = objITB011.ControlProc()
            If Not blnRet Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "通信エラーです", "ClsITB011")
            ElseIf strReRunMode = String.Empty Then
                ' Transactions are opened on both connections before UpdateStatus, so the ITTDNH
                ' updates on one and the arrival inserts on the other are committed together or
                ' rolled back together.
                ITZ99Z.p_ITZ09D.BeginTrans()
                ITO99Z.p_ITZ09D.BeginTrans()
                If UpdateStatus() Then
                    ITZ99Z.p_ITZ09D.CommitTrans()
                    ITO99Z.p_ITZ09D.CommitTrans()
                    blnRet = True
                Else
                    ITZ99Z.p_ITZ09D.RollbackTrans()
                    ITO99Z.p_ITZ09D.RollbackTrans()
                    blnRet = False
                End If
            End If
        End If

        ' Drops the configuration table loaded under strFileID on every path through ControlProc,
        ' including empty input and failures.
        ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)

        Return blnRet

    End Function


    ''' <summary>
    ''' 設定情報取得
    ''' </summary>
    ''' <returns>True:設定有り、False:設定無し</returns>
    ''' <remarks>設定ファイル、コードファイルの情報取得</remarks>
    Private Function LP_GetConfigInfo()
        Dim intCounter As Integer

        Dim strLastID As String

        Dim intRecCount As Integer

        Dim rowsConf As System.Data.DataRow()
        Dim dtTemp As System.Data.DataTable

        Dim structRecXX As structRec
        Dim blnRet As Boolean = False

        ' Rebuilt on every call so record settings from an earlier run cannot linger.
        aryCol = Nothing
        aryCol = New System.Collections.SortedList

        ' The Try has only a Finally. GetConfFile loads the table into p_dsModConf. Any exception,
        ' such as a non-numeric VALUE for an integer setting, still passes through the Finally,
        ' which clears the converters, before it reaches the caller.
        Try
            '------------------------------------------------------------------------
            '設定ファイル読込
            '------------------------------------------------------------------------
            If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", strFileID) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsITOPD022")
                Return False
            End If

            '------------------------------------------------------------------------
            'データセットを作成
            '------------------------------------------------------------------------
            dtTemp = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFileID)

            ' Sorting by KEY1 then KEY2 keeps all rows of one record ID next to each other. The
            ' loop relies on this because it closes a record whenever KEY2 changes.
            rowsConf = dtTemp.Select("", "KEY1 ASC,KEY2 ASC")

            ' An upper bound of -1 means no rows and 0 means one row, so at least two
            ' configuration rows are required.
            If rowsConf.GetUpperBound(0) <= 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", "ClsITOPD022")
                Return False
            End If

            '変数初期化
            strLastID = String.Empty

            intBaseLen = 0
            intIdtPos = 0
            intIdtLen = 0
            strIdtLine = String.Empty

            intRecCount = 0
            ' Start values for the first record: an empty usage, which the checks reject unless a
            ' USAGE row fills it, and "NO" for the two line-sharing flags.
            structRecXX = Nothing
            structRecXX.strIdent = ""
            structRecXX.strUsage = String.Empty
            structRecXX.strMultiRec = "NO"
            structRecXX.strMixedRec = "NO"
            structRecXX.intRecLen = 0
            structRecXX.strRecID = ""

            '設定情報取得
            '（レコードID、識別子等）
            For intCounter = rowsConf.GetLowerBound(0) To rowsConf.GetUpperBound(0)
                ' KUBUN only has to be present; its value is not read further here.
                If IsDBNull(rowsConf(intCounter).Item("KUBUN")) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", "ClsITOPD022")
                    Return False
                End If
                If IsDBNull(rowsConf(intCounter).Item("KEY1")) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", "ClsITOPD022")
                    Return False
                End If
                If IsDBNull(rowsConf(intCounter).Item("KEY2")) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", "ClsITOPD022")
                    Return False
                End If

                ' KEY1 "FILE" rows hold file-wide settings named by KEY2 and never join a record.
                ' An unrecognised KEY2 under FILE is skipped, and IDTLINE reaches the Continue For
                ' after the Select.
                If rowsConf(intCounter).Item("KEY1") = "FILE" Then
                    Select Case rowsConf(intCounter).Item("KEY2")
                        Case "BASELEN"

                            ' VALUE is converted to Integer implicitly, so a text value that is
                            ' not a number raises an exception.
                            intBaseLen = rowsConf(intCounter).Item("VALUE")
                            Continue For

                        Case "IDTPOS"

                            intIdtPos = rowsConf(intCounter).Item("VALUE")
                            Continue For

                        Case "IDTLEN"

                            intIdtLen = rowsConf(intCounter).Item("VALUE")
                            Continue For

                        Case "IDTLINE"

                            strIdtLine = rowsConf(intCounter).Item("VALUE")

                    End Select
                    Continue For
                End If

                ' A record row with no KEY3 fails without showing a message.
                If IsDBNull(rowsConf(intCounter).Item("KEY3")) Then
                    Return False
                End If

                ' The first record row seeds strLastID, so that row is compared with itself and
                ' does not close an empty record.
                If strLastID = String.Empty Then
                    strLastID = rowsConf(intCounter).Item("KEY2")
                End If

                ' A new KEY2 means every row of the previous record has been read, so that record
                ' is checked and stored before the new one starts.
                If rowsConf(intCounter).Item("KEY2") <> strLastID Then
                    If structRecXX.strUsage = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITOPD022")
                        Return False
                    End If

                    ' Only a used record needs an identifier, and under FIXED also a nonzero
                    ' length; records with any other usage are stored unchecked.
                    If structRecXX.strUsage = "YES" Then
                        If structRecXX.strIdent = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITOPD022")
                            Return False
                        ElseIf strFormat = "FIXED" And structRecXX.intRecLen = 0 Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITOPD022")
                            Return False
                        End If
                    End If

                    ' SortedList.Add throws on a duplicate key, so a record ID grouped under two
                    ' different KEY1 values makes the load fail with an exception.
                    aryCol.Add(structRecXX.strRecID, structRecXX)
                    intRecCount = intRecCount + 1

                    '次レコード情報初期化
                    structRecXX = Nothing
                    structRecXX = Nothing
                    structRecXX.strIdent = ""
                    structRecXX.strUsage = String.Empty
                    structRecXX.strMultiRec = "NO"
                    structRecXX.strMixedRec = "NO"
                    structRecXX.intRecLen = 0
                    structRecXX.strRecID = ""

                    strLastID = rowsConf(intCounter).Item("KEY2")
                End If
                ' The record ID is refreshed from KEY2 on each row, so the key stored later
                ' matches the group just read.
                structRecXX.strRecID = rowsConf(intCounter).Item("KEY2")

                ' KEY3 names the field that VALUE fills, and other KEY3 values are ignored. A null
                ' USAGE becomes empty and is always rejected. A null IDENT becomes empty and is
                ' rejected for a used record. A null MULTIREC or MIXEDREC keeps "NO".
                Select Case rowsConf(intCounter).Item("KEY3")
                    Case "IDENT"
                        If IsDBNull(rowsConf(intCounter).Item("VALUE")) Then
                            structRecXX.strIdent = String.Empty
                        Else
                            structRecXX.strIdent = rowsConf(intCounter).Item("VALUE")
                        End If
                    Case "USAGE"
                        If IsDBNull(rowsConf(intCounter).Item("VALUE")) Then
                            structRecXX.strUsage = String.Empty
                        Else
                            structRecXX.strUsage = rowsConf(intCounter).Item("VALUE")
                        End If
                    Case "MULTIREC"
                        If Not IsDBNull(rowsConf(intCounter).Item("VALUE")) Then
                            structRecXX.strMultiRec = rowsConf(intCounter).Item("VALUE")
                        End If
                    Case "MIXEDREC"
                        If Not IsDBNull(rowsConf(intCounter).Item("VALUE")) Then
                            structRecXX.strMixedRec = rowsConf(intCounter).Item("VALUE")
                        End If
                    Case "RECLEN"
                        ' A non-numeric RECLEN is stored as 0, so under FIXED the check reports it
                        ' as missing.
                        If Not IsNumeric(rowsConf(intCounter).Item("VALUE")) Then
                            structRecXX.intRecLen = 0
                        Else
                            structRecXX.intRecLen = rowsConf(intCounter).Item("VALUE")
                        End If
                End Select
            Next

            ' The last record is still open after the loop and gets the same checks and Add. If
            ' every row was a FILE row, the start values remain and the empty-usage message is
            ' shown.
            If structRecXX.strUsage = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITOPD022")
                Return False
            End If

            If structRecXX.strUsage = "YES" Then
                If structRecXX.strIdent = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITOPD022")
                    Return False
                ElseIf strFormat = "FIXED" And structRecXX.intRecLen = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITOPD022")
                    Return False
                End If
            End If

            aryCol.Add(structRecXX.strRecID, structRecXX)
            intRecCount = intRecCount + 1

            ' File-wide checks: FIXED needs a base length and an identifier length, and every
            ' format needs an identifier position.
            If strFormat = "FIXED" And intBaseLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", "ClsITOPD022")
                Return False
            End If

            If intIdtPos = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", "ClsITOPD022")
                Return False
            End If
            If strFormat = "FIXED" And intIdtLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", "ClsITOPD022")
                Return False
            End If

            '------------------------------------------------------------------------
            'ファイル構成
            '------------------------------------------------------------------------
            structRecXX = Nothing

            If aryCol.Count = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", "ClsITOPD022")
                Return False
            End If

            '取込IF領域
            Select Case strFileID
                Case "FNYFMT"
                    objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLFH")
                    objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLDH")
                    objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLHO")
                    objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLDM")
                    objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLMO")
                    objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLDT")
                    objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLFT")
                Case "TNYFMT"
                    objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLFH")
                    objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLDH")
                    objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLHO")
                    objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLDM")
                    objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLMO")
                    objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLDT")
                    objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLFT")
                Case "CNYFMT"
                    objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLFH")
                    objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLDH")
                    objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLHO")
                    objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLDM")
                    objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLMO")
                    objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLDT")
                    objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLFT")
            End Select

            ' Each used kind must load its layout through GetRecordInf, checked in the order FH,
            ' DH, HO, DM, MO, DT, FT; the first failure stops the load.
            structRecXX = CType(aryCol.Item("FH"), structRec)
            If structRecXX.strUsage = "YES" Then
                If Not objConfFH.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If

            structRecXX = CType(aryCol.Item("DH"), structRec)
            If structRecXX.strUsage = "YES" Then
                If Not objConfDH.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If

            structRecXX = CType(aryCol.Item("HO"), structRec)
            If structRecXX.strUsage = "YES" Then
                If Not objConfHO.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If

            structRecXX = CType(aryCol.Item("DM"), structRec)
            If structRecXX.strUsage = "YES" Then
                If Not objConfDM.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If

            structRecXX = CType(aryCol.Item("MO"), structRec)
            If structRecXX.strUsage = "YES" Then
                If Not objConfMO.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If

            structRecXX = CType(aryCol.Item("DT"), structRec)
            If structRecXX.strUsage = "YES" Then
                If Not objConfDT.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If

            structRecXX = CType(aryCol.Item("FT"), structRec)
            If structRecXX.strUsage = "YES" Then
                If Not objConfFT.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If

            ' blnRet is set before returning so the Finally keeps the converters. Every earlier
            ' Return or exception leaves it False, and the Finally then clears all seven.
            blnRet = True
            Return True

        Finally
            If Not blnRet Then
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


#Region "新規発注書ファイル作成"
    Private Function CreateSndFileCSV()

        Dim rowsConf As System.Data.DataRow()

        ' Without a preset name, the path is the WKPATH system setting combined with the file ID
        ' plus ".csv". A missing WKPATH fails before any file is opened.
        If strFileName = String.Empty Then
            If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowsConf) Then
                strFileName = ITZ99Z.Combine(rowsConf(0).Item("VALUE"), strFileID)
                strFileName = strFileName & ".csv"
            Else
                Return False
            End If
        End If

        Dim intCounter As Integer
        Dim rowHead As System.Data.DataRow

        Dim strSendIf As String

        Dim structRecXX As structRec

        ' The file is created or overwritten (append is False) in Shift_JIS. An open failure is
        ' logged with the path and returns False.
        Try
            '------------------------------------------------------------------------
            '発注書ファイル作成
            objSwriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsITOPD022", "CreateSndFileCSV", "送信ファイルパス=" & strFileName, ex.Message)
            Return False
        End Try

        ' The Finally closes the writer on any exit, but an exception from a converter still
        ' propagates and Return True is not reached.
        Try


        '------------------------------------------------------------------------
        '発注書ファイル編集
        rowsConf = dsTemp.Tables(0).Select()

        datEnd = Now

        ' The chosen separator becomes the writer's NewLine, so each WriteLine below ends with it;
        ' with "TAB", for example, the records follow one another separated by tabs.
        Select Case strIdtLine
            Case "CRLF"
                objSwriter.NewLine = vbCrLf
            Case "CR"
                objSwriter.NewLine = vbCr
            Case "LF"
                objSwriter.NewLine = vbLf
            Case "TAB"
                objSwriter.NewLine = vbTab
            Case Else
                ' With no known IDTLINE the separator is empty, so the records follow one
                ' another without a break.
                objSwriter.NewLine = ""
        End Select

        ' The code writes strSendIf after each ConvDataCSV call, so the converter is relied on to
        ' leave the finished line in it.
        strSendIf = String.Empty
        'ファイルヘッダー
        structRecXX = CType(aryCol.Item("FH"), structRec)
        If structRecXX.strUsage = "YES" Then
            objConfFH.ConvDataCSV(rowsConf(0), strSendIf)
            objSwriter.WriteLine(strSendIf)
        End If

        ' rowHead keeps the previous row, so a slip's trailer can be built from its last row once
        ' the next slip begins.
        rowHead = Nothing

        ' The previous-key holders start empty and zero, so the first row starts a slip unless its
        ' keys equal those start values.
        Dim strOldBstCD As String = String.Empty
        Dim strOldGrpCD As String = String.Empty
        Dim strOldMseCD As String = String.Empty
        Dim intOldNouDT As Integer = 0
        Dim strOldDenNO As String = String.Empty
        Dim shtOldDenEDA As Short = 0

        ' For each row, a change in any of the six slip keys first emits the trailer of the slip
        ' just finished, then the new slip's header and header option, each only if used. The
        ' detail and detail option follow on every row.
        For intCounter = rowsConf.GetLowerBound(0) To rowsConf.GetUpperBound(0)
            '伝票ヘッダ
            If strOldBstCD = rowsConf(intCounter).Item("DNH_BST_CD") And
                    strOldGrpCD = rowsConf(intCounter).Item("DNH_GRP_CD") And
                    strOldMseCD = rowsConf(intCounter).Item("DNH_MSE_CD") And
                    intOldNouDT = CInt(rowsConf(intCounter).Item("DNH_NOU_DT")) And
                    strOldDenNO = rowsConf(intCounter).Item("DNH_DEN_NO") And
                    shtOldDenEDA = CShort(rowsConf(intCounter).Item("DNH_DEN_EDA")) Then

            Else
                'フッター元データ
                If Not IsNothing(rowHead) Then

                    ' Built from rowHead, the last row of the finished slip. The first slip has no
                    ' predecessor, so rowHead is Nothing there and no trailer is written.
                    structRecXX = CType(aryCol.Item("DT"), structRec)
                    If structRecXX.strUsage = "YES" Then
                        objConfDT.ConvDataCSV(rowHead, strSendIf)
                        objSwriter.WriteLine(strSendIf)
                    End If

                End If

                '伝票ヘッダー
                structRecXX = CType(aryCol.Item("DH"), structRec)
                If structRecXX.strUsage = "YES" Then
                    objConfDH.ConvDataCSV(rowsConf(intCounter), strSendIf)
                    objSwriter.WriteLine(strSendIf)
                End If

                structRecXX = CType(aryCol.Item("HO"), structRec)
                If structRecXX.strUsage = "YES" Then
                    objConfHO.ConvDataCSV(rowsConf(intCounter), strSendIf)
                    objSwriter.WriteLine(strSendIf)
                End If
            End If

            '明細
            structRecXX = CType(aryCol.Item("DM"), structRec)
            If structRecXX.strUsage = "YES" Then

                objConfDM.ConvDataCSV(rowsConf(intCounter), strSendIf)
                objSwriter.WriteLine(strSendIf)
            End If

            '明細オプション
            structRecXX = CType(aryCol.Item("MO"), structRec)
            If structRecXX.strUsage = "YES" Then
                objConfMO.ConvDataCSV(rowsConf(intCounter), strSendIf)
                objSwriter.WriteLine(strSendIf)
            End If

            ' Remembered for comparison with the next row.
            strOldBstCD = rowsConf(intCounter).Item("DNH_BST_CD")
            strOldGrpCD = rowsConf(intCounter).Item("DNH_GRP_CD")
            strOldMseCD = rowsConf(intCounter).Item("DNH_MSE_CD")
            intOldNouDT = rowsConf(intCounter).Item("DNH_NOU_DT")
            strOldDenNO = rowsConf(intCounter).Item("DNH_DEN_NO")
            shtOldDenEDA = rowsConf(intCounter).Item("DNH_DEN_EDA")
            rowHead = rowsConf(intCounter)
        Next
        'フッター
        structRecXX = CType(aryCol.Item("DT"), structRec)
        If structRecXX.strUsage = "YES" Then
            objConfDT.ConvDataCSV(rowsConf(rowsConf.GetUpperBound(0)), strSendIf)
            objSwriter.WriteLine(strSendIf)
        End If

        'ファイルトレーラー
        structRecXX = CType(aryCol.Item("FT"), structRec)
        If structRecXX.strUsage = "YES" Then
            objConfFT.ConvDataCSV(rowsConf(rowsConf.GetUpperBound(0)), strSendIf)
            objSwriter.WriteLine(strSendIf)
        End If

        '発注書ファイル書込
        Finally
            ' Closes the file whether or not the loop completed.
            objSwriter.Close()
        End Try

        Return True

    End Function
#End Region

#Region "発注書ファイル作成"
    ''' <summary>
    ''' 発注書ファイル作成
    ''' </summary>
    ''' <returns>True:成功/False:失敗</returns>
    Private Function CreateSndFile()
        '集計用
        Dim strOldFomKBN As String
        ' Hold the previous slip's eight grouping values. intOldFomKBN holds DNH_TNH_DT,
        ' strOldFomKBN holds DNH_FIL_CHR4 and strOldSire holds DNH_MSE_CD. When a new slip's
        ' values all match these, the slip gets no DH record of its own.
        Dim intOldFomKBN As Integer
        Dim intOldDomeNO As Integer
        Dim intOldAddNO As Integer
        Dim intOldTenNO As Integer
        Dim strOldSire As String
        Dim intKbnF As Integer


        Dim rowsConf As System.Data.DataRow()
        Dim intCounter As Integer

        Dim strSendIf As String

        ' File IDs beginning with F skip the lookup below, so strFileName must already be set for
        ' them. For other IDs, the CFTRN and CFSNDRCV configuration tables supply the destination
        ' name.
        Dim structRecXX As structRec

        '出荷拠点
        If Left(strFileID, 1) = "F" Then
        Else

            '------------------------------------------------------------------------
            '設定ファイルSND制御情報登録情報読込
            If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", "CFTRN") Then
                Return False
            End If
            'ファイル読込不備
            If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", "CFSNDRCV") Then
                Return False
            End If

            '読込データ存在数
            Try
                ' Reading Columns.Count only confirms the CFTRN table exists. A missing table
                ' gives Nothing, and the resulting exception is logged and returns False.
                intCounter = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Columns.Count
            Catch ex As Exception
                ITZ99Z.WriteLog("ClsITOPD022", "CreateSndFile", "ファイル名 = CFTRN.xml", ex.Message)
                Return False
            End Try

            '出荷PC取得
            Dim intSyukkaPcID As String = String.Empty

            ' The first CFTRN row for the current chain and vendor codes supplies CF010_PRT_NO for
            ' the CFSNDRCV lookup; no match shows the setup message.
            intSyukkaPcID = intSyukkaPcID & "CF010_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            intSyukkaPcID = intSyukkaPcID & "CF010_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"

            rowsConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Select(intSyukkaPcID)

            If rowsConf.Length = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより出荷ＰＣファイル名を設定して下さい", "ClsITOPD022")
                Return False
            End If

            ' CF010_PRT_NO is trimmed and converted to Integer. The matched row is then deleted in
            ' the loaded table, which drops it from later Select results on that table.
            Dim intSyssakaPrtNO As Integer = Trim(rowsConf(0).Item("CF010_PRT_NO"))
            rowsConf(0).Delete()

            '------------------------------------------------------------------------
            'ファイル読込
            Try
                ' Same existence check for the CFSNDRCV table.
                intCounter = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Columns.Count

            Catch ex As Exception
                ITZ99Z.WriteLog("ClsITOPD022", "CreateSndFile", "ファイル名 = CFSNDRCV.xml", ex.Message)
                Return False
            End Try


            ' strSendIf is reused here as a filter on chain, vendor, the CF010_PRT_NO value, the
            ' file ID and CF019_SR_KBN '1'. A CF010_PRT_NO of 3, for example, adds CF019_PRT_NO =
            ' '3'.
            strSendIf = String.Empty
            strSendIf = strSendIf & "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            strSendIf = strSendIf & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' and "
            strSendIf = strSendIf & "CF019_PRT_NO = '" & intSyssakaPrtNO & "' and "
            strSendIf = strSendIf & "CF019_FILE_ID = '" & strFileID & "' and "
            strSendIf = strSendIf & "CF019_SR_KBN = '1'"

            rowsConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(strSendIf)

            If rowsConf.Length = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより出荷ＰＣファイル名を設定して下さい", "ClsITOPD022")
                Return False
            End If

            ' This applies only without a preset name: CF019_PC_FILE_NM, trimmed and with ".dt0"
            ' added, is combined with WKPATH, and in debug mode combined again behind "..\". A
            ' name of ORDER gives Combine(WKPATH, "ORDER.dt0"). A preset strFileName is used
            ' unchanged.
            If strFileName = String.Empty Then
                strFileName = Trim(rowsConf(0).Item("CF019_PC_FILE_NM")) & ".dt0"
                rowsConf(0).Delete()

                If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowsConf) Then
                    strFileName = ITZ99Z.Combine(rowsConf(0).Item("VALUE"), strFileName)
                    If ITZ99Z.blnDebug Then
                        strFileName = ITZ99Z.Combine("..\", strFileName)
                    End If
                Else
                    Return False
                End If
            End If
        End If

        ' Opened the same way as in the CSV writer: created or overwritten in Shift_JIS, with an
        ' open failure logged and returning False.
        Try
            '------------------------------------------------------------------------
            '発注書ファイル作成
            objSwriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsITOPD022", "CreateSndFile", "送信ファイルパス=" & strFileName, ex.Message)
            Return False
        End Try

        Try

        '------------------------------------------------------------------------
        '発注書ファイル編集

        rowsConf = dsTemp.Tables(0).Select()

        ' intDel numbers the records of the second pass. Before each ConvData call, the number is
        ' written into DNH_DEL_F of the row being converted.
        Dim intDel As Long = 0

        Dim drOldData As System.Data.DataRow = Nothing

        Dim strOldBstCD As String = String.Empty
        Dim strOldGrpCD As String = String.Empty
        Dim strOldMseCD As String = String.Empty
        Dim intOldNouDT As Integer = 0
        Dim strOldDenNO As String = String.Empty
        Dim shtOldDenEDA As Short = 0
        Dim strOldTNHDT As String = String.Empty
        '件数積上用
        Dim hashDen As New Hashtable
        ' The first pass only counts. lngKei restarts at 1 for each new DNH_FIL_CHR2 value when FH
        ' is used (without FH it runs on across groups). It gains one per DH, one per HO and one
        ' per DM and MO row, and hashDen keeps the count reached at each group's last row. Example
        ' with FH, DH and DM used: one group holding one slip of three rows gives 1, then 2 for
        ' the DH, then 3, 4 and 5 for the details, so hashDen holds 5.
        Dim lngKei As Long

        lngKei = 1

        For intCounter = rowsConf.GetLowerBound(0) To rowsConf.GetUpperBound(0)

            ' A new DNH_FIL_CHR2 value marks a group that gets its own file header in the second
            ' pass, so its count starts again at 1 for that header.
            If strOldTNHDT = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_CHR2"), 0) Then
            Else


                structRecXX = CType(aryCol.Item("FH"), structRec)
                If structRecXX.strUsage = "YES" Then
                    lngKei = 1
                End If
            End If

            If strOldBstCD = rowsConf(intCounter).Item("DNH_BST_CD") And
                    strOldGrpCD = rowsConf(intCounter).Item("DNH_GRP_CD") And
                    strOldMseCD = rowsConf(intCounter).Item("DNH_MSE_CD") And
                    intOldNouDT = CInt(rowsConf(intCounter).Item("DNH_NOU_DT")) And
                    strOldDenNO = rowsConf(intCounter).Item("DNH_DEN_NO") And
                    shtOldDenEDA = CShort(rowsConf(intCounter).Item("DNH_DEN_EDA")) Then

            Else
                ' Slips whose eight grouping values all equal the previous slip's share one DH
                ' record and add nothing to the count; any difference adds one for a new DH.
                ' DBNull2String with type 1 returns the CInt text, which is compared with the
                ' Integer holders.
                If strOldTNHDT = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_CHR2"), 0) _
                        And strOldFomKBN = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_CHR4"), 0) _
                        And intOldDomeNO = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM1"), 1) _
                        And strOldSire = DBNull2String(rowsConf(intCounter).Item("DNH_MSE_CD"), 0) _
                        And intOldFomKBN = DBNull2String(rowsConf(intCounter).Item("DNH_TNH_DT"), 1) _
                        And intOldTenNO = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM2"), 1) _
                        And intKbnF = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM3"), 1) _
                        And intOldAddNO = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM4"), 1) Then
                Else
                    structRecXX = CType(aryCol.Item("DH"), structRec)
                    If structRecXX.strUsage = "YES" Then
                        lngKei = lngKei + 1
                    End If
                End If
                ' The grouping values are refreshed only when a slip starts, so the next slip is
                ' compared with the previous slip rather than the previous row.
                strOldTNHDT = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_CHR2"), 0)
                strOldFomKBN = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_CHR4"), 0)
                intOldDomeNO = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM1"), 1)
                strOldSire = DBNull2String(rowsConf(intCounter).Item("DNH_MSE_CD"), 0)
                intOldFomKBN = DBNull2String(rowsConf(intCounter).Item("DNH_TNH_DT"), 1)
                intOldTenNO = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM2"), 1)
                intKbnF = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM3"), 1)
                intOldAddNO = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM4"), 1)
                structRecXX = CType(aryCol.Item("HO"), structRec)
                If structRecXX.strUsage = "YES" Then
                    lngKei = lngKei + 1
                End If
            End If

            '伝票明細
            structRecXX = CType(aryCol.Item("DM"), structRec)
            If structRecXX.strUsage = "YES" Then
                lngKei = lngKei + 1
            End If

            '伝票明細オプション
            structRecXX = CType(aryCol.Item("MO"), structRec)
            If structRecXX.strUsage = "YES" Then
                lngKei = lngKei + 1
            End If

            strOldBstCD = rowsConf(intCounter).Item("DNH_BST_CD")
            strOldGrpCD = rowsConf(intCounter).Item("DNH_GRP_CD")
            strOldMseCD = rowsConf(intCounter).Item("DNH_MSE_CD")
            intOldNouDT = rowsConf(intCounter).Item("DNH_NOU_DT")
            strOldDenNO = rowsConf(intCounter).Item("DNH_DEN_NO")
            shtOldDenEDA = rowsConf(intCounter).Item("DNH_DEN_EDA")
            strOldTNHDT = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_CHR2"), 0)

            drOldData = rowsConf(intCounter)

            ' Overwritten on every row, so after the loop each DNH_FIL_CHR2 value maps to the
            ' count at its last row.
            If hashDen.Contains(rowsConf(intCounter).Item("DNH_FIL_CHR2")) Then

                hashDen(rowsConf(intCounter).Item("DNH_FIL_CHR2")) = lngKei
            Else


                hashDen.Add(rowsConf(intCounter).Item("DNH_FIL_CHR2"), lngKei)
            End If

        Next

        ' Resets the grouping holders so the second pass repeats the first pass's DH decisions.
        strOldFomKBN = String.Empty
        intOldDomeNO = 0
        strOldSire = String.Empty
        intOldFomKBN = 0
        intOldAddNO = 0
        intOldTenNO = 0
        intKbnF = 0

        ' The file header is record 1, so the first DH or DM written gets 2.
        intDel = 1

        datEnd = Now
        Select Case strIdtLine
            Case "CRLF"
                objSwriter.NewLine = vbCrLf
            Case "CR"
                objSwriter.NewLine = vbCr
            Case "LF"
                objSwriter.NewLine = vbLf
            Case "TAB"
                objSwriter.NewLine = vbTab
            Case Else
                objSwriter.NewLine = ""
        End Select

        '文字列変数
        Dim strBuff As String = String.Empty
        ' strBuff carries the partly filled output line between LP_WriteRecords calls, and
        ' strConvData receives each converted record.
        Dim strConvData As String = String.Empty

        ' Starts as "YES" and afterwards holds the strMixedRec of the record last written.
        ' LP_WriteRecords uses it to decide whether the next record may join the current line.
        Dim strMixed As String = "YES"

        'ファイルヘッダー
        structRecXX = CType(aryCol.Item("FH"), structRec)
        If structRecXX.strUsage = "YES" Then

            ' The first group's file header carries the group's record count from the first pass,
            ' placed in DNH_DEL_F before conversion; in the counting example above it would be 5.
            rowsConf(0).Item("DNH_DEL_F") = CInt(hashDen(rowsConf(0).Item("DNH_FIL_CHR2")))

            objConfFH.ConvData(rowsConf(0), strConvData)
            strBuff = LP_WriteRecords(strBuff, strConvData, structRecXX, strMixed)
            strMixed = structRecXX.strMixedRec
        End If

        drOldData = Nothing

        strOldBstCD = String.Empty
        strOldGrpCD = String.Empty
        strOldMseCD = String.Empty
        intOldNouDT = 0
        strOldDenNO = String.Empty
        shtOldDenEDA = 0
        strOldTNHDT = String.Empty
        ' first lets the first row skip the group-change test, because the first group's header
        ' was written above.
        Dim first As Boolean = False

        For intCounter = rowsConf.GetLowerBound(0) To rowsConf.GetUpperBound(0)
            If first = True Then
                ' A later change of DNH_FIL_CHR2 writes that group's own file header with its
                ' count and restarts intDel at 1, matching the restart of lngKei in the first
                ' pass.
                If strOldTNHDT = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_CHR2"), 0) Then
                Else


                    structRecXX = CType(aryCol.Item("FH"), structRec)
                    If structRecXX.strUsage = "YES" Then

                        rowsConf(intCounter).Item("DNH_DEL_F") = CInt(hashDen(rowsConf(intCounter).Item("DNH_FIL_CHR2")))
                        objConfFH.ConvData(rowsConf(intCounter), strConvData)
                        strBuff = LP_WriteRecords(strBuff, strConvData, structRecXX, strMixed)
                        strMixed = structRecXX.strMixedRec
                        intDel = 1
                    End If

                End If
            Else
                first = True
            End If

            ' Same six-key slip test as in the first pass; a new slip may add a DH and adds an HO
            ' when used.
            If strOldBstCD = rowsConf(intCounter).Item("DNH_BST_CD") And
                    strOldGrpCD = rowsConf(intCounter).Item("DNH_GRP_CD") And
                    strOldMseCD = rowsConf(intCounter).Item("DNH_MSE_CD") And
                    intOldNouDT = CInt(rowsConf(intCounter).Item("DNH_NOU_DT")) And
                    strOldDenNO = rowsConf(intCounter).Item("DNH_DEN_NO") And
                    shtOldDenEDA = CShort(rowsConf(intCounter).Item("DNH_DEN_EDA")) Then
            Else
                If strOldTNHDT = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_CHR2"), 0) _
                        And strOldFomKBN = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_CHR4"), 0) _
                        And intOldDomeNO = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM1"), 1) _
                        And strOldSire = DBNull2String(rowsConf(intCounter).Item("DNH_MSE_CD"), 0) _
                        And intOldFomKBN = DBNull2String(rowsConf(intCounter).Item("DNH_TNH_DT"), 1) _
                        And intOldTenNO = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM2"), 1) _
                        And intKbnF = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM3"), 1) _
                        And intOldAddNO = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM4"), 1) Then
                Else
                    '伝票ヘッダ
                    structRecXX = CType(aryCol.Item("DH"), structRec)
                    ' The DH gets the next sequence number in DNH_DEL_F before conversion; a slip
                    ' sharing all grouping values with the previous slip skips this.
                    If structRecXX.strUsage = "YES" Then
                        intDel = intDel + 1
                        rowsConf(intCounter).Item("DNH_DEL_F") = intDel
                        objConfDH.ConvData(rowsConf(intCounter), strConvData)

                        strBuff = LP_WriteRecords(strBuff, strConvData, structRecXX, strMixed)
                        strMixed = structRecXX.strMixedRec
                    End If
                End If
                strOldTNHDT = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_CHR2"), 0)
                strOldFomKBN = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_CHR4"), 0)
                intOldDomeNO = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM1"), 1)
                strOldSire = DBNull2String(rowsConf(intCounter).Item("DNH_MSE_CD"), 0)
                intOldFomKBN = DBNull2String(rowsConf(intCounter).Item("DNH_TNH_DT"), 1)
                intOldTenNO = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM2"), 1)
                intKbnF = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM3"), 1)
                intOldAddNO = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_NUM4"), 1)
                'オプション
                structRecXX = CType(aryCol.Item("HO"), structRec)
                If structRecXX.strUsage = "YES" Then

                    intDel = intDel + 1

                    rowsConf(intCounter).Item("DNH_DEL_F") = intDel

                    objConfHO.ConvData(rowsConf(intCounter), strConvData)

                    strBuff = LP_WriteRecords(strBuff, strConvData, structRecXX, strMixed)
                    strMixed = structRecXX.strMixedRec
                End If
            End If

            '明細
            structRecXX = CType(aryCol.Item("DM"), structRec)

            ' Every row yields a detail record, numbered the same way.
            If structRecXX.strUsage = "YES" Then

                intDel = intDel + 1

                rowsConf(intCounter).Item("DNH_DEL_F") = intDel

                objConfDM.ConvData(rowsConf(intCounter), strConvData)

                strBuff = LP_WriteRecords(strBuff, strConvData, structRecXX, strMixed)
                strMixed = structRecXX.strMixedRec
            End If

            '明細オプション
            structRecXX = CType(aryCol.Item("MO"), structRec)
            If structRecXX.strUsage = "YES" Then

                intDel = intDel + 1

                rowsConf(intCounter).Item("DNH_DEL_F") = intDel

                objConfMO.ConvData(rowsConf(intCounter), strConvData)

                strBuff = LP_WriteRecords(strBuff, strConvData, structRecXX, strMixed)
                strMixed = structRecXX.strMixedRec
            End If

            ' Remembered for the next row's slip test.
            strOldBstCD = rowsConf(intCounter).Item("DNH_BST_CD")
            strOldGrpCD = rowsConf(intCounter).Item("DNH_GRP_CD")
            strOldMseCD = rowsConf(intCounter).Item("DNH_MSE_CD")
            intOldNouDT = rowsConf(intCounter).Item("DNH_NOU_DT")
            strOldDenNO = rowsConf(intCounter).Item("DNH_DEN_NO")
            shtOldDenEDA = rowsConf(intCounter).Item("DNH_DEN_EDA")
            strOldTNHDT = DBNull2String(rowsConf(intCounter).Item("DNH_FIL_CHR2"), 0)

            drOldData = rowsConf(intCounter)
        Next

        'フッター
        structRecXX = CType(aryCol.Item("DT"), structRec)
        If structRecXX.strUsage = "YES" Then

            objConfDT.ConvData(rowsConf(rowsConf.GetUpperBound(0)), strConvData)

            strBuff = LP_WriteRecords(strBuff, strConvData, structRecXX, strMixed)
            strMixed = structRecXX.strMixedRec
        End If

        'ファイルトレーラー
        structRecXX = CType(aryCol.Item("FT"), structRec)
        If structRecXX.strUsage = "YES" Then

            objConfFT.ConvData(rowsConf(rowsConf.GetUpperBound(0)), strConvData)

            strBuff = LP_WriteRecords(strBuff, strConvData, structRecXX, strMixed)
            strMixed = structRecXX.strMixedRec
        End If

        '最終行がゴミか確認して終端処理を行う
        If Trim(strBuff) <> String.Empty Then
            strBuff = ITZ99Z.p_ITZ09A.RPadB(strBuff, intBaseLen)
            objSwriter.WriteLine(strBuff)
        End If

        Finally
            ' Closes the file on every exit from the Try.
            objSwriter.Close()
        End Try

        Return True

    End Function
#End Region

#Region "レコードの閾値を超えないように書込み"
    ''' <summary>
    ''' Adds one converted record (strNew) to the partial line strOld and returns the new partial
    ''' line, writing each completed line padded to intBaseLen with RPadB; lengths are measured with
    ''' LenB. paraStruct is the new record's kind and strOldMixed is the strMixedRec of the record
    ''' before it, and together they decide whether records share a line.
    ''' </summary>
    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
        Dim intTmp As Integer
        ' A mixed record that follows a non-mixed one starts a new line: any pending text is
        ' flushed first, and strNew becomes the new partial line.
        If paraStruct.strMixedRec = "YES" Then
            If strOldMixed = "NO" Then
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld = strOld & strNew
                Return strOld
            Else
                ' When the previous record was also mixed, the combined length decides. Example
                ' with intBaseLen 128: 80 pending and 48 new fill the line exactly, so it is
                ' written and an empty buffer returned. 80 and 60 give 140, so the 80 are written
                ' padded and the 60 new are returned as the next partial line.
                intTmp = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                If intTmp > intBaseLen Then
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = strNew
                        Return strOld
                    End If
                ElseIf intTmp = intBaseLen Then
                    If strOld <> String.Empty Then
                        strOld = strOld & strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                Else
                    strOld = strOld & strNew
                    Return strOld
                End If

                ' Reached only when nothing was pending and the combined length still reaches
                ' intBaseLen. No branch below then returns, and the check after them writes strNew
                ' padded on a line of its own before an empty buffer is returned.
                If paraStruct.strMultiRec = "YES" Then
                    If strOldMixed = "NO" Then
                        If strOld <> String.Empty Then
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                            Return strOld
                        End If
                        strOld = strOld & strNew
                    Else
                        intTmp = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                        If intTmp > intBaseLen Then
                            If strOld <> String.Empty Then
                                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                                objSwriter.WriteLine(strOld)
                                strOld = String.Empty
                                Return strOld
                            End If
                        ElseIf intTmp = intBaseLen Then
                            If strOld <> String.Empty Then
                                strOld = strOld & strNew
                                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                                objSwriter.WriteLine(strOld)
                                strOld = String.Empty
                                Return strOld

                            End If
                        Else
                            strOld = strOld & strNew
                            Return strOld
                        End If
                    End If
                End If
                If strOld = String.Empty Then objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
            End If
        Else
            ' A non-mixed record marked MULTIREC can join pending text whatever the previous kind
            ' was. An overflow writes the pending text and keeps strNew as the next partial line,
            ' an exact fit writes both together, and a shorter total just appends.
            If paraStruct.strMultiRec = "YES" Then
                intTmp = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                If intTmp > intBaseLen Then
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = strNew
                        Return strOld
                    End If
                    ' With nothing pending, a record that reaches the line width on its own is
                    ' written padded at once, and an empty buffer is returned.
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                ElseIf intTmp = intBaseLen Then
                    If strOld <> String.Empty Then
                        strOld = strOld & strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                Else
                    strOld = strOld & strNew
                    Return strOld

                End If
                Return strOld
            Else
                ' A record that is neither mixed nor MULTIREC gets a line of its own: pending text
                ' is flushed, then strNew is written padded, and the buffer returned is empty.
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld = strOld & strNew
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
            End If
        End If
        Return strOld

    End Function
#End Region

#Region "更新"
    ''' <summary>
    ''' For each slip (consecutive rows with the same six keys), updates the ITTDNH order rows
    ''' through ITZ99Z's connection and inserts one ITTNYH arrival header through ITO99Z's. Every
    ''' input row also adds one ITTNYM detail. ControlProc opens the transactions on both
    ''' connections before this call and commits or rolls them back from its result.
    ''' </summary>
    Private Function UpdateStatus() As Boolean
        Dim intCounter As Integer

        Dim strSQL As String

        Dim rowsHead As System.Data.DataRow()

        Dim rowHead As System.Data.DataRow

        Dim strOldBstCD As String

        Dim strOldGrpCD As String

        Dim strOldMseCD As String

        Dim intOldNouDT As Integer

        Dim strOldDenNO As String

        Dim shtOldDenEDA As Short

        Dim strSysNow As String

        If Format(Date.Now, "yyyy").Length < 4 Then
            strSysNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            ' The same "yyyy/MM/dd HH:mm:ss" text is written as the send time, the update time and
            ' both insert times, so all rows of one run share it.
            strSysNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        ' Keeps the timestamp used for this run's rows so the caller can read it afterwards.
        InsTime = strSysNow

        rowsHead = dsTemp.Tables(0).Select()

        rowHead = Nothing

        strOldBstCD = String.Empty
        strOldGrpCD = String.Empty
        strOldMseCD = String.Empty
        intOldNouDT = 0
        strOldDenNO = String.Empty
        shtOldDenEDA = 0

        ' Separator placed after each VALUES item.
        Dim strComma As String = "," & vbCrLf

        For intCounter = rowsHead.GetLowerBound(0) To rowsHead.GetUpperBound(0)
            ' Header work happens only on the first row of each slip; the ITTNYM insert below runs
            ' for every row.
            If strOldBstCD = rowsHead(intCounter).Item("DNH_BST_CD") And
                    strOldGrpCD = rowsHead(intCounter).Item("DNH_GRP_CD") And
                    strOldMseCD = rowsHead(intCounter).Item("DNH_MSE_CD") And
                    intOldNouDT = CInt(rowsHead(intCounter).Item("DNH_NOU_DT")) And
                    strOldDenNO = rowsHead(intCounter).Item("DNH_DEN_NO") And
                    shtOldDenEDA = CShort(rowsHead(intCounter).Item("DNH_DEN_EDA")) Then

            Else

                strSQL = ""
                '発注データ
                strSQL = strSQL & "UPDATE ITTDNH SET " & vbCrLf
                ' The update matches the chain and vendor codes and the six slip keys. String keys
                ' have their single quotes doubled, while DNH_NOU_DT and DNH_DEN_EDA are inserted
                ' as their raw values.
                strSQL = strSQL & " DNH_SHS_DT = '" & strSysNow & "'," & vbCrLf
                strSQL = strSQL & " DNH_UPD_DT = '" & strSysNow & "'," & vbCrLf
                strSQL = strSQL & " DNH_UPD_KBN = 2 " & vbCrLf
                strSQL = strSQL & "WHERE DNH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_BST_CD  = '" & Replace(DBNull2String(rowsHead(intCounter).Item("DNH_BST_CD"), 0), "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_GRP_CD  = '" & Replace(DBNull2String(rowsHead(intCounter).Item("DNH_GRP_CD"), 0), "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_MSE_CD  = '" & Replace(DBNull2String(rowsHead(intCounter).Item("DNH_MSE_CD"), 0), "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_NOU_DT  =  " & rowsHead(intCounter).Item("DNH_NOU_DT") & "" & vbCrLf
                strSQL = strSQL & "  AND DNH_DEN_NO  = '" & Replace(DBNull2String(rowsHead(intCounter).Item("DNH_DEN_NO"), 0), "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_DEN_EDA =  " & rowsHead(intCounter).Item("DNH_DEN_EDA") & "" & vbCrLf


                ' Runs on ITZ99Z's connection, inside the first of the two transactions
                ' ControlProc opened.
                ITZ99Z.p_ITZ09D.Execute(strSQL)

                '入荷予定
                strSQL = ""
                ' The column list names 28 columns and the VALUES list supplies 28 values in the
                ' same order, so the pairing is by position. NYH_NYT_TIME, for instance, receives
                ' DNH_FIL_NUM1, and NYH_SYU_DT receives DNH_FIL_NUM4. Adding or moving a column
                ' means changing both lists together.
                strSQL = "INSERT INTO ITTNYH ("
                strSQL = strSQL & " NYH_SYA_CD, NYH_MSE_CD, NYH_TRI_CD, NYH_NYT_DT, NYH_NYT_TIME,NYH_TNH_DT,NYH_DEN_NO,NYH_CMH_NO," & vbCrLf
                strSQL = strSQL & " NYH_DAT_KBN, NYH_SYU_DT,NYH_BUMON_CD,NYH_DEN_KBN,NYH_URI_KBN,NYH_BIN,NYH_FIL_CHR1,NYH_SHIKI_KBN," & vbCrLf
                strSQL = strSQL & " NYH_SHK_CD,NYH_NI_CD,NYH_KOU_CD,NYH_HAT_DT,NYH_SYA_NM,NYH_MSE_NM,NYH_HAKO_SU,NYH_YUSO_SYU," & vbCrLf
                strSQL = strSQL & " NYH_GEN_KEI,NYH_BIKO,NYH_ADD_DT,NYH_DEL_F )"
                strSQL = strSQL & " VALUES ( " & vbCrLf
                ' Type 0 values become quoted text and type 1 values become bare numbers; a null
                ' becomes NULL with either type.
                strSQL = strSQL & "'" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & strComma                                                                       '処理社コード
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_MSE_CD"), 0) & strComma                           '店コード
                strSQL = strSQL & "'" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & strComma                                                                         '取引先コード
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_NOU_DT"), 1) & strComma                           '入荷予定日
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_FIL_NUM1"), 1) & strComma                         '納品明細数
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_TNH_DT"), 1) & strComma                               '納品日
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_DEN_NO"), 0) & strComma                               '伝票番号
                strSQL = strSQL & "0" & strComma                                                                                    '修正版数
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_DAT_KBN"), 0) & strComma                           '伝票区分
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_FIL_NUM4"), 1) & strComma                           '出荷先
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_BUN_CD"), 0) & strComma                                  '部門コード
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_DEN_KBN"), 0) & strComma                           '伝票区分
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_URI_KBN"), 1) & strComma                           '売上区分
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_BIN"), 1) & strComma                                     '便
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_FIL_CHR1"), 0) & strComma                         '発注形態
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_FIL_CHR2"), 0) & strComma                         '発注番号-1（企業内商品コード）
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_FIL_CHR3"), 0) & strComma                         '発注番号-1（企業内商品コード）
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_FIL_CHR4"), 0) & strComma                         '発注形態（通常/可変)
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_FIL_CHR5"), 0) & strComma                         '納入場所
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_HAT_DT"), 1) & strComma                           '発注日付
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_SYA_NM"), 0) & strComma                           '出荷拠点名
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_MSE_NM"), 0) & strComma                           '店名
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_FIL_NUM2"), 1) & strComma                         '出荷先部門
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_FIL_NUM3"), 1) & strComma                         '出荷先区分
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_FIL_NUM5"), 1) & strComma                         '出荷先店舗数
                strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_BIKO"), 0) & strComma                             '備考
                strSQL = strSQL & "'" & strSysNow & "'," & vbCrLf                                                                      '発注日時
                strSQL = strSQL & "0 ) " & vbCrLf                                                                                       '削除フラグ
                ' Runs on ITO99Z's connection, inside the second transaction.
                ITO99Z.p_ITZ09D.Execute(strSQL)
            End If

            '入荷明細
            strSQL = "INSERT INTO ITTNYM ("
            ' The 34 columns take 34 values matched by position. DNM_SU fills both NYM_SU and
            ' NYM_ZANSU, NYM_HTN_KBN is always NULL, and NYM_ZAN_DT gets 0.
            strSQL = strSQL & " NYM_SYA_CD, NYM_MSE_CD, NYM_TRI_CD, NYM_NYT_DT, NYM_DEN_NO,NYM_GYO_NO,NYM_CMH_NO," & vbCrLf
            strSQL = strSQL & " NYM_NOU_KBN,NYM_JAN_CD,NYM_HSH_CD,NYM_SHO_CD,NYM_SHO_KBN,NYM_SHO_NM,NYM_SHO_KKK," & vbCrLf
            strSQL = strSQL & " NYM_SIZ,NYM_IRO,NYM_SU,NYM_ZANSU,NYM_HTN_SU,NYM_HTN_KBN,NYM_TANI,NYM_IRISU,NYM_ZAN_DT," & vbCrLf
            strSQL = strSQL & " NYM_GEN_TAN,NYM_BAI_TAN,NYM_GEN_GAK,NYM_BAI_GAK,NYM_TEI_SU,NYM_TEI_TAN,NYM_TEI_GNK,NYM_TEI_BIK," & vbCrLf
            strSQL = strSQL & " NYM_FIL_CHR1,NYM_ADD_DT,NYM_DEL_F )"
            strSQL = strSQL & " VALUES ( " & vbCrLf
            strSQL = strSQL & "'" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & strComma                                                                       '処理社コード
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_MSE_CD"), 0) & strComma                           '店コード
            strSQL = strSQL & "'" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & strComma                                                                         '取引先コード
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_NOU_DT"), 1) & strComma                           '入荷予定日
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_DEN_NO"), 0) & strComma                               '伝票番号
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_GYO_NO"), 0) & strComma                               '行番号
            strSQL = strSQL & "0" & strComma                                                                                    '修正版数
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_KPN_RYU"), 0) & strComma                             '納品区分
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_JAN_CD"), 0) & strComma                              'ＪＡＮコード
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_HSH_CD"), 0) & strComma                              '発注商品コード
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_SHO_CD"), 0) & strComma                          '商品コード
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_FIL_CHR3"), 0) & strComma                            '商品区分
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_SHO_NM"), 0) & strComma                              '商品名
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_SHO_KKK"), 0) & strComma                                '商品規格
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_SHO_SIZ"), 0) & strComma                              'サイズ
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_SHO_IRO"), 0) & strComma                              '色
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_SU"), 1) & strComma                                   '数量
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_SU"), 1) & strComma                                  '残数量
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_HTN_SU"), 1) & strComma            '発注陳腐_数
            strSQL = strSQL & "NULL" & strComma                                                                                '発注陳腐_区分
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_TANI"), 0) & strComma                            '単位
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_IRISU"), 1) & strComma                           '入数
            strSQL = strSQL & "0" & strComma                                                                                    '残数量
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_GEN_TAN"), 1) & strComma                           '原単価
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_BAI_TAN"), 1) & strComma                           '売単価
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_GEN_GAK"), 1) & strComma                           '原価金額
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_BAI_GAK"), 1) & strComma                           '売価金額
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_TEI_SU"), 1) & strComma                             '外税団用単価基準数量
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_TEI_HTN"), 1) & strComma                          '外税団用単価変動数量
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_TEI_GNK"), 1) & strComma                        '外税団用単価金額
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNM_TEI_BIK"), 1) & strComma                         '外税団用単価備考
            strSQL = strSQL & DBNull2StrSQL(rowsHead(intCounter).Item("DNH_FIL_CHR1"), 0) & strComma                            '事前入力ITF識別子
            strSQL = strSQL & "'" & strSysNow & "'," & vbCrLf                                                                      '発注日時
            strSQL = strSQL & "0 ) " & vbCrLf                                                                                       '削除フラグ
            ITO99Z.p_ITZ09D.Execute(strSQL)

            ' Remembered so the next row's slip test can tell whether a new header is needed.
            strOldBstCD = rowsHead(intCounter).Item("DNH_BST_CD")
            strOldGrpCD = rowsHead(intCounter).Item("DNH_GRP_CD")
            strOldMseCD = rowsHead(intCounter).Item("DNH_MSE_CD")
            intOldNouDT = rowsHead(intCounter).Item("DNH_NOU_DT")
            strOldDenNO = rowsHead(intCounter).Item("DNH_DEN_NO")
            shtOldDenEDA = rowsHead(intCounter).Item("DNH_DEN_EDA")

            rowHead = rowsHead(intCounter)

        Next
        Return True
    End Function
#End Region

#Region "NULLを空白に変換"
    ''' <summary>
    ''' Returns "" for a null when Type is 0 and "0" when Type is 1. Otherwise Type 0 converts data
    ''' to text, and Type 1 rounds it with CInt and returns the digits, so 12.5 gives "12" and 13.5
    ''' gives "14". Any other Type returns Nothing. Callers holding Integers convert the result back
    ''' implicitly.
    ''' </summary>
    Public Function DBNull2String(ByVal data As Object, ByVal Type As Integer) As String
        Select Case IsDBNull(data)
            Case True
                Select Case Type
                    Case 0
                        DBNull2String = ""
                        Exit Function
                    Case 1
                        DBNull2String = 0
                        Exit Function
                End Select
        End Select
        Select Case Type
            Case 0
                DBNull2String = data
            Case 1
                DBNull2String = CInt(data)
        End Select
    End Function
#End Region

#Region "NULLをNULL_SQLに変換"
    ''' <summary>
    ''' Builds an SQL literal. A null becomes NULL for both types. Type 0 passes the text through
    ''' ReSNGL and wraps it in single quotes. Type 1 turns empty text into NULL and otherwise
    ''' converts with CDbl, so 5 gives 5 unquoted and non-numeric text raises an exception. Any
    ''' other Type returns Nothing, which adds no text when concatenated.
    ''' </summary>
    Public Function DBNull2StrSQL(ByVal data As Object, ByVal Type As Integer) As String
        Select Case IsDBNull(data)
            Case True
                Select Case Type
                    Case 0
                        DBNull2StrSQL = "NULL"
                        Exit Function
                    Case 1
                        DBNull2StrSQL = "NULL"
                        Exit Function
                End Select
        End Select
        Select Case Type
            Case 0
                DBNull2StrSQL = "'" & ITZ99Z.p_ITZ09A.ReSNGL(data) & "'"
            Case 1
                If CStr(data) = String.Empty Then
                    DBNull2StrSQL = "NULL"
                Else
                    DBNull2StrSQL = CDbl(data)
                End If
        End Select
    End Function
#End Region

End Class

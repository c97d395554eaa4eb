' Sets up the datasets and configuration for slip header (ITTDNH) and detail (ITTDNM) data, and
' builds a report dataset from them. LPblnInitDS loads both schemas into a DataSet and adds empty
' copies named OKDNH and OKDNM. LPblnOKds then appends one header row and its detail rows to those
' copies, so LPblnInitDS must run first on the same DataSet. LPblnGetConfigInfo checks the module
' configuration for p_strFileID, fills the shared fields aryCol, intBaseLen, intIdtPos, intIdtLen
' and strIdtLine, and loads seven record layouts. CreateDSProof builds a new report DataSet from
' an XML schema and fills it from dsTemp.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class ClsITA013

    ''' <summary>
    ''' Copies drH into OKDNH and each row of drM into OKDNM, always returning True. An empty drM
    ''' array has an upper bound of -1, so only the header row is added.
    ''' </summary>
    Private Function LPblnOKds(ByRef ds As DataSet, _
                               ByVal drH As DataRow, _
                               ByVal drM() As DataRow) As Boolean
        Dim dr As DataRow
        Dim i As Integer

        ' A DataRow cannot be added to a second table, so a new row is created and its values are
        ' copied through ItemArray. ItemArray matches values by position, so drH must have the
        ' ITTDNH column order that OKDNH was cloned from.
        dr = ds.Tables("OKDNH").NewRow
        dr.ItemArray = drH.ItemArray
        ds.Tables("OKDNH").Rows.Add(dr)

        For i = 0 To drM.GetUpperBound(0)
            dr = ds.Tables("OKDNM").NewRow
            dr.ItemArray = drM(i).ItemArray
            ds.Tables("OKDNM").Rows.Add(dr)
        Next i
        Return True
    End Function

    ''' <summary>
    ''' Must run before LPblnOKds, because that method writes to the OKDNH and OKDNM tables that are
    ''' created here.
    ''' </summary>
    Private Function LPblnInitDS(ByRef ds As DataSet) As Boolean
        Dim dtHeader, dtMeisai As DataTable
        '睡眠ファイル編集用スキーマ読込み
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDNH", ds)
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDNM", ds)
        ' This third call passes both table names together with ITTDNHM, after the two
        ' single-table schemas have been loaded.
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDNM", "ITTDNH", "ITTDNHM", ds)

        ' Clone copies only the column structure, with no rows, so OKDNH starts empty. Relations
        ' belong to the DataSet, not the table, so they are not copied and the two clones are
        ' unlinked.
        dtHeader = ds.Tables("ITTDNH").Clone
        dtHeader.TableName = "OKDNH"
        ds.Tables.Add(dtHeader)

        dtMeisai = ds.Tables("ITTDNM").Clone
        dtMeisai.TableName = "OKDNM"
        ds.Tables.Add(dtMeisai)
        Return True
    End Function

    ''' <summary>
    ''' Reads the configuration rows sorted by KEY1 and KEY2. Rows with KEY1 = FILE set file-level
    ''' values. Every other row adds one KEY3 setting to the record named by KEY2, and each finished
    ''' record is stored in aryCol under its KEY2. Returns False after the first problem, which in
    ''' most cases also shows a message.
    ''' </summary>
    Private Function LPblnGetConfigInfo() As Boolean
        Dim drConf() As DataRow
        Dim intConf As Integer
        Dim recData As structRec
        Dim strRecKey As String
        Dim intConfLen As Integer
        Dim blnRet As Boolean

        'ヘッダー部バッファーの初期化
        aryCol = Nothing
        aryCol = New SortedList
        If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", p_strFileID) Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsITA013")
            blnRet = False
            GoTo LPblnGetConfigInfo_Exit
        End If
        ' The sort keeps all rows with the same KEY2 next to each other within a KEY1 value, so
        ' the loop can close a record when KEY2 changes.
        drConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(p_strFileID).Select("", "KEY1 ASC,KEY2 ASC")
        ' GetUpperBound is -1 for no rows and 0 for one row, so a configuration needs at least two
        ' rows to pass.
        If (drConf.GetUpperBound(0)) <= 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", "ClsITA013")
            blnRet = False
            GoTo LPblnGetConfigInfo_Exit
        End If

        ' Resets the shared file-level fields so that values from an earlier call cannot carry
        ' over into this one.
        strRecKey = String.Empty
        intBaseLen = 0
        intIdtPos = 0
        intIdtLen = 0
        strIdtLine = String.Empty
        ' Sets the defaults for a new record. MULTIREC and MIXEDREC default to NO, and an unset
        ' RECLEN stays 0.
        With recData
            intConfLen = 0
            recData = Nothing
            .strIdent = String.Empty
            .strUsage = String.Empty
            .strMultiRec = "NO"
            .strMixedRec = "NO"
            .intRecLen = 0
            .strRecID = String.Empty
        End With

        For intConf = drConf.GetLowerBound(0) To drConf.GetUpperBound(0)
            If IsDBNull(drConf(intConf)("KUBUN")) = True Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", "ClsITA013")
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
            If IsDBNull(drConf(intConf)("KEY1")) = True Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", "ClsITA013")
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
            If IsDBNull(drConf(intConf)("KEY2")) = True Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", "ClsITA013")
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
            ' File-level settings never reach the record logic below. An unknown KEY2 under FILE
            ' is ignored.
            If drConf(intConf)("KEY1") = "FILE" Then
                Select Case drConf(intConf)("KEY2")
                    Case "BASELEN"
                        intBaseLen = drConf(intConf)("VALUE")
                    Case "IDTPOS"
                        intIdtPos = drConf(intConf)("VALUE")
                    Case "IDTLEN"
                        intIdtLen = drConf(intConf)("VALUE")
                    Case "IDTLINE"
                        strIdtLine = drConf(intConf)("VALUE")
                End Select
                Continue For
            End If
            ' A record row without KEY3 fails here without showing a message.
            If IsDBNull(drConf(intConf)("KEY3")) = True Then
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
            ' The first record row starts the first group. For example, with rows for DH and then
            ' DM, the first DM row closes DH, which is checked and added to aryCol as "DH".
            If strRecKey = String.Empty Then
                strRecKey = drConf(intConf)("KEY2")
            End If
            If drConf(intConf)("KEY2") <> strRecKey Then
                If recData.strUsage = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITA013")
                    blnRet = False
                    GoTo LPblnGetConfigInfo_Exit
                End If
                ' A record is only required to have an identifier, and a length when the format is
                ' FIXED, if its USAGE is YES. Unused records are stored without these checks.
                If recData.strUsage = "YES" Then
                    If recData.strIdent = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITA013")
                        blnRet = False
                        GoTo LPblnGetConfigInfo_Exit
                    End If
                    If p_strFormat = "FIXED" And recData.intRecLen = 0 Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITA013")
                        blnRet = False
                        GoTo LPblnGetConfigInfo_Exit
                    End If
                End If
                '帳票データバッファーに項目情報の追加
                aryCol.Add(recData.strRecID, recData)
                intConfLen += 1

                With recData
                    recData = Nothing
                    .strIdent = String.Empty
                    .strUsage = String.Empty
                    .strMultiRec = "NO"
                    .strMixedRec = "NO"
                    .intRecLen = 0
                    .strRecID = String.Empty
                End With
                strRecKey = drConf(intConf)("KEY2")
            End If
            ' Set on every row, so the key the record is stored under is always its own KEY2.
            recData.strRecID = drConf(intConf)("KEY2")
            Select Case drConf(intConf)("KEY3")
                Case "IDENT"
                    If IsDBNull(drConf(intConf)("VALUE")) = True Then
                        recData.strIdent = String.Empty
                    Else
                        recData.strIdent = drConf(intConf)("VALUE")
                    End If
                Case "USAGE"
                    If IsDBNull(drConf(intConf)("VALUE")) = True Then
                        recData.strUsage = String.Empty
                    Else
                        recData.strUsage = drConf(intConf)("VALUE")
                    End If
                Case "MULTIREC"
                    If IsDBNull(drConf(intConf)("VALUE")) = False Then
                        recData.strMultiRec = drConf(intConf)("VALUE")
                    End If
                Case "MIXEDREC"
                    If IsDBNull(drConf(intConf)("VALUE")) = False Then
                        recData.strMixedRec = drConf(intConf)("VALUE")
                    End If
                Case "RECLEN"
                    ' A non-numeric length becomes 0, which under FIXED the record length
                    ' check then rejects.
                    If IsNumeric(drConf(intConf)("VALUE")) = False Then
                        recData.intRecLen = 0
                    Else
                        recData.intRecLen = drConf(intConf)("VALUE")
                    End If
            End Select
        Next intConf
        ' The loop only stores a record when KEY2 changes, so the last group is checked and stored
        ' here. If every row is a FILE row, strUsage is still empty and the check fails.
        If recData.strUsage = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITA013")
            blnRet = False
            GoTo LPblnGetConfigInfo_Exit
        End If
        If recData.strUsage = "YES" Then
            If recData.strIdent = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITA013")
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
            If p_strFormat = "FIXED" And recData.intRecLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITA013")
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
        End If

        '帳票データバッファーに項目情報の追加
        aryCol.Add(recData.strRecID, recData)
        intConfLen += 1

        ' BASELEN and IDTLEN are required only when the format is FIXED, while IDTPOS is required
        ' for every format.
        If p_strFormat = "FIXED" And intBaseLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", "ClsITA013")
            blnRet = False
            GoTo LPblnGetConfigInfo_Exit
        End If

        If intIdtPos = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", "ClsITA013")
            blnRet = False
            GoTo LPblnGetConfigInfo_Exit
        End If

        If p_strFormat = "FIXED" And intIdtLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", "ClsITA013")
            blnRet = False
            GoTo LPblnGetConfigInfo_Exit
        End If

        With recData
            recData = Nothing
        End With

        If aryCol.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", "ClsITA013")
            blnRet = False
            GoTo LPblnGetConfigInfo_Exit
        End If
        ' The file ID selects the prefix for the seven layout objects. Any other ID leaves the
        ' objConf fields as they already were.
        Select Case p_strFileID
            Case "FJYFMT"
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLFH")
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLDH")
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLHO")
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLDM")
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLMO")
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLDT")
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FJYRLFT")
            Case "TJYFMT"
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLFH")
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLDH")
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLHO")
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLDM")
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLMO")
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLDT")
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLFT")
            Case "CJYFMT"
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLFH")
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLDH")
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLHO")
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLDM")
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLMO")
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLDT")
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CJYRLFT")
        End Select
        ' Each of the seven record kinds FH, DH, HO, DM, MO, DT and FT loads its layout only when
        ' its USAGE is YES, so the configuration has to define all seven keys.
        If CType(aryCol("FH"), structRec).strUsage = "YES" Then
            If objConfFH.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", "ClsITA013")
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
        End If
        If CType(aryCol("DH"), structRec).strUsage = "YES" Then
            If objConfDH.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", "ClsITA013")
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
        End If
        If CType(aryCol("HO"), structRec).strUsage = "YES" Then
            If objConfHO.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", "ClsITA013")
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
        End If
        If CType(aryCol("DM"), structRec).strUsage = "YES" Then
            If objConfDM.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", "ClsITA013")
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
        End If
        If CType(aryCol("MO"), structRec).strUsage = "YES" Then
            If objConfMO.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", "ClsITA013")
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
        End If
        If CType(aryCol("DT"), structRec).strUsage = "YES" Then
            If objConfDT.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", "ClsITA013")
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
        End If
        If CType(aryCol("FT"), structRec).strUsage = "YES" Then
            If objConfFT.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", "ClsITA013")
                blnRet = False
                GoTo LPblnGetConfigInfo_Exit
            End If
        End If

        blnRet = True

' On any failure, all seven layout objects are cleared so callers never get a partial set. aryCol
' and the length fields keep whatever had been read up to that point.
LPblnGetConfigInfo_Exit:
        If blnRet = False Then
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

    ''' <summary>
    ''' Replaces the caller's ds with a new DataSet whose schema path comes from the REPORT /
    ''' RPTITA032 / SCHEMA system setting. The data is then filled from dsTemp's ITTDNH and ITTDNM
    ''' tables, so dsTemp must already be filled.
    ''' </summary>
    Public Function CreateDSProof(ByRef ds As DataSet) As Boolean
        Dim strProofID As String = "RPTITA032"
        Dim strRptSchema As String

        Dim drRptInfo() As DataRow

        'Report Data Schema Init.
        ds = Nothing
        ds = New DataSet
        strRptSchema = String.Empty
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strProofID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drRptInfo) = True Then
            Dim strValue As String
            ' Only the first matching setting row is used. A null VALUE leaves the path empty,
            ' which leads to the failure below.
            If IsDBNull(drRptInfo(0)("VALUE")) = False Then
                strValue = CStr(drRptInfo(0)("VALUE"))
                strRptSchema = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)
            End If
        End If
        ' If the lookup fails or the value is null, message 4 is shown and False is returned,
        ' leaving ds as an empty DataSet with no schema.
        If strRptSchema = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
            Return (False)
        Else
            ds.ReadXmlSchema(strRptSchema)
        End If
        ' p_intChainMod chooses the fill routine: 1 uses LP_blnDataSet_V2, 8 uses
        ' LP_blnDataSet_Joyful, and any other value uses LP_blnDataSet. If the chosen routine
        ' returns False, this method returns False as well.
        Select Case ITZ99Z.p_intChainMod
            Case 1
                If LP_blnDataSet_V2(ds, dsTemp.Tables("ITTDNH"), dsTemp.Tables("ITTDNM")) = False Then
                    Return (False)
                End If
            Case 8
                If LP_blnDataSet_Joyful(ds, dsTemp.Tables("ITTDNH"), dsTemp.Tables("ITTDNM")) = False Then
                    Return (False)
                End If
            Case Else
                If LP_blnDataSet(ds, dsTemp.Tables("ITTDNH"), dsTemp.Tables("ITTDNM")) = False Then
                    Return (False)
                End If
        End Select
        Return True
    End Function

End Class

' Receives one interface file, cuts its Shift_JIS contents into records according to a per-file
' layout, and writes the selected records to a new file. BiginDownload runs the transfer through
' ClsITB011, which sets strInFileName and lngCMHNO. It then loads the system configuration, calls
' SplitData, and for JX_NEO and FILE moves the input into a backup folder. SplitData depends on
' LP_GetConfigInfo, which fills the shared layout fields and aryCol before any record is read.
' When SplitData is called directly with blnGaibu True, the caller must first set strInFileName,
' strFileID and strFormat, and must have loaded the system configuration that holds RECPATH.
Option Explicit On

Imports ITZP.ClsITZ99Z
Public Class ClsITOPEP012
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITOPEP098 As ClsITOPEP098

    ''' <summary>
    ''' Layout of one record type, built from the RECORD rows that share one KEY2. wk_Ident is
    ''' matched against each record's identifier and wk_RecLen is the byte length cut for that
    ''' record; wk_Usage "YES" sends matching records to the main output.
    ''' </summary>
    Private Structure strRec
        Dim wk_RecID As String
        Dim wk_Ident As String
        Dim wk_Usage As String
        Dim wk_MultiRec As String
        Dim wk_MixedRec As String
        Dim wk_RecLen As Integer
    End Structure

    Public p_blnSaiJyushin As Boolean        '再受信か否か(画面から設定)
    Public strFileID As String = String.Empty   'I/Fコード
    Public strInFileName As String = String.Empty   '取得した受信ファイル名
    Public strOutfileName As String = String.Empty  '加工した受信ファイル名
    Public lngCMHNO As Long         '通信履歴番号
    ''' <summary>
    ''' "CSV" switches identification from a byte slice to a comma-separated column and drops the
    ''' record-length checks; any other value means fixed-length byte records.
    ''' </summary>
    Public strFormat As String = String.Empty
    ''' <summary>
    ''' These are set from the FILE rows by LP_GetConfigInfo. intBaseLen and the intIdt fields count
    ''' bytes in fixed format, while intIdtPos is a 1-based column number in CSV.
    ''' </summary>
    Private intBaseLen As Integer
    Private intIdtPos As Integer
    Private intIdtLen As Integer
    ''' <summary>
    ''' Separator between records once the keyword has been mapped. When it is empty, the data is
    ''' cut every intBaseLen bytes instead.
    ''' </summary>
    Private strIdtLine As String = String.Empty
    Private objSReader As System.IO.StreamReader
    Private objSWriter As System.IO.StreamWriter

    Protected Const c_Jushin As String = "RCV"
    ''' <summary>
    ''' SortedList of strRec keyed by record ID, so SplitData tries the record types in ascending
    ''' key order.
    ''' </summary>
    Private aryCol As SortedList
    Protected strSysID As String = "ITOPEP"     '業務設定 (ClsITOPCP012 は ITOPCP、ClsITOPKP012 は ITOPKP)
    Protected strDataID As String = "TSY"       'データ種 (ClsITOPCP012 は TIY、ClsITOPKP012 は TPA)

    ''' <summary>
    ''' Creates its own helper instances; the second constructor shares the caller's helpers and
    ''' their loaded configuration.
    ''' </summary>
    Public Sub New()
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITOPEP098 = New ClsITOPEP098
    End Sub


    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITOPEP098 As ClsITOPEP098)
        ITZ99Z = paraITZ99Z
        ITOPEP098 = paraITOPEP098
    End Sub

    ''' <summary>
    ''' Returns True only when the transfer, configuration load, split and any backup move all
    ''' succeed; each failure shows a message and returns False at once.
    ''' </summary>
    Public Function BiginDownload() As Boolean
        Dim oITBP011 As New ITBP.ClsITB011(ITZ99Z)
        Dim blnFileMoveFlg As Boolean = False 'バックアップ用ファイル移動フラグ
        With oITBP011
            .ITB099.strFileID = strFileID          'FILEID
            .ITB099.strProcMode = c_Jushin          'PROCMODE
            ' "R" marks a re-receive requested from the screen; an empty string requests a normal
            ' receive.
            .ITB099.strReRunMode = IIf(p_blnSaiJyushin = True, "R", "")  'RERUNMODE
            .DATA_ID = strDataID
            If .ControlProc() = False Then
                Select Case .ITB099.strProtocol
                    Case "JX_NEO", "FILE"
                        Select Case .NEO_RETURN_CODE
                            ' For JX_NEO and FILE the return code picks the message: 1 means
                            ' nothing to receive, 8 or 9 shows the transfer's own error text, and
                            ' any other code returns False silently.
                            Case 1  '受信データがない場合はスルー
                                MsgBox("受信データがありません", MsgBoxStyle.Information, "CLSITB011")
                            Case 9, 8
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, .NEO_ERR_MSG, "CLSITB011")
                            Case Else
                                '処理しない
                        End Select
                    Case Else
                        ' Other protocols show a message chosen from the latest history row by
                        ' LPstrErr_Msg.
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, LPstrErr_Msg(.ITB099.strProtocol), "CLSITB011")
                End Select
                BiginDownload = False
                Exit Function
            End If

            'アップロードチェック後、通信履歴番号のセット
            lngCMHNO = .ITB099.lngCMHNO
            strInFileName = .ITB099.strFilePath         'ITB011より取得したファイルパス
            blnFileMoveFlg = False
            ' Only the JX_NEO and FILE protocols leave a local file that is moved to backup
            ' afterwards.
            Select Case .ITB099.strProtocol
                Case "JX_NEO", "FILE"                         'プロトコルジェイエックスネオの場合
                    blnFileMoveFlg = True
                Case Else
                    blnFileMoveFlg = False
            End Select

        End With
        oITBP011 = Nothing

        ' Loads the system configuration, which SplitData needs to read RECPATH; this must happen
        ' before SplitData runs.
        If Not ITZ99Z.p_ITZ09E.GetConfFile(strSysID) Then
            BiginDownload = False
            Exit Function
        End If

        If Not SplitData() = True Then
            BiginDownload = False
            Exit Function
        End If

        If blnFileMoveFlg = True Then
            Dim strFromFile As String '受信済ファイル
            Dim strToFile As String '移動先ファイル
            strFromFile = strInFileName
            ' For example, C:\in\a.dt1 goes to C:\in\backup\a.dt1.
            strToFile = System.IO.Path.Combine(System.IO.Path.Combine( _
                                                System.IO.Path.GetDirectoryName(strInFileName), "backup"), _
                                               System.IO.Path.GetFileName(strInFileName))
            ' File.Move fails if the backup folder is missing or already holds a file of that
            ' name; the error is shown and False returned, though the processed file is written.
            Try
                System.IO.File.Move(strFromFile, strToFile)
            Catch ex As Exception
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, ex.Message, "ClsITOPEP012")
                ITZ99Z.WriteLog("ClsITOPEP012", "BiginDownload", ex.Message)
                Return False
            End Try
        End If

        Return True
    End Function

    Public Function SplitData(Optional ByVal blnGaibu As Boolean = False) As Boolean
        Dim intCi As Integer = 0
        Dim intRecCi As Integer = 0
        Dim lngBuffLen As Integer = 0
        Dim aryRec() As String
        Dim blnIdtRec As Boolean = False
        Dim wkRec As strRec

        '------------------------------------------------------------
        '100413　載せ換え
        Dim dr() As DataRow
        Dim strOutDir As String = String.Empty
        Dim objSWriterRec As System.IO.StreamWriter = Nothing
        ' RECPATH names a file, not a folder, that receives every record not selected for the main
        ' output; when the setting is absent, those records are dropped.
        If ITZ99Z.p_ITZ09E.GetConfInfo("RECPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr) Then
            strOutDir = dr(0)("VALUE")
        End If
        If Not LP_GetConfigInfo() Then
            Return False
        End If
        If strInFileName = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "文字コード変換済ファイルパス取得エラー", "ClsITOPEP012")
            Return False
        End If

        ' Output extension is "dt" followed by the input's last character plus one, so a.dt1
        ' becomes a.dt2. A non-digit last character gives Val 0 and the extension dt1.
        strOutfileName = System.IO.Path.ChangeExtension(strInFileName, "dt" & (Val(Right(strInFileName, 1)) + 1))
        '元ファイルのオープン
        Try
            ' Shift_JIS is used so that the byte-based LenB and MidB lengths match the layout's
            ' byte positions.
            objSReader = New System.IO.StreamReader(strInFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
            objSWriter = New System.IO.StreamWriter(strOutfileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            If strOutDir <> String.Empty Then
                objSWriterRec = New System.IO.StreamWriter(strOutDir, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            End If
        Catch ex As Exception
            If Not objSReader Is Nothing Then objSReader.Close()
            If Not objSWriter Is Nothing Then objSWriter.Close()
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, ex.Message, "ClsITOPEP012")
            ITZ99Z.WriteLog("ClsITOPEP012", "SplitData", ex.Message)
            Return False
        End Try


        Dim strLineRecord As String = String.Empty

        strLineRecord = objSReader.ReadToEnd()
        ReDim aryRec(0)
        If strIdtLine = String.Empty Then
            ' Cuts fixed blocks of intBaseLen bytes. For example, 300 bytes with BASELEN 128 gives
            ' blocks starting at bytes 1, 129 and 257, the last one 44 bytes long.
            Do While intCi * intBaseLen < ITZ99Z.p_ITZ09A.LenB(strLineRecord)
                ReDim Preserve aryRec(intCi)
                aryRec(intCi) = ITZ99Z.p_ITZ09A.MidB(strLineRecord, intCi * intBaseLen + 1, intBaseLen)
                intCi += 1
            Loop
        Else
            If strIdtLine = vbCrLf Then
                strLineRecord = strLineRecord.Replace(vbCrLf, vbLf)
                strIdtLine = vbLf
            End If
            ' Split takes one Char, so only the first character of strIdtLine is used; CRLF is
            ' folded to LF first, so data with LF-only line ends splits the same way.
            aryRec = strLineRecord.Split(CType(strIdtLine, Char))
        End If
        objSReader.Close()

        '通信履歴の更新
        '画面から呼ぶ場合、GAIBU=TRUE
        Dim intCnt As Integer
        ' Separated data ending with a separator leaves a final empty element, which is not
        ' counted. For example, "A", LF, "B", LF splits into three elements and stores a count of
        ' 2.
        If blnGaibu = False Then
            intCnt = aryRec.Length
            If aryRec(intCnt - 1) = String.Empty Then
                intCnt = intCnt - 1
            End If
            If LPblnUpdCMH(intCnt) = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "通信履歴の更新に失敗しました。", "")
            End If
        End If

        If aryRec.Length = 0 Then
            'データなしの場合
            objSWriter.Close()
            If strOutDir <> String.Empty Then
                objSWriterRec.Close()
            End If
            Return True
        Else
            'データありの場合
            Dim intMixedRecLen As Integer

            ' For fixed format, intMixedRecLen becomes the shortest wk_RecLen among the YES record
            ' types (for example, 120 and 80 give 80). It is the default cut length when an
            ' identifier matches nothing.
            If strFormat <> "CSV" Then
                For intRecCi = 1 To aryCol.Count
                    With wkRec
                        .wk_RecID = String.Empty
                        .wk_Ident = String.Empty
                        .wk_Usage = String.Empty
                        .wk_MultiRec = String.Empty
                        .wk_MixedRec = String.Empty
                        .wk_RecLen = 0
                    End With

                    wkRec = CType(aryCol.GetByIndex(intRecCi - 1), ClsITOPEP012.strRec)
                    If wkRec.wk_Usage = "YES" Then
                        If intMixedRecLen = 0 Or intMixedRecLen > wkRec.wk_RecLen Then intMixedRecLen = wkRec.wk_RecLen
                    End If
                Next
            End If

            Dim strIdtRec As String

            strLineRecord = String.Empty

            For intCi = 0 To aryRec.Length - 1
                strLineRecord = aryRec(intCi)
                ' A last element that is empty or starts with NUL is treated as end-of-data
                ' padding and is not written.
                If intCi = aryRec.Length - 1 And (ITZ99Z.p_ITZ09A.MidB(Trim(strLineRecord), 1, 1) = Chr(0) Or Trim(strLineRecord) = String.Empty) Then
                    Exit For
                End If


                ' One element can hold several fixed-length records back to back; each pass
                ' identifies and writes one of them. In CSV each line is handled in a single pass.
                Do
                    lngBuffLen = intMixedRecLen

                    'レコード毎１パスの処理
                    For intRecCi = 1 To aryCol.Count
                        '構造体の初期化
                        With wkRec
                            .wk_RecID = String.Empty
                            .wk_Ident = String.Empty
                            .wk_Usage = String.Empty
                            .wk_MultiRec = String.Empty
                            .wk_MixedRec = String.Empty
                            .wk_RecLen = 0

                        End With
                        ' Record types are tried in key order and the first whose identifier
                        ' matches wins.
                        wkRec = CType(aryCol.GetByIndex(intRecCi - 1), ClsITOPEP012.strRec)

                        '分割対象レコードか否かの判断
                        If strFormat = "CSV" Then
                            ' This local array exists only inside this block and hides the aryCol
                            ' field there. The For bound above still refers to the SortedList.
                            Dim aryCol(0) As String
                            aryCol = strLineRecord.Split(","c)
                            ' intIdtPos is a 1-based column number; a line with fewer columns
                            ' has no identifier. Surrounding double quotes are trimmed before
                            ' matching.
                            If aryCol.Length >= intIdtPos Then
                                strIdtRec = aryCol(intIdtPos - 1)
                            Else
                                strIdtRec = String.Empty
                            End If
                            strIdtRec = strIdtRec.Trim("""")
                        Else
                            ' Fixed format takes intIdtLen bytes starting at byte intIdtPos;
                            ' IDTPOS 1 and IDTLEN 2 compare the first two bytes.
                            strIdtRec = ITZ99Z.p_ITZ09A.MidB(strLineRecord, intIdtPos, intIdtLen)
                        End If

                        If strIdtRec = wkRec.wk_Ident Then
                            ' A match sets the cut length even for a "NO" record type; only "YES"
                            ' marks the record for the main output.
                            lngBuffLen = wkRec.wk_RecLen 'lngBuffLenに現識別レコード長を保存
                            If wkRec.wk_Usage <> "YES" Then
                                'USAGEがNO:処理対象でないレコード
                                Exit For
                            End If 'USAGEがYES：処理対象レコード
                            blnIdtRec = True
                            Exit For
                        End If


                    Next

                    ' Records that are unmatched or match a non-YES type go to the RECPATH file
                    ' when one is configured, cut to the current length. The length is then reset
                    ' to intMixedRecLen before advancing.
                    If blnIdtRec = False Then
                        If strOutDir <> String.Empty Then
                            If strFormat = "CSV" Then
                                objSWriterRec.WriteLine(strLineRecord)
                            Else
                                objSWriterRec.WriteLine(ITZ99Z.p_ITZ09A.MidB(strLineRecord, 1, lngBuffLen))
                            End If
                        End If
                        lngBuffLen = intMixedRecLen
                    Else
                        If strFormat = "CSV" Then
                            objSWriter.WriteLine(strLineRecord)
                        Else
                            objSWriter.WriteLine(ITZ99Z.p_ITZ09A.MidB(strLineRecord, 1, lngBuffLen))
                        End If

                    End If

                    blnIdtRec = False
                    ' Continues from the byte after the record just written, so the next pass
                    ' identifies the following record in the same element. The loop ends when what
                    ' is left is blank or starts with NUL.
                    strLineRecord = ITZ99Z.p_ITZ09A.MidB(strLineRecord, lngBuffLen + 1, 0)

                Loop Until strFormat = "CSV" Or ITZ99Z.p_ITZ09A.MidB(Trim(strLineRecord), 1, 1) = Chr(0) Or Trim(strLineRecord) = String.Empty

            Next

            ' Both writers are closed here only on the normal path.
            objSWriter.Flush()
            objSWriter.Close()

            If strOutDir <> String.Empty Then
                objSWriterRec.Flush()
                objSWriterRec.Close()
            End If
            Return True

        End If

    End Function

    ''' <summary>
    ''' Loads the per-file layout named by strFileID and returns False when any required setting is
    ''' missing. strFormat must already be set, because it decides which lengths are required.
    ''' </summary>
    Private Function LP_GetConfigInfo()

        Dim inti As Integer = 0
        Dim strFilePath As String = String.Empty

        aryCol = Nothing
        aryCol = New SortedList
        strFilePath = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
        strFilePath = ITZ99Z.Combine(strFilePath, strFileID & ".xml")
        ' The module configuration table is named after strFileID; its rows give KEY1 (FILE or
        ' RECORD), KEY2, KEY3 and VALUE.
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", strFileID) = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsITOPEP012")
            Return False
        End If

        '構造体のＩＤキーごとのソート
        Dim dr() As DataRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFileID).Select("", "KEY2 ASC")
        ' With zero or one row the table cannot hold the required settings and is rejected.
        If dr.GetUpperBound(0) <= 0 Then
            Return False
        End If

        Dim strRECID As String = String.Empty
        Dim wkRec As strRec = Nothing
        ' Sorting by KEY2 keeps all RECORD rows of one record type adjacent, which the
        ' group-change test below relies on.
        For inti = dr.GetLowerBound(0) To dr.GetUpperBound(0)
            'レコード共通の設定
            If dr(inti)("KEY1") = "FILE" Then
                Select Case dr(inti)("KEY2")
                    Case "BASELEN"     '基本レコード長
                        intBaseLen = dr(inti)("VALUE")
                    Case "IDTPOS"   '識別位置
                        intIdtPos = dr(inti)("VALUE")
                    Case "IDTLEN"   '識別長
                        intIdtLen = dr(inti)("VALUE")
                    Case "IDTLINE"
                        strIdtLine = dr(inti)("VALUE")
                        ' The keywords CRLF, CR, LF and TAB become control characters; any other
                        ' value is used literally as the separator.
                        Select Case strIdtLine
                            Case "CRLF"
                                strIdtLine = vbCrLf
                            Case "CR"
                                strIdtLine = vbCr
                            Case "LF"
                                strIdtLine = vbLf
                            Case "TAB"
                                strIdtLine = vbTab
                        End Select
                    Case Else

                End Select
                '項目別の設定
            ElseIf dr(inti)("KEY1") = "RECORD" Then
                '項目マスタの共通なキーの設定
                If IsDBNull(dr(inti)("KEY3")) Then
                    ' Every RECORD row must name its attribute in KEY3, otherwise the whole layout
                    ' is rejected.
                    Return False
                ElseIf strRECID = String.Empty Then
                    strRECID = dr(inti)("KEY2")
                End If

                'レコード項目の設定が変わった時に
                If dr(inti)("KEY2") <> strRECID Then
                    ' When KEY2 changes, the previous record type is complete: it is validated,
                    ' added to aryCol, and a new one is started.
                    strRECID = dr(inti)("KEY2")
                    '必須項目を満たしているか信憑性チェック用スルールーチンを呼び出す
                    Select Case wkRec.wk_Usage
                        ' A record type needs a USAGE; "NO" types need nothing else, while any
                        ' other usage also needs IDENT and, outside CSV, a nonzero RECLEN.
                        Case String.Empty
                            Return False
                        Case "NO"
                            '何もしない
                        Case Else
                            If wkRec.wk_Ident = String.Empty Then
                                Return False
                            End If
                            If wkRec.wk_Usage <> "NO" And strFormat <> "CSV" Then
                                If wkRec.wk_RecLen = 0 Then
                                    Return False
                                Else
                                End If
                            End If
                    End Select
                    ' SortedList.Add throws if two record types end up with the same key.
                    aryCol.Add(wkRec.wk_RecID, wkRec)

                    wkRec = Nothing
                    wkRec = Nothing
                End If

                ' Each row resets the ID to KEY2, so a RECID value takes effect only when it is on
                ' the group's last row.
                wkRec.wk_RecID = dr(inti)("KEY2")

                Select Case (dr(inti)("KEY3"))
                    Case "IDENT"    '識別文字列
                        wkRec.wk_Ident = dr(inti)("VALUE")
                    Case "USAGE"    '項目目的
                        wkRec.wk_Usage = dr(inti)("VALUE")
                    Case "MIXEDREC"
                        wkRec.wk_MixedRec = dr(inti)("VALUE")
                    Case "RECLEN"    '項目長さ
                        wkRec.wk_RecLen = dr(inti)("VALUE")
                    Case "MULTIREC"
                        If Not IsDBNull(dr(inti)("VALUE")) Then
                            wkRec.wk_MultiRec = dr(inti)("VALUE")
                        End If
                    Case "RECID"
                        If Not IsDBNull(dr(inti)("VALUE")) Then
                            wkRec.wk_RecID = dr(inti)("VALUE")
                        End If
                    Case Else
                        '何もしない
                End Select
            End If
        Next

        '入力されたRECORD情報の信憑性チェック
        Select Case wkRec.wk_Usage
            Case String.Empty
                Return False
            Case "NO"
                '何もしない
            Case Else
                If wkRec.wk_Ident = String.Empty Then
                    Return False
                End If
                If wkRec.wk_Usage <> "NO" And strFormat <> "CSV" Then
                    If wkRec.wk_RecLen = 0 Then
                        Return False
                    End If
                End If
        End Select
        ' The loop never closes the last group, so it is validated and added here with the same
        ' rules.
        aryCol.Add(wkRec.wk_RecID, wkRec)
        wkRec = Nothing

        '必須項目自己充足チェック
        If strFormat <> "CSV" Then

            ' Fixed format cannot cut or identify records without IDTLEN and BASELEN. IDTPOS is
            ' required in both formats.
            If intIdtLen = 0 Then
                Return False
            ElseIf intBaseLen = 0 Then
                Return False
            End If
        End If
        If intIdtPos = 0 Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal; O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function LPstrSqlText(ByVal paraValue As String) As String
        Return Replace(paraValue, "'", "''")
    End Function

    ''' <summary>
    ''' Stores the record count in CMH_SR_CNT of the chain and vendor's history row with
    ''' send/receive code '1' whose CMH_ADD_DT equals the latest for that chain and vendor. Returns
    ''' the result of Execute.
    ''' </summary>
    Private Function LPblnUpdCMH(ByVal intCnt As Integer) As Boolean
        Dim strSQL As String = "UPDATE ITCCMH SET "

        strSQL = strSQL & " ITCCMH.CMH_SR_CNT = " & intCnt & vbCrLf

        '通信会社コードを指定
        strSQL = strSQL & " WHERE ITCCMH.CMH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & vbCrLf

        '取引先コードを指定
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        '送受信区分を指定
        strSQL = strSQL & " AND ITCCMH.CMH_SR_KBN = '1'" & vbCrLf

        '追加日時
        strSQL = strSQL & " AND ITCCMH.CMH_ADD_DT = "
        strSQL = strSQL & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'"
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "')"

        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            '更新成功の場合
            LPblnUpdCMH = True
        Else
            LPblnUpdCMH = False
        End If
    End Function

    ''' <summary>
    ''' Builds the protocol error message from the communication company code on the latest receive
    ''' history row.
    ''' </summary>
    Protected Function LPstrErr_Msg(ByVal paraProtocol As String) As String
        Dim strSQL As String

        Dim rtnStr As String = String.Empty 'メッセージ出力内容

        strSQL = "SELECT ITCCMH.CMH_CMP_CD FROM ITCCMH "

        '通信会社コードを指定
        strSQL = strSQL & " WHERE ITCCMH.CMH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & vbCrLf

        '取引先コードを指定
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        '送受信区分を指定
        strSQL = strSQL & " AND ITCCMH.CMH_SR_KBN = '1'" & vbCrLf

        '追加日時
        strSQL = strSQL & " AND ITCCMH.CMH_ADD_DT = "
        strSQL = strSQL & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'"
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "')"

        Dim strCMP_CD As String
        ' If no row is read, strCMP_CD stays Nothing and the & concatenation below treats it as an
        ' empty string.
        If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL) = True Then
            If ITZ99Z.p_ITZ09D.p_oleRdr.Read = True Then
                '会社コード取得 
                strCMP_CD = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "CMH_CMP_CD")
            End If
        End If
        ITZ99Z.p_ITZ09D.p_oleRdr.Close()

        ' Protocol and company code are joined and compared; for example, protocol ZTCP with code
        ' 0117 gives ZTCP0117. Three combinations are reported as no data and all others as a
        ' communication error.
        If paraProtocol & strCMP_CD = "HTTPS2011" Or _
            paraProtocol & strCMP_CD = "ZTCP0117" Or _
            paraProtocol & strCMP_CD = "JCA03" Then
            'ステップ名称;0021893: item[008]5月指摘NOT10287に対応
            rtnStr = "受信データがありません"
        Else
            rtnStr = "通信エラーです。"
        End If

        Return rtnStr

    End Function

End Class

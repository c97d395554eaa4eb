' Downloads a received data file through ITBP.ClsITB011 and splits its records into separate
' Shift_JIS files, choosing each record's destination from an identifier field. BiginDownload
' first loads the TJYFURIWAKE distribution settings (key position and length, record length or
' line delimiter, then IDENT/FILE/MDB rows per group) into the public arrays, then runs the
' receive, keeps the history number and received file path, reloads the "ITAP" configuration and
' calls DataLindSplit. BiginDownload_cnet skips the settings and splits 128-unit records, sending
' "A22" message groups to a second file that may then be copied to a configured path. Both split
' routines write the record count into ITCCMH before distributing records. strIdtLine,
' strFileCount and the three key/file/DB arrays are shared state between the settings loader and
' the splitter.
Imports ITYP.ClsITY15A

Public Class ClsITA015
    '----------------------------------------------------------------------------
    '機能：データのダウンロード
    '
    '戻り値：True  ダウンロード成功
    '       :False ダウンロード失敗
    '
    '機能説明：EOSから資料データをダウンロードを行う
    '
    '----------------------------------------------------------------------------
    '更新日:2011/06/16 USAGE項目判定
    '----------------------------------------------------------------------------

    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Both helpers are either created here by the parameterless constructor or taken from the
    ''' caller by the two-argument constructor, so several objects can share one ITZ99Z.
    ''' </summary>
    Private ITA099 As ClsITA099
    ''' <summary>
    ''' Turned into ReRunMode "R" when True and an empty string when False, in both download
    ''' routines.
    ''' </summary>
    Public p_blnSaiJyushin As Boolean       'True:再受信　False:通常受信

    ''' <summary>
    ''' Passed to ITB011 as the file to receive, and used by LP_GetConfigInfo as the configuration
    ''' table name.
    ''' </summary>
    Public strFileID As String = String.Empty 'ファイルＩＤ
    ''' <summary>
    ''' Set from ITB099.strFilePath only after a successful receive; both split routines read it and
    ''' derive every output file name from it.
    ''' </summary>
    Public strInFileName As String = String.Empty '読込みファイル
    ''' <summary>
    ''' Set only by DataLindSplit_Coopnet, to the path of the "_01" output file.
    ''' </summary>
    Public strOutfileName As String = String.Empty '出力ファイル
    ''' <summary>
    ''' Index i holds the identifier of distribution group i; DataLindSplit writes a record to
    ''' writer i when its key field equals this entry exactly.
    ''' </summary>
    Public strMlFileKey() As String '振分キー
    ''' <summary>
    ''' Parallel to strMlFileKey: same index, same group, filled from the group's FILE row.
    ''' </summary>
    Public strMlFileID() As String  '出力ファイルID
    ''' <summary>
    ''' Parallel to strMlFileKey, filled from the group's MDB row.
    ''' </summary>
    Public strMDB() As String       '出力DB名
    ''' <summary>
    ''' Holds the highest array index in use, not a count: the first group goes to index 0 and each
    ''' new group adds one, so three groups leave it at 2 with arrays of three elements.
    ''' </summary>
    Public strFileCount As Integer = 0 '出力ファイル数
    Public lngCMHNO As Long         'ファイル通信番号
    ''' <summary>
    ''' When "CSV", LP_GetConfigInfo stops requiring a record length per record and IDTLEN/BASELEN
    ''' for the file.
    ''' </summary>
    Public strFormat As String = String.Empty


    '振分XML定数
    Private intBaseLen As Integer   '基本項目長
    ''' <summary>
    ''' Filled by LP_GetConfigInfo from the FILE rows of the strFileID table.
    ''' </summary>
    Private intIdtPos As Integer    '振分キー開始位置
    Private intIdtLen As Integer    '振分キー長
    ''' <summary>
    ''' Empty means fixed-length records; otherwise the resolved control character that ends each
    ''' record. BiginDownload, LP_GetConfigInfo and DataLindSplit_Coopnet all overwrite it, and
    ''' DataLindSplit may change CRLF to CR.
    ''' </summary>
    Private strIdtLine As String = String.Empty   '区切り記号（改行）
    ''' <summary>
    ''' Set True by DataLindSplit_Coopnet when an A22 record is seen; nothing in this class sets it
    ''' back to False.
    ''' </summary>
    Private blnCnetPkDataFlg As Boolean = False

    ''' <summary>
    ''' Name of both the configuration passed to GetConfFile and the table read from p_dsModConf.
    ''' </summary>
    Private Const strFuriXmlID As String = "TJYFURIWAKE"
    ''' <summary>
    ''' Filled by DataLindSplit with one output path per key, in the same order as strMlFileKey.
    ''' </summary>
    Public strFuriOutFileName() As String

    Private objSReader As System.IO.StreamReader
    Private objSWriter As System.IO.StreamWriter
    ''' <summary>
    ''' Rebuilt on each LP_GetConfigInfo call, keyed by record ID; SortedList.Add throws if two
    ''' records end up with the same ID.
    ''' </summary>
    Private aryCol As System.Collections.SortedList

    ''' <summary>
    ''' One record type's settings, gathered from RECORD rows that share the same KEY2.
    ''' </summary>
    Private Structure strRec    'レコード情報を格納する構造体
        Dim wk_RecID As String
        Dim wk_Ident As String
        Dim wk_Usage As String
        Dim wk_MultiRec As String
        Dim wk_MixedRec As String
        Dim wk_RecLen As Integer
    End Structure

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The parameterless form creates its own helper instances.
        MyBase.New()
        ITZ99Z = New ITZP.ClsITZ99Z
        ITA099 = New ClsITA099

    End Sub

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        ' Stores the caller's instances rather than creating new ones.
        MyBase.New()
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
    End Sub


    ''' <summary>
    ''' データのダウンロード
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BiginDownload() As Boolean
        ' Each step returns False at its first failure, after showing a message where one is
        ' shown: load settings, read FILE rows, read RECODE groups, receive, reload ITAP settings,
        ' split.
        Dim LP_ObjITB011 As ITBP.ClsITB011
        ' Used first for the FILE rows and then for the RECODE rows sorted by KEY2.
        Dim LP_Rule() As System.Data.DataRow
        ' intRdpos and intRdlen locate the key field inside a record, and intRdBuf is the fixed
        ' record length; all three come from FILE rows and go to DataLindSplit.
        Dim intRdpos As Integer                         'レコード位置
        Dim intRdlen As Integer                         'レコード長
        Dim intRdBuf As Integer                         'レコード長
        ' Counts IDENT, FILE and MDB rows seen in the current group.
        Dim intKeyCount As Integer = 0
        Dim strKeyWord As String
        Dim i As Integer

        '設定情報読込
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", strFuriXmlID) = False Then
            '設定ファイル不備
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "振分設定ファイル不備_ファイル読込失敗", "ClsITA015")
            Return False
        End If

        'XMLファイルからFILE項目（振分キー位置・長さ、レコード長、区切り記号）を取り込む
        '-----------------------------------
        LP_Rule = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFuriXmlID).Select(" KEY1 = 'FILE' ")

        '2行で許容とする
        If LP_Rule.GetUpperBound(0) <= 0 Then
            '設定ファイル不備
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "振分設定ファイルの個数が足りません", "ClsITA015")
            ' GetUpperBound is -1 for no rows and 0 for one row, so at least two FILE rows are
            ' required.
            Return False
        End If

        '先頭項目がFile
        For i = LP_Rule.GetLowerBound(0) To LP_Rule.GetUpperBound(0)
            ' Unknown KEY2 values are ignored, and a later row with the same KEY2 overwrites an
            ' earlier one; a VALUE that cannot convert to Integer throws.
            Select Case LP_Rule(i)("KEY2")
                Case "IDTPOS"
                    intRdpos = CType(LP_Rule(i)("VALUE"), Integer)
                Case "IDTLEN"
                    intRdlen = CType(LP_Rule(i)("VALUE"), Integer)
                Case "RECLEN"
                    intRdBuf = CType(LP_Rule(i)("VALUE"), Integer)
                Case "IDTLINE"
                    strIdtLine = CType(LP_Rule(i)("VALUE"), String)
                    ' The four names become control characters; any other text is kept as a
                    ' literal delimiter string.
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
            End Select
        Next

        LP_Rule = Nothing

        ' At least one of a delimiter or a positive record length is needed; with no IDTLINE row
        ' and RECLEN 0 the settings are rejected.
        If strIdtLine = String.Empty And intRdBuf <= 0 Then
            '設定ファイル不備
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "振分設定ファイルのレコード長が正しくありません", "ClsITA015")
            Return False
        End If

        '個数だけ配列を作成
        '先頭項目がRecode 
        ReDim strMlFileKey(strFileCount)
        ' Arrays are sized to strFileCount + 1 elements and grown below as groups are found.
        ReDim strMlFileID(strFileCount)
        ReDim strMDB(strFileCount)

        ' Sorting by KEY2 puts all rows of one group next to each other, which the loop relies on
        ' to detect a new group by a change of KEY2.
        LP_Rule = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFuriXmlID).Select(" KEY1 = 'RECODE' ", "KEY2")

        If LP_Rule.GetUpperBound(0) <= 0 Then
            '設定ファイル不備
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "振分設定ファイルの個数が足りません", "ClsITA015")
            Return False
        End If
        'フィールド数データを設定する
        strKeyWord = LP_Rule(0)("KEY2")

        ' Rows with the current KEY2 fill the current index; on a change the previous group must
        ' have counted three rows, then the index moves up and the arrays grow. Example: rows
        ' (01,IDENT,A), (01,FILE,F1), (01,MDB,M1), (02,IDENT,B) give index 0 for A, then a count
        ' of 3 passes and B lands at index 1.
        For i = LP_Rule.GetLowerBound(0) To LP_Rule.GetUpperBound(0)
            If strKeyWord = LP_Rule(i)("KEY2") Then
                Select Case LP_Rule(i)("KEY3")
                    Case "IDENT"
                        intKeyCount += 1
                        Me.strMlFileKey(Me.strFileCount) = LP_Rule(i)("VALUE")
                    Case "FILE"
                        intKeyCount += 1
                        Me.strMlFileID(Me.strFileCount) = LP_Rule(i)("VALUE")
                    Case "MDB"
                        intKeyCount += 1
                        Me.strMDB(Me.strFileCount) = LP_Rule(i)("VALUE")
                End Select
            Else
                If intKeyCount <> 3 Then
                    '設定ファイル不備
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "振分設定ファイルの個数が足りません", "ClsITA015")
                    Return False
                End If

                strKeyWord = LP_Rule(i)("KEY2")
                Me.strFileCount += 1
                ReDim Preserve Me.strMlFileKey(Me.strFileCount)
                ReDim Preserve Me.strMlFileID(Me.strFileCount)
                ReDim Preserve Me.strMDB(Me.strFileCount)
                intKeyCount = 0
                Select Case LP_Rule(i)("KEY3")
                    Case "IDENT"
                        intKeyCount += 1
                        Me.strMlFileKey(Me.strFileCount) = LP_Rule(i)("VALUE")
                    Case "FILE"
                        intKeyCount += 1
                        Me.strMlFileID(Me.strFileCount) = LP_Rule(i)("VALUE")
                    Case "MDB"
                        intKeyCount += 1
                        Me.strMDB(Me.strFileCount) = LP_Rule(i)("VALUE")
                End Select
            End If
        Next

        ' Zero here means only index 0 was filled, so at least two groups are required.
        If Me.strFileCount <= 0 Then '振り分け情報がない場合
            '設定ファイル不備
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "振分設定ファイルのファイル毎情報が正しくありません", "ClsITA015")
            Return False
        End If

        LP_Rule = Nothing

        'EOSからダウンロード
        LP_ObjITB011 = New ITBP.ClsITB011(ITZ99Z)
        ' The receive takes the file ID, the "RCV" mode and the rerun flag.
        LP_ObjITB011.ITB099.strFileID = strFileID
        LP_ObjITB011.ITB099.strProcMode = "RCV"
        LP_ObjITB011.ITB099.strReRunMode = IIf(p_blnSaiJyushin = True, "R", "")
        ' On failure the message comes from LPstrErr_Msg, which uses the protocol and the latest
        ' history completion code.
        If LP_ObjITB011.ControlProc() = False Then
            'ITBP.ClsITB011で通信エラーの場合
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, LPstrErr_Msg(LP_ObjITB011.ITB099.strProtocol), "CLSITB011")
            LP_ObjITB011 = Nothing
            '終了処理を行う
            ITZ99Z.p_ITZ09E.GetConfFile("ITAP")
            ' The ITAP configuration is reloaded before leaving; the result of that reload is not
            ' checked.
            Return False
        End If

        ' The history number and received file path are valid only after ControlProc succeeds.
        lngCMHNO = LP_ObjITB011.ITB099.lngCMHNO

        Me.strInFileName = LP_ObjITB011.ITB099.strFilePath

        LP_ObjITB011 = Nothing

        '設定情報読込
        If ITZ99Z.p_ITZ09E.GetConfFile("ITAP") = False Then
            '終了処理を行う
            Return False
        End If

        '振り分け処理
        If DataLindSplit(intRdpos, intRdlen, intRdBuf) = False Then
            ' Key position, key length and record length all come from the FILE rows read above.
            Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' Opens the received file and one writer per key, reads the whole file into records, writes
    ''' the record count to the history, then copies each record to every writer whose key matches.
    ''' </summary>
    Private Function DataLindSplit(ByVal intRdpos As Integer, ByVal intRdlen As Integer, ByVal intRdBuf As Integer) As Boolean
        Dim LP_objSR As System.IO.StreamReader
        Dim LP_objSW() As System.IO.StreamWriter
        Dim LP_arySource() As String
        Dim LP_WKFilepath As String
        Dim i As Integer
        Dim j As Integer
        Dim LP_Rec As String
        Dim blnOutRec As Boolean = False

        'ダウンロードした元データファイルを識別子毎に分割する
        Dim LP_intFuriOutFileNameCnt As Integer = 0

        ' The list of output paths is reset to a single empty slot before being filled again.
        ReDim strFuriOutFileName(LP_intFuriOutFileNameCnt)

        Try
            ' Input and outputs both use Shift_JIS; positions and lengths are counted as ITZ09A's
            ' LenB and MidB count them.
            LP_objSR = New System.IO.StreamReader(Me.strInFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
            ' One slot more than there are keys; the extra slot stays Nothing, which
            ' LP_CloseStreams skips.
            ReDim LP_objSW(Me.strMlFileKey.Length)
            For i = 0 To Me.strMlFileKey.Length - 1
                ' Right takes the last character of the full path. Example: input "C:\r\data.rc1"
                ' with key "A" gives "C:\r\data.dt1_A".
                LP_WKFilepath = System.IO.Path.ChangeExtension(Me.strInFileName, "dt" & Right(Me.strInFileName, 1) & "_" & Me.strMlFileKey(i))

                '分割されたファイル名をストアする
                ReDim Preserve strFuriOutFileName(LP_intFuriOutFileNameCnt)
                strFuriOutFileName(LP_intFuriOutFileNameCnt) = LP_WKFilepath
                LP_intFuriOutFileNameCnt = LP_intFuriOutFileNameCnt + 1

                ' False overwrites any existing file of that name.
                LP_objSW(i) = New System.IO.StreamWriter(LP_WKFilepath, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Next
        Catch ex As Exception
            ' Closes whatever opened before the error, shows and logs the message, and returns
            ' False; files already created are left in place.
            LP_CloseStreams(LP_objSR, LP_objSW)
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, ex.Message, "CLSITA015")
            ITZ99Z.WriteLog("CLSITA015", "SplitData", ex.Message)
            Return False
        End Try
        ' The whole file is held in memory before splitting.
        LP_Rec = LP_objSR.ReadToEnd
        ReDim LP_arySource(0)

        ' With no delimiter, chunk j starts at j * intRdBuf + 1; for a length of 300 and intRdBuf
        ' 128 there are three chunks, starting at 1, 129 and 257.
        If strIdtLine = String.Empty Then
            'レコード Split
            j = 0
            While j * intRdBuf < ITZ99Z.p_ITZ09A.LenB(LP_Rec)
                ReDim Preserve LP_arySource(j)
                LP_arySource(j) = ITZ99Z.p_ITZ09A.MidB(LP_Rec, j * intRdBuf + 1, intRdBuf)
                j += 1
            End While
        Else
            ' Reducing CRLF to CR leaves a single separator character; the field strIdtLine also
            ' stays CR afterwards.
            If strIdtLine = vbCrLf Then
                LP_Rec = LP_Rec.Replace(vbCrLf, vbCr)
                strIdtLine = vbCr
            End If
            LP_arySource = LP_Rec.Split(strIdtLine)
        End If
        LP_objSR.Close()

        Dim intLineCnt As Integer = LP_arySource.Length
        ' A separator at the very end leaves an empty last piece, which is not counted: "a" CR "b"
        ' CR gives three pieces and a count of 2.
        If LP_arySource(intLineCnt - 1) = String.Empty Then intLineCnt = intLineCnt - 1

        '通信履歴に正常終了を更新
        If Me.LPblnUpdCMH(intLineCnt) = False Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "通信履歴の更新に失敗しました。", "")
        End If

        If LP_arySource.Length = 0 Then
            '内部処理を続ける
            objSWriter.Close()
            Return True
        End If

        LP_Rec = Nothing
        blnOutRec = False

        For i = 0 To LP_arySource.Length - 1
            LP_Rec = LP_arySource(i)

            ' The key is compared untrimmed, so a field of "A " does not match a configured key
            ' "A".
            Dim LP_WKKEY As String = ITZ99Z.p_ITZ09A.MidB(LP_Rec, intRdpos, intRdlen)
            ' Records with a blank key, including the empty trailing piece, are skipped without
            ' error.
            If LP_WKKEY.Trim <> "" Then
                'レコードを配列に格納
                For j = 0 To Me.strMlFileKey.Length - 1
                    '識別子が一致する
                    If Me.strMlFileKey(j) = LP_WKKEY Then
                        '宛先にデータを書き込む
                        'レコード長(intRdBuf)で切り出して書き込む
                        LP_objSW(j).WriteLine(ITZ99Z.p_ITZ09A.MidB(LP_Rec, 1, intRdBuf))
                        blnOutRec = True
                    End If
                Next j
            Else
                'エラーレコード
                If LP_WKKEY.Trim = "" Then
                    '空レコードは読み飛ばす
                Else
                    Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "振分キー項目が正しくないデータが存在します", "ClsITA015")
                    Return False
                End If
            End If
            If blnOutRec Then
                blnOutRec = False
            End If
        Next i

        '後続処理
        '----------
        LP_objSR.Close()

        '終端レコード
        '----------
        '終端で全ファイルをクローズ
        For j = 0 To Me.strMlFileKey.Length - 1
            ' Only the writers that belong to a key are flushed and closed; the extra slot was
            ' never opened.
            LP_objSW(j).Flush()
            LP_objSW(j).Close()
        Next
        LP_objSR = Nothing
        LP_objSR = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Accepts a Nothing reader, a Nothing array or Nothing entries, so it can run after a partial
    ''' open inside a Catch.
    ''' </summary>
    Private Sub LP_CloseStreams(ByVal paraSR As System.IO.StreamReader, ByVal paraSW() As System.IO.StreamWriter)
        If paraSR IsNot Nothing Then paraSR.Close()
        If paraSW Is Nothing Then Return
        For Each LP_SW As System.IO.StreamWriter In paraSW
            If LP_SW IsNot Nothing Then LP_SW.Close()
        Next
    End Sub

    ''' <summary>
    ''' レコード情報の読込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LP_GetConfigInfo() As Object
        ' Returns a Boolean inside an Object: True only when every record and the file-level
        ' values pass the checks below.
        Dim i As Integer = 0
        Dim LP_XmlPath As String = String.Empty
        Dim LP_RecKey As String = String.Empty

        aryCol = Nothing
        aryCol = New System.Collections.SortedList

        LP_XmlPath = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
        LP_XmlPath = ITZ99Z.Combine(LP_XmlPath, strFileID & ".xml")

        '設定情報読込
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", strFileID) = False Then
            '設定ファイル不備
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsITA015")
            Return False
        End If

        ' All rows are taken, sorted by KEY2, so FILE and RECORD rows are visited in KEY2 order.
        Dim LP_Rows() As System.Data.DataRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFileID).Select("", "KEY2 ASC")
        ' At least two rows are required.
        If LP_Rows.GetUpperBound(0) <= 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "入力レイアウトが未設定です", "ClsITA015")
            Return False
        End If

        LP_RecKey = String.Empty
        Dim LP_RecInfo As strRec = Nothing
        LP_RecInfo = New strRec

        ' FILE rows set the file-level fields; RECORD rows are gathered into one strRec per KEY2.
        For i = LP_Rows.GetLowerBound(0) To LP_Rows.GetUpperBound(0)
            If LP_Rows(i)("KEY1") = "FILE" Then
                Select Case LP_Rows(i)("KEY2")
                    Case "BASELEN"
                        intBaseLen = CInt(LP_Rows(i)("VALUE"))
                    Case "IDTPOS"
                        intIdtPos = CInt(LP_Rows(i)("VALUE"))
                    Case "IDTLEN"
                        intIdtLen = CInt(LP_Rows(i)("VALUE"))
                    Case "IDTLINE"
                        strIdtLine = CStr(LP_Rows(i)("VALUE"))
                End Select
                ' The translation runs after every FILE row; already translated characters match
                ' none of the names, so repeating it changes nothing.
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
            ElseIf LP_Rows(i)("KEY1") = "RECORD" Then
                ' Any RECORD row without KEY3 rejects the whole layout.
                If IsDBNull(LP_Rows(i)("KEY3")) Then
                    Return False
                End If
                If LP_RecKey = String.Empty Then
                    LP_RecKey = LP_Rows(i)("KEY2")
                End If
                'レコードが切り替わった場合
                If LP_Rows(i)("KEY2") <> LP_RecKey Then
                    LP_RecKey = LP_Rows(i)("KEY2")
                    If LP_RecInfo.wk_Usage = String.Empty Then
                        Return False
                    End If
                    If LP_RecInfo.wk_Usage <> "NO" And LP_RecInfo.wk_Ident = String.Empty Then
                        Return False
                    End If
                    If LP_RecInfo.wk_Usage <> "NO" And strFormat <> "CSV" And LP_RecInfo.wk_RecLen = 0 Then
                        Return False
                    End If
                    ' The key is the record ID, which defaults to KEY2 but is replaced by a RECID
                    ' row.
                    aryCol.Add(LP_RecInfo.wk_RecID, LP_RecInfo)
                    LP_RecInfo = Nothing
                    LP_RecInfo = New strRec
                End If
                If LP_RecInfo.wk_RecID = String.Empty Then
                    LP_RecInfo.wk_RecID = LP_Rows(i)("KEY2")
                End If
                Select Case LP_Rows(i)("KEY3")
                    Case "IDENT"
                        LP_RecInfo.wk_Ident = LP_Rows(i)("VALUE")
                    Case "USAGE"
                        LP_RecInfo.wk_Usage = LP_Rows(i)("VALUE")
                    Case "MIXEDREC"
                        LP_RecInfo.wk_MixedRec = LP_Rows(i)("VALUE")
                    Case "RECLEN"
                        LP_RecInfo.wk_RecLen = CInt(LP_Rows(i)("VALUE"))
                    Case "MULTIREC"
                        ' MULTIREC and RECID keep their previous value when VALUE is DBNull.
                        If Not IsDBNull(LP_Rows(i)("VALUE")) Then
                            LP_RecInfo.wk_MultiRec = LP_Rows(i)("VALUE")
                        End If
                    Case "RECID"
                        If Not IsDBNull(LP_Rows(i)("VALUE")) Then
                            LP_RecInfo.wk_RecID = LP_Rows(i)("VALUE")
                        End If
                End Select
            End If
        Next

        '最終レコードの判定
        If LP_RecInfo.wk_Usage = String.Empty Then
            Return False
        End If
        If LP_RecInfo.wk_Usage <> "NO" And LP_RecInfo.wk_Ident = String.Empty Then
            Return False
        End If
        If LP_RecInfo.wk_Usage <> "NO" And strFormat <> "CSV" And LP_RecInfo.wk_RecLen = 0 Then
            Return False
        End If
        ' The final record has no following KEY2 change, so it is checked by the same three rules
        ' just above before being added.
        aryCol.Add(LP_RecInfo.wk_RecID, LP_RecInfo)
        LP_RecInfo = Nothing

        ' Non-CSV layouts also need nonzero IDTLEN and BASELEN; IDTPOS is needed in every format.
        If strFormat <> "CSV" Then
            If intIdtLen = 0 Then
                Return False
            End If
            If intBaseLen = 0 Then
                Return False
            End If
        End If
        If intIdtPos = 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' 通信履歴の受信件数更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPblnUpdCMH(ByVal intCnt As Integer) As Boolean
        ' Single quotes are doubled so the codes stay inside their SQL string literals.
        Dim LP_ChainCD As String = Replace(ITZ99Z.p_strChainCD, "'", "''")
        Dim LP_VenderCD As String = Replace(ITZ99Z.p_strVenderCD, "'", "''")
        ' Sets CMH_SR_CNT on rows with CMH_SR_KBN '1' at the latest CMH_ADD_DT of this chain and
        ' vendor; the subquery ignores CMH_SR_KBN, so if the latest row has another value no row
        ' matches.
        Dim strSQL As String = "UPDATE ITCCMH SET "
        strSQL = strSQL & " ITCCMH.CMH_SR_CNT = " & intCnt & vbCrLf
        strSQL = strSQL & " WHERE ITCCMH.CMH_SYA_CD = '" & LP_ChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LP_VenderCD & "'" & vbCrLf
        strSQL &= " AND ITCCMH.CMH_SR_KBN = '1'" & vbCrLf
        strSQL &= " AND ITCCMH.CMH_ADD_DT = "
        strSQL = strSQL & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & LP_ChainCD & "'"
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LP_VenderCD & "')"

        ' The result is whatever ITZ09D.Execute reports.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' 通信エラーメッセージの取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPstrErr_Msg(ByVal paraProtocol As String) As String
        ' Selects the completion code of the same latest history row that LPblnUpdCMH updates.
        Dim LP_ChainCD As String = Replace(ITZ99Z.p_strChainCD, "'", "''")
        Dim LP_VenderCD As String = Replace(ITZ99Z.p_strVenderCD, "'", "''")
        Dim strSQL As String = "SELECT ITCCMH.CMH_CMP_CD FROM ITCCMH "
        strSQL = strSQL & " WHERE ITCCMH.CMH_SYA_CD = '" & LP_ChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LP_VenderCD & "'" & vbCrLf
        strSQL &= " AND ITCCMH.CMH_SR_KBN = '1'" & vbCrLf
        strSQL &= " AND ITCCMH.CMH_ADD_DT = "
        strSQL = strSQL & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & LP_ChainCD & "'"
        strSQL = strSQL & " AND ITCCMH.CMH_TRI_CD = '" & LP_VenderCD & "')"

        Dim LP_CmpCD As String = Nothing
        ' If the query fails or finds no row, LP_CmpCD stays Nothing and the key below is the
        ' protocol alone.
        If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL) AndAlso ITZ99Z.p_ITZ09D.p_oleRdr.Read() Then
            LP_CmpCD = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "CMH_CMP_CD")
        End If
        ITZ99Z.p_ITZ09D.p_oleRdr.Close()

        ' Protocol and code are joined with no separator, and only the combined text is compared
        ' with the three listed values.
        Dim LP_ErrKey As String = paraProtocol & LP_CmpCD
        If LP_ErrKey = "HTTPS2011" OrElse LP_ErrKey = "ZTCP0117" OrElse LP_ErrKey = "JCA03" Then
            Return "受信データがありません"
        Else
            Return "通信エラーです。"
        End If
    End Function

#Region " Coopnet専用 ／ダウンロード処理 "
    ''' <summary>
    ''' データのダウンロード
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BiginDownload_cnet() As Boolean
        ' Follows the same receive steps as BiginDownload but reads no distribution settings, so
        ' the split uses fixed values.
        Dim LP_ObjITB011 As ITBP.ClsITB011

        'EOSからダウンロード
        LP_ObjITB011 = New ITBP.ClsITB011(ITZ99Z)

        LP_ObjITB011.ITB099.strFileID = strFileID
        LP_ObjITB011.ITB099.strProcMode = "RCV"
        LP_ObjITB011.ITB099.strReRunMode = IIf(p_blnSaiJyushin = True, "R", "")

        If LP_ObjITB011.ControlProc() = False Then
            'ITBP.ClsITB011で通信エラーの場合
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, LPstrErr_Msg(LP_ObjITB011.ITB099.strProtocol), "CLSITB011")
            LP_ObjITB011 = Nothing

            '終了処理を行う
            ITZ99Z.p_ITZ09E.GetConfFile("ITAP")
            Return False

        End If

        lngCMHNO = LP_ObjITB011.ITB099.lngCMHNO

        Me.strInFileName = LP_ObjITB011.ITB099.strFilePath

        LP_ObjITB011 = Nothing

        '設定情報読込
        If ITZ99Z.p_ITZ09E.GetConfFile("ITAP") = False Then
            '終了処理を行う
            Return False
        End If

        ' Key at position 1 with length 3, in records of 128.
        If DataLindSplit_Coopnet(1, 3, 128) = False Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' データの格納
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DataLindSplit_Coopnet(ByVal intRdpos As Integer, ByVal intRdlen As Integer, ByVal intRdBuf As Integer) As Boolean
        ' Writes records to two files: "_01" for other messages and "_99" for A22 messages, then
        ' may copy "_99" to the PKGDATA path.
        Dim LP_objSR As System.IO.StreamReader
        Dim LP_objSW() As System.IO.StreamWriter
        Dim LP_arySource() As String
        Dim LP_Source2 As String
        Dim LP_WKFilepath As String
        Dim LP_WKFilepath2 As String
        Dim LP_TARGET_DTO As String = "A22"

        Dim i As Integer
        Dim j As Integer
        Dim LP_Rec As String


        '（Coopnet仕様）
        '「振りわけキー」は処理対象レコードのRecordIDフィールド（COOPNET仕様では「メッセージタイプ」）
        'とする（処理対象レコードのRecordIDは「A22」）。
        '「dt16_01」と「dt16_99」に分割した中で、「dt16_99」にはRecordIDが「A22」のメッセージを
        '出力する。その他のメッセージは「dt16_01」に出力する。

        Try
            LP_objSR = New System.IO.StreamReader(Me.strInFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
            ' Three slots are made; only the first two are opened and used.
            ReDim LP_objSW(2)

            '「A22」以外のメッセージを出力するTempファイル
            LP_WKFilepath = System.IO.Path.ChangeExtension(Me.strInFileName, "dt" & Right(Me.strInFileName, 1) & "_" & "01")
            ' Example: input "C:\r\data.rc1" gives "C:\r\data.dt1_01".
            LP_objSW(0) = New System.IO.StreamWriter(LP_WKFilepath, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            strOutfileName = LP_WKFilepath

            '「A22」のメッセージを出力するTempファイル
            LP_WKFilepath2 = System.IO.Path.ChangeExtension(Me.strInFileName, "dt" & Right(Me.strInFileName, 1) & "_" & "99")
            LP_objSW(1) = New System.IO.StreamWriter(LP_WKFilepath2, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            ' Kept so the "_99" file can be copied after the writers are closed.
            LP_Source2 = LP_WKFilepath2

        Catch ex As Exception
            LP_CloseStreams(LP_objSR, LP_objSW)
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, ex.Message, "CLSITA015")
            ITZ99Z.WriteLog("CLSITA015", "SplitData", ex.Message)
            Return False
        End Try
        LP_Rec = LP_objSR.ReadToEnd

        ' Clearing the field forces fixed-length slicing, and the field stays empty after this
        ' routine.
        strIdtLine = String.Empty   'Coopnetでは区切り文字は設定しない

        ReDim LP_arySource(0)

        If strIdtLine = String.Empty Then
            'レコード Split
            j = 0
            While j * intRdBuf < ITZ99Z.p_ITZ09A.LenB(LP_Rec)
                ReDim Preserve LP_arySource(j)
                LP_arySource(j) = ITZ99Z.p_ITZ09A.MidB(LP_Rec, j * intRdBuf + 1, intRdBuf)
                j += 1
            End While
        Else
            If strIdtLine = vbCrLf Then
                LP_Rec = LP_Rec.Replace(vbCrLf, vbCr)
                strIdtLine = vbCr
            End If
            LP_arySource = LP_Rec.Split(strIdtLine)
        End If

        LP_objSR.Close()

        Dim intLineCnt As Integer = LP_arySource.Length

        If LP_arySource(intLineCnt - 1) = String.Empty Then intLineCnt = intLineCnt - 1

        '通信履歴に正常終了を更新
        If Me.LPblnUpdCMH(intLineCnt) = False Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "通信履歴の更新に失敗しました。", "")
        End If

        If LP_arySource.Length = 0 Then
            '内部処理を続ける
            objSWriter.Close()
            Return True
        End If

        LP_Rec = Nothing
        ' The destination changes only on records starting with "A" and carries over to the
        ' following records; records before the first "A" go to "_01". Example: A22…, B…, C…, A10…
        ' sends the first three to "_99" and the last to "_01".
        Dim intFileNo As Integer = 0

        For i = 0 To LP_arySource.Length - 1
            LP_Rec = LP_arySource(i)

            '先頭が「A」のレコードで出力先を判定
            If ITZ99Z.p_ITZ09A.MidB(LP_Rec, 1, 1) = "A" Then
                'DtoがA22かどうか？
                If ITZ99Z.p_ITZ09A.MidB(LP_Rec, intRdpos, intRdlen) = LP_TARGET_DTO Then
                    intFileNo = 1
                    blnCnetPkDataFlg = True
                Else
                    intFileNo = 0
                End If
            End If

            ' Each record is cut to intRdBuf before writing.
            LP_objSW(intFileNo).WriteLine(ITZ99Z.p_ITZ09A.MidB(LP_Rec, 1, intRdBuf))
        Next

        '後続処理
        '----------
        LP_objSR.Close()

        '終端レコード
        '----------
        '終端で全ファイルをクローズ
        LP_objSW(0).Flush()
        ' Both writers are flushed and closed before any copy, so the "_99" file is complete on
        ' disk.
        LP_objSW(0).Close()
        LP_objSW(1).Flush()
        LP_objSW(1).Close()
        LP_objSR = Nothing
        LP_objSR = Nothing


        '　ＲＥＣＥＩＶＥ後の処理でRECV_PKGDATAで設定されたファイルパスに
        '　上書きコピーするため
        Dim LP_Rows() As System.Data.DataRow
        Dim LP_RcvPkgDataPath As String             '受信データディレクトリ

        '受信後処理が発生した場合のファイルコピー先ディレクトリ取得
        If blnCnetPkDataFlg = True Then
            ' The target path is the VALUE of the first PKGDATA row in the first system
            ' configuration table; without one the routine returns False after the split has
            ' already been written.
            If ITZ99Z.p_ITZ09E.GetConfInfo("PKGDATA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), LP_Rows) = True Then
                LP_RcvPkgDataPath = LP_Rows(0).Item("VALUE")
            Else
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(91, "受信データの格納先が設定されていません", "ClsITA015")
                Return False
            End If

            '元ファイルの退避
            If System.IO.File.Exists(LP_RcvPkgDataPath) = True Then
                ' An existing target is first copied to the same path plus ".BK", replacing any
                ' older backup.
                System.IO.File.Copy(LP_RcvPkgDataPath, LP_RcvPkgDataPath & ".BK", True)
            End If

            ' The "_99" file overwrites the target.
            System.IO.File.Copy(LP_Source2, LP_RcvPkgDataPath, True)
        End If

        Return True
    End Function
#End Region

End Class

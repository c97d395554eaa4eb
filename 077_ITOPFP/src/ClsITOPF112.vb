' ClsITOPF112: 支払データ (TSHFMT) のダウンロード・分割。010 ClsITOPCP012 (005 ClsITOPEP012) と同じ面、業務設定は 111 の ITOPF11。
Imports ITZP
Imports ITYP

''' <summary>
''' Receives a data file through ClsITB011 and cuts it into records. Records whose configured usage
''' is YES go to a .dtN output file, and the others can be copied to a second file. The received
''' record count is written back to ITCCMH.
''' </summary>
Public Class ClsITOPF112

#Region "メンバ変数定義"
    ''' <summary>
    ''' Both constructors set this shared helper, and every message, log, configuration and database
    ''' call below goes through it.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITOPF198 As ClsITOPF198
    Public p_blnSaiJyushin As Boolean       '再受信判定

    ''' <summary>
    ''' Names the receive job and also the configuration table that LP_GetConfigInfo loads, so it
    ''' must be set before BiginDownload or SplitData.
    ''' </summary>
    Public strFileID As String = String.Empty
    ''' <summary>
    ''' BiginDownload fills this from the receive result; SplitData shows an error and stops if it
    ''' is still empty, so direct callers of SplitData must set it themselves.
    ''' </summary>
    Public strInFileName As String = String.Empty       '入力ファイル名
    Public strOutfileName As String = String.Empty      '出力ファイル名
    Public lngCMHNO As Long
    ''' <summary>
    ''' Only the exact value "CSV" selects comma-separated handling; any other value, including
    ''' empty, means fixed-length records cut by position.
    ''' </summary>
    Public strFormat As String = String.Empty   'ファイル形式（CSV or survey）

    '電文解体情報処理用
    Private intBaseLen As Integer                           '基本電文長
    ''' <summary>
    ''' Set from FILE rows in LP_GetConfigInfo. For CSV it is a 1-based field number, and for
    ''' fixed-length data it is the start position passed to MidB.
    ''' </summary>
    Private intIdtPos As Integer                            '識別子開始位置
    Private intIdtLen As Integer                            '識別子長
    ''' <summary>
    ''' Empty means the input has no separators and is cut every intBaseLen; otherwise it holds the
    ''' separator after the CRLF/CR/LF/TAB names are converted.
    ''' </summary>
    Private strIdtLine As String = String.Empty             '改行コード

    Private objSReader As System.IO.StreamReader            '(R)
    Private objSWriter As System.IO.StreamWriter            '(W)

    Private Const c_Jushin As String = "RCV"                '受信モード

    Private aryCol As SortedList                            '設定ファイル情報

    ''' <summary>
    ''' One RECORD group from the configuration, kept in aryCol under wk_RecID. SplitData uses
    ''' wk_Ident to recognise a record, wk_RecLen to cut it and wk_Usage = "YES" to send it to the
    ''' main output.
    ''' </summary>
    Private Structure strRec
        '行情報
        Public wk_RecID As String
        Public wk_Ident As String                           '識別子
        Public wk_Usage As String
        Public wk_MultiRec As String
        Public wk_MixedRec As String
        Public wk_RecLen As Integer          '行長
    End Structure

#End Region

#Region "メソッド定義"
    Public Sub New()
        '初期処理
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ' Used for callers that have no helper objects to share.
        ITOPF198 = New ClsITOPF198
    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITOPF198 As ClsITOPF198)
        ITZ99Z = paraITZ99Z
        ITOPF198 = paraITOPF198
    End Sub

    '-----------------------------------
    ' 概要) 基幹処理メソッド
    '-----------------------------------
    Public Function BiginDownload() As Boolean

        'TCPフリー受信クラスの呼び出し(受信データの取得)
        Dim objITB011 As New ITBP.ClsITB011(ITZ99Z)
        objITB011.ITB099.strFileID = strFileID
        objITB011.ITB099.strProcMode = c_Jushin
        ' A re-receive is flagged to the receiver as rerun mode "R"; otherwise the mode is empty.
        objITB011.ITB099.strReRunMode = IIf(p_blnSaiJyushin, "R", "")

        If objITB011.ControlProc = False Then
            '受信エラーの時
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, LPstrErr_Msg(objITB011.ITB099.strProtocol), "CLSITB011")
            Return False
        Else
            'ITCCMH固有情報を取得
            lngCMHNO = objITB011.ITB099.lngCMHNO
            ' SplitData reads from this path, so it must be stored before the split step runs.
            strInFileName = objITB011.ITB099.strFilePath
            objITB011 = Nothing
        End If

        '設定ファイルからの情報を取得する
        If ITZ99Z.p_ITZ09E.GetConfFile("ITOPF11") = False Then
            Return False
        End If

        '受信データ分割処理を行う
        If SplitData() = False Then
            Return False
        End If

        Return True
    End Function

    '-----------------------------------
    ' 概要) 受信データ分割処理を行う
    '-----------------------------------
    Public Function SplitData(Optional ByVal blnGaibu As Boolean = False) As Boolean
        Dim i As Integer = 0
        Dim intCnt As Integer = 0
        Dim strWork As String = String.Empty
        Dim intRecLen As Integer = 0
        Dim strIdt As String
        Dim objSWriter_Rep As System.IO.StreamWriter
        Dim lngLenCmp As Integer
        Dim blnMode As Boolean = False
        ' Shortest RECLEN among records with usage YES. It is used as the step length after a
        ' record that is not selected.
        Dim p_intRecLen As Integer                          '有効レコードの最小行長

        '処理モードが2重配信だった場合の対応
        Dim strRec As ClsITOPF112.strRec
        Dim strSysConfPath() As DataRow
        Dim intRecCnt As Integer

        Dim strPath1DataPath As String = String.Empty       '処理モードが2重配信の際の2重配信用データパス
        Dim strDoubleIdent As Object                        '出力ファイルの拡張子が入る

        ' A RECPATH entry in the system configuration turns on the second output, which receives
        ' records that are unmatched or not marked YES.
        If ITZ99Z.p_ITZ09E.GetConfInfo("RECPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), strSysConfPath) = True Then
            strPath1DataPath = strSysConfPath(0)("VALUE")
        End If

        '設定ファイルより、設定情報を取得
        If Not LP_GetConfigInfo() Then
            '設定情報取得エラーの時
            Return False
        End If

        If strInFileName = String.Empty Then
            '入力ファイル名が設定されていない時
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "文字コード変換済ファイルパス取得エラー", "ClsITOPF112")
            Return False
        End If

        ' "&" binds looser than "+", so the last character of the input name plus one becomes the
        ' new extension. For example, "x.dt1" gives "x.dt2", and a non-digit last character gives
        ' Val 0 and so "dt1".
        strDoubleIdent = "dt" & Microsoft.VisualBasic.Val(Microsoft.VisualBasic.Right(strInFileName, 1)) + 1
        strOutfileName = System.IO.Path.ChangeExtension(strInFileName, strDoubleIdent)

        Try
            '入力ファイルOPEN文字コードを「Shift_JIS」にする 
            objSReader = New System.IO.StreamReader(strInFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))

            '出力ファイルOPEN
            objSWriter = New System.IO.StreamWriter(strOutfileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))

            ' objSWriter_Rep is opened only here, and every later use is guarded by the same
            ' non-empty RECPATH test.
            If Not strPath1DataPath = String.Empty Then
                '処理モードが2重配信のとき
                objSWriter_Rep = New System.IO.StreamWriter(strPath1DataPath, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            End If
        Catch ex As Exception
            'ファイルオープンエラーの時
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, ex.Message, "ClsITOPF112")
            ITZ99Z.WriteLog("ClsITOPF112", "SplitData", ex.Message)
            Return False
        End Try

        '入力ファイルの終端まで読込む
        strWork = objSReader.ReadToEnd()
        Dim WorkLine(0) As String

        '識別子の改行コード別に処理分岐
        Select Case strIdtLine

            Case String.Empty
                '改行コードが設定されていない時(基本電文長で指定)
                Do While (i * intBaseLen) < ITZ99Z.p_ITZ09A.LenB(strWork)

                    '挙動としてVB6のReDim Preserveと等価
                    ReDim Preserve WorkLine(i)
                    ' Cuts fixed-size chunks. With BASELEN 128 and LenB 300, chunks start at 1,
                    ' 129 and 257, giving three elements; the last holds the remaining 44.
                    WorkLine(i) = ITZ99Z.p_ITZ09A.MidB(strWork, i * intBaseLen + 1, intBaseLen)
                    i += 1
                Loop

            Case Else
                '改行コードが設定されている時
                If strIdtLine = vbCrLf Then
                    ' 受信データ中に改行コードが標準のCR+LFでなくLFのみであった際の対応
                    ' CR+LFをCRに変更してから分割する
                    strWork = strWork.Replace(vbCrLf, vbCr)
                    ' strIdtLine is a field, so it stays vbCr on this instance until
                    ' LP_GetConfigInfo reads an IDTLINE row again.
                    strIdtLine = vbCr
                End If

                '改行毎に分割配列に格納
                WorkLine = strWork.Split(strIdtLine)

        End Select

        objSReader.Close()

        ' An external caller passes True to skip the ITCCMH count update.
        If blnGaibu = False Then
            '全てのレコード件数を更新値として渡す
            '更新処理
            lngLenCmp = WorkLine.Length
            ' A trailing separator leaves an empty last element, which is not counted. "A|B|"
            ' splits into three elements and gives a count of 2, and an empty fixed-length input
            ' leaves WorkLine(0) Nothing, which counts as empty and gives 0.
            If WorkLine(lngLenCmp - 1) = String.Empty Then
                lngLenCmp = lngLenCmp - 1
            End If
            If LPblnUpdCMH(lngLenCmp) = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "通信履歴の更新に失敗しました。", "")
            End If
        End If

        If WorkLine.Length = 0 Then
            '受信データなし
            objSWriter.Close()
            If Not strPath1DataPath = String.Empty Then
                objSWriter_Rep.Close()
            End If
            Return True
        End If

        If strFormat <> "CSV" Then
            intRecCnt = aryCol.Count
            For i = 1 To intRecCnt
                strRec = New ClsITOPF112.strRec
                strRec = Nothing
                strRec = CType(aryCol.GetByIndex(i - 1), ClsITOPF112.strRec)
                If strRec.wk_Usage = "YES" Then
                    ' Takes the minimum over YES records. Lengths 256 and 128 marked YES and 64
                    ' marked NO give 128.
                    If p_intRecLen = 0 Or p_intRecLen > strRec.wk_Reclen Then
                        p_intRecLen = strRec.wk_Reclen
                    End If
                End If
            Next
        End If

        'レコード分割開始
        strWork = String.Empty
        '分割配列に格納された電文を1レコードずつ分割して行く
        For intCnt = 0 To (WorkLine.Length - 1)

            '読込レコードをWorkに移し変える
            strWork = WorkLine(intCnt)

            ' A blank last element, or one starting with a null char, ends the split instead of
            ' being matched.
            If intCnt = (WorkLine.Length - 1) And (ITZ99Z.p_ITZ09A.MidB(Trim(strWork), 1, 1) = vbNullChar _
            Or Trim(strWork) = String.Empty) Then

                'ヌル文字までの処理を終了する
                Exit For
            End If

            ' Each pass handles one record and cuts it off the front of strWork, so several
            ' fixed-length records packed into one element are each matched. For CSV the loop runs
            ' once per element.
            Do
                'レコード数分処理
                intRecCnt = aryCol.Count
                For i = 1 To intRecCnt
                    '取得格納行をクリアする
                    strRec = New ClsITOPF112.strRec
                    strRec = Nothing
                    strRec = CType(aryCol.GetByIndex(i - 1), ClsITOPF112.strRec)

                    Select Case strFormat
                        Case "CSV"
                            'CSVの場合
                            Dim strTemp() As String
                            ReDim strTemp(0)
                            ' With IDTPOS 1, the line "H01",500 yields the identifier H01 after
                            ' the surrounding quotes are trimmed.
                            strTemp = strWork.Split(CType(",", Char))
                            '識別子の取り出し
                            strIdt = strTemp(intIdtPos - 1)
                            strIdt = strIdt.Trim(CType("""", Char))
                        Case Else
                            '識別子の取り出し
                            strIdt = ITZ99Z.p_ITZ09A.MidB(strWork, intIdtPos, intIdtLen)
                    End Select

                    ' aryCol iterates in sorted key order, and the first record whose identifier
                    ' matches decides the length and the target.
                    If strIdt = strRec.wk_Ident Then
                        '識別子が一致した時
                        intRecLen = strRec.wk_Reclen                        '行長をセットする
                        If strRec.wk_Usage = "YES" Then
                            blnMode = True                                  '通常処理モードをONにする
                        End If
                        Exit For
                    End If
                Next

                If blnMode = False Then
                    'ASTERASE用のデータを作成(2重配信の場合のみ)
                    If Not strPath1DataPath = String.Empty Then
                        '処理モードが2重配信の時
                        If strFormat = "CSV" Then
                            objSWriter_Rep.WriteLine(strWork)
                        Else
                            objSWriter_Rep.WriteLine(ITZ99Z.p_ITZ09A.MidB(strWork, 1, intRecLen))
                        End If
                    End If
                    ' Unmatched or unselected data is then skipped by the shortest YES record
                    ' length, not by its own RECLEN.
                    intRecLen = p_intRecLen                   '行長セット(あらかじめ取得データにある１行の長さをとる)
                Else
                    '一旦逃がしたデータを分割データに戻す
                    If strFormat = "CSV" Then
                        objSWriter.WriteLine(strWork)
                    Else
                        objSWriter.WriteLine(ITZ99Z.p_ITZ09A.MidB(strWork, 1, intRecLen))
                    End If
                End If

                ' Reset so that the next record starts as unselected until it matches a YES entry.
                blnMode = False

                'レコード行長分スライス
                strWork = ITZ99Z.p_ITZ09A.MidB(strWork, intRecLen + 1, 0)
            Loop Until strFormat = "CSV" Or Not ITZ99Z.p_ITZ09A.MidB(Trim(strWork), 1, 1) <> vbNullChar _
                       Or Not Trim(strWork) <> String.Empty
        Next intCnt

        'ファイルclose処理へ移る

        '出力ファイル書込みEND
        objSWriter.Flush()
        ' Closing flushes the output, so the output file is complete only once this point is
        ' reached.
        objSWriter.Close()
        If Not strPath1DataPath = String.Empty Then
            objSWriter_Rep.Flush()
            objSWriter_Rep.Close()
        End If
        Return True
    End Function

    '-----------------------------------
    ' 概要) 設定ファイルより、設定情報を取得
    '-----------------------------------
    Private Function LP_GetConfigInfo()
        '設定ファイルより、設定情報を取得し変数にセットする

        Dim i As Integer = 0
        Dim strPath As String = String.Empty
        Dim strKey As String = String.Empty

        '列数分ループして
        '分割形式を取得

        aryCol = Nothing
        ' Rebuilt on every call, so records from an earlier load are not kept.
        aryCol = New SortedList

        strPath = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
        strPath = ITZ99Z.Combine(strPath, strFileID & ".xml")
        '設定ファイル(XML)よりデータテーブルを作成する
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", strFileID) = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsITOPF112")
            Return False
        End If

        'テーブル内の設定情報を取得する
        Dim dtTBL As DataTable = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFileID)
        ' Sorting by KEY2 makes the rows of one RECORD group adjacent, which the group-change
        ' check below relies on.
        Dim dtRows() As DataRow = dtTBL.Select("", "KEY2 ASC")
        If dtRows.GetUpperBound(0) <= 0 Then
            Return True
        Else

            strKey = String.Empty

            Dim strRec As New strRec

            '読み込んだXMLをセットする

            For i = dtRows.GetLowerBound(0) To dtRows.GetUpperBound(0)

                If dtRows(i)("KEY1") = "FILE" Then
                    '***** 設定情報 *****
                    Select Case dtRows(i)("KEY2")       'KEY2を調べる
                        Case "BASELEN"
                            intBaseLen = dtRows(i)("VALUE")
                        Case "IDTPOS"
                            intIdtPos = dtRows(i)("VALUE")
                        Case "IDTLEN"
                            intIdtLen = dtRows(i)("VALUE")
                        Case "IDTLINE"
                            strIdtLine = dtRows(i)("VALUE")
                    End Select

                    '改行コードのチェック
                    Select Case strIdtLine
                        ' The named tokens are turned into real control characters; any other
                        ' IDTLINE value is used as the literal separator.
                        Case "CRLF"
                            strIdtLine = vbCrLf
                        Case "CR"
                            strIdtLine = vbCr
                        Case "LF"
                            strIdtLine = vbLf
                        Case "TAB"
                            strIdtLine = vbTab
                    End Select


                ElseIf dtRows(i)("KEY1") = "RECORD" Then

                    '***** レコード毎の設定情報 *****

                    If IsDBNull(dtRows(i)("KEY3")) = True Then
                        Return False
                    End If

                    If strKey = String.Empty Then
                        '処理中キーの存在チェック
                        strKey = dtRows(i)("KEY2")
                    End If

                    ' A new KEY2 closes the previous group. That group needs a USAGE, and unless
                    ' its usage is NO it also needs IDENT and, for non-CSV data, a non-zero
                    ' RECLEN; otherwise loading fails.
                    If dtRows(i)("KEY2") <> strKey Then
                        '処理中キーが変わったら

                        '処理中キーの更新
                        strKey = dtRows(i)("KEY2")

                        '必須項目Check

                        If strRec.wk_Usage = String.Empty Then
                            Return False
                        ElseIf strRec.wk_Usage <> "NO" And _
                                strRec.wk_Ident = String.Empty Then
                            '有効レコードで識別子がない
                            Return False
                        ElseIf strRec.wk_Usage <> "NO" And _
                                strFormat <> "CSV" And _
                                strRec.wk_Reclen = 0 Then
                            '有効レコードでサバイがない
                            Return False
                        End If
                        ' SortedList.Add throws on a duplicate key, so two groups that end up with
                        ' the same wk_RecID cannot both be stored.
                        aryCol.Add(strRec.wk_RecID, strRec)

                        strRec = New strRec
                        ' Assigning Nothing to the structure clears every field, so no value
                        ' carries over into the next group.
                        strRec = Nothing

                    End If
                    ' Defaults the key to KEY2; a non-null RECID row in the same group replaces
                    ' it.
                    strRec.wk_RecID = dtRows(i)("KEY2")
                    '項目値取得
                    Select Case dtRows(i)("KEY3")
                        Case "IDENT"
                            strRec.wk_Ident = dtRows(i)("VALUE")
                        Case "USAGE"
                            strRec.wk_Usage = dtRows(i)("VALUE")
                        Case "MIXEDREC"
                            strRec.wk_MixedRec = dtRows(i)("VALUE")
                        Case "RECLEN"
                            strRec.wk_Reclen = dtRows(i)("VALUE")
                        Case "MULTIREC"
                            If Not IsDBNull(dtRows(i)("VALUE")) Then
                                strRec.wk_MultiRec = dtRows(i)("VALUE")
                            End If
                        Case "RECID"
                            If Not IsDBNull(dtRows(i)("VALUE")) Then
                                strRec.wk_RecID = dtRows(i)("VALUE")
                            End If
                    End Select

                End If
            Next

            '必須項目Check
            If strRec.wk_Usage = String.Empty Then
                ' The last group has no following KEY2 change, so it is checked and added here.
                Return False
            ElseIf strRec.wk_Usage <> "NO" And _
                    strRec.wk_Ident = String.Empty Then
                '有効レコードで識別子がない
                Return False
            ElseIf strRec.wk_Usage <> "NO" And _
                    strFormat <> "CSV" And _
                    strRec.wk_Reclen = 0 Then
                '有効レコードでサバイがない
                Return False
            End If
            aryCol.Add(strRec.wk_RecID, strRec)
            strRec = New strRec

        End If

        ' Fixed-length splitting needs both the identifier length and the chunk size, and every
        ' format needs a non-zero identifier position.
        If strFormat <> "CSV" Then   'CSV以外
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

    '-----------------------------------
    ' 概要) 通信履歴更新処理
    '-----------------------------------
    Private Function LPblnUpdCMH(ByVal intCnt As Integer) As Boolean

        '取得レコード件数通信履歴を更新する
        Dim strSQL As String = "UPDATE ITCCMH SET "

        ' Only the record count is changed.
        strSQL &= " ITCCMH.CMH_SR_CNT = " & intCnt & ControlChars.CrLf

        strSQL &= " WHERE ITCCMH.CMH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & ControlChars.CrLf
        strSQL &= " AND ITCCMH.CMH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & ControlChars.CrLf
        strSQL &= " AND ITCCMH.CMH_SR_KBN = '1'" & ControlChars.CrLf
        strSQL &= " AND ITCCMH.CMH_ADD_DT = "
        ' The target is the row with the latest CMH_ADD_DT for this chain and vendor; it is
        ' updated only if that row also has CMH_SR_KBN '1'.
        strSQL &= " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'"
        strSQL &= " AND ITCCMH.CMH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "')"

        '更新処理
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            Return True
        Else
            Return False
        End If
    End Function


    Private Function LPstrErr_Msg(ByVal paraProtocol As String) As String
        '共通メッセージ設定関数

        Dim strCode As String

        Dim strSQL As String = "SELECT ITCCMH.CMH_CMP_CD FROM ITCCMH "
        strSQL &= " WHERE ITCCMH.CMH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'" & ControlChars.CrLf

        strSQL &= " AND ITCCMH.CMH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "'" & ControlChars.CrLf

        strSQL &= " AND ITCCMH.CMH_SR_KBN = '1'" & ControlChars.CrLf
        strSQL &= " AND ITCCMH.CMH_ADD_DT = "
        strSQL &= " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & LPstrSqlText(ITZ99Z.p_strChainCD) & "'"
        strSQL &= " AND ITCCMH.CMH_TRI_CD = '" & LPstrSqlText(ITZ99Z.p_strVenderCD) & "')"

        If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL) = True Then
            If ITZ99Z.p_ITZ09D.p_oleRdr.Read = True Then
                strCode = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "CMH_CMP_CD")
            End If
        End If

        ITZ99Z.p_ITZ09D.p_oleRdr.Close()

        ' Protocol and completion code are joined before matching. For example, protocol "JCA" and
        ' code "03" give "JCA03" and the no-data message; every other pair gives the
        ' communication-error text.
        Select Case paraProtocol & strCode
            Case "HTTPS2011", "ZTCP0117", "JCA03"
                '該当データ不備の場合メッセージ
                Return "受信データがありません"
            Case Else
                '通信エラーメッセージ
                Return "通信エラーです。"
        End Select

    End Function

    '-----------------------------------
    ' 概要) SQL文字列リテラル用に単一引用符をエスケープする
    '-----------------------------------
    Private Function LPstrSqlText(ByVal paraValue As String) As String
        ' Doubles each single quote so that the value stays inside its SQL literal; for example,
        ' a'b becomes a''b.
        Return Replace(paraValue, "'", "''")
    End Function
#End Region
End Class

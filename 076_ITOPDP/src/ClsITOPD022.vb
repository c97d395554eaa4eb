' Turns the voucher rows in dsTemp into an outbound data file, and for some file IDs sends that
' file through ClsITB011 and records the sent vouchers in the database. ControlProc runs the whole
' sequence. LP_GetConfigInfo loads the record layout for strFileID into aryCol and the seven
' ClsITZ09H layout objects. CreateSndFile then writes a fixed-length file, packing records into
' lines through LP_WriteRecords, or CreateSndFileCSV writes one record per line. For TNYFMT, and
' for file IDs the Select does not match, the file is sent and UpdateStatus runs inside
' transactions on both database connections. Callers set dsTemp, strFileID, strFormat and, where
' needed, strFileName and strReRunMode before calling ControlProc, because every step reads these
' public fields rather than taking arguments.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Public Class ClsITOPD022

    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Second database access object. UpdateStatus writes the NYH and NYM rows through its
    ''' p_ITZ09D, and ControlProc opens and closes a transaction on it. Only the three-argument
    ''' constructor sets it.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITOPD099 As ClsITOPD099
    ''' <summary>
    ''' Table 0 holds one row per voucher detail line and is read in the order Select() returns.
    ''' Rows of one voucher (same DNH_BST_CD, GRP_CD, MSE_CD, NOU_DT, DEN_NO and DEN_EDA) must be
    ''' adjacent, because every pass detects a new voucher only by comparing each row with the row
    ''' before it. CreateSndFile overwrites the DNH_DEL_F column of these rows.
    ''' </summary>
    Public dsTemp As DataSet
    ''' <summary>
    ''' Set to Now once per file creation, just before the records are written, so the caller can
    ''' read when extraction finished.
    ''' </summary>
    Public datEnd As Date
    ''' <summary>
    ''' Layout objects for the seven record kinds: file header, voucher header, header option,
    ''' detail, detail option, voucher trailer and file trailer. LP_GetConfigInfo creates them for
    ''' the three known file IDs. The writers call ConvData or ConvDataCSV on them to turn one row
    ''' into one record's text.
    ''' </summary>
    Private objConfFH As ITZP.ClsITZ09H
    Private objConfDH As ITZP.ClsITZ09H
    Private objConfHO As ITZP.ClsITZ09H
    Private objConfDM As ITZP.ClsITZ09H
    Private objConfMO As ITZP.ClsITZ09H
    Private objConfDT As ITZP.ClsITZ09H
    Private objConfFT As ITZP.ClsITZ09H
    Public strFileID As String     '出力処理対象ファイルＩＤ
    Public strFormat As String     '出力ファイル形式（FIXED/CSV)
    Public strFileName As String   '出力ファイル格納パス（フルパス）
    Public strReRunMode As String  'リランフラグ
    ''' <summary>
    ''' Width of one output line: LP_WriteRecords packs records up to this length and pads to it. It
    ''' must be nonzero when strFormat is FIXED.
    ''' </summary>
    Public intBaseLen As Integer   '基本レコード長
    ''' <summary>
    ''' Read from the FILE/IDTLEN setting. In the code here it is only checked to be nonzero, and
    ''' only for the FIXED format.
    ''' </summary>
    Private intIdtLen As Integer   '識別子項目長
    ''' <summary>
    ''' Must be nonzero for every format, or LP_GetConfigInfo fails with the identifier-position
    ''' message.
    ''' </summary>
    Public intIdtPos As Integer    '識別子項目位置
    ''' <summary>
    ''' Mapped onto objSwriter.NewLine by both writers. Any value other than CRLF, CR, LF or TAB,
    ''' including empty, makes WriteLine add no terminator, so the records run together.
    ''' </summary>
    Public strIdtLine As String    'レコード分割区切り文字（CRLF/CR/LF/TAB）
    ''' <summary>
    ''' Record settings keyed by record ID (the KEY2 value, such as FH, DH, HO, DM, MO, DT or FT).
    ''' Looking up a missing key returns Nothing, which becomes a default structRec whose strUsage
    ''' is not YES, so that record kind is simply skipped.
    ''' </summary>
    Private aryCol As SortedList
    ''' <summary>
    ''' Holds the timestamp that UpdateStatus writes into ITTDNH, ITTNYH and ITTNYM, so the caller
    ''' can match it afterwards.
    ''' </summary>
    Public InsTime As String = ""

    ''' <summary>
    ''' Opened by CreateSndFile or CreateSndFileCSV and closed in their Finally blocks.
    ''' LP_WriteRecords writes through it, so it may only be called while one of those writers has
    ''' the stream open.
    ''' </summary>
    Private objSwriter As System.IO.StreamWriter

    ''' <summary>
    ''' Settings for one record kind, assembled from all configuration rows that share a KEY2. The
    ''' kind is written only when strUsage is YES. strMixedRec and strMultiRec decide whether
    ''' LP_WriteRecords lets it share an output line with other records.
    ''' </summary>
    Private Structure structRec 'レコード情報
        Dim strRecID As String
        Dim strIdent As String     'レコード識別子
        Dim strUsage As String     'レコード使用有無
        Dim strMultiRec As String  '複数レコード使用可否
        Dim strMixedRec As String  'ミックスレコード使用可否
        ''' <summary>
        ''' Read from KEY3 RECLEN. It is only validated (nonzero for FIXED when the record is used);
        ''' the writers do not use it to size records.
        ''' </summary>
        Dim intRecLen As Integer   'レコード長
    End Structure

    ''' <summary>
    ''' Leaves ITO99Z as Nothing. ControlProc's status update opens a transaction on ITO99Z, so an
    ''' instance built this way must not reach that step, for example by running as a rerun or with
    ''' FNYFMT or CNYFMT.
    ''' </summary>
    Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099)
        '整備済届ファイル作成用
        Me.ITZ99Z = paraITZ99Z
        Me.ITOPD099 = paraITOPD099
    End Sub

    Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099, ByVal paraITO99Z As ITOP.ClsITO99Z)
        '新車再資源化料金請求ファイル作成用
        Me.ITZ99Z = paraITZ99Z
        Me.ITOPD099 = paraITOPD099
        Me.ITO99Z = paraITO99Z
    End Sub

    ''' <summary>
    ''' Returns the result of file creation for CNYFMT and FNYFMT. For TNYFMT and unmatched IDs it
    ''' returns True after a successful send, after the status update has been committed, or on a
    ''' rerun. Any exception from the helpers propagates to the caller after the Finally runs.
    ''' </summary>
    Public Function ControlProc() As Boolean
        '機能      :制御処理
        '返り      :True=正常終了 False=異常終了
        '機能説明  :IT業務パッケージの制御を行う
        '備考      :
        '履歴      :

        Try
            'ファイル作成対象レコードない場合は終了
            If dsTemp.Tables(0).Rows.Count = 0 Then
                ' An empty extraction stops here with False before any configuration is read or
                ' any file is opened.
                Return False
            End If

            '設定ファイル読込
            If Not LP_GetConfigInfo() Then
                Return False
            End If


            ' CNYFMT and FNYFMT return as soon as their file is written, so they are never sent
            ' and UpdateStatus never runs for them. TNYFMT continues to the send step after
            ' writing. Any other ID writes nothing and sends whatever strFileName already names.
            Select Case Me.strFileID
                Case "CNYFMT"

                    'CSVファイル作成
                    Return CreateSndFileCSV()

                Case "FNYFMT"

                    Return CreateSndFile()

                Case "TNYFMT"

                    If Not CreateSndFile() Then
                        Return False
                    End If

                Case Else


            End Select


            'PG制御(B011)コール
            Dim clsITB011 As New ITBP.ClsITB011(ITZ99Z)
            ' The sender receives the file ID, SND mode, the rerun flag, data ID TNY and the path
            ' of the file just written. CreateSndFile may have replaced that path with a looked-up
            ' one.
            clsITB011.ITB099.strFileID = Me.strFileID
            clsITB011.ITB099.strProcMode = "SND"
            clsITB011.ITB099.strReRunMode = Me.strReRunMode
            clsITB011.DATA_ID = "TNY"
            clsITB011.SEND_FILE_PATH = Me.strFileName
            If Not clsITB011.ControlProc() Then

                ' For the JX_NEO and FILE protocols a message is shown only when NEO_RETURN_CODE
                ' is 9; other return codes give False without a message. Every other protocol
                ' shows the generic communication-error message.
                Select Case clsITB011.ITB099.strProtocol

                    '20100713 if:通信文字列長255対応
                    Case "JX_NEO", "FILE"

                        If clsITB011.NEO_RETURN_CODE = 9 Then
                            '（接続先が存在しない、IDが未登録など）
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, clsITB011.NEO_ERR_MSG, "CLSITB011")
                        End If
                    Case Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "通信エラーです", "ClsITB011")
                End Select

                Return False

            Else
                'リランモード以外は状態を更新する
                If Me.strReRunMode = String.Empty Then
                    ' Only a normal run (empty rerun flag) stamps the sent vouchers; a rerun falls
                    ' through to return True without touching the database. Both connections are
                    ' committed when UpdateStatus returns True and both are rolled back when it
                    ' returns False; ITZ99Z's connection is committed first.
                    ITZ99Z.p_ITZ09D.BeginTrans()
                    Me.ITO99Z.p_ITZ09D.BeginTrans()
                    '終了状態更新
                    If UpdateStatus() Then
                        ITZ99Z.p_ITZ09D.CommitTrans()
                        Me.ITO99Z.p_ITZ09D.CommitTrans()
                        '終了
                        Return True
                    Else
                        ITZ99Z.p_ITZ09D.RollbackTrans()
                        Me.ITO99Z.p_ITZ09D.RollbackTrans()
                        Return False
                    End If
                End If

            End If

            Return True

        Finally

            ' Runs on every exit, including exceptions, and drops the configuration data for
            ' strFileID that LP_GetConfigInfo loaded through GetConfFile.
            ITZ99Z.p_ITZ09E.DropConfData("", "", Me.strFileID)

        End Try

    End Function
    ''' <summary>
    ''' Fills aryCol and the file-level fields from the configuration table named after strFileID,
    ''' then creates the layout objects and reads each used kind's layout. It returns False with a
    ''' message on the first missing or invalid setting. Only a Finally is present, so a failing
    ''' CInt on a setting value surfaces as an exception to ControlProc.
    ''' </summary>
    Private Function LP_GetConfigInfo()
        '機能      :設定ファイルから設定情報を取得
        '返り      :True=正常終了 False=異常終了
        '機能説明  :
        '備考      :
        '履歴      :

        Dim intCount As Integer
        Dim drs() As DataRow

        Dim i As Integer

        Try
            aryCol = Nothing
            ' aryCol is rebuilt on every call, so record kinds from an earlier run cannot leak
            ' into this one.
            aryCol = New SortedList

            '伝票形式設定をメンテナンス

            '設定ファイルREAD
            If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", Me.strFileID) Then
                '（伝票形式設定に、該当データが存在しません）
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsITOPD022")
                Return False
            End If

            '該当設定情報を編集
            drs = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(Me.strFileID).Select("", "KEY1 ASC,KEY2 ASC")

            '該当データが存在しない場合は終了する
            intCount = drs.GetUpperBound(0)
            ' The rows are sorted by KEY1 then KEY2, which keeps all rows of one record ID
            ' together for the grouping loop. GetUpperBound is the last index: it is -1 for no
            ' rows and 0 for one row, and both end here, so at least two configuration rows are
            ' required.
            If intCount <= 0 Then
                '伝票形式設定に、該当データが存在しません
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", "ClsITOPD022")
                Return False
            End If


            '************************************************************
            '設定ファイルから必要な情報を取得し、セットアップ
            '************************************************************
            Dim pReadKey As String
            pReadKey = String.Empty

            ' File-level values are reset so that stale values from an earlier call cannot satisfy
            ' the checks after the loop.
            intBaseLen = 0
            intIdtPos = 0
            intIdtLen = 0
            strIdtLine = String.Empty

            Dim j As Integer = 0   '抽出対象レコード数
            ' clsNew collects the settings of the record ID currently being read. MULTIREC and
            ' MIXEDREC default to NO when no row sets them.
            Dim clsNew As New structRec

            clsNew.strIdent = String.Empty
            clsNew.strUsage = String.Empty
            clsNew.strMultiRec = "NO"
            clsNew.strMixedRec = "NO"
            clsNew.intRecLen = 0
            clsNew.strRecID = String.Empty

            For i = drs.GetLowerBound(0) To intCount
                '***************************************************************
                'キー項目チェック
                '***************************************************************
                If IsDBNull(drs(i)("KUBUN")) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", "ClsITOPD022")
                    Return False
                End If
                '20100729 if:キーNULLチェック追加
                If IsDBNull(drs(i)("KEY1")) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", "ClsITOPD022")
                    Return False
                End If
                If IsDBNull(drs(i)("KEY2")) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", "ClsITOPD022")
                    Return False
                End If

                ' Rows with KEY1 FILE carry file-wide settings and do not take part in the record
                ' grouping. A non-numeric VALUE for BASELEN, IDTPOS or IDTLEN makes CInt throw.
                ' Unknown KEY2 values under FILE are ignored.
                If drs(i)("KEY1") = "FILE" Then
                    Select Case drs(i)("KEY2")
                        Case "BASELEN"
                            '基本レコード長
                            intBaseLen = CInt(drs(i)("VALUE"))
                        Case "IDTPOS"
                            '識別子項目位置
                            intIdtPos = CInt(drs(i)("VALUE"))
                        Case "IDTLEN"
                            '識別子項目長
                            intIdtLen = CInt(drs(i)("VALUE"))
                        Case "IDTLINE"
                            '識別子
                            strIdtLine = CStr(drs(i)("VALUE"))
                    End Select

                Else
                    '設定NULLでは１行分のループとみなし、書込処理を行うため、設定誤りは先にチェック
                    If IsDBNull(drs(i)("KEY3")) Then
                        ' A record row without KEY3 ends the load with False and no message.
                        Return False
                    End If

                    '････[MIXEDREC名-複数レコード使用]･････････････････････
                    If pReadKey = String.Empty Then
                        ' pReadKey holds the KEY2 of the group being collected; the first non-FILE
                        ' row opens the first group.
                        pReadKey = drs(i)("KEY2")
                    End If
                    ' A different KEY2 closes the previous group: that group is validated and
                    ' stored before the current row's value is applied. For rows FH/IDENT,
                    ' FH/USAGE, DH/IDENT, the finished FH settings are added under key FH when the
                    ' DH/IDENT row is reached, and that row then starts the DH group.
                    If drs(i)("KEY2") <> pReadKey Then
                        'レコード識別子ごとに基本レコード長に満たせば書込
                        If clsNew.strUsage = String.Empty Then
                            '（番組マスタ;レコード使用有無が未入力）
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITOPD022")
                            Return False
                        End If
                        '【ELSEでのレコード長チェックは不要（複数レコードで使用可能性があるため）】
                        If clsNew.strUsage = "YES" Then
                            If clsNew.strIdent = String.Empty Then
                                '（番組マスタ;レコード識別子が未入力）
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITOPD022")
                                Return False
                            End If

                            ''レコード長の必須チェック
                            If Me.strFormat = "FIXED" And clsNew.intRecLen = 0 Then
                                '（番組マスタ;レコード長が未入力）
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITOPD022")
                                Return False
                            End If

                        End If 'If clsNew.strUsage = "YES" Then 

                        '設定情報セット
                        aryCol.Add(clsNew.strRecID, clsNew)
                        j = j + 1
                        ' Both the New and the Nothing assignment reset the structure to its
                        ' defaults; the explicit field assignments that follow restore the empty
                        ' and NO starting values.
                        clsNew = New structRec

                        '情報再セットアップ
                        clsNew = Nothing
                        clsNew.strIdent = String.Empty
                        clsNew.strUsage = String.Empty
                        clsNew.strMultiRec = "NO"
                        clsNew.strMixedRec = "NO"
                        clsNew.intRecLen = 0
                        clsNew.strRecID = String.Empty
                        pReadKey = drs(i)("KEY2")
                    End If

                    'レコードIDセット
                    clsNew.strRecID = drs(i)("KEY2")

                    ' Each row sets one attribute named by KEY3, and unknown names are ignored. A
                    ' null VALUE clears IDENT or USAGE but leaves MULTIREC and MIXEDREC at their
                    ' current value.
                    Select Case drs(i)("KEY3")
                        Case "IDENT"
                            If IsDBNull(drs(i)("VALUE")) Then
                                clsNew.strIdent = String.Empty
                            Else
                                clsNew.strIdent = drs(i)("VALUE")
                            End If
                        Case "USAGE"
                            If IsDBNull(drs(i)("VALUE")) Then
                                clsNew.strUsage = String.Empty
                            Else
                                clsNew.strUsage = drs(i)("VALUE")
                            End If
                        Case "MULTIREC"
                            If Not IsDBNull(drs(i)("VALUE")) Then clsNew.strMultiRec = drs(i)("VALUE")
                        Case "MIXEDREC"
                            If Not IsDBNull(drs(i)("VALUE")) Then clsNew.strMixedRec = drs(i)("VALUE")
                        Case "RECLEN"
                            ' A non-numeric length becomes 0, which in FIXED format the
                            ' record-length check then rejects.
                            If Not IsNumeric(drs(i)("VALUE")) Then
                                clsNew.intRecLen = 0
                            Else
                                clsNew.intRecLen = CInt(drs(i)("VALUE"))
                            End If
                        Case Else
                            '何もしない
                    End Select
                End If
            Next

            ' The last group never meets a KEY2 change, so it is validated and stored here with
            ' the same checks. If the table had only FILE rows, clsNew is still empty and this
            ' USAGE check fails.
            If clsNew.strUsage = String.Empty Then
                '（番組マスタ;レコード使用有無が未入力）
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITOPD022")
                Return False
            End If

            If clsNew.strUsage = "YES" Then
                If clsNew.strIdent = String.Empty Then
                    '（番組マスタ;レコード識別子が未入力）
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITOPD022")
                    Return False
                End If

                ''レコード長の必須チェック
                If Me.strFormat = "FIXED" And clsNew.intRecLen = 0 Then
                    '（番組マスタ;レコード長が未入力）
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITOPD022")
                    Return False
                End If

            End If 'If clsNew.strUsage = "YES" Then

            '設定情報セット
            aryCol.Add(clsNew.strRecID, clsNew)
            j = j + 1

            ' File-level checks run after all record groups are stored. The base length and
            ' identifier length are required only for FIXED, the identifier position for every
            ' format, and only the first failing check is reported.
            If Me.strFormat = "FIXED" And Me.intBaseLen = 0 Then
                '（番組マスタ;基本レコード長が未入力）
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", "ClsITOPD022")
                Return False
            ElseIf Me.intIdtPos = 0 Then
                '（番組マスタ;識別子位置が未入力）
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", "ClsITOPD022")
                Return False
            ElseIf Me.strFormat = "FIXED" And Me.intIdtLen = 0 Then
                '（番組マスタ;識別子項目長が未入力）
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", "ClsITOPD022")
                Return False
            End If
            clsNew = Nothing


            ''「各識別子行より(IDENT,LEN)取得」より処理の流用にて追加 ''
            ''[レコードIDを格納]
            If aryCol.Count = 0 Then
                '（書込データがありません;設定ファイル不正）
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", "ClsITOPD022")
                Return False
            End If

            ' Layout names follow the pattern of file-ID prefix, RL and record code, so FNYFMT
            ' with DH uses FNYRLDH. For any other file ID the seven layout fields keep whatever
            ' they held before.
            Select Case Me.strFileID
                Case "FNYFMT"
                    Me.objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLFH")    'ファイルヘッダレコード
                    Me.objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLDH")    '伝票ヘッダレコード
                    Me.objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLHO")    '伝票ヘッダオプション
                    Me.objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLDM")    '伝票明細レコード
                    Me.objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLMO")    '伝票明細オプション
                    Me.objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLDT")    '伝票トレーラー
                    Me.objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FNYRLFT")    'ファイルトレーラー
                Case "TNYFMT"
                    Me.objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLFH")    'ファイルヘッダレコード
                    Me.objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLDH")    '伝票ヘッダレコード
                    Me.objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLHO")    '伝票ヘッダオプション
                    Me.objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLDM")    '伝票明細レコード
                    Me.objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLMO")    '伝票明細オプション
                    Me.objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLDT")    '伝票トレーラー
                    Me.objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "TNYRLFT")    'ファイルトレーラー
                Case "CNYFMT"
                    Me.objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLFH")    'ファイルヘッダレコード
                    Me.objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLDH")    '伝票ヘッダレコード
                    Me.objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLHO")    '伝票ヘッダオプション
                    Me.objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLDM")    '伝票明細レコード
                    Me.objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLMO")    '伝票明細オプション
                    Me.objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLDT")    '伝票トレーラー
                    Me.objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CNYRLFT")    'ファイルトレーラー
            End Select

            ' A layout is read only for kinds whose USAGE is YES. Because a missing record ID
            ' comes back as an unused default structRec, a configuration may omit the kinds it
            ' never writes.
            clsNew = aryCol("FH")
            If clsNew.strUsage = "YES" Then
                '構成情報を取得
                If Not Me.objConfFH.GetRecordInf() Then
                    '終了
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If

            clsNew = aryCol("DH")
            If clsNew.strUsage = "YES" Then

                '構成情報を取得
                If Not Me.objConfDH.GetRecordInf() Then
                    '終了
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If

            clsNew = aryCol("HO")
            If clsNew.strUsage = "YES" Then
                '構成情報を取得
                If Not Me.objConfHO.GetRecordInf() Then
                    '終了
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If
            clsNew = aryCol("DM")
            If clsNew.strUsage = "YES" Then
                '構成情報を取得
                If Not Me.objConfDM.GetRecordInf() Then
                    '終了
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If
            clsNew = aryCol("MO")
            If clsNew.strUsage = "YES" Then
                '構成情報を取得
                If Not Me.objConfMO.GetRecordInf() Then
                    '終了
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If
            clsNew = aryCol("DT")
            If clsNew.strUsage = "YES" Then
                '構成情報を取得
                If Not Me.objConfDT.GetRecordInf() Then
                    '終了
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If
            clsNew = aryCol("FT")
            If clsNew.strUsage = "YES" Then
                '構成情報を取得
                If Not Me.objConfFT.GetRecordInf() Then
                    '終了
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", "ClsITOPD022")
                    Return False
                End If
            End If


            Return True

        Finally
            If Not LP_GetConfigInfo Then
                Me.objConfFH = Nothing
                Me.objConfDH = Nothing
                Me.objConfHO = Nothing
                Me.objConfDM = Nothing
                Me.objConfMO = Nothing
                Me.objConfDT = Nothing
                Me.objConfFT = Nothing
            End If
        End Try

    End Function
    ''' <summary>
    ''' Writes the fixed-length file. IDs starting with F use strFileName exactly as the caller set
    ''' it. Other IDs resolve the path from the CFTRN and CFSNDRCV configurations. The method then
    ''' makes two passes over dsTemp: the first counts records per output group for the file header,
    ''' the second writes them.
    ''' </summary>
    Private Function CreateSndFile()
        '機能      :送信ファイル作成
        '返り      :True=正常終了 False=異常終了
        '機能説明  :「DBデータ，設定ファイル」より送信ファイルを作成する
        '備考      :
        '履歴      :

        Dim intCount As Integer

        'ファイルパスを取得
        If Left$(strFileID, 1) = "F" Then
            '送信ファイルパスを設定（確定にて作成）
        Else
            '送信ファイルパスを取得
            If ITZ99Z.p_ITZ09E.GetConfFile("", "", "CFTRN") = False Then
                ' CFTRN supplies the connection row for the current chain and vendor, and CFSNDRCV
                ' supplies the send and receive file names. Both must load before any lookup, and
                ' either failure returns False without a message.
                Return False
            End If

            '送受信履歴より、接続先と出力区分(CFTRN_PRT_NO)を指定
            If ITZ99Z.p_ITZ09E.GetConfFile("", "", "CFSNDRCV") = False Then
                Return False
            End If

            ' These declarations sit inside the path-lookup branch, so drCF020 and drCF019 exist
            ' only for IDs not starting with F.
            Dim strWhere As String
            Dim drCF020() As DataRow

            '該当設定情報を編集
            '20130510 mdb対応によりカラム数（1~X）指定
            Try
                ' The column count is read only to prove that the CFTRN table was loaded. A
                ' missing table makes Tables return Nothing, the property access throws, and the
                ' error is logged and turned into False.
                intCount = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Columns.Count
            Catch ex As Exception
                '設定取得エラー
                ITZ99Z.WriteLog("ClsITOPD022", "CreateSndFile", "ファイル名 = CFTRN.xml", ex.Message)
                Return False
            End Try

            strWhere = String.Empty
            ' The chain and vendor codes are placed into the filter between single quotes as they
            ' are.
            strWhere = strWhere & "CF010_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            strWhere = strWhere & "CF010_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            drCF020 = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Select(strWhere)

            'レコード存在しない場合
            If drCF020.Length = 0 Then
                '（接続先マスタメンテより出荷ＰＣファイル名を設定して下さい）
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより出荷ＰＣファイル名を設定して下さい", "ClsITOPD022")
                Return False
            End If

            Dim intTrn As Integer
            ' CF010_PRT_NO is trimmed and converted with CInt, so it must be numeric. It selects
            ' the output location and is reused below as the CF019_PRT_NO filter value.
            intTrn = CInt(Trim(drCF020(0).Item("CF010_PRT_NO")))
            drCF020(0).Delete()
            ' Output codes 5 and 9 always write TNY.dat in a wk folder beside the XML folder,
            ' replacing any strFileName from the caller; an XML folder X\xml gives X\wk\TNY.dat.
            ' An existing file is deleted first, and a failed delete logs, shows a message and
            ' returns False.
            If intTrn = 5 OrElse intTrn = 9 Then
                '20110617 if:払出済台帳対応
                strFileName = System.IO.Path.Combine(System.IO.Path.GetFullPath(System.IO.Path.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, "..\wk")), "TNY.dat")

                '分析対応   既存ファイル削除...（一応）
                If System.IO.File.Exists(strFileName) Then
                    Try
                        System.IO.File.Delete(strFileName)

                    Catch ex As Exception
                        '削除処理エラー
                        ITZ99Z.WriteLog("ClsITOPD022", "CreateSndFile", "既存ファイル削除失敗 ファイルパス=" & strFileName, ex.Message)
                        MsgBox("既存送信ファイル削除エラー" & vbCrLf & "ファイルパス=" & strFileName & vbCrLf & ex.Message, vbOKOnly, "ClsITOPD022")
                        Return False
                    End Try
                End If
            Else
                '20110330 if:追注合算処理対応
                '20130510 mdb対応によりカラム数（1~X）指定
                Try
                    intCount = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Columns.Count
                Catch ex As Exception
                    '設定取得エラー
                    ITZ99Z.WriteLog("ClsITOPD022", "CreateSndFile", "ファイル名 = CFSNDRCV.xml", ex.Message)
                    Return False
                End Try

                ' Other codes need a CFSNDRCV row for this chain, vendor, output code and file ID
                ' with SR_KBN 1. It is required even when the caller has already supplied
                ' strFileName.
                strWhere = String.Empty
                strWhere = strWhere & "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
                strWhere = strWhere & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' and "
                strWhere = strWhere & "CF019_PRT_NO = '" & CStr(intTrn) & "' and "
                strWhere = strWhere & "CF019_FILE_ID = '" & Me.strFileID & "' and "
                strWhere = strWhere & "CF019_SR_KBN = '1'"
                Dim drCF019() As DataRow

                drCF019 = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(strWhere)

                'レコード存在しない場合
                If drCF019.Length = 0 Then
                    '（接続先マスタメンテより出荷ＰＣファイル名を設定して下さい）
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより出荷ＰＣファイル名を設定して下さい", "ClsITOPD022")
                    Return False
                End If

                'コール元よりファイル名・パス名が設定されなかった場合は...
                If Me.strFileName = String.Empty Then

                    ' The file name is the trimmed CF019_PC_FILE_NM plus .dt0, placed in the
                    ' WKPATH folder from the system configuration. In debug mode it goes into ..\
                    ' instead, and a missing WKPATH returns False.
                    strFileName = Trim(drCF019(0).Item("CF019_PC_FILE_NM")) & ".dt0"
                    drCF019(0).Delete()
                    'ファイルパスの取得
                    Dim drCf000() As DataRow
                    If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drCf000) Then
                        Me.strFileName = ITZ99Z.Combine(CStr(drCf000(0).Item("VALUE")), strFileName)
                        If ITZ99Z.blnDebug Then Me.strFileName = ITZ99Z.Combine("..\", strFileName)
                    Else
                        Return False
                    End If

                End If
            End If
        End If

        'ファイルオープン（ＳＪＩＳ）
        Try
            ' The file is opened in Shift_JIS with append set to False, so an existing file is
            ' overwritten. A failure is logged and returns False before anything is written.
            objSwriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsITOPD022", "CreateSndFile", "送信ファイルパス=" & strFileName, ex.Message)
            Return False
        End Try
        ' From here on the stream is closed in the Finally whether the passes succeed or throw.
        Try

        'ヘッダー行を編集
        Dim drs() As DataRow = dsTemp.Tables(0).Select()

        Dim drEntity As DataRow
        Dim clsNew As structRec '作業用レコード情報

        'ファイルヘッダ・伝票ヘッダ判定項目
        Dim strDNH_FIL_CHR4 As String
        Dim intDNH_FIL_NUM1 As Integer
        Dim strDNH_MSE_CD As String
        Dim intDNH_TNH_DT As Integer
        Dim intDNH_FIL_NUM2 As Integer
        Dim intDNH_FIL_NUM3 As Integer
        Dim intDNH_FIL_NUM4 As Integer

        'レコードNo
        Dim lngDel_F As Long = 0

        '伝票キー
        Dim strPreBST_CD As String = String.Empty
        Dim strPreGRP_CD As String = String.Empty
        Dim strPreMSE_CD As String = String.Empty
        Dim intPreNOU_DT As Integer = 0
        Dim strPreDEN_NO As String = String.Empty
        Dim shtPreDEN_EDA As Short = 0
        Dim strDNH_FIL_CHR2 As String = String.Empty

        'ファイル単位のレコード件数
        Dim lngRecCnt As Long = 1
        ' The first pass counts how many records each output group (rows sharing DNH_FIL_CHR2)
        ' will contain. The count starts at 1 for the FH, adds one DH when the header fields
        ' change, one HO per new voucher, and one DM and one MO per row; DT and FT are not
        ' counted. With FH, DH and DM used, one voucher of three rows gives 1+1+3 = 5.
        Dim dicwrt As New System.Collections.Hashtable

        'ファイルごとのレコード件数を集計（ファイルヘッダ出力用）
        For Each drEntity In drs

            'ファイルの区切り
            If strDNH_FIL_CHR2 <> DBNull2String(drEntity("DNH_FIL_CHR2"), 0) Then
                ' At a group change the count restarts at 1, but only when FH records are used.
                clsNew = aryCol("FH")
                If clsNew.strUsage = "YES" Then
                    lngRecCnt = 1
                End If
            End If

            ' The empty Then branch means the row belongs to the same voucher as the previous row;
            ' only a changed voucher key reaches the Else branch. The same test is used again in
            ' the writing pass.
            If _
                    strPreBST_CD = drEntity("DNH_BST_CD") And _
                    strPreGRP_CD = drEntity("DNH_GRP_CD") And _
                    strPreMSE_CD = drEntity("DNH_MSE_CD") And _
                    intPreNOU_DT = CInt(drEntity("DNH_NOU_DT")) And _
                    strPreDEN_NO = drEntity("DNH_DEN_NO") And _
                    shtPreDEN_EDA = CShort(drEntity("DNH_DEN_EDA")) Then

            Else 'ヘッダー部分が変わる場合

                'ヘッダー項目が変わる場合は伝票ヘッダを数える
                If Not ( _
                    (strDNH_FIL_CHR2 = DBNull2String(drEntity("DNH_FIL_CHR2"), 0)) And _
                    (strDNH_FIL_CHR4 = DBNull2String(drEntity("DNH_FIL_CHR4"), 0)) And _
                    (intDNH_FIL_NUM1 = DBNull2String(drEntity("DNH_FIL_NUM1"), 1)) And _
                    (strDNH_MSE_CD = DBNull2String(drEntity("DNH_MSE_CD"), 0)) And _
                    (intDNH_TNH_DT = DBNull2String(drEntity("DNH_TNH_DT"), 1)) And _
                    (intDNH_FIL_NUM2 = DBNull2String(drEntity("DNH_FIL_NUM2"), 1)) And _
                    (intDNH_FIL_NUM3 = DBNull2String(drEntity("DNH_FIL_NUM3"), 1)) And _
                    (intDNH_FIL_NUM4 = DBNull2String(drEntity("DNH_FIL_NUM4"), 1))) Then

                    ' A DH is counted only when one of the eight header fields differs from the
                    ' saved values. Consecutive vouchers with identical header fields therefore
                    ' share one DH, both here and when writing.
                    clsNew = aryCol("DH")
                    If clsNew.strUsage = "YES" Then
                        lngRecCnt += 1
                    End If

                End If

                'ヘッダー項目を退避
                strDNH_FIL_CHR2 = DBNull2String(drEntity("DNH_FIL_CHR2"), 0)
                strDNH_FIL_CHR4 = DBNull2String(drEntity("DNH_FIL_CHR4"), 0)
                intDNH_FIL_NUM1 = DBNull2String(drEntity("DNH_FIL_NUM1"), 1)
                strDNH_MSE_CD = DBNull2String(drEntity("DNH_MSE_CD"), 0)
                intDNH_TNH_DT = DBNull2String(drEntity("DNH_TNH_DT"), 1)
                intDNH_FIL_NUM2 = DBNull2String(drEntity("DNH_FIL_NUM2"), 1)
                intDNH_FIL_NUM3 = DBNull2String(drEntity("DNH_FIL_NUM3"), 1)
                intDNH_FIL_NUM4 = DBNull2String(drEntity("DNH_FIL_NUM4"), 1)

                clsNew = aryCol("HO")
                If clsNew.strUsage = "YES" Then
                    lngRecCnt += 1
                End If

            End If

            clsNew = aryCol("DM")
            If clsNew.strUsage = "YES" Then
                lngRecCnt += 1
            End If

            clsNew = aryCol("MO")
            If clsNew.strUsage = "YES" Then
                lngRecCnt += 1
            End If

            '値の退避
            strPreBST_CD = drEntity("DNH_BST_CD")
            strPreGRP_CD = drEntity("DNH_GRP_CD")
            strPreMSE_CD = drEntity("DNH_MSE_CD")
            intPreNOU_DT = drEntity("DNH_NOU_DT")
            strPreDEN_NO = drEntity("DNH_DEN_NO")
            shtPreDEN_EDA = drEntity("DNH_DEN_EDA")
            strDNH_FIL_CHR2 = DBNull2String(drEntity("DNH_FIL_CHR2"), 0)

            ' The running count is stored under the raw DNH_FIL_CHR2 value after every row, so the
            ' group's last row leaves its final total.
            If dicwrt.Contains(drEntity("DNH_FIL_CHR2")) Then dicwrt(drEntity("DNH_FIL_CHR2")) = lngRecCnt Else dicwrt.Add(drEntity("DNH_FIL_CHR2"), lngRecCnt)

        Next

        '次レコードのための初期化を行う（書込レコードのコンバート前に行っておくこと！）
        strDNH_FIL_CHR4 = String.Empty
        ' The saved header fields go back to empty or zero so that the writing pass compares
        ' against a clean state. strDNH_FIL_CHR2 and the voucher key are reset only after the
        ' first FH has been written.
        intDNH_FIL_NUM1 = 0
        strDNH_MSE_CD = String.Empty
        intDNH_TNH_DT = 0
        intDNH_FIL_NUM4 = 0
        intDNH_FIL_NUM2 = 0
        intDNH_FIL_NUM3 = 0

        ' lngDel_F numbers the records within one output group. The FH counts as record 1, and
        ' each DH, HO, DM and MO increments it and stores the number in the row's DNH_DEL_F before
        ' ConvData reads that row.
        lngDel_F = 1

        '抽出時刻（一度だけ）
        datEnd = Now

        '区切り文字設定
        Select Case Me.strIdtLine 'Me.のつけ忘れ注意
            ' This sets the terminator that both LP_WriteRecords and the final flush use for each
            ' packed line.
            Case "CRLF"
                Me.objSwriter.NewLine = vbCrLf
            Case "CR"
                Me.objSwriter.NewLine = vbCr
            Case "LF"
                Me.objSwriter.NewLine = vbLf
            Case "TAB"
                Me.objSwriter.NewLine = vbTab
            Case Else
                Me.objSwriter.NewLine = ""
        End Select

        Dim strRec1 As String = String.Empty   '作成行文字列
        Dim strRec2 As String = String.Empty   '当該レコード分の項目文字列

        ' Every LP_WriteRecords call receives the MIXEDREC setting of the kind written just before
        ' it and then updates it. It starts at YES.
        Dim strPreMixed As String
        strPreMixed = "YES"

        'FH:ファイルヘッダー
        clsNew = aryCol("FH")
        If clsNew.strUsage = "YES" Then
            ' The FH carries its group's record count from the first pass in DNH_DEL_F instead of
            ' a sequence number. This FH uses the first row and covers the first group.
            drs(0)("DNH_DEL_F") = CInt(dicwrt(drs(0)("DNH_FIL_CHR2")))
            'データ設定
            objConfFH.ConvData(drs(0), strRec2)
            'レコードデータ作成（固定長、ミックス対応）
            strRec1 = LP_WriteRecords(strRec1, strRec2, clsNew, strPreMixed)
            strPreMixed = clsNew.strMixedRec
        End If

        strPreBST_CD = String.Empty
        strPreGRP_CD = String.Empty
        strPreMSE_CD = String.Empty
        intPreNOU_DT = 0
        strPreDEN_NO = String.Empty
        shtPreDEN_EDA = 0
        strDNH_FIL_CHR2 = String.Empty

        Dim blnprew As Boolean

        blnprew = False

        ' The writing pass follows the same order the first pass counted: an FH at each later
        ' DNH_FIL_CHR2 change, a DH when header fields change, an HO on each new voucher, and a DM
        ' and an MO for every row.
        For Each drEntity In drs

            ' blnprew skips the group-change test on the first row, whose FH was already written
            ' before the loop.
            If blnprew Then

                'ファイルの区切りでファイルヘッダーを出力
                If strDNH_FIL_CHR2 <> DBNull2String(drEntity("DNH_FIL_CHR2"), 0) Then
                    clsNew = aryCol("FH")
                    If clsNew.strUsage = "YES" Then
                        drEntity("DNH_DEL_F") = CInt(dicwrt(drEntity("DNH_FIL_CHR2")))
                        'データ設定
                        objConfFH.ConvData(drEntity, strRec2)
                        'レコードデータ作成（固定長、ミックス対応）
                        strRec1 = LP_WriteRecords(strRec1, strRec2, clsNew, strPreMixed)
                        strPreMixed = clsNew.strMixedRec
                        ' A new group restarts numbering at 1 for its FH, but only when FH records
                        ' are used.
                        lngDel_F = 1
                    End If
                End If
            Else
                blnprew = True
            End If

            ' The saved DNH_FIL_CHR2 is updated at the end of every row, so the DH test sees a
            ' group change only on the first row of a new group.
            If _
                    strPreBST_CD = drEntity("DNH_BST_CD") And _
                    strPreGRP_CD = drEntity("DNH_GRP_CD") And _
                    strPreMSE_CD = drEntity("DNH_MSE_CD") And _
                    intPreNOU_DT = CInt(drEntity("DNH_NOU_DT")) And _
                    strPreDEN_NO = drEntity("DNH_DEN_NO") And _
                    shtPreDEN_EDA = CShort(drEntity("DNH_DEN_EDA")) Then

            Else 'ヘッダー部分が変わる場合

                'ヘッダー項目が変わる場合は伝票ヘッダを出力
                If Not ( _
                    (strDNH_FIL_CHR2 = DBNull2String(drEntity("DNH_FIL_CHR2"), 0)) And _
                    (strDNH_FIL_CHR4 = DBNull2String(drEntity("DNH_FIL_CHR4"), 0)) And _
                    (intDNH_FIL_NUM1 = DBNull2String(drEntity("DNH_FIL_NUM1"), 1)) And _
                    (strDNH_MSE_CD = DBNull2String(drEntity("DNH_MSE_CD"), 0)) And _
                    (intDNH_TNH_DT = DBNull2String(drEntity("DNH_TNH_DT"), 1)) And _
                    (intDNH_FIL_NUM2 = DBNull2String(drEntity("DNH_FIL_NUM2"), 1)) And _
                    (intDNH_FIL_NUM3 = DBNull2String(drEntity("DNH_FIL_NUM3"), 1)) And _
                    (intDNH_FIL_NUM4 = DBNull2String(drEntity("DNH_FIL_NUM4"), 1))) Then

                    '20090424 リピート項目はレコードごと
                    clsNew = aryCol("DH")
                    If clsNew.strUsage = "YES" Then
                        lngDel_F += 1
                        drEntity("DNH_DEL_F") = lngDel_F
                        'データ設定
                        objConfDH.ConvData(drEntity, strRec2)
                        'レコードデータ作成（固定長、ミックス対応）
                        strRec1 = LP_WriteRecords(strRec1, strRec2, clsNew, strPreMixed)
                        strPreMixed = clsNew.strMixedRec
                    End If

                End If

                'ヘッダー項目を退避し、それと違ったら出力する
                strDNH_FIL_CHR2 = DBNull2String(drEntity("DNH_FIL_CHR2"), 0)
                strDNH_FIL_CHR4 = DBNull2String(drEntity("DNH_FIL_CHR4"), 0)
                intDNH_FIL_NUM1 = DBNull2String(drEntity("DNH_FIL_NUM1"), 1)
                strDNH_MSE_CD = DBNull2String(drEntity("DNH_MSE_CD"), 0)
                intDNH_TNH_DT = DBNull2String(drEntity("DNH_TNH_DT"), 1)
                intDNH_FIL_NUM2 = DBNull2String(drEntity("DNH_FIL_NUM2"), 1)
                intDNH_FIL_NUM3 = DBNull2String(drEntity("DNH_FIL_NUM3"), 1)
                intDNH_FIL_NUM4 = DBNull2String(drEntity("DNH_FIL_NUM4"), 1)

                '20090424 リピート項目はレコードごと
                clsNew = aryCol("HO")
                If clsNew.strUsage = "YES" Then
                    lngDel_F += 1
                    drEntity("DNH_DEL_F") = lngDel_F
                    'データ設定
                    objConfHO.ConvData(drEntity, strRec2)
                    'レコードデータ作成（固定長、ミックス対応）
                    strRec1 = LP_WriteRecords(strRec1, strRec2, clsNew, strPreMixed)
                    strPreMixed = clsNew.strMixedRec
                End If

            End If

            '20090424 リピート項目はレコードごと
            clsNew = aryCol("DM")
            If clsNew.strUsage = "YES" Then
                lngDel_F += 1
                drEntity("DNH_DEL_F") = lngDel_F
                'データ設定
                objConfDM.ConvData(drEntity, strRec2)
                'レコードデータ作成（固定長、ミックス対応）
                strRec1 = LP_WriteRecords(strRec1, strRec2, clsNew, strPreMixed)
                strPreMixed = clsNew.strMixedRec
            End If

            clsNew = aryCol("MO")
            If clsNew.strUsage = "YES" Then
                lngDel_F += 1
                drEntity("DNH_DEL_F") = lngDel_F
                'データ設定
                objConfMO.ConvData(drEntity, strRec2)
                'レコードデータ作成（固定長、ミックス対応）
                strRec1 = LP_WriteRecords(strRec1, strRec2, clsNew, strPreMixed)
                strPreMixed = clsNew.strMixedRec
            End If

            '値の退避
            strPreBST_CD = drEntity("DNH_BST_CD")
            strPreGRP_CD = drEntity("DNH_GRP_CD")
            strPreMSE_CD = drEntity("DNH_MSE_CD")
            intPreNOU_DT = drEntity("DNH_NOU_DT")
            strPreDEN_NO = drEntity("DNH_DEN_NO")
            shtPreDEN_EDA = drEntity("DNH_DEN_EDA")
            strDNH_FIL_CHR2 = DBNull2String(drEntity("DNH_FIL_CHR2"), 0)

        Next

        'トレーラー系はループ外に
        clsNew = aryCol("DT")
        ' DT and FT are written once, after all rows, from the last row; they are not written per
        ' group or per voucher.
        If clsNew.strUsage = "YES" Then
            'データ設定
            objConfDT.ConvData(drs(drs.GetUpperBound(0)), strRec2)

            strRec1 = LP_WriteRecords(strRec1, strRec2, clsNew, strPreMixed)
            strPreMixed = clsNew.strMixedRec
        End If

        clsNew = aryCol("FT")
        If clsNew.strUsage = "YES" Then
            'データ設定
            objConfFT.ConvData(drs(drs.GetUpperBound(0)), strRec2)

            strRec1 = LP_WriteRecords(strRec1, strRec2, clsNew, strPreMixed)
            strPreMixed = clsNew.strMixedRec
        End If

        '最終行を書込
        If Trim(strRec1) <> String.Empty Then
            ' Whatever LP_WriteRecords still holds in its buffer is padded to intBaseLen and
            ' written as the final line. A buffer containing only spaces is not written.
            strRec1 = ITZ99Z.p_ITZ09A.RPadB(strRec1, Me.intBaseLen)
            Me.objSwriter.WriteLine(strRec1)
        End If

        Finally
            objSwriter.Close()
        End Try

        ' Reached only after the Finally has closed the stream; exceptions from the passes leave
        ' the method instead.
        Return True


    End Function
    ''' <summary>
    ''' Writes the CSV variant: one line per record and no packing or padding, so intBaseLen and the
    ''' packing settings play no part here. The FH is written once from the first row, and
    ''' DNH_FIL_CHR2 does not split the file into groups.
    ''' </summary>
    Private Function CreateSndFileCSV()
        Dim drCf000() As DataRow
        'ファイルパスを取得
        If Me.strFileName = String.Empty Then
            ' Without a path from the caller, the file becomes WKPATH\<strFileID>.csv, for example
            ' CNYFMT.csv; a missing WKPATH returns False.
            If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drCf000) Then
                Me.strFileName = ITZ99Z.Combine(CStr(drCf000(0).Item("VALUE")), Me.strFileID)
                Me.strFileName &= ".csv"
            Else
                Return False
            End If
        End If

        'ファイルオープン（ＳＪＩＳ）
        Try
            objSwriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsITOPD022", "CreateSndFileCSV", "送信ファイルパス=" & strFileName, ex.Message)
            Return False
        End Try
        Try

        'ヘッダー行を編集
        Dim drEntity As DataRow
        Dim drs() As DataRow = dsTemp.Tables(0).Select()

        '抽出時刻（一度だけ）
        datEnd = Now

        '区切り文字設定
        Select Case Me.strIdtLine
            Case "CRLF"
                Me.objSwriter.NewLine = vbCrLf
            Case "CR"
                Me.objSwriter.NewLine = vbCr
            Case "LF"
                Me.objSwriter.NewLine = vbLf
            Case "TAB"
                Me.objSwriter.NewLine = vbTab
            Case Else
                Me.objSwriter.NewLine = ""
        End Select

        Dim strRec As String = String.Empty   'レコード文字列

        'ファイルヘッダー
        Dim clsNew As structRec
        ' ConvDataCSV fills strRec with the whole line for the given row, and WriteLine appends
        ' the terminator chosen above.
        clsNew = aryCol("FH")
        If clsNew.strUsage = "YES" Then
            objConfFH.ConvDataCSV(drs(0), strRec) 'CSVデータファイル作成
            objSwriter.WriteLine(strRec)
        End If

        Dim drPre As DataRow = Nothing
        Dim strPreBST_CD As String = String.Empty
        Dim strPreGRP_CD As String = String.Empty
        Dim strPreMSE_CD As String = String.Empty
        Dim intPreNOU_DT As Integer = 0
        Dim strPreDEN_NO As String = String.Empty
        Dim shtPreDEN_EDA As Short = 0

        ' Output order for rows V1, V1, V2 with every kind used: FH, DH, HO, DM, MO, DM, MO,
        ' DT(V1), DH, HO, DM, MO, then DT(V2) and FT after the loop.
        For Each drEntity In drs

            'データ行作成処理
            If Not (strPreBST_CD = drEntity("DNH_BST_CD") And _
                    strPreGRP_CD = drEntity("DNH_GRP_CD") And _
                    strPreMSE_CD = drEntity("DNH_MSE_CD") And _
                    intPreNOU_DT = CInt(drEntity("DNH_NOU_DT")) And _
                    strPreDEN_NO = drEntity("DNH_DEN_NO") And _
                    shtPreDEN_EDA = CShort(drEntity("DNH_DEN_EDA"))) Then

                ' drPre is Nothing only on the first row, so a DT closing the previous voucher is
                ' written only from the second voucher on.
                If Not IsNothing(drPre) Then
                    '前の行のDT行を作成
                    clsNew = aryCol("DT")
                    If clsNew.strUsage = "YES" Then
                        objConfDT.ConvDataCSV(drPre, strRec) 'CSVデータファイル作成
                        objSwriter.WriteLine(strRec)
                    End If
                End If

                '新しい行のDH行を作成
                clsNew = aryCol("DH")
                If clsNew.strUsage = "YES" Then
                    objConfDH.ConvDataCSV(drEntity, strRec) 'CSVデータファイル作成
                    objSwriter.WriteLine(strRec)
                End If

                'DH後のHO行出力
                clsNew = aryCol("HO")
                If clsNew.strUsage = "YES" Then
                    objConfHO.ConvDataCSV(drEntity, strRec) 'CSVデータファイル作成
                    objSwriter.WriteLine(strRec)
                End If
            End If

            'DH後のDM行出力
            clsNew = aryCol("DM")
            If clsNew.strUsage = "YES" Then
                objConfDM.ConvDataCSV(drEntity, strRec) 'CSVデータファイル作成
                objSwriter.WriteLine(strRec)
            End If

            'DM後のMO行出力

            clsNew = aryCol("MO")
            If clsNew.strUsage = "YES" Then
                objConfMO.ConvDataCSV(drEntity, strRec) 'CSVデータファイル作成
                objSwriter.WriteLine(strRec)
            End If

            '値の退避
            strPreBST_CD = drEntity("DNH_BST_CD")
            strPreGRP_CD = drEntity("DNH_GRP_CD")
            strPreMSE_CD = drEntity("DNH_MSE_CD")
            intPreNOU_DT = drEntity("DNH_NOU_DT")
            strPreDEN_NO = drEntity("DNH_DEN_NO")
            shtPreDEN_EDA = drEntity("DNH_DEN_EDA")
            drPre = drEntity
        Next

        'DTは最終行出力
        clsNew = aryCol("DT")
        ' The last voucher's DT is written here because the loop writes a DT only when a following
        ' voucher starts.
        If clsNew.strUsage = "YES" Then
            objConfDT.ConvDataCSV(drs(drs.GetUpperBound(0)), strRec) 'CSVデータファイル作成
            objSwriter.WriteLine(strRec)
        End If


        'FTは最終行出力
        clsNew = aryCol("FT")
        If clsNew.strUsage = "YES" Then
            objConfFT.ConvDataCSV(drs(drs.GetUpperBound(0)), strRec) 'CSVデータファイル作成
            objSwriter.WriteLine(strRec)
        End If

        Finally
            objSwriter.Close()
        End Try
        Return True


    End Function
    ''' <summary>
    ''' Packs record text into lines of intBaseLen and returns what is still buffered. The caller
    ''' must pass the returned buffer back as strOld on the next call and flush it after the last
    ''' record. strOldMixed is the MIXEDREC setting of the kind written previously.
    ''' </summary>
    Private Function LP_WriteRecords(ByVal strOld As String, _
                                     ByVal strNew As String, _
                                     ByVal paraStruct As structRec, _
                                     ByVal strOldMixed As String) As String

        '機能      :レコードの書込処理
        '引数      :
        '返り      :
        '機能説明  :ミックスレコード（複数複数レコード含む）の場合は該当する
        '           :項目をつなげて書込行を作成する（末尾にて改行記号がはいる）
        '           :単独レコードの場合でも該当項目をつなげて一行を出力する
        '備考      :
        '履歴      :
        Dim lngPosI As Integer

        ' A mixed kind that follows a non-mixed one flushes any buffered text as its own padded
        ' line, then starts a fresh buffer with the new record.
        If paraStruct.strMixedRec = "YES" Then
            ' ''ミックスレコード（複数複数レコード含む）の場合・・・

            If strOldMixed = "NO" Then
                '書込データが存在する場合

                If strOld <> String.Empty Then
                    'レコード長にゼロパディング（基本レコード長に満たない場合のみ）
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If

                strOld = strOld & strNew
                Return strOld
            End If


            ' A mixed kind after a mixed one shares a line while the records fit. With intBaseLen
            ' 128: an 80-long buffer plus a 48-long record totals 128, so the line is written and
            ' the buffer emptied; a 100 buffer plus 48 exceeds 128, so the 100 is padded and
            ' written and the 48 becomes the new buffer; 60 plus 48 just appends.
            lngPosI = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)

            If lngPosI > intBaseLen Then
                '基本レコード長を超える場合

                If strOld <> String.Empty Then
                    '出力バッファに書込データが存在する場合
                    'レコード長にゼロパディング（基本レコード長に満たない場合のみ）
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = strNew
                    Return strOld
                End If

            ElseIf lngPosI = intBaseLen Then
                '基本レコード長に等しい場合

                If strOld <> String.Empty Then
                    '出力バッファに書込データが存在する場合
                    strOld = strOld & strNew
                    'レコード長にゼロパディング（基本レコード長に満たない場合のみ）
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                    Return strOld
                End If

            Else
                '基本レコードに満たない場合
                strOld = strOld & strNew
                Return strOld

            End If

            ' Reached only with an empty buffer and a record that alone fills or exceeds
            ' intBaseLen; that record is written as its own padded line.
            objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
            If paraStruct.strMultiRec = "YES" Then
                ' ''複数レコードの場合

                If strOldMixed = "NO" Then
                    '単独レコードが先に書き込まれた場合

                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                    strOld = strOld & strNew
                Else
                    lngPosI = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)

                    If lngPosI > intBaseLen Then
                        '基本レコード長を超える場合
                        If strOld <> String.Empty Then
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)  'レコード長にゼロパディング（基本レコード長に満たない場合のみ）
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                        End If
                        Return strOld

                    ElseIf lngPosI = intBaseLen Then
                        '基本レコード長に等しい場合
                        If strOld <> String.Empty Then
                            strOld = strOld & strNew
                            'レコード長にゼロパディング（基本レコード長に満たない場合のみ）
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                        End If

                    Else
                        '基本レコードに満たない場合
                        strOld = strOld & strNew

                    End If
                End If
            End If

        ElseIf paraStruct.strMultiRec = "YES" Then
            ' ''複数レコードの場合
            lngPosI = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
            '基本レコード長を超える場合
            If lngPosI > intBaseLen Then

                ' A multi-record kind that is not mixed follows the same packing rule. When the
                ' buffer is empty and the record alone fills or exceeds the line, the record is
                ' written by itself and the buffer stays empty.
                If strOld <> String.Empty Then
                    'レコード長にゼロパディング（基本レコード長に満たない場合のみ）
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = strNew
                Else
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                End If
                Return strOld

                '基本レコード長に等しい場合
            ElseIf lngPosI = intBaseLen Then

                If strOld <> String.Empty Then
                    strOld = strOld & strNew
                    'レコード長にゼロパディング（基本レコード長に満たない場合のみ）
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                Else
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                End If

            Else
                '基本レコードに満たない場合
                strOld = strOld & strNew

            End If

        Else
            '単独レコードの場合

            If strOld <> String.Empty Then
                'レコード長にゼロパディング（基本レコード長に満たない場合のみ）
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                ' A kind that is neither mixed nor multi-record flushes any buffer first, then
                ' writes the record alone, padded, and returns an empty buffer. It therefore
                ' always occupies whole lines of its own.
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
            End If

            strOld = strOld & strNew 'レコード長にゼロパディング（基本レコード長に満たない場合のみ）

            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
            objSwriter.WriteLine(strOld)
            strOld = String.Empty

        End If

        Return strOld

    End Function
    ''' <summary>
    ''' Stamps every voucher in dsTemp as sent and copies it into the received-history tables. It
    ''' must run inside the transactions ControlProc opens on both connections.
    ''' </summary>
    Private Function UpdateStatus() As Boolean
        '機能      :抽出終了日時、最終プロトコルを更新
        '返り      :True=正常終了
        '機能説明  :
        '備考      :UpdateStatus
        '履歴      :

        Dim drs() As DataRow

        Dim strSQL As String

        ''20140317 Start.
        Dim strSHS_DT As String

        If Format$(Date.Now, "yyyy").Length < 4 Then
            strSHS_DT = ITZ99Z.p_ITZ09B.EditDateSrash(Mid$(ITZ99Z.p_ITZ09B.GetSeireki(Format$(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & _
                  Format$(Date.Now, "HH:mm:ss")
        Else
            ' Normally the stamp is yyyy/MM/dd HH:mm:ss. The other branch runs only when the
            ' formatted year is shorter than four characters and builds the date through
            ' GetSeireki and EditDateSrash. The same string goes into every row and into InsTime.
            strSHS_DT = Format$(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If
        ''20140317 End.

        InsTime = strSHS_DT

        '抽出データを対象にＤＮＨレコードを順に更新する。
        drs = dsTemp.Tables(0).Select()

        Dim drEntity As DataRow
        Dim strPreBST_CD As String = String.Empty
        Dim strPreGRP_CD As String = String.Empty
        Dim strPreMSE_CD As String = String.Empty
        Dim intPreNOU_DT As Integer = 0
        Dim strPreDEN_NO As String = String.Empty
        Dim shtPreDEN_EDA As Short = 0
        Dim strSep As String = "," & vbCrLf



        ' One DNH update and one NYH insert are made per voucher, on the first row of each run of
        ' rows sharing the voucher key, and one NYM insert per row. The update goes through
        ' ITZ99Z's connection and both inserts through ITO99Z's.
        For Each drEntity In drs

            ' The voucher key here is the same six fields the file writers compare, so the header
            ' rows inserted match the vouchers written to the file.
            If Not (strPreBST_CD = drEntity("DNH_BST_CD") And _
                    strPreGRP_CD = drEntity("DNH_GRP_CD") And _
                    strPreMSE_CD = drEntity("DNH_MSE_CD") And _
                    intPreNOU_DT = CInt(drEntity("DNH_NOU_DT")) And _
                    strPreDEN_NO = drEntity("DNH_DEN_NO") And _
                    shtPreDEN_EDA = CShort(drEntity("DNH_DEN_EDA"))) Then

                '伝票データの終了日時を管理
                strSQL = ""
                ' Sets the send date and the update date to the same stamp and DNH_UPD_KBN to 2.
                ' The row is matched by chain and vendor code plus the voucher key; text values
                ' pass through ReSNGL, and NOU_DT and DEN_EDA are inserted as plain numbers after
                ' CInt and CShort.
                strSQL = "UPDATE ITTDNH SET " & vbCrLf
                strSQL = strSQL & " DNH_SHS_DT = '" & strSHS_DT & "'," & vbCrLf
                strSQL = strSQL & " DNH_UPD_DT = '" & strSHS_DT & "'," & vbCrLf
                strSQL = strSQL & " DNH_UPD_KBN = 2 " & vbCrLf
                strSQL = strSQL & "WHERE DNH_SYA_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_BST_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(DBNull2String(drEntity("DNH_BST_CD"), 0)) & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_GRP_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(DBNull2String(drEntity("DNH_GRP_CD"), 0)) & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_MSE_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(DBNull2String(drEntity("DNH_MSE_CD"), 0)) & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_TRI_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_NOU_DT  =  " & CStr(CInt(drEntity("DNH_NOU_DT"))) & "" & vbCrLf
                strSQL = strSQL & "  AND DNH_DEN_NO  = '" & ITZ99Z.p_ITZ09A.ReSNGL(DBNull2String(drEntity("DNH_DEN_NO"), 0)) & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_DEN_EDA =  " & CStr(CShort(drEntity("DNH_DEN_EDA"))) & "" & vbCrLf
                ITZ99Z.p_ITZ09D.Execute(strSQL)


                strSQL = ""
                ' The values are positional and must stay aligned with this 28-column list.
                ' Several columns take differently named fields: NYH_NYT_DT from DNH_NOU_DT,
                ' NYH_NYT_TIME from DNH_FIL_NUM1, NYH_SHIKI_KBN from DNH_FIL_CHR2 and NYH_GEN_KEI
                ' from DNH_FIL_NUM5. NYH_CMH_NO and NYH_DEL_F are fixed at 0.
                strSQL = "INSERT INTO ITTNYH ("
                strSQL = strSQL & " NYH_SYA_CD, NYH_MSE_CD, NYH_TRI_CD, NYH_NYT_DT, NYH_NYT_TIME,NYH_TNH_DT,NYH_DEN_NO,NYH_CMH_NO," & vbCrLf
                strSQL = strSQL & " NYH_DAT_KBN, NYH_SYU_DT,NYH_BUMON_CD,NYH_DEN_KBN,NYH_URI_KBN,NYH_BIN,NYH_FIL_CHR1,NYH_SHIKI_KBN," & vbCrLf
                strSQL = strSQL & " NYH_SHK_CD,NYH_NI_CD,NYH_KOU_CD,NYH_HAT_DT,NYH_SYA_NM,NYH_MSE_NM,NYH_HAKO_SU,NYH_YUSO_SYU," & vbCrLf
                strSQL = strSQL & " NYH_GEN_KEI,NYH_BIKO,NYH_ADD_DT,NYH_DEL_F )"
                strSQL = strSQL & " VALUES ( " & vbCrLf
                strSQL = strSQL & "'" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & strSep 'NYH_SYA_CD
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_MSE_CD"), 0) & strSep
                strSQL = strSQL & "'" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_NOU_DT"), 1) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_FIL_NUM1"), 1) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_TNH_DT"), 1) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_DEN_NO"), 0) & strSep
                strSQL = strSQL & "0" & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_DAT_KBN"), 0) & strSep 'NYH_DAT_KBN
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_FIL_NUM4"), 1) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_BUN_CD"), 0) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_DEN_KBN"), 0) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_URI_KBN"), 1) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_BIN"), 1) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_FIL_CHR1"), 0) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_FIL_CHR2"), 0) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_FIL_CHR3"), 0) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_FIL_CHR4"), 0) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_FIL_CHR5"), 0) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_HAT_DT"), 1) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_SYA_NM"), 0) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_MSE_NM"), 0) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_FIL_NUM2"), 1) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_FIL_NUM3"), 1) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_FIL_NUM5"), 1) & strSep
                strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_BIKO"), 0) & strSep
                strSQL = strSQL & "'" & strSHS_DT & "'," & vbCrLf
                strSQL = strSQL & "0 ) " & vbCrLf
                Me.ITO99Z.p_ITZ09D.Execute(strSQL)

            End If

            ' The values are positional across 34 columns. NYM_SU and NYM_ZANSU both take DNM_SU,
            ' NYM_HTN_KBN is NULL, NYM_ZAN_DT is 0, NYM_SHO_KBN comes from DNM_FIL_CHR3,
            ' NYM_NOU_KBN from DNM_KPN_RYU and NYM_TEI_TAN from DNM_TEI_HTN.
            strSQL = "INSERT INTO ITTNYM ("
            strSQL = strSQL & " NYM_SYA_CD, NYM_MSE_CD, NYM_TRI_CD, NYM_NYT_DT, NYM_DEN_NO,NYM_GYO_NO,NYM_CMH_NO," & vbCrLf
            strSQL = strSQL & " NYM_NOU_KBN,NYM_JAN_CD,NYM_HSH_CD,NYM_SHO_CD,NYM_SHO_KBN,NYM_SHO_NM,NYM_SHO_KKK," & vbCrLf
            strSQL = strSQL & " NYM_SIZ,NYM_IRO,NYM_SU,NYM_ZANSU,NYM_HTN_SU,NYM_HTN_KBN,NYM_TANI,NYM_IRISU,NYM_ZAN_DT," & vbCrLf
            strSQL = strSQL & " NYM_GEN_TAN,NYM_BAI_TAN,NYM_GEN_GAK,NYM_BAI_GAK,NYM_TEI_SU,NYM_TEI_TAN,NYM_TEI_GNK,NYM_TEI_BIK," & vbCrLf
            strSQL = strSQL & " NYM_FIL_CHR1,NYM_ADD_DT,NYM_DEL_F )"
            strSQL = strSQL & " VALUES ( " & vbCrLf
            strSQL = strSQL & "'" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & strSep 'NYM_SYA_CD
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_MSE_CD"), 0) & strSep
            strSQL = strSQL & "'" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_NOU_DT"), 1) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_DEN_NO"), 0) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_GYO_NO"), 0) & strSep
            strSQL = strSQL & "0" & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_KPN_RYU"), 0) & strSep 'NYM_NOU_KBN
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_JAN_CD"), 0) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_HSH_CD"), 0) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_SHO_CD"), 0) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_FIL_CHR3"), 0) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_SHO_NM"), 0) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_SHO_KKK"), 0) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_SHO_SIZ"), 0) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_SHO_IRO"), 0) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_SU"), 1) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_SU"), 1) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_HTN_SU"), 1) & strSep
            strSQL = strSQL & "NULL" & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_TANI"), 0) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_IRISU"), 1) & strSep
            strSQL = strSQL & "0" & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_GEN_TAN"), 1) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_BAI_TAN"), 1) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_GEN_GAK"), 1) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_BAI_GAK"), 1) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_TEI_SU"), 1) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_TEI_HTN"), 1) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_TEI_GNK"), 1) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNM_TEI_BIK"), 1) & strSep
            strSQL = strSQL & DBNull2StrSQL(drEntity("DNH_FIL_CHR1"), 0) & strSep
            strSQL = strSQL & "'" & strSHS_DT & "'," & vbCrLf
            strSQL = strSQL & "0 ) " & vbCrLf
            Me.ITO99Z.p_ITZ09D.Execute(strSQL)

            strPreBST_CD = drEntity("DNH_BST_CD")
            strPreGRP_CD = drEntity("DNH_GRP_CD")
            strPreMSE_CD = drEntity("DNH_MSE_CD")
            intPreNOU_DT = drEntity("DNH_NOU_DT")
            strPreDEN_NO = drEntity("DNH_DEN_NO")
            shtPreDEN_EDA = drEntity("DNH_DEN_EDA")

        Next

        ' No path returns False. An error inside Execute can only end the method as an exception,
        ' which travels up through ControlProc's Finally.
        Return True

    End Function
    ''' <summary>
    ''' Converts a column value to text for comparisons. Type 0 returns the value as a string and
    ''' DBNull as empty; Type 1 returns the CInt form and DBNull as "0", so 12.6 becomes "13". Any
    ''' other Type returns Nothing. Callers assign Type 1 results to Integer variables, which relies
    ''' on Option Strict Off to convert them back.
    ''' </summary>
    Public Function DBNull2String(ByVal data As Object, ByVal Type As Integer) As String
        If IsDBNull(data) Then
            Select Case Type
                Case 0
                    Return ""
                Case 1
                    Return CStr(0)
            End Select
        End If
        Select Case Type
            Case 0  '文字列
                Return data
            Case 1  '数字
                Return CStr(CInt(data))
        End Select
    End Function
    ''' <summary>
    ''' Produces an SQL literal. DBNull becomes NULL for both types. Type 0 wraps the ReSNGL form of
    ''' the value in single quotes. Type 1 returns NULL for an empty string and otherwise the number
    ''' after CDbl, so "007" becomes 7. A non-numeric Type 1 value makes CDbl throw.
    ''' </summary>
    Public Function DBNull2StrSQL(ByVal data As Object, ByVal Type As Integer) As String

        If IsDBNull(data) Then
            Select Case Type
                Case 0
                    Return "NULL"
                Case 1
                    Return "NULL"
            End Select
        End If

        Select Case Type
            Case 0  '文字列
                Return "'" & ITZ99Z.p_ITZ09A.ReSNGL(data) & "'"
            Case 1  '数字
                If CStr(data) = String.Empty Then
                    Return "NULL"
                Else
                    Return CStr(CDbl(data))
                End If

        End Select

    End Function

End Class

''' <summary>
''' Builds an outbound data file from the rows a caller puts in dsTemp and, for most file IDs,
''' passes it to the ITBP sender and then stamps the sent rows in the database. ControlProc drives
''' the flow: LP_GetConfigInfo reads the per-file settings into aryCol and the seven ClsITZ09H
''' record formatters. CreateSndFile (fixed, packed records through LP_WriteRecords) or
''' CreateSndFileCSV (one line per record) then writes through the shared objSwriter. On the fixed
''' path, MakeTLData inserts an ITTSKT totals row and MakeTLRec reads it back for the file trailer.
''' DelData and strSimeDT carry that context on to DelTLData and UpdateStatus. Callers must set
''' dsTemp, strFileID and strFormat before ControlProc, and must use the two-argument constructor
''' whenever the database steps run.
''' </summary>
Public Class ClsITOPF032
    ''' <summary>
    ''' Layout settings for one record type, built from the config rows that share one KEY2 value;
    ''' strMultiRec and strMixedRec default to "NO", and only the literal "YES" turns either packing
    ''' mode on.
    ''' </summary>
    Private Structure structRec
        Dim strRecID As String         'ヘッダーキー情報１(ﾚｺｰﾄﾞID)
        Dim strIdent As String         'ヘッダーキー情報２(ﾚｺｰﾄﾞ識別子)
        Dim strUsage As String         'ヘッダーキー情報３(ﾚｺｰﾄﾞ使用有無)
        Dim strMultiRec As String      '複数明細レコード詰込設定
        Dim strMixedRec As String      '複合レコード設定
        ''' <summary>
        ''' Stays 0 when RECLEN is missing or not numeric; validation rejects 0 only when strFormat
        ''' is "FIXED".
        ''' </summary>
        Dim intRecLen As Integer       'レコード長
    End Structure
    '*****************************************************************************
    ' PG-ID       : ClsITOPF032.vb
    ' System      : 統合ＥＯＳシステム
    ' Title       : ＰＯＳシステムデータファイル(POS⇒ＨＴ／ＨＴ⇒POS)クラス
    ' Comment     : ＰＯＳシステムデータファイル(POS⇒ＨＴ／ＨＴ⇒POS)の
    '             : 送受信データファイルの作成。
    '             : 送受信処理実行モジュール(送信)．
    ' 履歴
    ' [Ver ]　　[Date]　　　[Comments]
    ' 1.00　　　2013/03/25　新規
    '
    '*****************************************************************************
    '-- 共通クラス宣言 --'
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Assigned only by the two-argument constructor; MakeTLData, MakeTLRec, DelTLData and
    ''' UpdateStatus all run their SQL through it.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    ' ｸﾞﾛｰﾊﾞﾙ変数 '
    '伝票情報格納ﾃﾞｰﾀｾｯﾄデータビュー
    Public dsTemp As DataSet
    ''' <summary>
    ''' Rebuilt by each LP_GetConfigInfo call. It maps a record ID (the KEY2 value, such as "FH" or
    ''' "DM") to a boxed structRec. Looking up an absent ID returns Nothing, and CType turns that
    ''' into an empty structRec whose usage is not "YES", so absent record types are skipped.
    ''' </summary>
    Dim aryCol As SortedList
    ''' <summary>
    ''' One formatter per record type, created for the current file ID by LP_GetConfigInfo and set
    ''' back to Nothing when that load fails; the create methods call ConvData or ConvDataCSV on
    ''' them.
    ''' </summary>
    Private objConfFH As ITZP.ClsITZ09H         'システム設定SV
    Private objConfDH As ITZP.ClsITZ09H         'システム設定SV
    Private objConfHO As ITZP.ClsITZ09H         'システム設定SV
    Private objConfDM As ITZP.ClsITZ09H         'システム設定SV
    Private objConfMO As ITZP.ClsITZ09H         'システム設定SV
    Private objConfDT As ITZP.ClsITZ09H         'システム設定SV
    Private objConfFT As ITZP.ClsITZ09H         'システム設定SV

    ''' <summary>
    ''' Set from the first data row's SKH_KIKAN_ED by MakeTLData and used unquoted as the
    ''' SKH_SIME_DT filter in UpdateStatus, so UpdateStatus relies on MakeTLData having run earlier
    ''' on the same object.
    ''' </summary>
    Private strSimeDT As String
    ' グローバル変数 '
    Public strFileID As String                  'データファイルＩＤ
    ''' <summary>
    ''' Only the value "FIXED" turns on the checks for record length, base length and identifier
    ''' length.
    ''' </summary>
    Public strFormat As String                  '形式区分
    ''' <summary>
    ''' When empty, the create methods build a path under the WKPATH setting and store it here; a
    ''' name supplied by the caller is used as it stands.
    ''' </summary>
    Public strFileName As String                'ファイル名
    ''' <summary>
    ''' "R" skips the ITTSKT insert in CreateSndFile; an empty value makes ControlProc stamp the
    ''' sent rows after a successful send. The value is also passed to the sender.
    ''' </summary>
    Public strReRunMode As String
    ''' <summary>
    ''' Set to the current time when writing of the file body starts.
    ''' </summary>
    Public datEnd As System.DateTime
    ''' <summary>
    ''' Physical line length: LP_WriteRecords pads every line it writes to this length and also uses
    ''' it as the packing limit.
    ''' </summary>
    Public intBaseLen As Integer                'レコード長
    ''' <summary>
    ''' Read from the IDTLEN setting and checked only for being non-zero in FIXED format.
    ''' </summary>
    Private intIdtLen As Integer                '識別子項目長
    ''' <summary>
    ''' Must be non-zero in every format, or configuration loading fails.
    ''' </summary>
    Public intIdtPos As Integer                 '識別子項目開始位置
    ''' <summary>
    ''' Chooses the writer's line terminator: "CRLF", "CR", "LF" or "TAB". Any other value gives an
    ''' empty terminator, so records follow each other with no separator.
    ''' </summary>
    Public strIdtLine As String
    Public TL_SQL As String

    ''' <summary>
    ''' Opened by CreateSndFile or CreateSndFileCSV and closed in their Finally blocks.
    ''' LP_WriteRecords writes to it, so it may only be called while one of those methods is
    ''' running.
    ''' </summary>
    Private objSwriter As System.IO.StreamWriter

    ''' <summary>
    ''' Receives the timestamp that UpdateStatus wrote into SKH_SKS_DT.
    ''' </summary>
    Public strN As String

    'TL用バックアップデータ
    Private DelData As DataRow

    '******************************************************************************
    '＠機能：
    '　　　　コンストラクタ
    '＠戻り値：
    '　　　　なし
    '＠機能説明：
    '　　　　プライベート変数の初期化
    '******************************************************************************
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        ' With this constructor ITO99Z stays Nothing, so the methods that query ITTSKH or ITTSKT
        ' need the other constructor.
        ITZ99Z = paraITZ99Z
    End Sub

    '******************************************************************************
    '概要：コンストラクタ
    '******************************************************************************
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByVal paraITO99Z As ITOP.ClsITO99Z)
        ' Both shared helper objects are kept: ITZ99Z for configuration, messages and files,
        ' ITO99Z for the database statements.
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

    '******************************************************************************
    '＠機能：
    '　　　　送受信データファイル作成制御処理
    '＠戻り値：
    '　　　　正常終了：True
    '　　　　異常終了：False
    '******************************************************************************
    Public Function ControlProc() As Boolean

        '送信データ存在チェック
        If dsTemp.Tables(0).Rows.Count = 0 Then
            ' An empty data table fails at once with no message, but control still falls through
            ' to the configuration reset at the end.
            ControlProc = False
        '設定ファイル情報読込み
        ElseIf Not LP_GetConfigInfo() Then
            ' LP_GetConfigInfo shows its own message for most failures, so none is shown here.
            ControlProc = False
        Else
            ' "CSKFMT" and "FSKFMT" only write the file and stop, and "TSKFMT" writes the file and
            ' then sends it. Any other ID goes straight to the sender without a file being written
            ' here.
            Select Case strFileID
                Case "CSKFMT"
                    ControlProc = CreateSndFileCSV()
                Case "FSKFMT"
                    ControlProc = CreateSndFile()
                Case Else
                    ' AndAlso keeps CreateSndFile from running for IDs other than "TSKFMT"; those
                    ' IDs pass straight to the send step.
                    If strFileID = "TSKFMT" AndAlso Not CreateSndFile() Then
                        ControlProc = False
                    Else
                        '送信処理
                        Dim objITB011 As ITBP.ClsITB011
                        ' The sender receives only the file ID, the "SND" mode and the rerun flag,
                        ' not strFileName.
                        objITB011 = New ITBP.ClsITB011(ITZ99Z)
                        objITB011.ITB099.strFileID = strFileID
                        objITB011.ITB099.strProcMode = "SND"
                        objITB011.ITB099.strReRunMode = strReRunMode
                        ControlProc = objITB011.ControlProc()
                        If Not ControlProc Then
                            ' MakeTLData inserted the ITTSKT totals row before any transaction
                            ' here, so it is deleted explicitly. DelTLData does nothing when
                            ' DelData is Nothing, for example after a rerun.
                            DelTLData(DelData)      'TLデータを削除
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "通信エラーです", "ClsITB011")
                        Else
                            '再送信区分の確認
                            If strReRunMode = String.Empty Then
                                ' Only a first-time send (empty rerun flag) stamps SKH_SKS_DT; a
                                ' rerun leaves the rows as they are and returns the sender's
                                ' result.
                                ITZ99Z.p_ITZ09D.BeginTrans()        'トランザクションの開始
                                '送信済みのﾃﾞｰﾀのｽﾃｰﾀｽを更新
                                If UpdateStatus() Then
                                    ITZ99Z.p_ITZ09D.CommitTrans()
                                    ControlProc = True
                                Else
                                    ' A failed status update also removes the totals row, so
                                    ' neither table keeps a trace of this send.
                                    DelTLData(DelData)      'TLデータを削除
                                    ITZ99Z.p_ITZ09D.RollbackTrans()
                                    ControlProc = False
                                End If
                            End If
                        End If
                    End If
            End Select
        End If
        ' Runs on every path, early failures included: the settings loaded for strFileID are
        ' dropped and the "ITOPF" settings are loaded again into the shared configuration object.
        ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)
        Call ITZ99Z.p_ITZ09E.GetConfFile("ITOPF")
    End Function

    '=============================================================================
    '機能      : 設定ファイル情報読込み
    '
    '返り値    : True  = 正常
    '            False = 異常
    '
    '機能説明  : 設定ファイルをDataSetに読込み、内容をセット
    '
    '備考      : 
    '=============================================================================
    Public Function LP_GetConfigInfo()

        Dim i As Integer
        Dim AryComn() As DataRow
        Dim strKey2 As String
        Dim recDum As structRec

        ' aryCol is replaced, not cleared, so no entry from an earlier file ID carries over into
        ' this one.
        aryCol = Nothing
        aryCol = New SortedList

        '設定ファイルをDataSetに読込み。
        If Not ITZ99Z.p_ITZ09E.GetConfFile(String.Empty, String.Empty, strFileID) Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsITOPF032")
            LP_GetConfigInfo = False
            GoTo LP_END
        End If

        ' Sorting by KEY1 and then KEY2 keeps the rows of one record ID together, and the grouping
        ' loop depends on that. If one ID appeared in two separate runs it would be added twice,
        ' and SortedList.Add throws on the duplicate key.
        AryComn = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFileID).Select(String.Empty, "KEY1 ASC,KEY2 ASC")
        ' An upper bound below 1 means zero rows or one row, so at least two setting rows are
        ' required.
        If CInt(AryComn.GetUpperBound(0)) < 1 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", "ClsITOPF032")
            LP_GetConfigInfo = False
            GoTo LP_END
        Else
            '初期化。
            strKey2 = String.Empty
            ' File-level values start at 0 or empty so that any setting left missing is caught by
            ' the checks after the loop.
            intBaseLen = 0
            intIdtPos = 0
            intIdtLen = 0
            strIdtLine = String.Empty

            Dim intRecCnt As Integer = 0
            '構造体クリア
            recDum = New structRec
            ' recDum collects the settings of the record ID being read; it is reset to these
            ' defaults each time the ID changes.
            recDum.strIdent = String.Empty
            recDum.strUsage = String.Empty
            recDum.strMultiRec = "NO"
            recDum.strMixedRec = "NO"
            recDum.intRecLen = 0
            recDum.strRecID = String.Empty

            'Ver1.20(H20.9.29)項目チェックを追加 ===============START
            For i = AryComn.GetLowerBound(0) To AryComn.GetUpperBound(0)
                If IsDBNull(AryComn(i).Item("KUBUN")) = True Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", "ClsITOPF032")
                    LP_GetConfigInfo = False
                    GoTo LP_END
                End If

                If IsDBNull(AryComn(i).Item("KEY1")) = True Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", "ClsITOPF032")
                    LP_GetConfigInfo = False
                    GoTo LP_END
                End If

                If IsDBNull(AryComn(i).Item("KEY2")) = True Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", "ClsITOPF032")
                    LP_GetConfigInfo = False
                    GoTo LP_END
                End If

                ' FILE rows never touch recDum or strKey2, so they do not close the record
                ' currently being collected.
                If AryComn(i).Item("KEY1") = "FILE" Then
                    Select Case AryComn(i).Item("KEY2")
                        Case "BASELEN"
                            ' VALUE is converted implicitly, so a non-numeric BASELEN, IDTPOS or
                            ' IDTLEN throws instead of returning False.
                            intBaseLen = AryComn(i).Item("VALUE")
                        Case "IDTPOS"
                            intIdtPos = AryComn(i).Item("VALUE")
                        Case "IDTLEN"
                            intIdtLen = AryComn(i).Item("VALUE")
                        Case "IDTLINE"
                            strIdtLine = AryComn(i).Item("VALUE")
                    End Select
                Else
                    ' A record row without KEY3 fails with no message shown.
                    If IsDBNull(AryComn(i).Item("KEY3")) = True Then
                        LP_GetConfigInfo = False
                        GoTo LP_END
                    End If
                    '初回Key2をキープ
                    If strKey2 = String.Empty Then
                        ' The first record row opens the first group without closing anything.
                        strKey2 = AryComn(i).Item("KEY2")
                    End If
                    'key2がキープ値と異なる場合
                    If AryComn(i).Item("KEY2") <> strKey2 Then
                        'データをコレクションにセット
                        '使用有無FIELDのチェック(ヌルは不可)
                        If recDum.strUsage = String.Empty Then
                            ' Reached when KEY2 changes, which closes the previous record. Every
                            ' record must state USAGE. IDENT is required only for used records,
                            ' and RECLEN only for used records in FIXED format, so unused record
                            ' types can stay mostly blank.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITOPF032")
                            LP_GetConfigInfo = False
                            GoTo LP_END
                        Else
                            If recDum.strUsage = "YES" Then
                                If recDum.strIdent = String.Empty Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITOPF032")
                                    LP_GetConfigInfo = False
                                    GoTo LP_END
                                'Ver1.20(H20.9.29) レコード長枠追加に伴う条件追加 =============START
                                Else
                                    'レイアウトが"FIXED"、且つ、"レコード長"未設定の場合
                                    If strFormat = "FIXED" And recDum.intRecLen = 0 Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITOPF032")
                                        LP_GetConfigInfo = False
                                        GoTo LP_END
                                    End If
                                    'Ver1.20(H20.9.29) レコード長枠追加に伴う条件追加 ============END
                                End If
                            End If
                        End If
                        ' Only a record that passed these checks is stored under its ID; then a
                        ' fresh default structure takes the new row.
                        aryCol.Add(recDum.strRecID, recDum)
                        intRecCnt = intRecCnt + 1

                        '構造体クリア
                        recDum = Nothing
                        recDum = New structRec
                        recDum.strIdent = String.Empty
                        recDum.strUsage = String.Empty
                        recDum.strMultiRec = "NO"
                        recDum.strMixedRec = "NO"
                        recDum.intRecLen = 0
                        recDum.strRecID = String.Empty
                        '今回Key2をキープ
                        strKey2 = AryComn(i).Item("KEY2")
                    End If
                    '1行ごとKEY2セット
                    recDum.strRecID = AryComn(i).Item("KEY2")

                    ' Every row of the group sets the ID again, so the stored ID always equals the
                    ' group's KEY2.
                    Select Case AryComn(i).Item("KEY3")
                        ' A null IDENT or USAGE becomes empty, which the group checks then report;
                        ' a null MULTIREC or MIXEDREC keeps the "NO" default.
                        Case "IDENT"
                            If IsDBNull(AryComn(i).Item("VALUE")) Then
                                recDum.strIdent = String.Empty
                            Else
                                recDum.strIdent = AryComn(i).Item("VALUE")
                            End If
                        Case "USAGE"
                            If IsDBNull(AryComn(i).Item("VALUE")) Then
                                recDum.strUsage = String.Empty
                            Else
                                recDum.strUsage = AryComn(i).Item("VALUE")
                            End If
                        Case "MULTIREC"
                            If IsDBNull(AryComn(i).Item("VALUE")) = False Then
                                recDum.strMultiRec = CStr(AryComn(i).Item("VALUE"))
                            End If
                        Case "MIXEDREC"
                            If IsDBNull(AryComn(i).Item("VALUE")) = False Then
                                recDum.strMixedRec = CStr(AryComn(i).Item("VALUE"))
                            End If
                        Case "RECLEN"
                            ' A non-numeric RECLEN becomes 0, which validation then rejects in
                            ' FIXED format.
                            If Not IsNumeric(AryComn(i).Item("VALUE")) Then
                                recDum.intRecLen = 0
                            Else
                                recDum.intRecLen = CInt(AryComn(i).Item("VALUE"))
                            End If
                    End Select
                End If
            Next
            'Ver1.20(H20.9.29)項目チェックを追加 ==============END
            If recDum.strUsage = String.Empty Then
                ' The last group never meets a change of KEY2, so it is checked and stored here
                ' under the same rules. With no record rows at all, its empty usage fails this
                ' check.
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITOPF032")
                LP_GetConfigInfo = False
                GoTo LP_END
            Else
                If recDum.strUsage = "YES" Then
                    If recDum.strIdent = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITOPF032")
                        LP_GetConfigInfo = False
                        GoTo LP_END
                    Else
                        'レイアウトが"FIXED"、且つ、"レコード長"未設定の場合
                        If strFormat = "FIXED" And recDum.intRecLen = 0 Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITOPF032")
                            LP_GetConfigInfo = False
                            GoTo LP_END
                        End If
                    End If
                End If
            End If

            aryCol.Add(recDum.strRecID, recDum)
            intRecCnt = intRecCnt + 1

            ' BASELEN and IDTLEN are required only in FIXED format; IDTPOS is required in every
            ' format.
            If strFormat = "FIXED" And intBaseLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", "ClsITOPF032")
                LP_GetConfigInfo = False
                GoTo LP_END
            ElseIf intIdtPos = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", "ClsITOPF032")
                LP_GetConfigInfo = False
                GoTo LP_END
            ElseIf strFormat = "FIXED" And intIdtLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", "ClsITOPF032")
                LP_GetConfigInfo = False
                GoTo LP_END
            End If
            recDum = Nothing

            If aryCol.Count = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", "ClsITOPF032")
                LP_GetConfigInfo = False
                GoTo LP_END
            End If

            ' Each known file ID gets seven formatters named by its prefix, "RL" and the record
            ' suffix; for example "FSK" + "RL" + "FH" gives "FSKRLFH". For any other file ID the
            ' formatter fields keep their earlier values.
            Select Case strFileID

                Case "FSKFMT"

                    objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLFH")
                    objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLDH")
                    objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLHO")
                    objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLDM")
                    objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLMO")
                    objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLDT")
                    objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLFT")

                Case "TSKFMT"

                    objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLFH")
                    objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLDH")
                    objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLHO")
                    objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLDM")
                    objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLMO")
                    objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLDT")
                    objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLFT")

                Case "CSKFMT"

                    objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLFH")
                    objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLDH")
                    objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLHO")
                    objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLDM")
                    objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLMO")
                    objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLDT")
                    objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLFT")

            End Select
            'ファイルヘッダ構成
            With aryCol("FH")
                ' An ID missing from aryCol comes back as Nothing, and CType then gives an empty
                ' structure, so the formatter for that type is never asked to load.
                recDum = CType(aryCol("FH"), structRec)
            End With
            If recDum.strUsage = "YES" Then
                ' GetRecordInf is called only for record types in use, in file order from file
                ' header to file trailer. The first failure stops the load with its own message.
                If Not objConfFH.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", "ClsITOPF032")
                    LP_GetConfigInfo = False
                    GoTo LP_END
                End If
            End If
            '伝票ヘッダ構成
            With aryCol("DH")
                recDum = CType(aryCol("DH"), structRec)
            End With
            If recDum.strUsage = "YES" Then
                If Not objConfDH.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", "ClsITOPF032")
                    LP_GetConfigInfo = False
                    GoTo LP_END
                End If
            End If

            '伝票ヘッダオプション構成
            With aryCol("HO")
                recDum = CType(aryCol("HO"), structRec)
            End With
            If recDum.strUsage = "YES" Then

                If Not objConfHO.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", "ClsITOPF032")
                    LP_GetConfigInfo = False
                    GoTo LP_END
                End If
            End If

            '伝票明細構成
            With aryCol("DM")
                recDum = CType(aryCol("DM"), structRec)
            End With
            If recDum.strUsage = "YES" Then
                If Not objConfDM.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", "ClsITOPF032")
                    LP_GetConfigInfo = False
                    GoTo LP_END
                End If
            End If

            '伝票明細オプション構成
            With aryCol("MO")
                recDum = CType(aryCol("MO"), structRec)
            End With

            If recDum.strUsage = "YES" Then
                If Not objConfMO.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", "ClsITOPF032")
                    LP_GetConfigInfo = False
                    GoTo LP_END
                End If
            End If

            '伝票トレーラ構成
            With aryCol("DT")
                recDum = CType(aryCol("DT"), structRec)
            End With
            If recDum.strUsage = "YES" Then
                If Not objConfDT.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", "ClsITOPF032")
                    LP_GetConfigInfo = False
                    GoTo LP_END
                End If
            End If

            'ファイルトレーラ構成
            With aryCol("FT")
                recDum = CType(aryCol("FT"), structRec)
            End With

            If recDum.strUsage = "YES" Then
                If Not objConfFT.GetRecordInf() Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", "ClsITOPF032")
                    LP_GetConfigInfo = False
                    GoTo LP_END
                End If
            End If
            ' True is set only after all seven record types have passed.
            LP_GetConfigInfo = True
        End If

LP_END:
        ' On any failure all seven formatters are released, so no formatter from a failed load
        ' stays on the object.
        If Not LP_GetConfigInfo Then
            objConfFH = Nothing
            objConfDH = Nothing
            objConfHO = Nothing
            objConfDM = Nothing
            objConfMO = Nothing
            objConfDT = Nothing
            objConfFT = Nothing
        End If

    End Function

    '=============================================================================
    '機能      : 送信データファイル作成処理
    '
    '返り値    : True  = 正常
    '            False = 異常
    '
    '機能説明  : 
    '
    '備考      : 
    '=============================================================================
    Private Function CreateSndFile()

        '送信データ読込
        Dim strLine As String
        Dim strLineDum As String

        Dim i As Integer
        Dim Recldr() As DataRow
        Dim AryComn() As DataRow
        Dim recDum As structRec
        Dim strMixedRec As String

        Dim intprtno As Integer

        '接続先情報の読込み
        If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", "CFTRN") Then
            ' Both connection settings tables must load; a failure returns False without a
            ' message.
            Return False
        End If
        If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", "CFSNDRCV") Then
            Return False
        End If

        Try
            ' Reading Columns.Count tests that the table exists: a missing name returns Nothing
            ' from the table collection, and the resulting exception is logged here instead of
            ' surfacing later.
            i = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Columns.Count           'Ver1.20(H20.09.29)
        Catch Except As Exception
            ITZ99Z.WriteLog("ClsITOPF032", "CreateSndFile", "ファイル名 = CFTRN.xml", Except.Message)
            Return False
        End Try

        Dim strSQL As String

        '送信するファイルの接続先コードの取得
        strSQL = String.Empty
        ' Quotes in the chain and vendor codes are doubled so the values stay inside the
        ' DataTable.Select string literals.
        strSQL = strSQL & "CF010_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' and "
        strSQL = strSQL & "CF010_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
        AryComn = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Select(strSQL)

        If AryComn.Length = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより出荷ＰＣファイル名を設定して下さい", "ClsITOPF032")
            Return False
        Else
            ' Only the first matching connection row is used; its CF010_PRT_NO feeds the CFSNDRCV
            ' lookup below.
            intprtno = CInt(Trim(CStr(AryComn(0).Item("CF010_PRT_NO"))))

            ' Delete marks the matched row as deleted in the in-memory settings table, and Select
            ' with default options leaves deleted rows out on later lookups.
            AryComn(0).Delete()
            Try
                i = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Columns.Count           'Ver1.20(H20.09.29)
            Catch Except As Exception
                ITZ99Z.WriteLog("ClsITOPF032", "CreateSndFile", "ファイル名 = CFSNDRCV.xml", Except.Message)
                Return False
            End Try

            strSQL = String.Empty
            strSQL = strSQL & "CF019_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' and "
            strSQL = strSQL & "CF019_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' and "
            ' The number is quoted here. CF019_SR_KBN '1' and the file ID narrow the match to one
            ' kind of entry for this file.
            strSQL = strSQL & "CF019_PRT_NO = '" & intprtno & "' and "
            strSQL = strSQL & "CF019_SR_KBN = '1'"
            'Ver1.20(H20.06.18) 
            strSQL = strSQL & " and CF019_FILE_ID = '" & Replace(strFileID, "'", "''") & "' "

            AryComn = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(strSQL)
            If AryComn.Length = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより出荷ＰＣファイル名を設定して下さい", "ClsITOPF032")
                Return False

            End If

            ' A file name from the caller skips the naming below. Otherwise the name is
            ' CF019_PC_FILE_NM plus ".dt0" under the WKPATH setting, so "SHIP" becomes
            ' WKPATH\SHIP.dt0.
            If strFileName = String.Empty Then

                '合成(送信ファイルのパス)
                strFileName = Trim(CStr(AryComn(0).Item("CF019_PC_FILE_NM")))
                strFileName = strFileName & ".dt0"

                AryComn(0).Delete()
                ' GetConfInfo reuses AryComn for the WKPATH rows; in debug mode the path is placed
                ' one directory up.
                If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), AryComn) Then
                    strFileName = ITZ99Z.Combine(AryComn(0).Item("VALUE"), strFileName)
                    If ITZ99Z.blnDebug Then
                        strFileName = ITZ99Z.Combine("..\", strFileName)
                    End If
                Else
                    Return False
                End If
            End If
        End If

        'ファイル「オープン」名称設定(43)
        Try
            ' False for append overwrites any existing file of the same name; the text is written
            ' in Shift_JIS.
            objSwriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsITOPF032", "CreateSndFile", "送信ファイルパス=" & strFileName, ex.Message)
            Return False
        End Try


        ' The Finally below closes the writer on every exit from here on, including the Return
        ' False after a failed MakeTLData.
        Try
        'データ行変換処理    (49)
        Recldr = dsTemp.Tables(0).Select()    '全部読込

        ' Renumbers SKH_SEQ_NO in memory so each store group leaves a gap before its first detail.
        ' Rows for stores A, A, B get 3, 4 and 6, leaving 2 and 5 free for the slip headers.
        ' FSKFMT keeps the numbers it was given.
        If strFileID <> "FSKFMT" Then
            Dim dNo As String = String.Empty
            Dim setSeq As Long = 1
            For z As Long = Recldr.GetLowerBound(0) To Recldr.GetUpperBound(0)     'Ver1.20(09/12/10)
                If dNo = Recldr(z)("SKH_MSE_CD") Then
                    setSeq = setSeq + 1
                    Recldr(z).Item("SKH_SEQ_NO") = setSeq
                Else
                    ' A change of store adds 2, skipping one number for that slip's header.
                    setSeq = setSeq + 2
                    Recldr(z).Item("SKH_SEQ_NO") = setSeq
                End If
                dNo = Recldr(z)("SKH_MSE_CD")
            Next
            ' After the loop setSeq equals the last row's number, so the first row's SKH_DEL_F
            ' gets that number plus 1 (7 in the example). MakeTLRec puts the same value into
            ' SKT_CMH_NO.
            Recldr(0).Item("SKH_DEL_F") = setSeq + 1
        End If

        datEnd = Now()              '送信日時を作成

        '---------通信制御コードの設定--------------
        '2001.11.8---ADD---------S----------------
        Select Case strIdtLine
            ' Same terminator rule as in CreateSndFileCSV; it decides what each WriteLine appends.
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
        '2001.11.8---ADD---------E----------------

        '最初のデータを読込む
        ' 発注データから送信ファイル編集

        strLine = String.Empty      'データ行
        strLineDum = String.Empty   'エンコード文字列
        ' Starting with "YES" makes a leading mixed record go into the buffer instead of forcing a
        ' flush. After each record, strMixedRec carries that record's MIXEDREC setting into the
        ' next LP_WriteRecords call.
        strMixedRec = "YES"         '複合レコード設定


        With aryCol("FH")
            recDum = CType(aryCol("FH"), structRec)
        End With
        ' The file header is encoded from the first data row.
        If recDum.strUsage = "YES" Then
            objConfFH.ConvData(Recldr(0), strLineDum)              'データ行のエンコード
            strLine = LP_WriteRecords(strLine, strLineDum, recDum, strMixedRec)
            strMixedRec = recDum.strMixedRec
        End If

        ' 発注データから送信ファイル編集
        '伝票ヘッダ
        Dim DataNextLast As DataRow
        ' DataNextLast keeps the previous row, so that its slip trailer can be written once the
        ' store code changes.
        DataNextLast = Nothing

        Dim DataCd As String
        DataCd = String.Empty

        For i = Recldr.GetLowerBound(0) To Recldr.GetUpperBound(0)


            ' A new slip starts whenever SKH_MSE_CD differs from the previous row's value. Rows
            ' are not sorted here, so a store that appears again later opens another slip.
            If DataCd <> Recldr(i)("SKH_MSE_CD") Then

                '一つ前のデータのフッタを作成
                If DataNextLast IsNot Nothing Then
                    '伝票トレーラ
                    With aryCol("DT")
                        recDum = CType(aryCol("DT"), structRec)
                    End With
                    If recDum.strUsage = "YES" Then
                        objConfDT.ConvData(DataNextLast, strLineDum)       'データ行のエンコード
                        strLine = LP_WriteRecords(strLine, strLineDum, recDum, strMixedRec)
                        strMixedRec = recDum.strMixedRec
                    End If
                End If


                With aryCol("DH")
                    recDum = CType(aryCol("DH"), structRec)
                End With
                If recDum.strUsage = "YES" Then
                    'データ行のエンコード
                    Recldr(i)("SKH_SEQ_NO") = CDbl(Recldr(i)("SKH_SEQ_NO")) - 1
                    objConfDH.ConvData(Recldr(i), strLineDum)
                    Recldr(i)("SKH_SEQ_NO") = CDbl(Recldr(i)("SKH_SEQ_NO")) + 1
                    strLine = LP_WriteRecords(strLine, strLineDum, recDum, strMixedRec)
                    strMixedRec = recDum.strMixedRec
                End If

                With aryCol("HO")
                    recDum = CType(aryCol("HO"), structRec)
                End With
                If recDum.strUsage = "YES" Then
                    objConfHO.ConvData(Recldr(i), strLineDum)       'データ行のエンコード
                    strLine = LP_WriteRecords(strLine, strLineDum, recDum, strMixedRec)
                    strMixedRec = recDum.strMixedRec
                End If
            End If

            ' Every row produces a detail record and a detail option record when those types are
            ' in use.
            With aryCol("DM")
                recDum = CType(aryCol("DM"), structRec)
            End With
            If recDum.strUsage = "YES" Then
                objConfDM.ConvData(Recldr(i), strLineDum)       'データ行のエンコード
                strLine = LP_WriteRecords(strLine, strLineDum, recDum, strMixedRec)
                strMixedRec = recDum.strMixedRec
            End If

            With aryCol("MO")
                recDum = CType(aryCol("MO"), structRec)
            End With

            If recDum.strUsage = "YES" Then
                objConfMO.ConvData(Recldr(i), strLineDum)                  'データ行のエンコード
                strLine = LP_WriteRecords(strLine, strLineDum, recDum, strMixedRec)
                strMixedRec = recDum.strMixedRec
            End If
            DataCd = Recldr(i)("SKH_MSE_CD")

            DataNextLast = Recldr(i)
        Next
        '伝票トレーラ
        With aryCol("DT")
            recDum = CType(aryCol("DT"), structRec)
        End With
        If recDum.strUsage = "YES" Then
            ' The closing slip trailer uses the last row, which is the final group's last row.
            objConfDT.ConvData(Recldr(Recldr.GetUpperBound(0)), strLineDum)       'データ行のエンコード
            strLine = LP_WriteRecords(strLine, strLineDum, recDum, strMixedRec)
            strMixedRec = recDum.strMixedRec
        End If

        'ファイルトレーラ


        With aryCol("FT")
            recDum = CType(aryCol("FT"), structRec)
        End With

        If recDum.strUsage = "YES" Then
            'ＴＬデータ作成
            If strReRunMode <> "R" Then
                ' A rerun ("R") reads the ITTSKT row left by the first send instead of inserting
                ' another one.
                If Not MakeTLData(Recldr(0)) Then
                    Return False
                End If
            End If

            ' The trailer is encoded from the ITTSKT totals row, whose SKT_CMH_NO MakeTLRec sets
            ' to the last sequence number plus 1.
            objConfFT.ConvData(MakeTLRec(Recldr(0), Recldr(Recldr.GetUpperBound(0))), strLineDum)       'データ行のエンコード
            strLine = LP_WriteRecords(strLine, strLineDum, recDum, strMixedRec)
            strMixedRec = recDum.strMixedRec
        End If


        '残りのデータを書き込み
        If Trim(strLine) <> String.Empty Then
            ' LP_WriteRecords can leave packed records in the buffer; they are padded to the base
            ' length and written before the file closes.
            strLine = ITZ99Z.p_ITZ09A.RPadB(strLine, intBaseLen)
            objSwriter.WriteLine(strLine)
        End If

        Finally
            objSwriter.Close()
        End Try

        Return True

    End Function

    Private Function CreateSndFileCSV()
        Dim Recldr() As DataRow
        Dim strLine As String
        Dim i As Integer
        Dim DataNextLast As DataRow
        Dim recDum As structRec
        Dim AryComn() As DataRow

        'ファイル名が指定されていない。
        If strFileName = String.Empty Then
            ' The CSV path is WKPATH plus the file ID and ".csv", so "CSKFMT" gives
            ' WKPATH\CSKFMT.csv.
            If Not ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), AryComn) Then
                Return False
            End If
            '合成(送信ファイルのパス)
            strFileName = ITZ99Z.Combine(AryComn(0).Item("VALUE"), strFileID)
            strFileName = strFileName & ".csv"
        End If

        'ファイル「オープン」名称設定(43)
        Try
            objSwriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsITOPF032", "CreateSndFileCSV", "送信ファイルパス=" & strFileName, ex.Message)
            Return False
        End Try

        ' No LP_WriteRecords packing or padding happens here: each encoded record is written as
        ' its own line.
        Try
        'データ行変換処理    (49)
        Recldr = dsTemp.Tables(0).Select()    '全部読込

        datEnd = Now()              '送信日時を作成

        '---------通信制御コードの設定--------------
        '2001.11.8---ADD---------S----------------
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

        '発注データのヘッダーを書き込む
        strLine = String.Empty
        With aryCol("FH")
            recDum = CType(aryCol("FH"), structRec)
        End With
        If recDum.strUsage = "YES" Then
            ' ConvDataCSV fills strLine, and that one variable is reused for every record.
            objConfFH.ConvDataCSV(Recldr(0), strLine)
            objSwriter.WriteLine(strLine)
        End If

        '発注データから送信ファイル編集
        '伝票情報を書き込む  
        DataNextLast = Nothing

        ' These six values form the slip key. They start empty or zero, so the first row opens a
        ' slip unless its key equals those starting values.
        Dim BinCd As String         '取引先コード
        BinCd = String.Empty
        Dim SyCd As String          '送信区分
        SyCd = String.Empty
        Dim DataCd As String        '店舗コード
        DataCd = String.Empty
        Dim Day As Integer          '納品日
        Day = 0
        Dim HmNo As String          '伝票Ｎｏ
        HmNo = String.Empty
        Dim HmEda As Short          '伝票枝番 
        HmEda = 0

        ' And does not short-circuit, so all six columns are read and converted on every row. A
        ' slip ends when any one of them differs from the previous row's value.
        For i = Recldr.GetLowerBound(0) To Recldr.GetUpperBound(0)
            '伝票情報ヘッダ行（5レコード目）
            If Not (BinCd = Recldr(i)("DNH_BST_CD") And       '取引先コード
                    SyCd = Recldr(i)("DNH_GRP_CD") And       '送信区分
                    DataCd = Recldr(i)("DNH_MSE_CD") And     '店舗コード
                    Day = CInt(Recldr(i)("DNH_NOU_DT")) And        '納品日 
                    HmNo = Recldr(i)("DNH_DEN_NO") And       '伝票番号
                    HmEda = CShort(Recldr(i)("DNH_DEN_EDA"))) Then   '伝票枝番

                '１つ前の伝票のフッター作成
                If DataNextLast IsNot Nothing Then
                    'フッダーの書込み
                    With aryCol("DT")
                        recDum = CType(aryCol("DT"), structRec)
                    End With
                    If recDum.strUsage = "YES" Then
                        objConfDT.ConvDataCSV(DataNextLast, strLine)
                        objSwriter.WriteLine(strLine)
                    End If
                End If

                With aryCol("DH")
                    recDum = CType(aryCol("DH"), structRec)
                End With
                If recDum.strUsage = "YES" Then
                    objConfDH.ConvDataCSV(Recldr(i), strLine)
                    objSwriter.WriteLine(strLine)
                End If

                With aryCol("HO")
                    recDum = CType(aryCol("HO"), structRec)
                End With
                If recDum.strUsage = "YES" Then
                    objConfHO.ConvDataCSV(Recldr(i), strLine)
                    objSwriter.WriteLine(strLine)
                End If
            End If
            With aryCol("DM")
                recDum = CType(aryCol("DM"), structRec)
            End With
            If recDum.strUsage = "YES" Then
                objConfDM.ConvDataCSV(Recldr(i), strLine)
                objSwriter.WriteLine(strLine)
            End If

            With aryCol("MO")
                recDum = CType(aryCol("MO"), structRec)
            End With
            If recDum.strUsage = "YES" Then
                objConfMO.ConvDataCSV(Recldr(i), strLine)
                objSwriter.WriteLine(strLine)
            End If

            '取引先コード・送信区分・店舗コード・納品日・伝票番号・伝票枝番を保持
            BinCd = Recldr(i)("DNH_BST_CD")             '取引先コード
            SyCd = Recldr(i)("DNH_GRP_CD")             '送信区分
            DataCd = Recldr(i)("DNH_MSE_CD")            '店舗コード
            ' Day is an Integer, so DNH_NOU_DT must convert to a whole number here as well as in
            ' the key comparison.
            Day = Recldr(i)("DNH_NOU_DT")               '納品日
            HmNo = Recldr(i)("DNH_DEN_NO")              '伝票番号
            HmEda = Recldr(i)("DNH_DEN_EDA")            '伝票枝番
            DataNextLast = Recldr(i)
        Next

        'データの最終行にフッダーを作成
        With aryCol("DT")
            recDum = CType(aryCol("DT"), structRec)
        End With
        If recDum.strUsage = "YES" Then
            objConfDT.ConvDataCSV(Recldr(Recldr.GetUpperBound(0)), strLine)
            objSwriter.WriteLine(strLine)
        End If

        '最後にCSVデータのトレーラ作成
        With aryCol("FT")
            recDum = CType(aryCol("FT"), structRec)
        End With
        If recDum.strUsage = "YES" Then
            ' Unlike the fixed path, the CSV trailer is encoded from the last data row, and no
            ' ITTSKT row is made.
            objConfFT.ConvDataCSV(Recldr(Recldr.GetUpperBound(0)), strLine)
            objSwriter.WriteLine(strLine)
        End If

        Finally
            objSwriter.Close()
        End Try
        Return True
    End Function

    '=============================================================================
    '機能      : レコード編集
    '
    '返り値    : 
    '
    '機能説明  : レコードタイプに合せて編集
    '
    '備考      : 
    '=============================================================================
    'レコードのタイプ(単一レコード・複数明細レコード詰込･複合レコード)を判断
    'しデータを格納する

    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
        'レコードのタイプ(単一レコード・複数明細レコード詰込･複合レコード)を判断
        'しデータを格納する

        '------経過レコード が複合レコードの場合---------------------------------------------------------
        If paraStruct.strMixedRec = "YES" Then                  '判断は現在のレコードの情報で判断。
            ' strOld is the buffered text not yet written, strNew the record just encoded,
            ' paraStruct its settings and strOldMixed the previous record's MIXEDREC value. The
            ' function writes whatever completes a line and returns the new buffer. A mixed record
            ' after a non-mixed one first flushes the buffer, padded to intBaseLen, and then
            ' starts a new buffer.
            If strOldMixed = "NO" Then                          '前レコードが複合レコードでない場合

                If strOld <> String.Empty Then              'Ver1.20(H20.11.10)
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If

                strOld = strOld & strNew

                Return strOld
            Else                                                'strOldMixed = "YES"　継続複合レコードの場合
                ' Continuing a mixed run compares the combined LenB lengths with intBaseLen. With
                ' base 256 and 180 buffered, a new length of 100 gives 280, which is over, so the
                ' 180 are written padded and the 100 stay buffered. A new length of 76 fills the
                ' line exactly, so the line is written and the buffer is left empty.
                Select Case ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                    Case Is > intBaseLen
                        ' With nothing buffered, a record as long as a line or longer falls
                        ' through to the checks below and is then written on its own.
                        If strOld = String.Empty Then
                            '何も溜まっていない場合は、このレコードを下の複数レコード判定の後で
                            '基本長に切って出力する。
                        Else
                            ' 次の段落
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = strNew
                            Return strOld
                        End If
                    Case Is = intBaseLen
                        If strOld = String.Empty Then
                            '何も溜まっていない場合は、このレコードを下の複数レコード判定の後で
                            '出力する。
                        Else
                            '区切りの位置となるので出力
                            strOld = strOld + strNew
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                            Return strOld
                        End If
                    Case Is < intBaseLen
                        '現在の段落に
                        strOld = strOld + strNew
                        Return strOld
                End Select
            End If
            '------経過レコード が複数明細レコードの場合---------------------------------------------------------
            If paraStruct.strMultiRec = "YES" Then               '複数レコード詰込
                ' Reached from the mixed branch only with an empty buffer and a record that fills
                ' a line by itself, so no case here adds to the buffer.
                If strOldMixed = "NO" Then                          '前レコードが複合レコードでない場合

                    If strOld <> String.Empty Then              'Ver1.20(H20.11.10)
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    Else
                        strOld = strOld & strNew
                    End If
                Else                                                'strOldMixed = "YES"　継続複合レコードの場合
                    Select Case ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                        Case Is > intBaseLen
                            If strOld = String.Empty Then

                            Else
                                ' 次の段落
                                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                                objSwriter.WriteLine(strOld)
                                strOld = String.Empty
                                Return strOld
                            End If
                        Case Is = intBaseLen
                            If strOld = String.Empty Then

                            Else
                                '区切りの位置となるので出力
                                strOld = strOld + strNew
                                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                                objSwriter.WriteLine(strOld)
                                strOld = String.Empty
                                Return strOld
                            End If
                        Case Is < intBaseLen
                            '現在の段落に
                            strOld = strOld + strNew
                            Return strOld
                    End Select
                End If
            End If
            ' After those fall-through cases the record is written alone, padded by RPadB, and the
            ' buffer stays empty.
            If strOld = String.Empty Then objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
            '------経過レコード が単一レコードの場合---------------------------------------------------------
        ElseIf paraStruct.strMultiRec = "YES" Then

            ' Non-mixed packed records join the buffer until a line is full. With base 128 and
            ' length 50, the buffer grows to 50 and then 100; the third record makes 150, so the
            ' 100 are written padded and 50 stay. Records of length 64 pair exactly and are
            ' written as 128.
            Select Case ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                Case Is > intBaseLen
                    ' A record at least a line long with nothing buffered is written alone, and
                    ' the buffer stays empty.
                    If strOld = String.Empty Then
                        objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    Else
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = strNew
                        Return strOld
                    End If
                Case Is = intBaseLen
                    If strOld = String.Empty Then
                        objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    Else
                        '区切りの位置となるので出力
                        strOld = strOld + strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                Case Is < intBaseLen
                    strOld = strOld + strNew
                    Return strOld
            End Select
        Else '単一レコードの場合。 AND 旧レコードの情報を書き出し。
            ' A single record always gets its own line: the buffer is flushed first, then the
            ' record is padded and written, and an empty buffer is returned.
            If strOld <> String.Empty Then              'Ver1.20(H20.11.10)
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
            End If

            strOld = strOld & strNew

            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
            objSwriter.WriteLine(strOld)
            strOld = String.Empty
        End If

        Return strOld

    End Function

    Private Function UpdateStatus() As Boolean

        Dim sendDT As String
        Dim wkstrSQL As String

        ' A year that formats to fewer than four characters goes through GetSeireki and
        ' EditDateSrash with the settings table; otherwise the time is formatted directly as
        ' "yyyy/MM/dd HH:mm:ss".
        If Format(DateTime.Now, "yyyy").Length < 4 Then
            sendDT = Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)    'ITIMP010送信時間
            sendDT = ITZ99Z.p_ITZ09B.EditDateSrash(sendDT) & " " & Format(DateTime.Now, "HH:mm:ss")
        Else
            sendDT = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If
        '送信成功時のみ送信フラグをＯＮする。  
        strN = sendDT
        ' Stamps every unsent ITTSKH row of this chain and vendor whose SKH_SIME_DT equals
        ' strSimeDT, the period end saved by MakeTLData. strSimeDT goes into the SQL unquoted.
        wkstrSQL = ""
        wkstrSQL = wkstrSQL & "UPDATE ITTSKH SET " & vbCrLf
        wkstrSQL = wkstrSQL & " SKH_SKS_DT = '" & sendDT & "' " & vbCrLf
        wkstrSQL = wkstrSQL & "WHERE SKH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        wkstrSQL = wkstrSQL & "  AND SKH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        wkstrSQL = wkstrSQL & "  AND SKH_SKS_DT IS NULL " & vbCrLf
        wkstrSQL = wkstrSQL & " AND SKH_SIME_DT = " & strSimeDT & vbCrLf

        ' A False result here makes ControlProc roll back and delete the totals row.
        If ITO99Z.p_ITZ09D.Execute(wkstrSQL) = False Then
            Return False
        End If


        Return True
    End Function

    ''' <summary>
    ''' ＴＬデータを作成する
    ''' </summary>
    ''' <remarks></remarks>
    Public Function MakeTLData(ByVal data As DataRow) As Boolean

        Dim strSQL As String
        Dim strWHERE As String

        Dim LIdtWriter As String
        Dim sendDT As String

        Dim sendCnt As Long = 0
        Dim sendGak As Double
        Dim sendShoGak As Double

        ' Only the first data row is read. Its period start and end select the ITTSKH rows
        ' totalled below, and the end is kept in strSimeDT for UpdateStatus.
        Dim kikanST As String = data("SKH_KIKAN_ST")
        Dim kikanED As String = data("SKH_KIKAN_ED")

        strSimeDT = kikanED

        '新しい時刻を取得
        If Format(DateTime.Now, "yyyy").Length < 4 Then
            ' Same timestamp rule as in UpdateStatus; this value becomes SKT_ADD_DT.
            sendDT = Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)    'ITIMP010送信時間
            sendDT = ITZ99Z.p_ITZ09B.EditDateSrash(sendDT) & " " & Format(DateTime.Now, "HH:mm:ss")
        Else
            sendDT = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        ' strWHERE starts as Nothing, which concatenates as an empty string. The period values go
        ' in unquoted, and SKH_SKS_DT IS NULL limits the totals to rows not yet sent.
        strWHERE = strWHERE & " WHERE SKH_KIKAN_ST = " & kikanST & " And SKH_KIKAN_ED = " & kikanED
        strWHERE = strWHERE & " AND SKH_SKS_DT IS NULL "
        strWHERE = strWHERE & " AND SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        strWHERE = strWHERE & " AND SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"

        '伝票枚数をカウント
        strSQL = " SELECT COUNT(SKH_DEN_NO) AS CNT FROM ITTSKH "
        ' COUNT(SKH_DEN_NO) counts non-null slip numbers, not distinct ones; if no row is read,
        ' the count stays 0.
        strSQL = strSQL & strWHERE

        With ITO99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                If .p_oleRdr.Read() Then
                    sendCnt = .GetDouble(.p_oleRdr, "CNT")
                End If
            End If
            .p_oleRdr.Close()
        End With

        '金額の合計を取得
        strSQL = " SELECT SUM(SKH_SK_GAK) as SK_GAK, SUM(SKH_SHO_GAK) as SK_Ta_GAK "
        ' With SKH_SKS_DT filtered to NULL, grouping by vendor and send date gives at most one
        ' row; with no rows both sums stay 0.
        strSQL = strSQL & " FROM ITTSKH "
        strSQL = strSQL & strWHERE
        strSQL = strSQL & " GROUP BY SKH_TRI_CD,SKH_SKS_DT "
        With ITO99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                'レード
                If .p_oleRdr.Read() Then
                    sendGak = .GetDouble(.p_oleRdr, "SK_GAK")
                    sendShoGak = .GetDouble(.p_oleRdr, "SK_Ta_GAK")
                End If
            End If
            .p_oleRdr.Close()
        End With

        '伝票枚数と金額データを登録
        'データの書き込み
        LIdtWriter = " INSERT INTO ITTSKT (" & vbCrLf
        ' The totals row is inserted with SKT_DEL_F 0 and no transaction of its own; DelTLData
        ' removes it by the same chain, vendor and period if the send later fails.
        LIdtWriter = LIdtWriter & " SKT_SYA_CD,SKT_TRI_CD,SKT_KIKAN_ST,SKT_KIKAN_ED,SKT_DEN_SU,SKT_SK_KEI,SKT_SHO_KEI,SKT_ADD_DT,SKT_DEL_F ) VALUES (" & vbCrLf
        LIdtWriter = LIdtWriter & " '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'," & vbCrLf
        LIdtWriter = LIdtWriter & " '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'," & vbCrLf         '取引先コード
        LIdtWriter = LIdtWriter & " " & kikanST & "," & vbCrLf                         '期間開始
        LIdtWriter = LIdtWriter & " " & kikanED & "," & vbCrLf                         '期間終了
        LIdtWriter = LIdtWriter & " " & sendCnt & "," & vbCrLf                         '枚数
        LIdtWriter = LIdtWriter & " " & sendGak & "," & vbCrLf                         '売上金額
        LIdtWriter = LIdtWriter & " " & sendShoGak & "," & vbCrLf                      '消費税
        LIdtWriter = LIdtWriter & " '" & sendDT & "'," & vbCrLf
        LIdtWriter = LIdtWriter & "  0 ) " & vbCrLf

        'ＳＱＬの実行
        If ITO99Z.p_ITZ09D.Execute(LIdtWriter) = False Then
            Return False
        End If

        ' DelData is set only after a successful insert, so DelTLData has nothing to delete when
        ' no row was made.
        DelData = data

        Return True
    End Function

    Public Function MakeTLRec(ByVal data As DataRow, ByVal dataLast As DataRow) As DataRow

        Dim strSQL As String
        ' This local dsTemp hides the public field of the same name, so the caller's data set is
        ' not touched.
        Dim dsTemp As DataSet
        Dim RecTL As DataRow()

        ' The first row supplies the period used to find the ITTSKT row, and dataLast supplies the
        ' sequence number.
        Dim kikanST As String = data("SKH_KIKAN_ST")
        Dim kikanED As String = data("SKH_KIKAN_ED")

        strSQL = " SELECT * FROM ITTSKT "
        strSQL = strSQL & " WHERE SKT_SYA_CD ='" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' "
        strSQL = strSQL & " AND SKT_TRI_CD ='" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' "
        strSQL = strSQL & " AND SKT_KIKAN_ST =" & kikanST
        strSQL = strSQL & " AND SKT_KIKAN_ED =" & kikanED

        'データセット作成
        dsTemp = Nothing
        ' The ITTSKT row for this chain, vendor and period is loaded into a fresh data set; on a
        ' rerun this is the row written by the first send.
        Call ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTSKT", strSQL)

        'ＴＬデータの作成
        RecTL = dsTemp.Tables(0).Select("")

        If RecTL.Length <= 0 Then
            ReDim RecTL(1)
        Else
            ' SKT_CMH_NO becomes the last data row's SKH_SEQ_NO plus 1 (6 becomes 7 in the earlier
            ' example), the same value stored in the first row's SKH_DEL_F. Only the first ITTSKT
            ' row found is returned.
            RecTL(0)("SKT_CMH_NO") = CDbl(dataLast("SKH_SEQ_NO")) + 1
        End If
        Return RecTL(0)

    End Function

    Public Function DelTLData(ByVal data As DataRow) As Boolean

        ' Nothing means no totals row was inserted in this run (a rerun, an unused file trailer,
        ' or a failure before MakeTLData), so True is returned with nothing to delete.
        If data Is Nothing OrElse IsDBNull(data) Then
            Return True
        End If

        Dim strSQL As String

        Dim kikanST As String = data("SKH_KIKAN_ST")
        Dim kikanED As String = data("SKH_KIKAN_ED")

        'データの削除
        strSQL = " DELETE FROM ITTSKT " & vbCrLf
        ' Deletes every ITTSKT row for this vendor, period and chain, not only the row inserted in
        ' this run.
        strSQL = strSQL & " WHERE SKT_TRI_CD='" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' "
        strSQL = strSQL & "AND SKT_KIKAN_ST = " & kikanST & " And SKT_KIKAN_ED = " & kikanED
        strSQL = strSQL & " AND SKT_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        If ITO99Z.p_ITZ09D.Execute(strSQL) = False Then
            Return False
        End If

        Return True

    End Function

End Class

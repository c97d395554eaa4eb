''' <summary>
''' Builds an outbound transmission file from the rows of dsTemp's first table and, depending on the
''' file ID, hands it to the ITB011 send step and then marks the source rows as sent in the
''' database. ControlProc drives the sequence. LP_GetConfigInfo loads the per-file-ID layout into
''' aryCol and builds the seven objConf record formatters. Then either CreateSndFile or
''' CreateSndFileCSV writes through the shared objSwriter; CreateSndFile packs its records into
''' lines with LP_WriteRecords. UpdateStatus runs inside a transaction that ControlProc opens. Both
''' writers rely on intBaseLen and strIdtLine, which are set during config loading, so
''' LP_GetConfigInfo must succeed first. Records come out in file header, slip header, header
''' option, detail, detail option, slip trailer, file trailer order. Each group break is found by
''' comparing a row with the one before it, so the input rows must already be sorted by their group
''' keys.
''' </summary>
Public Class ClsITOPJP042

#Region "メンバー定数の定義"
    ''' <summary>Ｚ＿共通</summary>
    Private ITZ99Z As ITZP.ClsITZ99Z

    ''' <summary>Ｏ＿共通</summary>
    Private ITO99Z As ITOP.ClsITO99Z

    ''' <summary>Ｏ＿共通メソッド群</summary>
    Private ITOPJP098 As ClsITOPJP098

#End Region

#Region "メンバー変数の定義"

    '------------------------------------------------------------------------------------------------------------------------
    '　MY DATAS
    '------------------------------------------------------------------------------------------------------------------------
    Public dsTemp As DataSet
    ''' <summary>
    ''' Both writers set this to Now just before they write records, so after a build it holds the
    ''' time writing began.
    ''' </summary>
    Public datEnd As Date

    '------------------------------------------------------------------------------------------------------------------------
    '　MY DATARECORD
    '------------------------------------------------------------------------------------------------------------------------
    ' FH:ファイルヘッダ
    Private objConfFH As ITZP.ClsITZ09H
    '　DH:伝票ヘッダ
    Private objConfDH As ITZP.ClsITZ09H
    ' HO:伝票ヘッダオプション
    Private objConfHO As ITZP.ClsITZ09H
    ' DM:伝票明細
    Private objConfDM As ITZP.ClsITZ09H
    ' MO:伝票明細オプション
    Private objConfMO As ITZP.ClsITZ09H
    ' DT:伝票トレーラ
    Private objConfDT As ITZP.ClsITZ09H
    ' FT:ファイルトレーラ
    Private objConfFT As ITZP.ClsITZ09H

    ''' <summary>ファイルＩＤ</summary>
    Public strFileID As String
    ''' <summary>ファイル種別（固定長／可変長／ＣＳＶ）</summary>
    Public strFormat As String
    ''' <summary>送信ファイル名</summary>
    Public strFileName As String
    ''' <summary>
    ''' Passed through to ITB099.strReRunMode. When it is empty, ControlProc also runs UpdateStatus
    ''' after a successful send. Any other value sends without touching the status tables.
    ''' </summary>
    Public strReRunMode As String
    ''' <summary>基本レコード長</summary>
    Public intBaseLen As Integer
    ''' <summary>識別子項目長</summary>
    Private intIdtLen As Integer
    ''' <summary>識別子位置</summary>
    Public intIdtPos As Integer
    ''' <summary>識別子区切り文字</summary>
    ''' <remarks>レコードの区切りに使う文字。　フォーマットが可変長</remarks>
    Public strIdtLine As String

    Public TL_SQL As String
    ''' <summary>
    ''' Receives the timestamp string that UpdateStatus writes into SKH_SKS_DT, so the caller can
    ''' read back the exact sent time once ControlProc returns.
    ''' </summary>
    Public strN As String
    Private DelData As DataRow

    Public checkSaiSoushin As Boolean
    ''' <summary>
    ''' Only UpdateStatus reads this. It takes characters 1–4 as the year and 6–7 as the month, so
    ''' "2024/03" becomes 202403. If those pieces are not numeric, CInt throws, and UpdateStatus
    ''' turns that into a False return.
    ''' </summary>
    Public txtSyori As String

    ' 送信ファイル書込処理用オブジェクト
    Private objSwriter As System.IO.StreamWriter

    ''' <summary>ファイル構成情報</summary>
    Private aryCol As Collections.SortedList

#End Region

#Region "レコード構造体"
    ''' <summary>
    ''' レコードパラメータの定義
    ''' </summary>
    Private Structure structRec
        ''' <summary>レコードＩＤ</summary>
        Public strRecID As String
        ''' <summary>識別子</summary>
        Public strIdent As String
        ''' <summary>レコード使用の有無</summary>
        Public strUsage As String
        ''' <summary>
        ''' When this is "YES" and MIXEDREC is not, LP_WriteRecords appends the record to the
        ''' pending line while the total stays within intBaseLen. When neither flag is "YES", each
        ''' record gets its own line. Defaults to "NO" when the config gives no value.
        ''' </summary>
        Public strMultiRec As String
        ''' <summary>
        ''' With "YES", LP_WriteRecords starts a fresh pending line if the previous record was not
        ''' mixed, and otherwise packs this record onto the pending line by length. Callers pass
        ''' this value on as strOldMixed for the next record. Defaults to "NO".
        ''' </summary>
        Public strMixedRec As String
        ''' <summary>
        ''' Used only while loading: in FIXED format a used record with 0 here is rejected. The
        ''' writers size their lines by intBaseLen, not by this value.
        ''' </summary>
        Public intRecLen As Integer
    End Structure

#End Region


#Region "コンストラクタ"
    ''' <summary>
    ''' １．コンストラクタ
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        ' With this overload ITO99Z stays Nothing. UpdateStatus opens its reader and runs its
        ' final update through ITO99Z, so the status-update path needs the two-argument
        ' constructor.
        ITZ99Z = paraITZ99Z
    End Sub
    ''' <summary>
    ''' １－２．コンストラクタ
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByVal paraITO99Z As ITOP.ClsITO99Z)
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPJP098 = New ClsITOPJP098()
    End Sub
#End Region

#Region "プロセス制御処理"


#Region "本処理概要　プロセス制御処理"
    ''' <summary>
    ''' プロセス制御処理
    ''' </summary>
    ''' <remarks>
    ''' プロセス制御処理
    ''' １．設定ファイル読込
    ''' １－２．制御処理
    ''' １－３．送信ファイル作成処理起動
    ''' </remarks>
#End Region
    ''' <summary>
    ''' Returns False without writing a file when dsTemp's first table has no rows. That check also
    ''' guarantees the writers a first and a last row to read. Every path, success or failure, ends
    ''' at lblEnd.
    ''' </summary>
    Public Function ControlProc() As Boolean
        '１－２．制御処理
        If dsTemp.Tables(0).Rows.Count = 0 Then
            ControlProc = False
        ElseIf Not LP_GetConfigInfo() Then
            '１．設定ファイル読込
            ControlProc = False
        Else
            ' For CSKFMT and FSKFMT, the writer's result is returned and no send happens. TSKFMT
            ' writes the file and goes on to the send only if writing succeeded. Any other file ID
            ' skips file creation and goes straight to the send.
            Select Case Me.strFileID
                Case "CSKFMT"
                    '１－１－１．ＣＳＶフォーマットで出力
                    ControlProc = CreateSndFileCSV()
                    GoTo lblEnd
                Case "FSKFMT"
                    '１－２－１．送信ファイル作成
                    ControlProc = CreateSndFile()
                    GoTo lblEnd
                Case "TSKFMT"
                    '１－２－１．送信ファイル作成
                    If Not CreateSndFile() Then 'ファイルは必ず１時に一回しか送信するので
                        ControlProc = False
                        GoTo lblEnd
                    End If
                Case Else
                    '対象外のファイルＩＤはとりあえず通信処理するようにする
            End Select
            ' The send runs with proc mode "SND" and the current rerun mode. Its result becomes
            ' the return value unless the status update below replaces it.
            With New ITBP.ClsITB011(ITZ99Z)
                .ITB099.strFileID = Me.strFileID
                .ITB099.strProcMode = "SND"
                .ITB099.strReRunMode = Me.strReRunMode
                ControlProc = .ControlProc()
                If ControlProc = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "通信エラーです", "ClsITB011")
                ElseIf Me.strReRunMode = String.Empty Then
                    '２－１－４．通信履歴ファイル更新
                    ITZ99Z.p_ITZ09D.BeginTrans()
                    ' A False from UpdateStatus, including one produced by an exception it caught,
                    ' leads to RollbackTrans here. ControlProc then returns False even though the
                    ' send itself succeeded.
                    If UpdateStatus() = True Then
                        ITZ99Z.p_ITZ09D.CommitTrans()
                        ControlProc = True
                    Else
                        ITZ99Z.p_ITZ09D.RollbackTrans()
                        ControlProc = False
                    End If
                End If
            End With
        End If
lblEnd:
        ' Runs on every path. It discards the config loaded for this file ID and reloads the
        ' "ITOPJP" configuration, so the next call starts from the same configuration state.
        ITZ99Z.p_ITZ09E.DropConfData("", "", Me.strFileID)
        ITZ99Z.p_ITZ09E.GetConfFile("ITOPJP")
    End Function
#End Region
#Region "本処理概要　◆１．設定ファイル読込　　◆◆　LP_GetConfigInfo"
    ''' <summary>
    ''' ◆１．設定ファイル読込　　◆◆　LP_GetConfigInfo
    ''' </summary>
#End Region
    ''' <summary>
    ''' No return type is declared, so the Boolean comes back as an Object. It is True only when
    ''' every layout check and every GetRecordInf call succeeds. On any failure it shows one message
    ''' and clears all seven objConf fields.
    ''' </summary>
    Public Function LP_GetConfigInfo()
        '変数宣言
        Dim dRec() As DataRow
        Dim intIDX As Integer
        Dim blnRet As Boolean

        ' aryCol is rebuilt on every call, so record info loaded for a previous file ID cannot
        ' carry over.
        aryCol = Nothing
        aryCol = New Collections.SortedList

        If ITZ99Z.p_ITZ09E.GetConfFile("", "", Me.strFileID) = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsITOPJP042")
            blnRet = False
            GoTo lblExit
        End If

        ''レコードIDを優先キーに昇順
        dRec = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(Me.strFileID).Select("", "KEY1 ASC,KEY2 ASC")
        '設定ファイル未設定
        If dRec.GetUpperBound(0) <= 0 Then
            ' An upper bound of 0 or less means fewer than two config rows, so a single row is
            ' rejected as well as none.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", "ClsITOPJP042")
            blnRet = False
            GoTo lblExit
        End If
        '初期セット
        '前レコードキー
        Dim strOld As String = String.Empty
        '基本レコード長
        Me.intBaseLen = 0
        '識別子位置
        Me.intIdtPos = 0
        '識別子項目長
        Me.intIdtLen = 0
        '識別子区切り文字
        Me.strIdtLine = String.Empty
        'レコード情報
        Dim intRecCNT As Integer = 0
        ' strRecTMP collects the attributes of one record ID (KEY2) across consecutive rows and is
        ' stored in aryCol when KEY2 changes. The defaults set here are what a record keeps for
        ' any attribute its rows leave unset.
        Dim strRecTMP As New structRec
        '初期処理
        strRecTMP.strIdent = String.Empty
        strRecTMP.strUsage = String.Empty
        strRecTMP.strMultiRec = "NO"
        strRecTMP.strMixedRec = "NO"
        strRecTMP.intRecLen = 0
        strRecTMP.strRecID = String.Empty

        '設定ファイルを順次読込
        For intIDX = dRec.GetLowerBound(0) To dRec.GetUpperBound(0)
            '１－１－１．必須項目チェック
            If IsDBNull(dRec(intIDX).Item("KUBUN")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", "ClsITOPJP042")
                blnRet = False
                GoTo lblExit
            ElseIf IsDBNull(dRec(intIDX).Item("KEY1")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", "ClsITOPJP042")
                blnRet = False
                GoTo lblExit
            ElseIf IsDBNull(dRec(intIDX).Item("KEY2")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", "ClsITOPJP042")
                blnRet = False
                GoTo lblExit
            End If

            ' Rows are ordered by KEY1 then KEY2, so within each KEY1 the rows of one KEY2 are
            ' adjacent. FILE rows set the base values; for example KEY2 BASELEN with VALUE 128
            ' sets intBaseLen to 128. FILE rows never take part in the record grouping below.
            If dRec(intIDX).Item("KEY1") = "FILE" Then
                '１－１－２．基本情報／レコード構造情報チェック
                Select Case dRec(intIDX).Item("KEY2")
                    Case "BASELEN"         '基本レコード長
                        '基本レコード長をメンバー変数intBaseLenに設定
                        Me.intBaseLen = CInt(dRec(intIDX).Item("VALUE"))
                    Case "IDTPOS"          '識別子開始位置
                        '識別子開始位置をメンバー変数intIdtPosに設定
                        Me.intIdtPos = CInt(dRec(intIDX).Item("VALUE"))
                    Case "IDTLEN"          '識別子項目長
                        '識別子項目長をメンバー変数intIdtLenに設定
                        Me.intIdtLen = CInt(dRec(intIDX).Item("VALUE"))
                    Case "IDTLINE"         '識別子区切り文字
                        '識別子区切り文字をメンバー変数strIdtLineに設定
                        Me.strIdtLine = dRec(intIDX).Item("VALUE")
                End Select
            Else
                ' A record row with no KEY3 ends the load with False, without showing a message.
                If IsDBNull(dRec(intIDX).Item("KEY3")) Then
                    blnRet = False
                    GoTo lblExit
                End If
                ' The first record row seeds strOld, so nothing is stored before any attributes
                ' have been collected.
                If strOld = String.Empty Then
                    strOld = dRec(intIDX).Item("KEY2")
                End If
                ' A change of KEY2 closes the previous record: it is validated and added to aryCol
                ' under its record ID. SortedList.Add throws if that ID is already present, which
                ' happens when the same KEY2 appears under two different KEY1 values.
                If dRec(intIDX).Item("KEY2") <> strOld Then
                    '１－１－２．レコード構造情報は採取
                    'レコード使用の有無は未設定　または　使用の有無は「YES」時は識別子を設定する必要がある
                    If strRecTMP.strUsage = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITOPJP042")
                        blnRet = False
                        GoTo lblExit
                    ElseIf strRecTMP.strUsage = "YES" Then
                        '識別子設定なし
                        If strRecTMP.strIdent = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITOPJP042")
                            blnRet = False
                            GoTo lblExit
                        End If
                        '固定長の場合のレコード長は必須
                        If strFormat = "FIXED" And strRecTMP.intRecLen = 0 Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITOPJP042")
                            blnRet = False
                            GoTo lblExit
                        End If
                    End If
                    'レコード情報をセット
                    aryCol.Add(strRecTMP.strRecID, strRecTMP)
                    intRecCNT += 1
                    '初期セット
                    strRecTMP = New structRec
                    '初期処理
                    strRecTMP.strIdent = String.Empty
                    strRecTMP.strUsage = String.Empty
                    strRecTMP.strMultiRec = "NO"
                    strRecTMP.strMixedRec = "NO"
                    strRecTMP.intRecLen = 0
                    strRecTMP.strRecID = String.Empty
                    strOld = dRec(intIDX).Item("KEY2")
                End If

                ' Set on every row of the group, so the ID stored with the record is always the
                ' group's KEY2.
                strRecTMP.strRecID = dRec(intIDX).Item("KEY2")
                Select Case dRec(intIDX).Item("KEY3")
                    Case "IDENT"
                        If IsDBNull(dRec(intIDX).Item("VALUE")) Then
                            strRecTMP.strIdent = String.Empty
                        Else
                            strRecTMP.strIdent = dRec(intIDX).Item("VALUE")
                        End If
                    Case "USAGE"
                        If IsDBNull(dRec(intIDX).Item("VALUE")) Then
                            strRecTMP.strUsage = String.Empty
                        Else
                            strRecTMP.strUsage = dRec(intIDX).Item("VALUE")
                        End If
                    Case "MULTIREC"
                        If Not IsDBNull(dRec(intIDX).Item("VALUE")) Then strRecTMP.strMultiRec = dRec(intIDX).Item("VALUE")
                    Case "MIXEDREC"
                        If Not IsDBNull(dRec(intIDX).Item("VALUE")) Then strRecTMP.strMixedRec = dRec(intIDX).Item("VALUE")
                    Case "RECLEN"
                        ' A non-numeric RECLEN becomes 0, which in FIXED format the
                        ' required-length check then rejects for a used record.
                        If IsNumeric(dRec(intIDX).Item("VALUE")) = False Then
                            strRecTMP.intRecLen = 0
                        Else
                            strRecTMP.intRecLen = CInt(dRec(intIDX).Item("VALUE"))
                        End If
                End Select
            End If
        Next

        '最後のレコードを設定
        '１－１－２．レコード構造情報は採取
        'レコード使用の有無は未設定　または　使用の有無は「YES」時は識別子を設定する必要がある
        If strRecTMP.strUsage = String.Empty Then
            ' A record is stored only when the next KEY2 begins, so after the loop the final group
            ' is still in strRecTMP. It gets the same checks here and is then added.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITOPJP042")
            blnRet = False
            GoTo lblExit
        ElseIf strRecTMP.strUsage = "YES" Then
            '識別子設定なし
            If strRecTMP.strIdent = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITOPJP042")
                blnRet = False
                GoTo lblExit
            End If
            '固定長の場合のレコード長は必須
            If strFormat = "FIXED" And strRecTMP.intRecLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITOPJP042")
                blnRet = False
                GoTo lblExit
            End If
        End If
        'レコード情報をセット
        aryCol.Add(strRecTMP.strRecID, strRecTMP)
        intRecCNT += 1
        '１－１－３．基本情報採取チェック
        '基本レコード長設定なし
        If strFormat = "FIXED" And intBaseLen = 0 Then
            ' BASELEN and IDTLEN are required only when strFormat is "FIXED". IDTPOS, checked
            ' next, is required in every format.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", "ClsITOPJP042")
            blnRet = False
            GoTo lblExit
        End If
        '識別子位置設定なし
        If intIdtPos = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", "ClsITOPJP042")
            blnRet = False
            GoTo lblExit
        End If
        '識別子長設定なし
        If strFormat = "FIXED" And intIdtLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", "ClsITOPJP042")
            blnRet = False
            GoTo lblExit
        End If

        strRecTMP = Nothing
        If aryCol.Count = 0 Then
            'レコードIDが未登録
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", "ClsITOPJP042")
            blnRet = False
            GoTo lblExit
        End If
        ' Only these three file IDs get record formatters. Each objConf field is bound to a layout
        ' name made of FSKRL, TSKRL or CSKRL followed by the record code.
        Select Case Me.strFileID
            Case "FSKFMT"
                Me.objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLFH")    'ファイルヘッダ
                Me.objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLDH")    '伝票ヘッダ
                Me.objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLHO")    '伝票ヘッダオプション
                Me.objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLDM")    '伝票明細
                Me.objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLMO")    '伝票明細オプション
                Me.objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLDT")    '伝票トレーラ
                Me.objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLFT")    'ファイルトレーラ
            Case "TSKFMT"
                Me.objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLFH")    'ファイルヘッダ
                Me.objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLDH")    '伝票ヘッダ
                Me.objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLHO")    '伝票ヘッダオプション
                Me.objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLDM")    '伝票明細
                Me.objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLMO")    '伝票明細オプション
                Me.objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLDT")    '伝票トレーラ
                Me.objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "TSKRLFT")    'ファイルトレーラ
            Case "CSKFMT"
                Me.objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLFH")    'ファイルヘッダ
                Me.objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLDH")    '伝票ヘッダ
                Me.objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLHO")    '伝票ヘッダオプション
                Me.objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLDM")    '伝票明細
                Me.objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLMO")    '伝票明細オプション
                Me.objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLDT")    '伝票トレーラ
                Me.objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLFT")    'ファイルトレーラ
        End Select

        ' aryCol.Item returns Nothing for a record ID missing from the config. CType turns that
        ' into a default structRec whose empty strUsage does not equal "YES". A missing record
        ' type is therefore treated as unused, both here and in both writers.
        strRecTMP = CType(aryCol.Item("FH"), structRec)
        If strRecTMP.strUsage = "YES" Then
            If objConfFH.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", "ClsITOPJP042")
                blnRet = False
                GoTo lblExit
            End If
        End If

        strRecTMP = CType(aryCol.Item("DH"), structRec)
        If strRecTMP.strUsage = "YES" Then
            If objConfDH.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", "ClsITOPJP042")
                blnRet = False
                GoTo lblExit
            End If
        End If

        strRecTMP = CType(aryCol.Item("HO"), structRec)
        If strRecTMP.strUsage = "YES" Then
            If objConfHO.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", "ClsITOPJP042")
                blnRet = False
                GoTo lblExit
            End If
        End If

        strRecTMP = CType(aryCol.Item("DM"), structRec)
        If strRecTMP.strUsage = "YES" Then
            If objConfDM.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", "ClsITOPJP042")
                blnRet = False
                GoTo lblExit
            End If
        End If

        strRecTMP = CType(aryCol.Item("MO"), structRec)
        If strRecTMP.strUsage = "YES" Then
            If objConfMO.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", "ClsITOPJP042")
                blnRet = False
                GoTo lblExit
            End If
        End If

        strRecTMP = CType(aryCol.Item("DT"), structRec)
        If strRecTMP.strUsage = "YES" Then
            If objConfDT.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", "ClsITOPJP042")
                blnRet = False
                GoTo lblExit
            End If
        End If

        strRecTMP = CType(aryCol.Item("FT"), structRec)
        If strRecTMP.strUsage = "YES" Then
            If objConfFT.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", "ClsITOPJP042")
                blnRet = False
                GoTo lblExit
            End If
        End If

        ' blnRet becomes True only after every used record's GetRecordInf has succeeded.
        blnRet = True

lblExit:
        If Not blnRet Then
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

#Region "本処理概要　通信設定ファイル作成　◆２．送信ファイル作製　◆◆　CreateSndFile"
    ''' <summary>
    ''' 通信設定ファイル作成　◆２．送信ファイル作製　◆◆　CreateSndFile
    ''' </summary>
#End Region
    ''' <summary>
    ''' Returns True (as an Object) after the file is closed. Failed lookups return False before any
    ''' file is opened. An exception while writing closes the file in Finally and then propagates to
    ''' ControlProc, because that Try has no Catch.
    ''' </summary>
    Private Function CreateSndFile()

        If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", "CFTRN") Then Return False
        If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", "CFSNDRCV") Then Return False

        '２－１．通信処理
        '２－１－２．送信ファイルの情報取得
        Dim c As Integer
        Try
            ' Reading Columns.Count tests whether the table exists. If CFTRN was not loaded into
            ' p_dsModConf, Tables returns Nothing, the access throws, and the failure is logged
            ' against CFTRN.xml.
            c = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Columns.Count
        Catch ex As Exception
            ITZ99Z.WriteLog(New String() {"ClsPRISATRO022", "CreateSndFile", "ファイル名 = CFTRN.xml", ex.Message})
            Return False
        End Try

        Dim StrSql As String
        Dim drwWork() As DataRow

        Dim PRT_NO As Integer
        Dim recInf As structRec                     'レコード情報
        Dim strOld As String                        '書込待ちデータ
        Dim strData As String                       '書込データ
        Dim strOldMixed As String                   '前レコード混在レコード
        Dim drPre As DataRow                        '前行データレコード
        Dim intOldSky As Integer                    '前行SKH_SKY_DT
        Dim strOldNts As String                     '前行SKH_NTS_CD

        StrSql = String.Empty
        ' Only the first CFTRN row matching the chain and vendor codes is used. Its CF010_PRT_NO
        ' is the key for the CFSNDRCV lookup below.
        StrSql = StrSql & "CF010_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
        StrSql = StrSql & "CF010_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        drwWork = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Select(StrSql)
        If drwWork.Length = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより請求ＰＣファイル名を設定して下さい", "ClsPRISATRO022")
            Return False
        End If

        PRT_NO = Trim(drwWork(0).Item("CF010_PRT_NO"))
        ' Once its number has been read, the matched row is marked deleted in the loaded CFTRN
        ' table.
        drwWork(0).Delete()

        Try
            c = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Columns.Count
        Catch ex As Exception
            ITZ99Z.WriteLog(New String() {"ClsPRISATRO022", "CreateSndFile", "ファイル名 = CFSNDRCV.xml", ex.Message})
            Return False
        End Try

        StrSql = String.Empty
        StrSql = StrSql & "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
        StrSql = StrSql & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' and "
        StrSql = StrSql & "CF019_PRT_NO = '" & PRT_NO & "' and "
        StrSql = StrSql & "CF019_FILE_ID = '" & Me.strFileID & "' and "
        StrSql = StrSql & "CF019_SR_KBN = '1'"
        ' The entry must match chain, vendor, PRT_NO, this file ID and CF019_SR_KBN '1'. If none
        ' matches, the build stops with the setup message.
        drwWork = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(StrSql)

        If drwWork.Length = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより請求ＰＣファイル名を設定して下さい", "ClsPRISATRO022")
            Return False
        End If

        '◆送信ファイル名のセット
        If Me.strFileName = String.Empty Then
            ' A preset strFileName is used as it is. Otherwise the name is the CF019_PC_FILE_NM
            ' value plus ".dt0", combined with the WKPATH setting, with "..\" added in debug mode.
            Me.strFileName = Trim(drwWork(0).Item("CF019_PC_FILE_NM")) & ".dt0"
            drwWork(0).Delete()

            '共通変数「ワークパス」取得
            If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drwWork) = True Then
                Me.strFileName = ITZ99Z.Combine(drwWork(0).Item("VALUE"), Me.strFileName)
                If ITZ99Z.blnDebug = True Then Me.strFileName = ITZ99Z.Combine("..\", Me.strFileName)
            Else
                Return False
            End If
        End If
        '２－１－４．送信ファイルオープン
        Try
            ' The file is overwritten rather than appended to, and is encoded as Shift_JIS.
            Me.objSwriter = New System.IO.StreamWriter(Me.strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog(New String() {"ClsPRISATRO022", "CreateSndFile", "送信ファイルパス=" & Me.strFileName, ex.Message})
            Return False
        End Try
        Try

        '◆送信ファイル書込処理
        drwWork = dsTemp.Tables(0).Select()
        datEnd = Now
        ' strIdtLine chooses the terminator that WriteLine adds to each physical line. With no
        ' matching value, lines are written back to back.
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
        strOld = String.Empty
        strData = String.Empty
        ' Starting at "YES" means a mixed record written first is packed into the empty buffer
        ' instead of forcing a flush.
        strOldMixed = "YES"

        '◆ヘッダーレコード
        recInf = CType(aryCol.Item("FH"), structRec)
        If recInf.strUsage = "YES" Then
            ' The file header is built from the first data row only.
            objConfFH.ConvData(drwWork(0), strData)
            strOld = LP_WriteRecords(strOld, strData, recInf, strOldMixed)
            strOldMixed = recInf.strMixedRec
        End If
        drPre = Nothing
        intOldSky = 0
        strOldNts = String.Empty

        '「F'明細レコードデータ作成」
        For c = drwWork.GetLowerBound(0) To drwWork.GetUpperBound(0)
            ' Rows are edited in place before grouping. SKH_SKY_DT keeps characters 3–6, so
            ' "20240315" becomes "2403". SKH_NTS_CD is zero-padded to 10 characters by EDIT_TriCD.
            ' The comparison and the converters below all see these edited values.
            drwWork(c).Item("SKH_SKY_DT") = Mid(drwWork(c).Item("SKH_SKY_DT"), 3, 4)
            drwWork(c).Item("SKH_NTS_CD") = EDIT_TriCD(drwWork(c).Item("SKH_NTS_CD"))
            ' A change in either value starts a new slip group. Only adjacent rows are compared,
            ' so rows must arrive sorted by these keys. On the first row drPre is Nothing, so no
            ' trailer is written before the first header.
            If Not (intOldSky = drwWork(c).Item("SKH_SKY_DT") And strOldNts = drwWork(c).Item("SKH_NTS_CD")) Then
                If Not IsNothing(drPre) Then
                    recInf = CType(aryCol.Item("DT"), structRec)
                    If recInf.strUsage = "YES" Then
                        ' The finished group's trailers are converted from drPre, the last row of
                        ' that group. This writer emits both DT and FT at each group break.
                        objConfDT.ConvData(drPre, strData)
                        strOld = LP_WriteRecords(strOld, strData, recInf, strOldMixed)
                        strOldMixed = recInf.strMixedRec
                    End If
                End If
                If Not IsNothing(drPre) Then
                    recInf = CType(aryCol.Item("FT"), structRec)
                    If recInf.strUsage = "YES" Then
                        objConfFT.ConvData(drPre, strData)
                        strOld = LP_WriteRecords(strOld, strData, recInf, strOldMixed)
                        strOldMixed = recInf.strMixedRec
                    End If
                End If
                recInf = CType(aryCol.Item("DH"), structRec)
                If recInf.strUsage = "YES" Then
                    objConfDH.ConvData(drwWork(c), strData)
                    strOld = LP_WriteRecords(strOld, strData, recInf, strOldMixed)
                    strOldMixed = recInf.strMixedRec
                End If
                recInf = CType(aryCol.Item("HO"), structRec)
                If recInf.strUsage = "YES" Then
                    objConfHO.ConvData(drwWork(c), strData)
                    strOld = LP_WriteRecords(strOld, strData, recInf, strOldMixed)
                    strOldMixed = recInf.strMixedRec
                End If
            End If
            recInf = CType(aryCol.Item("DM"), structRec)
            If recInf.strUsage = "YES" Then
                objConfDM.ConvData(drwWork(c), strData)
                strOld = LP_WriteRecords(strOld, strData, recInf, strOldMixed)
                strOldMixed = recInf.strMixedRec
            End If
            recInf = CType(aryCol.Item("MO"), structRec)
            If recInf.strUsage = "YES" Then
                objConfMO.ConvData(drwWork(c), strData)
                strOld = LP_WriteRecords(strOld, strData, recInf, strOldMixed)
                strOldMixed = recInf.strMixedRec
            End If
            ' The edited four-character value is stored as a number, so "2403" becomes 2403. The
            ' next row's edited value is compared against it.
            intOldSky = CInt(drwWork(c).Item("SKH_SKY_DT"))
            strOldNts = drwWork(c).Item("SKH_NTS_CD")
            drPre = drwWork(c)
        Next

        ' After the loop, the last group is closed with DT and FT built from the final row, so FT
        ' appears once per group, this last one included.
        recInf = CType(aryCol.Item("DT"), structRec)
        If recInf.strUsage = "YES" Then
            objConfDT.ConvData(drwWork(drwWork.GetUpperBound(0)), strData)
            strOld = LP_WriteRecords(strOld, strData, recInf, strOldMixed)
            strOldMixed = recInf.strMixedRec
        End If

        recInf = CType(aryCol.Item("FT"), structRec)
        If recInf.strUsage = "YES" Then
            objConfFT.ConvData(drwWork(drwWork.GetUpperBound(0)), strData)
            strOld = LP_WriteRecords(strOld, strData, recInf, strOldMixed)
            strOldMixed = recInf.strMixedRec
        End If

        '書込待ちデータを出力
        If Trim(strOld) <> String.Empty Then
            ' Whatever LP_WriteRecords still holds is fitted to intBaseLen through RPadB and
            ' written as the last line. A buffer that is all blanks is dropped.
            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
            Me.objSwriter.WriteLine(strOld)
        End If

        Finally
            '２－１－４．送信ファイルクローズ
            Me.objSwriter.Close()
        End Try
        Return True
    End Function

#Region "本処理概要　◆２．送信ファイル作成　　　◆◆　CreateSndFileCSV"
    ''' <summary>
    ''' ◆２．送信ファイル作成　　　◆◆　CreateSndFileCSV
    ''' </summary>
#End Region
    ''' <summary>
    ''' Returns True (as an Object) after closing the file. Each record becomes exactly one line
    ''' through ConvDataCSV, with no packing into intBaseLen lines.
    ''' </summary>
    Private Function CreateSndFileCSV()
        Dim drwWork() As DataRow
        '２－１－２．送信ファイルの情報取得
        If Me.strFileName = String.Empty Then
            '共通変数「ワークパス」取得
            If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drwWork) = True Then
                ' The default name is WKPATH combined with strFileID, plus ".csv". Unlike
                ' CreateSndFile, no "..\" is added in debug mode.
                Me.strFileName = ITZ99Z.Combine(drwWork(0).Item("VALUE"), Me.strFileID)
                Me.strFileName = Me.strFileName & ".csv"
            Else
                Return False
            End If
        End If

        Dim cntRec As Integer                       '処理データカウンタ
        Dim strData As String                       '書込データ
        Dim drPre As DataRow                        '前行データレコード
        Dim strOldHAT As String                     '旧発注先
        Dim strOldMixed As String                   '旧グループコード
        Dim strOldMSE As String                     '旧出荷場所コード
        Dim intOld As Integer                       '旧納品日時
        Dim strOld As String                        '旧伝票番号
        Dim shtOldEda As Short                      '旧伝票枝番

        '２－１－４．送信ファイルオープン
        Try
            ' Shift_JIS, overwriting any existing file. If the file cannot be opened, the failure
            ' is logged and the method returns False.
            Me.objSwriter = New System.IO.StreamWriter(Me.strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog(New String() {"ClsITOPJP042", "CreateSndFileCSV", "送信ファイルパス=" & Me.strFileName, ex.Message})
            Return False
        End Try
        Try

        '◆送信ファイル書込処理
        drwWork = dsTemp.Tables(0).Select()
        datEnd = Now
        Select Case Me.strIdtLine
            Case "CRLF"
                Me.objSwriter.NewLine = vbCrLf
            Case "CR"
                Me.objSwriter.NewLine = vbCr
            Case "LF"
                Me.objSwriter.NewLine = vbLf
            Case "TAB"
                Me.objSwriter.NewLine = vbTab
            ' Any other value (区切無) leaves the lines with no end, as in the fixed-length writer.
            Case Else
                Me.objSwriter.NewLine = ""
        End Select
        strData = String.Empty

        '２－１－３．送信データの作成
        '◆ヘッダーレコード
        If CType(aryCol.Item("FH"), structRec).strUsage = "YES" Then
            objConfFH.ConvDataCSV(drwWork(0), strData)
            Me.objSwriter.WriteLine(strData)
        End If
        drPre = Nothing
        strOldHAT = String.Empty
        strOldMixed = String.Empty
        strOldMSE = String.Empty
        intOld = 0
        strOld = String.Empty
        shtOldEda = 0

        '「F'明細レコードデータ作成」
        For cntRec = drwWork.GetLowerBound(0) To drwWork.GetUpperBound(0)
            ' A new slip starts when any of these six columns differs from the previous row, so
            ' rows must be sorted by them. Here strOldMixed holds the previous DNH_GRP_CD.
            If Not (strOldHAT = drwWork(cntRec).Item("DNH_BST_CD") And _
                    strOldMixed = drwWork(cntRec).Item("DNH_GRP_CD") And _
                    strOldMSE = drwWork(cntRec).Item("DNH_MSE_CD") And _
                    intOld = CInt(drwWork(cntRec).Item("DNH_NOU_DT")) And _
                    strOld = drwWork(cntRec).Item("DNH_DEN_NO") And _
                    shtOldEda = CShort(drwWork(cntRec).Item("DNH_DEN_EDA"))) Then
                ' In this writer only DT closes a group; FT is written once, after the loop.
                If Not IsNothing(drPre) Then
                    If CType(aryCol.Item("DT"), structRec).strUsage = "YES" Then
                        objConfDT.ConvDataCSV(drPre, strData)
                        Me.objSwriter.WriteLine(strData)
                    End If
                End If
                If CType(aryCol.Item("DH"), structRec).strUsage = "YES" Then
                    objConfDH.ConvDataCSV(drwWork(cntRec), strData)
                    Me.objSwriter.WriteLine(strData)
                End If
                If CType(aryCol.Item("HO"), structRec).strUsage = "YES" Then
                    objConfHO.ConvDataCSV(drwWork(cntRec), strData)
                    Me.objSwriter.WriteLine(strData)
                End If
            End If
            If CType(aryCol.Item("DM"), structRec).strUsage = "YES" Then
                objConfDM.ConvDataCSV(drwWork(cntRec), strData)
                Me.objSwriter.WriteLine(strData)
            End If
            If CType(aryCol.Item("MO"), structRec).strUsage = "YES" Then
                objConfMO.ConvDataCSV(drwWork(cntRec), strData)
                Me.objSwriter.WriteLine(strData)
            End If
            strOldHAT = drwWork(cntRec).Item("DNH_BST_CD")
            strOldMixed = drwWork(cntRec).Item("DNH_GRP_CD")
            strOldMSE = drwWork(cntRec).Item("DNH_MSE_CD")
            ' DNH_NOU_DT is converted to Integer and DNH_DEN_EDA to Short. A value outside those
            ' ranges throws; Finally still closes the file and the exception passes on.
            intOld = drwWork(cntRec).Item("DNH_NOU_DT")
            strOld = drwWork(cntRec).Item("DNH_DEN_NO")
            shtOldEda = drwWork(cntRec).Item("DNH_DEN_EDA")
            drPre = drwWork(cntRec)
        Next

        If CType(aryCol.Item("DT"), structRec).strUsage = "YES" Then
            objConfDT.ConvDataCSV(drwWork(drwWork.GetUpperBound(0)), strData)
            Me.objSwriter.WriteLine(strData)
        End If

        If CType(aryCol.Item("FT"), structRec).strUsage = "YES" Then
            objConfFT.ConvDataCSV(drwWork(drwWork.GetUpperBound(0)), strData)
            Me.objSwriter.WriteLine(strData)
        End If

        Finally
            '２－１－４．送信ファイルクローズ
            Me.objSwriter.Close()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Packs records into physical lines of intBaseLen. strOld is the pending partial line and
    ''' strNew the converted record. The return value is the new pending line, which the caller must
    ''' pass into the next call. strOldMixed is the previous record's MIXEDREC flag. Every line is
    ''' fitted through RPadB before WriteLine.
    ''' </summary>
    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
        Dim intLenB As Integer

        '混在レコード「有」　かつ　混在対象（データ付加時）
        If (paraStruct.strMixedRec = "YES") Then
            ' A mixed record that follows a non-mixed one never shares the pending line: that line
            ' is flushed and the new record starts a fresh one.
            If strOldMixed = "NO" Then
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld = strOld & strNew
                Return strOld
            Else
                ' Example with intBaseLen 128: pending 64 plus new 64 equals 128, so both go out
                ' as one line and the buffer empties. Pending 100 plus new 64 is over 128, so the
                ' 100 is flushed and the call repeats with an empty buffer, leaving the 64
                ' pending.
                intLenB = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                If intLenB > intBaseLen Then
                    '超過した場合は、改行してからデータを設定する
                    If strOld = String.Empty Then    '処理①
                        ' With an empty buffer and a record that alone reaches intBaseLen, control
                        ' jumps to the label, and the record ends up on a line of its own.
                        GoTo lmp_ConOnly01
                    End If
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                    Return LP_WriteRecords(strOld, strNew, paraStruct, strOldMixed)
                ElseIf intLenB = intBaseLen Then
                    '丁度の場合は、データ設定後、改行する
                    If strOld = String.Empty Then    '処理①
                        GoTo lmp_ConOnly01
                    End If
                    strOld = strOld & strNew
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                    Return strOld
                Else            '超えない場合は、そのまま処理する
                    strOld = strOld & strNew
                    Return strOld
                End If
            End If
' Reached only through the jumps above, always with strOld empty. On either branch control arrives
' at the final write, which outputs strNew alone.
lmp_ConOnly01:
            If (paraStruct.strMultiRec = "YES") Then
                '単複レコード混在レコード「有」　かつ　異レコード作成時
                If strOldMixed = "NO" Then
                    If strOld <> String.Empty Then    '処理①
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                    strOld = strOld & strNew
                Else
                    intLenB = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                    If intLenB > intBaseLen Then
                        '超過した場合は、改行してからデータを設定する
                        If strOld = String.Empty Then    '処理①
                            GoTo lmp_ConOnly02
                        End If
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    ElseIf intLenB = intBaseLen Then
                        '丁度の場合は、データ設定後、改行する
                        If strOld = String.Empty Then    '処理①
                            GoTo lmp_ConOnly02
                        End If
                        strOld = strOld & strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    Else        '超えない場合は、そのまま処理する
                        strOld = strOld & strNew
                        Return strOld
                    End If
                End If
lmp_ConOnly02:
                '判定前のレコードがNOだったら処理を抜ける
            End If
            If strOld = String.Empty Then objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
            Return strOld
        End If

        ' A non-mixed record with MULTIREC "YES" is packed by the same length rules whatever the
        ' previous record's flag was. A record that alone reaches intBaseLen is written directly.
        If (paraStruct.strMultiRec = "YES") Then
            intLenB = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
            If intLenB > intBaseLen Then
                '超過した場合は、改行してからデータを設定する
                If strOld = String.Empty Then
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    Return strOld
                End If
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
                ' The repeat call tests strNew against the empty buffer. It then either becomes
                ' the pending line or, if it alone reaches intBaseLen, is written directly.
                Return LP_WriteRecords(strOld, strNew, paraStruct, strOldMixed)
            ElseIf intLenB = intBaseLen Then
                '丁度の場合は、データ設定後、改行する
                If strOld = String.Empty Then
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    Return strOld
                End If
                strOld = strOld & strNew
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
                Return strOld
            Else        '超えない場合は、そのまま処理する
                strOld = strOld & strNew
                Return strOld
            End If
        Else
            '１レコード分づつ書込
            If strOld <> String.Empty Then    '処理①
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

    '----------------------------------------------------------------------------------------
    '　１０．更新処理
    '   ３－１－２．処理制振テーブル（ITTSKH）レコードロック
    ' 更新処理 
    '----------------------------------------------------------------------------------------
    Private Function UpdateStatus() As Boolean
        ' For each ITTSKH row of this chain, vendor and month whose SKH_SKY_FLG is not 2, it sets
        ' KSH_FIL_NUM1 to 1 on the matching ITTKSH rows. It then stamps those ITTSKH rows with the
        ' send time and SKH_SKY_FLG 1. Any exception closes the reader, shows the error and
        ' returns False, so ControlProc rolls back.
        Dim sqlTxt As String    ' SQL
        Dim SysDate As String
        '現在日時を求める（文字列）
        '西暦年を求める
        If Format(DateTime.Now, "yyyy").Length < 4 Then
            ' When the year formats to fewer than four characters, the date is rebuilt. "yyMMdd"
            ' goes through GetSeireki with the first table of p_dsiTeranConf, characters 3–8 of
            ' the result go to EditDateSrash, and the time is appended.
            SysDate = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(DateTime.Now, "HH:mm:ss")
        Else
            ' The usual case, for example "2024/03/15 09:30:00". This same string is written to
            ' SKH_SKS_DT and kept in strN.
            SysDate = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If
        strN = SysDate
        Try
            sqlTxt = ""
            sqlTxt = "SELECT * FROM ITTSKH " & vbNewLine

            ' Single quotes are doubled so that code values containing an apostrophe still form
            ' valid SQL literals.
            sqlTxt = sqlTxt & "WHERE SKH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
            sqlTxt = sqlTxt & "  AND SKH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

            '指定日付範囲の納品データ（未送信データ）
            sqlTxt = sqlTxt & "  AND SKH_SKY_DT = " & CInt(Mid(Me.txtSyori, 1, 4) & Mid(Me.txtSyori, 6, 2)) & vbNewLine

            ' Rows with flag 2 are left out here and in the final UPDATE. Rows with any other flag
            ' value are read and then stamped again.
            sqlTxt = sqlTxt & "  AND SKH_SKY_FLG <> " & 2 & vbNewLine

            ' The reader is opened through the p_ITZ09D of ITO99Z, cast to ITZP.ClsITZ99Z. The
            ' per-row updates below go through ITZ99Z.p_ITZ09D instead.
            With CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D
                If .OpenReader(.p_oleRdr, sqlTxt) = True Then

                    '取得したデータを１レコード分足り回す
                    Do While .p_oleRdr.Read()

                        sqlTxt = ""
                        sqlTxt = "  UPDATE ITTKSH SET " & vbNewLine
                        sqlTxt = sqlTxt & " KSH_FIL_NUM1 = " & _
                               1 & vbNewLine

                        ' The WHERE clause limits ITTKSH to the chain and to rows whose
                        ' KSH_FIL_NUM1 is not 2. It adds a KSH_JUR_DT bound built as text from the
                        ' month and 31, so "2024/03" gives 20240331. It also matches the six key
                        ' columns copied from the current ITTSKH row.
                        sqlTxt = sqlTxt & " WHERE KSH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine

                        'データ絞込条件は、送信元、先、及び、伝票日付、伝票番号、行番号

                        '同日、異枝番データ
                        sqlTxt = sqlTxt & "  AND  KSH_JUR_DT <= " & _
                            CInt(Mid(Me.txtSyori, 1, 4) & Mid(Me.txtSyori, 6, 2)) & _
                            CInt(31) & vbNewLine

                        '完了済以外
                        sqlTxt = sqlTxt & "  AND  KSH_FIL_NUM1 <> " & _
                            2 & vbNewLine

                        sqlTxt = sqlTxt & "  AND  KSH_TRI_CD = '" & Replace(.GetString(.p_oleRdr, "SKH_TRI_CD"), "'", "''") & "'" & vbNewLine
                        sqlTxt = sqlTxt & "  AND  KSH_MSE_CD = '" & Replace(.GetString(.p_oleRdr, "SKH_MSE_CD"), "'", "''") & "'" & vbNewLine
                        sqlTxt = sqlTxt & "  AND  KSH_SEI_CD = '" & Replace(.GetString(.p_oleRdr, "SKH_SEI_CD"), "'", "''") & "'" & vbNewLine
                        sqlTxt = sqlTxt & "  AND  KSH_NOU_DT = " & .GetDouble(.p_oleRdr, "SKH_NOU_DT") & vbNewLine
                        sqlTxt = sqlTxt & "  AND  KSH_DEN_NO = '" & Replace(.GetString(.p_oleRdr, "SKH_DEN_NO"), "'", "''") & "'" & vbNewLine
                        sqlTxt = sqlTxt & "  AND  KSH_REN_NO = '" & Replace(.GetString(.p_oleRdr, "SKH_REN_NO"), "'", "''") & "'" & vbNewLine
                        ' Each reader row issues its own UPDATE; a row with no ITTKSH match simply
                        ' changes nothing.
                        ITZ99Z.p_ITZ09D.Execute(sqlTxt)

                    Loop

                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                Else
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If
            End With


            '現在の制振データを更新済みフラグ、送信日時を設定

            sqlTxt = ""
            ' This update uses the same filter as the SELECT, so it stamps the ITTSKH rows
            ' matching that filter with the send time and flag 1.
            sqlTxt = "UPDATE ITTSKH SET " & vbNewLine
            '送信日
            sqlTxt = sqlTxt & "  SKH_SKS_DT = '" & SysDate & "' " & vbNewLine
            '更新済フラグを立てる
            sqlTxt = sqlTxt & " ,SKH_SKY_FLG = " & 1 & vbNewLine
            sqlTxt = sqlTxt & "WHERE SKH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
            sqlTxt = sqlTxt & "  AND SKH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
            '指定日付範囲の納品データ（未送信データ）
            sqlTxt = sqlTxt & "  AND SKH_SKY_DT = " & CInt(Mid(Me.txtSyori, 1, 4) & Mid(Me.txtSyori, 6, 2)) & vbNewLine
            sqlTxt = sqlTxt & "  AND SKH_SKY_FLG <> " & 2 & vbNewLine

            '３－１－３．処理制振テーブル（ITTSKH）レコード更新
            CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.Execute(sqlTxt)

            ' Reaching here means every statement ran without an exception; the number of affected
            ' rows is not checked.
            Return True

        Catch ex As Exception
            ' The shared reader is closed and cleared only if it is still set, so a later
            ' OpenReader does not find a stale one.
            If ITO99Z IsNot Nothing AndAlso ITO99Z.p_ITZ09D.p_oleRdr IsNot Nothing Then
                ITO99Z.p_ITZ09D.p_oleRdr.Close()
                ITO99Z.p_ITZ09D.p_oleRdr = Nothing
            End If
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Left-pads a code with zeros to 10 characters, so "12345" becomes "0000012345". A longer code
    ''' keeps its first 10 characters, and an empty string stays empty through Case Else.
    ''' </summary>
    Private Function EDIT_TriCD(ByVal TRI_CD As String) As String

        Select Case TRI_CD.Length
            Case 1
                EDIT_TriCD = "000000000" & TRI_CD
            Case 2
                EDIT_TriCD = "00000000" & TRI_CD
            Case 3
                EDIT_TriCD = "0000000" & TRI_CD
            Case 4
                EDIT_TriCD = "000000" & TRI_CD
            Case 5
                EDIT_TriCD = "00000" & TRI_CD
            Case 6
                EDIT_TriCD = "0000" & TRI_CD
            Case 7
                EDIT_TriCD = "000" & TRI_CD
            Case 8
                EDIT_TriCD = "00" & TRI_CD
            Case 9
                EDIT_TriCD = "0" & TRI_CD
            Case 10
                EDIT_TriCD = TRI_CD
            Case Else
                EDIT_TriCD = Mid(TRI_CD, 1, 10)
        End Select

    End Function

End Class

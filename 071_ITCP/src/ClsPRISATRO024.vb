' Turns the rows held in dsTemp into an output file and, for some file IDs, hands that file to the
' ITB011 sender and then stamps the matching header rows in the database. ControlProc drives the
' whole run. LP_GetConfigInfo first reads the per-file configuration into aryCol and the seven
' ClsITZ09H layout objects, and then one of the file builders runs, chosen by strFileID. The
' fixed-length builders walk the rows in order, emit header, option, detail and trailer records on
' changes of the slip key, and pass each converted record to LP_WriteRecords, which packs records
' into lines of intBaseLen bytes through the shared objSwriter. UpdateStatus runs only inside a
' transaction that ControlProc opens after a successful send outside rerun mode.
Option Explicit On 

Imports Microsoft.VisualBasic
Imports System
Imports System.Collections
Imports System.IO
Imports System.Text
Imports System.Data

''' <summary>
''' Holds the state of one run. The caller sets the public fields before calling ControlProc. Each
''' LP_GetConfigInfo call rebuilds aryCol, the file-level values and the layout fields, and the file
''' builders then read them.
''' </summary>
Public Class ClsPRISATRO024
    ''' <summary>
    ''' Shared context used by every method here: configuration through p_ITZ09E, message boxes
    ''' through p_ITZ09C, byte-length string helpers through p_ITZ09A, database access through
    ''' p_ITZ09D, and logging through WriteLog.
    ''' </summary>
    Dim ITZ99Z As ITZP.ClsITZ99Z
    Dim PRISATRO099 As ClsPRISATRO099

    ''' <summary>
    ''' Input rows; only Tables(0) is read. Grouping compares each row only with the row before it,
    ''' so all rows of one slip key must be adjacent. ControlProc rejects an empty table before any
    ''' builder indexes row 0.
    ''' </summary>
    Public dsTemp As DataSet
    ''' <summary>
    ''' Set to Now when a builder starts producing data, after its output stream has opened.
    ''' </summary>
    Public datEnd As Date
    ''' <summary>
    ''' Layout objects for the seven record kinds FH, DH, HO, DM, MO, DT and FT. LP_GetConfigInfo
    ''' creates them and clears all seven to Nothing if any configuration step fails.
    ''' </summary>
    Private objConfFH As ITZP.ClsITZ09H
    Private objConfDH As ITZP.ClsITZ09H
    Private objConfHO As ITZP.ClsITZ09H
    Private objConfDM As ITZP.ClsITZ09H
    Private objConfMO As ITZP.ClsITZ09H
    Private objConfDT As ITZP.ClsITZ09H
    Private objConfFT As ITZP.ClsITZ09H
    ''' <summary>
    ''' Selects the configuration table, the layout names built in LP_GetConfigInfo and the builder
    ''' chosen in ControlProc. For the CSV builder it also supplies the default file name.
    ''' </summary>
    Public strFileID As String
    ''' <summary>
    ''' Compared with "FIXED" in LP_GetConfigInfo. Only for that value are the record length, base
    ''' length and identifier length required.
    ''' </summary>
    Public strFormat As String
    ''' <summary>
    ''' Output path. When it is empty, CreateSndFile() and CreateSndFileCSV() derive it from
    ''' configuration; CreateSndFile(paraNsk) uses it exactly as given.
    ''' </summary>
    Public strFileName As String
    ''' <summary>
    ''' Passed on to the sender. When it is empty, a successful send is followed by UpdateStatus.
    ''' </summary>
    Public strReRunMode As String
    ''' <summary>
    ''' Length in bytes of every physical line in the fixed-length output, taken from FILE/BASELEN.
    ''' LP_WriteRecords measures against it and pads to it.
    ''' </summary>
    Public intBaseLen As Integer
    ''' <summary>
    ''' Read from FILE/IDTLEN and required for FIXED files; no other method here reads it.
    ''' </summary>
    Private intIdtLen As Integer            '識別子項目長
    ''' <summary>
    ''' Timestamp that UpdateStatus writes into DSH_SHS_DT and DSH_UPD_DT.
    ''' </summary>
    Public p_STRUpdateTime As String
    ''' <summary>
    ''' Must be nonzero for every format, or LP_GetConfigInfo fails.
    ''' </summary>
    Public intIdtPos As Integer             '識別子項目位置
    ''' <summary>
    ''' Token from FILE/IDTLINE that chooses the line terminator: CRLF, CR, LF or TAB. Any other
    ''' value makes WriteLine append nothing, so lines are written back to back.
    ''' </summary>
    Public strIdtLine As String
    ''' <summary>
    ''' Opened by each builder and closed in that builder's Finally. LP_WriteRecords writes through
    ''' it, so it may only be called while a builder holds the stream open.
    ''' </summary>
    Private objSwriter As StreamWriter
    ''' <summary>
    ''' Record settings keyed by record id (KEY2), for example "FH" or "DM". A key that is missing
    ''' reads back as Nothing, which converts to an empty structRec whose usage is not "YES", so
    ''' that record kind is skipped.
    ''' </summary>
    Private aryCol As SortedList
    ''' <summary>
    ''' Settings for one record kind: identifier, usage flag ("YES" means emit), MULTIREC and
    ''' MIXEDREC flags that default to "NO", and the record length.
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
    ''' Count of physical lines written by the fixed-length builders and LP_WriteRecords. Nothing in
    ''' this class resets it, so it accumulates over calls on the same instance. The CSV builder
    ''' does not add to it.
    ''' </summary>
    Public intCNH_CNT As Integer            '②より追加　PRISATRO011よりITC024に移動
    ''' <summary>
    ''' Only stores the context objects and the update timestamp; the caller must set every other
    ''' field.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099, ByVal paraSTRUpdateTime As String)
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099
        p_STRUpdateTime = paraSTRUpdateTime
    End Sub

    '処理制御
    Public Function ControlProc() As Boolean
        Dim blnRtn As Boolean
        ' blnSend marks output that goes to the ITB011 sender. That covers TSYFMT after its file
        ' is built, and any unlisted ID, which is sent without building a file here. CSYFMT and
        ' FSYFMT only write a file.
        Dim blnSend As Boolean

        '該当データなしの場合
        If dsTemp.Tables(0).Rows.Count = 0 Then
            ' With no rows there is nothing to write or send. The configuration refresh at the end
            ' still runs.
            blnRtn = False
            '設定ファイル取得
        ElseIf Not LP_GetConfigInfo() Then
            blnRtn = False
        Else
            'ファイルデータ生成
            blnSend = False
            ' For CSYFMT and FSYFMT the builder's result is the final result. For TSYFMT a failed
            ' build returns False and skips sending.
            Select Case strFileID
                Case "CSYFMT"
                    blnRtn = CreateSndFileCSV()
                Case "FSYFMT"
                    blnRtn = CreateSndFile(ITZ99Z.p_strVersion)
                Case "TSYFMT"
                    If Not CreateSndFile() Then
                        blnRtn = False
                    Else
                        blnSend = True
                    End If
                Case Else
                    blnSend = True
            End Select

            '通信処理（ITB011(送信)呼出し）
            If blnSend = True Then
                ' The sender receives the file ID, "SND" mode and the rerun mode. Its ControlProc
                ' result becomes this method's result unless the status update below changes it.
                Dim cITB011 As New ITBP.ClsITB011(ITZ99Z)
                cITB011.ITB099.strFileID = strFileID
                cITB011.ITB099.strProcMode = "SND"
                cITB011.ITB099.strReRunMode = strReRunMode
                blnRtn = cITB011.ControlProc()
                ' In rerun mode a successful send returns True without touching the database.
                If blnRtn = False Then
                    'エラー時
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                               "通信エラーです", _
                                               "ClsITB011")
                    '再実行モードでない場合
                ElseIf strReRunMode = String.Empty Then
                    'データ更新処理
                    '開始条件
                    ITZ99Z.p_ITZ09D.BeginTrans()

                    ' Headers are stamped in one transaction. It is committed when UpdateStatus
                    ' returns True; otherwise it is rolled back and False is returned.
                    If UpdateStatus() = True Then
                        ITZ99Z.p_ITZ09D.CommitTrans()
                        blnRtn = True
                    Else
                        ITZ99Z.p_ITZ09D.RollbackTrans()
                        blnRtn = False
                    End If
                End If
            End If
        End If

        '設定情報解放・再読込
        ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)
        ' Whatever the outcome, the file's configuration is dropped and the ITCP configuration is
        ' reloaded, so the next call starts from fresh settings.
        ITZ99Z.p_ITZ09E.GetConfFile("ITCP")
        Return blnRtn
    End Function

    '設定ファイル取得
    Private Function LP_GetConfigInfo()
        ' Loads the configuration for strFileID, builds aryCol from its rows, checks the required
        ' values, and then creates and loads the seven layout objects. It returns True only when
        ' every step passes, and jumps to LP_End on the first failure.
        Dim flgRtnCd As Boolean
        Dim intRow As Integer
        Dim aryRow() As DataRow
        Dim strRecKey As String
        Dim Struct As structRec
        Dim intRecCnt As Integer

        flgRtnCd = False
        aryCol = Nothing
        ' aryCol is replaced on every call, so records from an earlier run cannot remain in it.
        aryCol = New SortedList

        '設定ファイル読込
        If ITZ99Z.p_ITZ09E.GetConfFile( _
                 "", "", strFileID) = False Then
            'エラー時
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                       "設定ファイル不備_ファイル読込失敗", _
                                       "ClsPRISATRO024")
            flgRtnCd = False
            GoTo LP_End
        End If

        ' Sorting by KEY1 and then KEY2 puts the rows of one record id next to each other, which
        ' the grouping loop below relies on. A result with an upper bound of 0 or -1, meaning
        ' fewer than two rows, is treated as having no settings.
        aryRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFileID).Select("", "KEY1 ASC,KEY2 ASC")

        '設定情報なしの場合
        If aryRow.GetUpperBound(0) <= 0 Then
            'エラー時
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                       "設定ファイル不備_登録情報なし", _
                                       "ClsPRISATRO024")
            flgRtnCd = False
            GoTo LP_End
        End If

        ' Resets the file-level values and starts the first record with defaults, so values from a
        ' previous call never carry over.
        strRecKey = String.Empty
        intBaseLen = 0
        intIdtPos = 0
        intIdtLen = 0
        strIdtLine = String.Empty
        intRecCnt = 0
        Struct = Nothing
        Struct.strIdent = String.Empty
        Struct.strUsage = String.Empty
        Struct.strMultiRec = "NO"
        Struct.strMixedRec = "NO"
        Struct.intRecLen = 0
        Struct.strRecID = String.Empty
        ' Each row is either a FILE setting (KEY1 = "FILE") or an attribute, named by KEY3, of
        ' record KEY2. KUBUN, KEY1 and KEY2 must all be non-null.
        For intRow = aryRow.GetLowerBound(0) To aryRow.GetUpperBound(0)
            '設定ファイル不備チェック
            If IsDBNull(aryRow(intRow)("KUBUN")) = True Then
                '設定ファイル不備
                'エラー時
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "設定ファイル不備_区分未設定", _
                                           "ClsPRISATRO024")
                flgRtnCd = False
                GoTo LP_End
            End If
            If IsDBNull(aryRow(intRow)("KEY1")) = True Then
                '設定ファイル不備
                'エラー時
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "設定ファイル不備_キー１未設定", _
                                           "ClsPRISATRO024")
                flgRtnCd = False
                GoTo LP_End
            End If
            If IsDBNull(aryRow(intRow)("KEY2")) = True Then
                '設定ファイル不備
                'エラー時
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "設定ファイル不備_キー２未設定", _
                                           "ClsPRISATRO024")
                flgRtnCd = False
                GoTo LP_End
            End If

            'ファイル情報取得
            If aryRow(intRow)("KEY1") = "FILE" Then
                'ファイル基本長取得
                Select Case aryRow(intRow)("KEY2")
                    ' FILE rows set the file-level values, and unknown KEY2 names are ignored. A
                    ' non-numeric or null BASELEN, IDTPOS or IDTLEN fails the implicit Integer
                    ' conversion and raises an exception rather than returning False.
                    Case "BASELEN"
                        intBaseLen = aryRow(intRow)("VALUE")
                        '識別子位置取得
                    Case "IDTPOS"
                        intIdtPos = aryRow(intRow)("VALUE")
                        '識別子項目長取得
                    Case "IDTLEN"
                        intIdtLen = aryRow(intRow)("VALUE")
                        '識別子改行文字
                    Case "IDTLINE"
                        strIdtLine = aryRow(intRow)("VALUE")
                End Select
            Else
                ' A record row without KEY3 fails without showing any message.
                If IsDBNull(aryRow(intRow)("KEY3")) = True Then
                    flgRtnCd = False
                    GoTo LP_End
                Else
                    ' strRecKey holds the record id being gathered; the first non-FILE row starts
                    ' it.
                    If strRecKey = String.Empty Then
                        strRecKey = aryRow(intRow)("KEY2")
                    End If
                    ' A new KEY2 means the previous record is complete. That record is validated
                    ' (usage set; for a used record, an identifier and, under FIXED, a length) and
                    ' stored in aryCol, and then the defaults are restored for the next record.
                    If aryRow(intRow)("KEY2") <> strRecKey Then
                        'レコード不備チェック
                        If Struct.strUsage = String.Empty Then
                            '設定ファイル不備
                            'エラー時
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                       "設定ファイル不備_レコード使用有無未設定", _
                                                       "ClsPRISATRO024")
                            flgRtnCd = False
                            GoTo LP_End
                        End If
                        If Struct.strUsage = "YES" Then
                            ' Records whose usage is not "YES" skip the identifier and length
                            ' checks but are still stored.
                            If Struct.strIdent = String.Empty Then
                                '設定ファイル不備
                                'エラー時
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                           "設定ファイル不備_レコード識別子未設定", _
                                                           "ClsPRISATRO024")
                                flgRtnCd = False
                                GoTo LP_End
                            End If
                            ' Under FIXED a used record needs a nonzero RECLEN; other formats
                            ' allow 0.
                            If strFormat = "FIXED" And Struct.intRecLen = 0 Then
                                '設定ファイル不備
                                'エラー時
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                           "設定ファイル不備_レコード長未設定", _
                                                           "ClsPRISATRO024")
                                flgRtnCd = False
                                GoTo LP_End
                            End If
                        End If
                        ' SortedList.Add raises an exception for a record id that is already
                        ' stored, so each KEY2 must form one unbroken run in the sorted rows.
                        aryCol.Add(Struct.strRecID, Struct)
                        intRecCnt = intRecCnt + 1
                        Struct = Nothing
                        Struct = Nothing
                        Struct.strIdent = String.Empty
                        Struct.strUsage = String.Empty
                        Struct.strMultiRec = "NO"
                        Struct.strMixedRec = "NO"
                        Struct.intRecLen = 0
                        Struct.strRecID = String.Empty
                        strRecKey = aryRow(intRow)("KEY2")
                    End If
                    ' IDENT and USAGE take VALUE, or empty when it is null. MULTIREC and MIXEDREC
                    ' keep their "NO" default when VALUE is null. Other KEY3 names are ignored.
                    Struct.strRecID = aryRow(intRow)("KEY2")
                    Select Case aryRow(intRow)("KEY3")
                        Case "IDENT"
                            If IsDBNull(aryRow(intRow)("VALUE")) = True Then
                                Struct.strIdent = String.Empty
                            Else
                                Struct.strIdent = aryRow(intRow)("VALUE")
                            End If
                        Case "USAGE"
                            If IsDBNull(aryRow(intRow)("VALUE")) = True Then
                                Struct.strUsage = String.Empty
                            Else
                                Struct.strUsage = aryRow(intRow)("VALUE")
                            End If
                        Case "MULTIREC"
                            If IsDBNull(aryRow(intRow)("VALUE")) = False Then
                                Struct.strMultiRec = aryRow(intRow)("VALUE")
                            End If
                        Case "MIXEDREC"
                            If IsDBNull(aryRow(intRow)("VALUE")) = False Then
                                Struct.strMixedRec = aryRow(intRow)("VALUE")
                            End If
                        Case "RECLEN"
                            ' A non-numeric RECLEN becomes 0; under FIXED it is rejected by the
                            ' length check.
                            If IsNumeric(aryRow(intRow)("VALUE")) = False Then
                                Struct.intRecLen = 0
                            Else
                                Struct.intRecLen = aryRow(intRow)("VALUE")
                            End If
                    End Select
                End If
            End If
        Next
        'レコード不備チェック
        If Struct.strUsage = String.Empty Then
            '設定ファイル不備
            'エラー時
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                       "設定ファイル不備_レコード使用有無未設定", _
                                       "ClsPRISATRO024")
            flgRtnCd = False
            GoTo LP_End
        End If
        ' The last record never sees a KEY2 change, so its usage, identifier and length checks run
        ' here after the loop.
        If Struct.strUsage = "YES" Then
            If Struct.strIdent = String.Empty Then
                '設定ファイル不備
                'エラー時
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "設定ファイル不備_レコード識別子未設定", _
                                           "ClsPRISATRO024")
                flgRtnCd = False
                GoTo LP_End
            End If
            If strFormat = "FIXED" And Struct.intRecLen = 0 Then
                '設定ファイル不備
                'エラー時
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "設定ファイル不備_レコード長未設定", _
                                           "ClsPRISATRO024")
                flgRtnCd = False
                GoTo LP_End
            End If
        End If
        aryCol.Add(Struct.strRecID, Struct)
        ' After the last record is counted, the file-level checks run in order and stop at the
        ' first failure. FIXED files need BASELEN and IDTLEN, and IDTPOS is required for every
        ' format.
        intRecCnt = intRecCnt + 1

        'ファイル基本長、識別子項目位置、識別子項目長の判定
        If strFormat = "FIXED" And intBaseLen = 0 Then
            'エラー時
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                       "設定ファイル不備_基本レコード長未設定", _
                                       "ClsPRISATRO024")
            flgRtnCd = False
            GoTo LP_End
        ElseIf intIdtPos = 0 Then
            'エラー時
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                       "設定ファイル不備_識別子位置未設定", _
                                       "ClsPRISATRO024")
            flgRtnCd = False
            GoTo LP_End
        ElseIf strFormat = "FIXED" And intIdtLen = 0 Then
            'エラー時
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                       "設定ファイル不備_識別子項目長未設定", _
                                       "ClsPRISATRO024")
            flgRtnCd = False
            GoTo LP_End
        End If

        'ファイル構成情報がなかったらエラー
        Struct = Nothing
        If aryCol.Count = 0 Then
            'エラー時
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                       "設定ファイル不備_ファイル構成情報未登録", _
                                       "ClsPRISATRO024")
            flgRtnCd = False
            GoTo LP_End
        End If

        ' Layout names are the file ID's first three letters, then "RL", then the record kind; for
        ' example, FSYFMT gives FSYRLFH through FSYRLFT. Other file IDs create no layouts here.
        Select Case strFileID
            Case "FSYFMT"
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FSYRLFH")
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FSYRLDH")
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FSYRLHO")
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FSYRLDM")
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FSYRLMO")
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FSYRLDT")
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FSYRLFT")
            Case "TSYFMT"
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "TSYRLFH")
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "TSYRLDH")
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "TSYRLHO")
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "TSYRLDM")
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "TSYRLMO")
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "TSYRLDT")
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "TSYRLFT")
            Case "CSYFMT"
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CSYRLFH")
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CSYRLDH")
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CSYRLHO")
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CSYRLDM")
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CSYRLMO")
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CSYRLDT")
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CSYRLFT")
        End Select
        ' Each record kind with usage "YES" must load its layout through GetRecordInf, and unused
        ' kinds are left unloaded. The first failure shows a message naming the kind that could
        ' not be built.
        Struct = aryCol.Item("FH")
        If Struct.strUsage = "YES" Then
            If objConfFH.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "ファイルヘッダ情報を構成できません", _
                                           "ClsPRISATRO024")
                flgRtnCd = False
                GoTo LP_End
            End If
        End If
        Struct = aryCol.Item("DH")
        If Struct.strUsage = "YES" Then
            If objConfDH.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "伝票ヘッダ情報を構成できません", _
                                           "ClsPRISATRO024")
                flgRtnCd = False
                GoTo LP_End
            End If
        End If
        Struct = aryCol.Item("HO")
        If Struct.strUsage = "YES" Then
            If objConfHO.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "伝票ヘッダオプション情報を構成できません", _
                                           "ClsPRISATRO024")
                flgRtnCd = False
                GoTo LP_End
            End If
        End If
        Struct = aryCol.Item("DM")
        If Struct.strUsage = "YES" Then
            If objConfDM.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "伝票明細情報を構成できません", _
                                           "ClsPRISATRO024")
                flgRtnCd = False
                GoTo LP_End
            End If
        End If
        Struct = aryCol.Item("MO")
        If Struct.strUsage = "YES" Then
            If objConfMO.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "伝票明細オプション情報を構成できません", _
                                           "ClsPRISATRO024")
                flgRtnCd = False
                GoTo LP_End
            End If
        End If
        Struct = aryCol.Item("DT")
        If Struct.strUsage = "YES" Then
            If objConfDT.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "伝票トレーラ情報を構成できません", _
                                           "ClsPRISATRO024")
                flgRtnCd = False
                GoTo LP_End
            End If
        End If
        Struct = aryCol.Item("FT")
        If Struct.strUsage = "YES" Then
            If objConfFT.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                           "ファイルトレーラ情報を構成できません", _
                                           "ClsPRISATRO024")
                flgRtnCd = False
                GoTo LP_End
            End If
        End If
        ' Reached only after every check and every layout load has passed.
        flgRtnCd = True

' On any failure all seven layout objects are cleared, so the builders never see a partly loaded
' set.
LP_End:
        'エラー時は構成情報を破棄
        If flgRtnCd = False Then
            objConfFH = Nothing
            objConfDH = Nothing
            objConfHO = Nothing
            objConfDM = Nothing
            objConfMO = Nothing
            objConfDT = Nothing
            objConfFT = Nothing
        End If
        Return flgRtnCd
    End Function

    '送信ファイル作成
    Private Function CreateSndFile()
        ' Used by ControlProc for TSYFMT. Resolves the output path when needed, then writes
        ' header, slip, detail and trailer records in row order, packing them into intBaseLen-byte
        ' lines through LP_WriteRecords. Returns False if a configuration lookup or opening the
        ' stream fails.
        Dim intRow As Integer
        Dim [Structure] As structRec
        Dim aryRow() As DataRow
        Dim strRecData As String
        Dim strMixed As String
        Dim drwOld0 As DataRow
        Dim strSaveKey1_1 As String
        Dim strSaveKey1_2 As String
        Dim strSaveKey1_3 As String
        Dim strSaveKey1_4 As String
        Dim strSaveKey1_5 As String
        Dim intSaveKey2_1 As Integer                        '保存キー納品日
        Dim strSaveKey2_2 As String
        Dim strSaveKey2_3 As String
        Dim lngReadCount As Integer
        Dim strFolder As String
        Dim strKousin As String
        Dim strKey As String
        Dim iCHK As Integer                                 '② 2009/12月遅くともよい更新　追加
        Dim int出力先 As Integer                            '②

        ' The test reads as (Left(strFileID, 1) = "F") = False. This block therefore runs only for
        ' IDs that do not start with "F", and it looks up the connection settings that name the
        ' output file.
        If Left(strFileID, 1) = "F" = False Then
            '----連携ファイルを出力するフォルダから接続先PCファイル名を取得する処理----
            strFolder = "CFTRN"
            ' Both the CFTRN and CFSNDRCV tables must load before either one is queried.
            If ITZ99Z.p_ITZ09E.GetConfFile("", "", strFolder) = False Then
                'エラー時
                Return False
            End If
            strFolder = "CFSNDRCV"
            If ITZ99Z.p_ITZ09E.GetConfFile("", "", strFolder) = False Then
                'エラー時
                Return False
            End If

            'CFTRN
            Try
                ' Reading Columns.Count only confirms that the table exists in p_dsModConf. A
                ' missing table raises the exception that is logged here.
                iCHK = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Columns.Count
            Catch ex As Exception
                ITZ99Z.WriteLog("ClsPRISATRO024", "CreateSndFile", "ファイル名 = CFTRN.xml", ex.Message)
                'エラー時
                Return False
            End Try
            'キーの編集
            strKousin = String.Empty
            ' Filters on the current chain and vendor codes; the first match supplies the output
            ' number.
            strKousin = strKousin & "CF010_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            strKousin = strKousin & "CF010_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            aryRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Select(strKousin)

            If aryRow.Length = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより出荷ＰＣファイル名を設定して下さい", "ClsPRISATRO024")
                Return False
            End If
            ' The trimmed CF010_PRT_NO is converted to Integer, so a non-numeric value raises an
            ' exception. The matched row is then deleted from the loaded configuration table.
            int出力先 = Trim(aryRow(0)("CF010_PRT_NO"))
            aryRow(0).Delete()
            'CFSNDRCV
            Try
                iCHK = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Columns.Count
            Catch ex As Exception
                ITZ99Z.WriteLog("ClsPRISATRO024", "CreateSndFile", "ファイル名 = CFSNDRCV.xml", ex.Message)
                'エラー時
                Return False
            End Try
            'キーの編集
            strKousin = String.Empty
            ' The CFSNDRCV row must match the chain code, the vendor code, the output number just
            ' found, this file ID and CF019_SR_KBN '1'.
            strKousin = strKousin & "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            strKousin = strKousin & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' and "
            strKousin = strKousin & "CF019_PRT_NO = '" & int出力先 & "' and "          '2010.02.18 改正
            strKousin = strKousin & "CF019_FILE_ID = '" & strFileID & "' and "
            strKousin = strKousin & "CF019_SR_KBN = '1'"
            aryRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(strKousin)

            If aryRow.Length = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより出荷ＰＣファイル名を設定して下さい", "ClsPRISATRO024")
                Return False
            End If
            ' A caller-supplied strFileName is kept. Otherwise the name becomes CF019_PC_FILE_NM
            ' plus ".dt0", so a PC file name ABC gives ABC.dt0 inside the WKPATH folder.
            If strFileName = String.Empty Then
                strFileName = Trim(aryRow(0)("CF019_PC_FILE_NM")) & ".dt0"
                aryRow(0).Delete()

                ' GetConfInfo returns the WKPATH row through aryRow, replacing the CFSNDRCV rows.
                ' In debug mode the path is also combined with "..\".
                If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", _
                                               ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                               aryRow) = True Then
                    strFileName = ITZ99Z.Combine(aryRow(0)("VALUE"), strFileName)
                    If ITZ99Z.blnDebug = True Then
                        strFileName = ITZ99Z.Combine("..\", strFileName)
                    End If
                Else
                    Return False

                End If
            End If
        End If

        'ストリーム作成
        Try
            ' The file is created or overwritten (append is False) in Shift_JIS. A path that
            ' cannot be opened shows a message, is logged and returns False before any row is
            ' read.
            objSwriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "パスの指定が正しくありません。", "ClsPRISATRO024")
            ITZ99Z.WriteLog("ClsPRISATRO024", "CreateSndFile", "送信ファイルパス=" & strFileName, ex.Message)
            Return False
        End Try

        ' Everything after the stream opens sits inside Try/Finally, so the writer is closed even
        ' when a conversion raises an exception. That exception still propagates to ControlProc.
        Try
        ' Takes all rows of table 0 in their current order; the grouping below depends on that
        ' order.
        aryRow = dsTemp.Tables(0).Select()

        '①⑨月遅くともよいで追加 2009/12/04
        datEnd = Now()

        'データ生成処理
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
                objSwriter.NewLine = String.Empty
        End Select

        strRecData = String.Empty
        strMixed = String.Empty
        ' strKey carries the MIXEDREC flag of the last record written and is passed to
        ' LP_WriteRecords as strOldMixed. It starts as "YES", so the first record is treated as
        ' following a mixed record.
        strKey = "YES"
        'ファイルヘッダ情報
        [Structure] = aryCol.Item("FH")
        If [Structure].strUsage = "YES" Then
            ' The file header is built from the first row only.
            objConfFH.ConvData(aryRow(0), aryRow(0)("SSH_ROT_KBN"), strMixed)
            strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
            strKey = [Structure].strMixedRec
        End If
        ' The cleared saved keys force a break on the first row unless all its key columns are
        ' empty and its SSH_NOU_DT is 0. drwOld0 stays Nothing until one row has been processed.
        drwOld0 = Nothing
        strSaveKey1_1 = String.Empty
        strSaveKey1_2 = String.Empty
        strSaveKey1_3 = String.Empty
        strSaveKey1_4 = String.Empty
        strSaveKey1_5 = String.Empty
        intSaveKey2_1 = 0
        strSaveKey2_2 = String.Empty
        strSaveKey2_3 = String.Empty
        ' A break is any change in the eight key columns, SSH_SYA_CD through SSH_REN_NO, from the
        ' previous row. Example with SSH_DEN_NO A, A, B: row 0 breaks and writes DH, HO, DM, MO;
        ' row 1 writes DM, MO; row 2 writes DT for row 1 and then DH, HO, DM, MO; after the loop,
        ' DT for row 2 and FT follow.
        For intRow = aryRow.GetLowerBound(0) To aryRow.GetUpperBound(0)
            If strSaveKey1_1 = aryRow(intRow)("SSH_SYA_CD") And _
                strSaveKey1_2 = aryRow(intRow)("SSH_BST_CD") And _
                strSaveKey1_3 = aryRow(intRow)("SSH_MSE_CD") And _
                strSaveKey1_4 = aryRow(intRow)("SSH_SEI_CD") And _
                strSaveKey1_5 = aryRow(intRow)("SSH_TRI_CD") And _
                intSaveKey2_1 = CInt(aryRow(intRow)("SSH_NOU_DT")) And _
                strSaveKey2_2 = aryRow(intRow)("SSH_DEN_NO") And _
                strSaveKey2_3 = aryRow(intRow)("SSH_REN_NO") Then

            Else
                'ブレイク時
                '伝票明細情報
                If Not IsNothing(drwOld0) Then
                    'データ出力
                    [Structure] = aryCol.Item("DT")
                    ' On a break, the slip trailer DT closes the previous group from its saved
                    ' last row before the new group's headers are written.
                    If [Structure].strUsage = "YES" Then
                        objConfDT.ConvData(drwOld0, strMixed)
                        strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
                        strKey = [Structure].strMixedRec
                    End If
                End If
                '伝票ヘッダ情報
                'データ出力
                [Structure] = aryCol.Item("DH")
                ' DH and HO are written once per group, from the group's first row.
                If [Structure].strUsage = "YES" Then
                    objConfDH.ConvData(aryRow(intRow), aryRow(intRow)("SSH_ROT_KBN"), strMixed)
                    strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
                    strKey = [Structure].strMixedRec
                End If

                '伝票ヘッダオプション情報
                'データ出力
                [Structure] = aryCol.Item("HO")
                If [Structure].strUsage = "YES" Then
                    objConfHO.ConvData(aryRow(intRow), aryRow(intRow)("SSH_ROT_KBN"), strMixed)
                    strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
                    strKey = [Structure].strMixedRec
                End If

            End If


            '伝票明細情報
            'データ出力
            [Structure] = aryCol.Item("DM")
            ' DM and MO are written for every row, after any headers that a break produced.
            If [Structure].strUsage = "YES" Then
                objConfDM.ConvData(aryRow(intRow), aryRow(intRow)("SSH_ROT_KBN"), strMixed)
                strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
                strKey = [Structure].strMixedRec
            End If
            '伝票明細オプション情報
            'データ出力
            [Structure] = aryCol.Item("MO")
            If [Structure].strUsage = "YES" Then
                objConfMO.ConvData(aryRow(intRow), aryRow(intRow)("SSH_ROT_KBN"), strMixed)
                strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
                strKey = [Structure].strMixedRec
            End If
            '保持
            strSaveKey1_1 = aryRow(intRow)("SSH_SYA_CD")
            ' The current row's keys and the row itself are saved for the next comparison and for
            ' this group's DT.
            strSaveKey1_2 = aryRow(intRow)("SSH_BST_CD")
            strSaveKey1_3 = aryRow(intRow)("SSH_MSE_CD")
            strSaveKey1_4 = aryRow(intRow)("SSH_SEI_CD")
            strSaveKey1_5 = aryRow(intRow)("SSH_TRI_CD")
            intSaveKey2_1 = aryRow(intRow)("SSH_NOU_DT")
            strSaveKey2_2 = aryRow(intRow)("SSH_DEN_NO")
            strSaveKey2_3 = aryRow(intRow)("SSH_REN_NO")
            lngReadCount = aryRow(intRow)("SSM_GYO_NO")
            drwOld0 = aryRow(intRow)
        Next
        '伝票明細情報
        'データ出力
        [Structure] = aryCol.Item("DT")
        ' The last group never meets a break, so its DT is written here from the last row. The
        ' file trailer FT follows from the same row.
        If [Structure].strUsage = "YES" Then
            objConfDT.ConvData(aryRow(aryRow.GetUpperBound(0)), aryRow(aryRow.GetUpperBound(0))("SSH_ROT_KBN"), strMixed)
            strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
            strKey = [Structure].strMixedRec
        End If
        'ファイルトレーラ情報
        'データ出力
        [Structure] = aryCol.Item("FT")
        If [Structure].strUsage = "YES" Then
            objConfFT.ConvData(aryRow(aryRow.GetUpperBound(0)), aryRow(aryRow.GetUpperBound(0))("SSH_ROT_KBN"), strMixed)
            strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
            strKey = [Structure].strMixedRec
        End If
        'end-3の処理
        If Trim(strRecData) <> String.Empty Then
            ' Whatever is still buffered in strRecData is padded to intBaseLen bytes and written
            ' as the final line. A buffer of only spaces is dropped.
            strRecData = ITZ99Z.p_ITZ09A.RPadB(strRecData, intBaseLen)
            objSwriter.WriteLine(strRecData)
            intCNH_CNT = intCNH_CNT + 1
        End If

        'ストリームクローズ
        Finally
            objSwriter.Close()
        End Try

        Return True
    End Function

    '送信ファイル作成　接続設定連携　2010/03/18
    Private Function CreateSndFile(ByVal paraNsk As String)
        ' Used by ControlProc for FSYFMT. Produces the same record sequence as CreateSndFile() but
        ' never derives the file name, so strFileName must be set beforehand.
        Dim intRow As Integer
        Dim [Structure] As structRec
        Dim aryRow() As DataRow
        Dim strRecData As String
        Dim strMixed As String
        Dim drwOld0 As DataRow
        Dim strSaveKey1_1 As String
        Dim strSaveKey1_2 As String
        Dim strSaveKey1_3 As String
        Dim strSaveKey1_4 As String
        Dim strSaveKey1_5 As String
        Dim intSaveKey2_1 As Integer                        '保存キー納品日
        Dim strSaveKey2_2 As String
        Dim strSaveKey2_3 As String
        Dim lngReadCount As Integer
        Dim strFolder As String
        Dim strKousin As String
        Dim strKey As String
        Dim iCHK As Integer                                 '② 2009/12月遅くともよい更新　追加
        Dim int出力先 As Integer                            '②

        ' For FSYFMT the first letter is "F", so this lookup is skipped. For other IDs the CFTRN
        ' and CFSNDRCV rows must exist, but they do not change strFileName here.
        If Left(strFileID, 1) = "F" = False Then
            '----連携ファイルを出力するフォルダから接続先PCファイル名を取得する処理----
            strFolder = "CFTRN"
            If ITZ99Z.p_ITZ09E.GetConfFile("", "", strFolder) = False Then
                'エラー時
                Return False
            End If
            strFolder = "CFSNDRCV"
            If ITZ99Z.p_ITZ09E.GetConfFile("", "", strFolder) = False Then
                'エラー時
                Return False
            End If

            'CFTRN
            Try
                iCHK = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Columns.Count
            Catch ex As Exception
                ITZ99Z.WriteLog("ClsPRISATRO024", "CreateSndFile", "ファイル名 = CFTRN.xml", ex.Message)
                'エラー時
                Return False
            End Try
            'キーの編集
            strKousin = String.Empty
            strKousin = strKousin & "CF010_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            strKousin = strKousin & "CF010_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            aryRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Select(strKousin)

            If aryRow.Length = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより出荷ＰＣファイル名を設定して下さい", "ClsPRISATRO024")
                Return False
            End If
            int出力先 = Trim(aryRow(0)("CF010_PRT_NO"))
            aryRow(0).Delete()
            'CFSNDRCV
            Try
                iCHK = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Columns.Count
            Catch ex As Exception
                ITZ99Z.WriteLog("ClsPRISATRO024", "CreateSndFile", "ファイル名 = CFSNDRCV.xml", ex.Message)
                'エラー時
                Return False
            End Try
            'キーの編集
            strKousin = String.Empty
            strKousin = strKousin & "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            strKousin = strKousin & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' and "
            strKousin = strKousin & "CF019_PRT_NO = '" & int出力先 & "' and "          '2010.02.18 改正
            strKousin = strKousin & "CF019_FILE_ID = '" & strFileID & "' and "
            strKousin = strKousin & "CF019_SR_KBN = '1'"
            aryRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(strKousin)

            If aryRow.Length = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより出荷ＰＣファイル名を設定して下さい", "ClsPRISATRO024")
                Return False
            End If

        End If

        'ストリーム作成
        Try
            ' An empty or invalid strFileName makes the constructor fail. This method then only
            ' logs the error and returns False, without a message box.
            objSwriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsPRISATRO024", "CreateSndFile", "連携ファイルパス=" & strFileName, ex.Message)
            Return False
        End Try

        Try
        ' As in CreateSndFile(), Try/Finally closes the writer, and the loop below groups rows on
        ' the same eight key columns.
        aryRow = dsTemp.Tables(0).Select()

        '①⑨月遅くともよいで追加 2009/12/04
        datEnd = Now()

        'データ生成処理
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
                objSwriter.NewLine = String.Empty
        End Select

        strRecData = String.Empty
        strMixed = String.Empty
        strKey = "YES"
        'ファイルヘッダ情報
        [Structure] = aryCol.Item("FH")
        If [Structure].strUsage = "YES" Then
            objConfFH.ConvData(aryRow(0), aryRow(0)("SSH_ROT_KBN"), strMixed)
            strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
            strKey = [Structure].strMixedRec
        End If
        drwOld0 = Nothing
        strSaveKey1_1 = String.Empty
        strSaveKey1_2 = String.Empty
        strSaveKey1_3 = String.Empty
        strSaveKey1_4 = String.Empty
        strSaveKey1_5 = String.Empty
        intSaveKey2_1 = 0
        strSaveKey2_2 = String.Empty
        strSaveKey2_3 = String.Empty
        For intRow = aryRow.GetLowerBound(0) To aryRow.GetUpperBound(0)
            If strSaveKey1_1 = aryRow(intRow)("SSH_SYA_CD") And _
                strSaveKey1_2 = aryRow(intRow)("SSH_BST_CD") And _
                strSaveKey1_3 = aryRow(intRow)("SSH_MSE_CD") And _
                strSaveKey1_4 = aryRow(intRow)("SSH_SEI_CD") And _
                strSaveKey1_5 = aryRow(intRow)("SSH_TRI_CD") And _
                intSaveKey2_1 = CInt(aryRow(intRow)("SSH_NOU_DT")) And _
                strSaveKey2_2 = aryRow(intRow)("SSH_DEN_NO") And _
                strSaveKey2_3 = aryRow(intRow)("SSH_REN_NO") Then

            Else
                'ブレイク時
                '伝票明細情報
                If Not IsNothing(drwOld0) Then
                    'データ出力
                    [Structure] = aryCol.Item("DT")
                    If [Structure].strUsage = "YES" Then
                        objConfDT.ConvData(drwOld0, strMixed)
                        strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
                        strKey = [Structure].strMixedRec
                    End If
                End If
                '伝票ヘッダ情報
                'データ出力
                [Structure] = aryCol.Item("DH")
                If [Structure].strUsage = "YES" Then
                    ' The DH, HO, DM and MO conversions here pass only the row and the output
                    ' string. The final DT and FT calls still pass SSH_ROT_KBN.
                    objConfDH.ConvData(aryRow(intRow), strMixed)
                    strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
                    strKey = [Structure].strMixedRec
                End If

                '伝票ヘッダオプション情報
                'データ出力
                [Structure] = aryCol.Item("HO")
                If [Structure].strUsage = "YES" Then
                    objConfHO.ConvData(aryRow(intRow), strMixed)
                    strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
                    strKey = [Structure].strMixedRec
                End If

            End If


            '伝票明細情報
            'データ出力
            [Structure] = aryCol.Item("DM")
            If [Structure].strUsage = "YES" Then
                objConfDM.ConvData(aryRow(intRow), strMixed)
                strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
                strKey = [Structure].strMixedRec
            End If
            '伝票明細オプション情報
            'データ出力
            [Structure] = aryCol.Item("MO")
            If [Structure].strUsage = "YES" Then
                objConfMO.ConvData(aryRow(intRow), strMixed)
                strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
                strKey = [Structure].strMixedRec
            End If
            '保持
            strSaveKey1_1 = aryRow(intRow)("SSH_SYA_CD")
            strSaveKey1_2 = aryRow(intRow)("SSH_BST_CD")
            strSaveKey1_3 = aryRow(intRow)("SSH_MSE_CD")
            strSaveKey1_4 = aryRow(intRow)("SSH_SEI_CD")
            strSaveKey1_5 = aryRow(intRow)("SSH_TRI_CD")
            intSaveKey2_1 = aryRow(intRow)("SSH_NOU_DT")
            strSaveKey2_2 = aryRow(intRow)("SSH_DEN_NO")
            strSaveKey2_3 = aryRow(intRow)("SSH_REN_NO")
            lngReadCount = aryRow(intRow)("SSM_GYO_NO")
            drwOld0 = aryRow(intRow)
        Next
        '伝票明細情報
        'データ出力
        [Structure] = aryCol.Item("DT")
        If [Structure].strUsage = "YES" Then
            ' The last group's DT and the file trailer both come from the last row.
            objConfDT.ConvData(aryRow(aryRow.GetUpperBound(0)), aryRow(aryRow.GetUpperBound(0))("SSH_ROT_KBN"), strMixed)
            strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
            strKey = [Structure].strMixedRec
        End If
        'ファイルトレーラ情報
        'データ出力
        [Structure] = aryCol.Item("FT")
        If [Structure].strUsage = "YES" Then
            objConfFT.ConvData(aryRow(aryRow.GetUpperBound(0)), aryRow(aryRow.GetUpperBound(0))("SSH_ROT_KBN"), strMixed)
            strRecData = LP_WriteRecords(strRecData, strMixed, [Structure], strKey)
            strKey = [Structure].strMixedRec
        End If
        'end-3の処理
        If Trim(strRecData) <> String.Empty Then
            ' Flushes the remaining buffer, as in CreateSndFile().
            strRecData = ITZ99Z.p_ITZ09A.RPadB(strRecData, intBaseLen)
            objSwriter.WriteLine(strRecData)
            intCNH_CNT = intCNH_CNT + 1
        End If

        'ストリームクローズ
        Finally
            objSwriter.Close()
        End Try

        Return True
    End Function




    '送信ファイル作成
    Private Function CreateSndFileCSV()
        ' Used by ControlProc for CSYFMT. Writes one line per record with ConvDataCSV, with no
        ' padding, no packing and no change to intCNH_CNT.
        Dim intRow As Integer
        Dim [Structure] As structRec
        Dim aryRow() As DataRow
        Dim strRecData As String
        Dim drwOld0 As DataRow
        Dim strSaveKey1_2 As String
        Dim strSaveKey1_3 As String
        Dim strSaveKey1_4 As String
        Dim intSaveKey2_1 As Integer
        Dim strSaveKey2_2 As String
        Dim strSaveKey2_3 As String

        'ファイル出力フォルダと名前指定
        If strFileName = String.Empty Then
            ' When strFileName is empty, WKPATH must exist or False is returned before any file is
            ' created. For example, file ID CSYFMT gives CSYFMT.csv inside the WKPATH folder.
            If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", _
                                           ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                           aryRow) Then
                strFileName = ITZ99Z.Combine(aryRow(0)("VALUE"), strFileID)
                strFileName += ".csv"
            Else
                'エラー時
                Return False
            End If
        End If

        'ストリーム作成
        Try
            ' Failure to open the file is logged and returns False, with no message box.
            objSwriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsPRISATRO024", "CreateSndFileCSV", "送信ファイルパス=" & strFileName, ex.Message)
            'エラー時
            Return False
        End Try

        ' Try/Finally closes the writer whether the method succeeds or raises an exception.
        Try
        aryRow = dsTemp.Tables(0).Select()

        '①⑨月遅くともよいで追加 2009/12/04
        datEnd = Now()

        'データ生成処理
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
                objSwriter.NewLine = String.Empty
        End Select

        strRecData = String.Empty
        'ファイルヘッダ情報
        [Structure] = aryCol.Item("FH")
        If [Structure].strUsage = "YES" Then
            ' strRecData, as left by ConvDataCSV, is written as one line. With an empty IDTLINE
            ' token the CSV lines run together.
            objConfFH.ConvDataCSV(aryRow(0), strRecData)
            objSwriter.WriteLine(strRecData)
        End If
        drwOld0 = Nothing
        strSaveKey1_2 = String.Empty
        strSaveKey1_3 = String.Empty
        strSaveKey1_4 = String.Empty
        intSaveKey2_1 = 0
        strSaveKey2_2 = String.Empty
        strSaveKey2_3 = String.Empty
        ' Groups break on six columns: SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO
        ' and SSH_REN_NO. SSH_SYA_CD and SSH_TRI_CD are not compared, so rows that differ only in
        ' those stay in one group.
        For intRow = aryRow.GetLowerBound(0) To aryRow.GetUpperBound(0)
            If strSaveKey1_2 = aryRow(intRow)("SSH_BST_CD") And _
                strSaveKey1_3 = aryRow(intRow)("SSH_SEI_CD") And _
                strSaveKey1_4 = aryRow(intRow)("SSH_MSE_CD") And _
                intSaveKey2_1 = CInt(aryRow(intRow)("SSH_NOU_DT")) And _
                strSaveKey2_2 = aryRow(intRow)("SSH_DEN_NO") And _
                strSaveKey2_3 = aryRow(intRow)("SSH_REN_NO") Then

            Else
                'ブレイク時
                '伝票明細情報　個数１（単価無し）
                If Not IsNothing(drwOld0) Then
                    'データ出力
                    [Structure] = aryCol.Item("DT")
                    If [Structure].strUsage = "YES" Then
                        ' The previous group's DT uses that group's saved last row.
                        objConfDT.ConvDataCSV(drwOld0, strRecData)
                        objSwriter.WriteLine(strRecData)
                    End If
                End If
                '伝票ヘッダ情報
                'データ出力
                [Structure] = aryCol.Item("DH")
                If [Structure].strUsage = "YES" Then
                    objConfDH.ConvDataCSV(aryRow(intRow), strRecData)
                    objSwriter.WriteLine(strRecData)
                End If

                '伝票ヘッダオプション情報
                'データ出力
                [Structure] = aryCol.Item("HO")
                If [Structure].strUsage = "YES" Then
                    objConfHO.ConvDataCSV(aryRow(intRow), strRecData)
                    objSwriter.WriteLine(strRecData)
                End If

            End If

            '伝票明細情報
            'データ出力
            [Structure] = aryCol.Item("DM")
            If [Structure].strUsage = "YES" Then
                objConfDM.ConvDataCSV(aryRow(intRow), strRecData)
                objSwriter.WriteLine(strRecData)
            End If
            '伝票明細オプション情報
            'データ出力
            [Structure] = aryCol.Item("MO")
            If [Structure].strUsage = "YES" Then
                objConfMO.ConvDataCSV(aryRow(intRow), strRecData)
                objSwriter.WriteLine(strRecData)
            End If

            '保持
            strSaveKey1_2 = aryRow(intRow)("SSH_BST_CD")
            ' strSaveKey1_3 holds SSH_SEI_CD and strSaveKey1_4 holds SSH_MSE_CD, matching the
            ' comparison above.
            strSaveKey1_3 = aryRow(intRow)("SSH_SEI_CD")
            strSaveKey1_4 = aryRow(intRow)("SSH_MSE_CD")
            intSaveKey2_1 = aryRow(intRow)("SSH_NOU_DT")
            strSaveKey2_2 = aryRow(intRow)("SSH_DEN_NO")
            strSaveKey2_3 = aryRow(intRow)("SSH_REN_NO")
            drwOld0 = aryRow(intRow)
        Next
        '伝票明細情報
        'データ出力

        [Structure] = aryCol.Item("DT")
        ' The last group's DT and the FT trailer are written from the last row.
        If [Structure].strUsage = "YES" Then
            objConfDT.ConvDataCSV(aryRow(aryRow.GetUpperBound(0)), strRecData)
            objSwriter.WriteLine(strRecData)
        End If

        'ファイルトレーラ情報
        'データ出力
        [Structure] = aryCol.Item("FT")
        If [Structure].strUsage = "YES" Then
            objConfFT.ConvDataCSV(aryRow(aryRow.GetUpperBound(0)), strRecData)
            objSwriter.WriteLine(strRecData)
        End If

        Finally
            objSwriter.Close()
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Adds one converted record (strNew) to the pending line (strOld) and returns the new pending
    ''' text. Each finished line is padded to intBaseLen bytes with RPadB, written to objSwriter and
    ''' counted in intCNH_CNT. paraStruct supplies the new record's MIXEDREC and MULTIREC flags, and
    ''' strOldMixed is the previous record's MIXEDREC. Lengths are LenB byte counts, and the caller
    ''' must write any text still pending at the end.
    ''' </summary>
    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
        Dim lngRtn As Integer

        ' A mixed record may share a line with the records around it.
        If paraStruct.strMixedRec = "YES" Then
            '混合レコードの場合
            If strOldMixed = "NO" Then
                'キールドフラグがOFFの場合
                If strOld <> String.Empty Then
                    'データ作成中の場合
                    ''書込み
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    intCNH_CNT = intCNH_CNT + 1
                    strOld = String.Empty
                End If
                ' After a non-mixed record, any pending text is first written as its own line, so
                ' the mixed record always starts a new line.
                strOld = strOld & strNew
                Return strOld
            Else
                'キールドフラグがONの場合
                'データ長計算
                lngRtn = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                If lngRtn > intBaseLen Then
                    ' With nothing pending, the new record alone already reaches intBaseLen;
                    ' SkipNO2 handles that case.
                    If strOld = String.Empty Then
                        'データ作成中の場合
                        ''複数レコード可否判断
                        GoTo SkipNO2
                    Else
                        ''書込み
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        intCNH_CNT = intCNH_CNT + 1
                        strOld = strNew
                        Return strOld

                    End If
                ElseIf lngRtn = intBaseLen Then
                    If strOld = String.Empty Then
                        'データ作成中の場合
                        ''複数レコード可否判断
                        GoTo SkipNO2
                    Else
                        strOld = strOld & strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        ''書込み
                        objSwriter.WriteLine(strOld)
                        intCNH_CNT = intCNH_CNT + 1
                        strOld = String.Empty
                        Return strOld
                    End If
                Else
                    strOld = strOld & strNew
                    Return strOld
                End If
SkipNO2:
                ' Reached only when nothing is pending and strOldMixed is not "NO". With MULTIREC
                ' "YES" the same length tests run again, find strOld empty and fall through, so
                ' either way the record is written alone at the check below and an empty buffer is
                ' returned.
                If paraStruct.strMultiRec = "YES" Then
                    '複数レコード可能の場合
                    If strOldMixed = "NO" Then
                        'キールドフラグがOFFの場合
                        If strOld <> String.Empty Then
                            ''書込み
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            intCNH_CNT = intCNH_CNT + 1
                            strOld = String.Empty
                            Return strOld
                        Else
                            strOld = strOld & strNew
                        End If
                    Else
                        'キールドフラグがONの場合
                        'データ長計算
                        lngRtn = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                        If lngRtn > intBaseLen Then
                            If strOld = String.Empty Then
                                'データ作成中の場合
                            Else
                                ''書込み
                                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                                objSwriter.WriteLine(strOld)
                                intCNH_CNT = intCNH_CNT + 1
                                strOld = String.Empty
                                Return strOld
                            End If
                        ElseIf lngRtn = intBaseLen Then
                            If strOld = String.Empty Then
                                'データ作成中の場合
                            Else
                                strOld = strOld & strNew
                                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                                ''書込み
                                objSwriter.WriteLine(strOld)
                                intCNH_CNT = intCNH_CNT + 1
                                strOld = String.Empty
                                Return strOld
                            End If
                        Else
                            strOld = strOld & strNew
                            Return strOld
                        End If
                    End If
                End If
                ' Writes a record that alone reaches intBaseLen on its own line, passed through
                ' RPadB.
                If strOld = String.Empty Then
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    intCNH_CNT = intCNH_CNT + 1
                End If

            End If
        Else
            ' A non-mixed record with MULTIREC "YES" shares the pending line only when the total
            ' fits, using the same three length cases as the mixed branch.
            If paraStruct.strMultiRec = "YES" Then
                lngRtn = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                If lngRtn > intBaseLen Then
                    If strOld = String.Empty Then
                        'データ作成中の場合
                        GoTo SkipNO1
                    Else
                        ''書込み
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        intCNH_CNT = intCNH_CNT + 1
                        strOld = strNew
                        Return strOld
                    End If
                ElseIf lngRtn = intBaseLen Then
                    If strOld = String.Empty Then
                        'データ作成中の場合
                        GoTo SkipNO1
                    Else
                        strOld = strOld & strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        ''書込み
                        objSwriter.WriteLine(strOld)
                        intCNH_CNT = intCNH_CNT + 1
                        strOld = String.Empty
                        Return strOld
                    End If
                Else
                    strOld = strOld & strNew
                    Return strOld
                End If
SkipNO1:
                ' A record that alone reaches intBaseLen, with nothing pending, is written on its
                ' own line, and the still-empty strOld is returned.
                objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                intCNH_CNT = intCNH_CNT + 1
                Return strOld
            Else
                ' For a record that is neither mixed nor multi, pending text is flushed first and
                ' the record is then written on its own padded line, leaving nothing pending.
                If strOld <> String.Empty Then
                    'データ作成中の場合
                    ''複数レコード可否判断
                    ''書込み
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    intCNH_CNT = intCNH_CNT + 1
                    strOld = String.Empty
                End If
                strOld = strOld & strNew
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                intCNH_CNT = intCNH_CNT + 1
                strOld = String.Empty
            End If
        End If
        ' Returns the pending text, which is empty on the paths that reach this line.
        Return strOld
    End Function

    '更新処理
    Private Function UpdateStatus() As Boolean
        ' Stamps the ITTDSH headers of the sent rows. It issues one UPDATE per run of adjacent
        ' rows that share the eight key columns, setting DSH_SHS_DT and DSH_UPD_DT to
        ' p_STRUpdateTime and DSH_UPD_KBN to 2. It returns True once the loop completes, so only
        ' an exception stops it short.
        Dim cnt As Integer
        Dim strExecSQL As String
        Dim aryRow() As DataRow

        aryRow = dsTemp.Tables(0).Select()

        Dim strSaveKey1_1 As String
        Dim strSaveKey1_2 As String
        Dim strSaveKey1_3 As String
        Dim strSaveKey1_4 As String
        Dim strSaveKey1_5 As String
        Dim intSaveKey2_1 As Integer
        Dim strSaveKey2_2 As String
        Dim strSaveKey2_3 As String
        Dim strSaveKey3_1 As Integer
        strSaveKey1_1 = String.Empty
        strSaveKey1_2 = String.Empty
        strSaveKey1_3 = String.Empty
        strSaveKey1_4 = String.Empty
        strSaveKey1_5 = String.Empty
        intSaveKey2_1 = 0
        strSaveKey2_2 = String.Empty
        strSaveKey2_3 = String.Empty
        ' Break detection matches CreateSndFile(). A header whose rows are not adjacent is updated
        ' once per run, with the same values each time.
        For cnt = aryRow.GetLowerBound(0) To aryRow.GetUpperBound(0)
            If strSaveKey1_1 = aryRow(cnt)("SSH_SYA_CD") And _
                strSaveKey1_2 = aryRow(cnt)("SSH_BST_CD") And _
                strSaveKey1_3 = aryRow(cnt)("SSH_MSE_CD") And _
                strSaveKey1_4 = aryRow(cnt)("SSH_SEI_CD") And _
                strSaveKey1_5 = aryRow(cnt)("SSH_TRI_CD") And _
                intSaveKey2_1 = CInt(aryRow(cnt)("SSH_NOU_DT")) And _
                strSaveKey2_2 = aryRow(cnt)("SSH_DEN_NO") And _
                strSaveKey2_3 = aryRow(cnt)("SSH_REN_NO") Then

            Else
                ' Every key value passes through ReSNGL before it is placed inside quotes.
                ' DSH_NOU_DT is compared without quotes.
                strExecSQL = ""
                'ます発注見出し
                'データ更新SQL追加
                strExecSQL = strExecSQL & "UPDATE ITTDSH SET " & vbCrLf
                ' 2010.02.17　②　更新データ変更　発注更新区分を２に変更
                strExecSQL = strExecSQL & "  DSH_SHS_DT = '" & ITZ99Z.p_ITZ09A.ReSNGL(p_STRUpdateTime) & "' " & vbCrLf
                strExecSQL = strExecSQL & " ,DSH_UPD_DT = '" & ITZ99Z.p_ITZ09A.ReSNGL(p_STRUpdateTime) & "' " & vbCrLf  '更新時間のセット
                strExecSQL = strExecSQL & " ,DSH_UPD_KBN = 2 " & vbCrLf
                strExecSQL = strExecSQL & "WHERE DSH_SYA_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(aryRow(cnt)("SSH_SYA_CD")) & "'" & vbCrLf
                strExecSQL = strExecSQL & "  AND DSH_BST_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(aryRow(cnt)("SSH_BST_CD")) & "'" & vbCrLf
                strExecSQL = strExecSQL & "  AND DSH_MSE_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(aryRow(cnt)("SSH_MSE_CD")) & "'" & vbCrLf
                strExecSQL = strExecSQL & "  AND DSH_SEI_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(aryRow(cnt)("SSH_SEI_CD")) & "'" & vbCrLf
                strExecSQL = strExecSQL & "  AND DSH_TRI_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(aryRow(cnt)("SSH_TRI_CD")) & "'" & vbCrLf
                strExecSQL = strExecSQL & "  AND DSH_NOU_DT  =  " & ITZ99Z.p_ITZ09A.ReSNGL(aryRow(cnt)("SSH_NOU_DT")) & vbCrLf
                strExecSQL = strExecSQL & "  AND DSH_DEN_NO  = '" & ITZ99Z.p_ITZ09A.ReSNGL(aryRow(cnt)("SSH_DEN_NO")) & "'" & vbCrLf
                strExecSQL = strExecSQL & "  AND DSH_REN_NO  = '" & ITZ99Z.p_ITZ09A.ReSNGL(aryRow(cnt)("SSH_REN_NO")) & "'" & vbCrLf
                ' Runs between ControlProc's BeginTrans and its CommitTrans or RollbackTrans on
                ' the same p_ITZ09D object.
                ITZ99Z.p_ITZ09D.Execute(strExecSQL)

            End If
            strSaveKey1_1 = aryRow(cnt)("SSH_SYA_CD")
            strSaveKey1_2 = aryRow(cnt)("SSH_BST_CD")
            strSaveKey1_3 = aryRow(cnt)("SSH_MSE_CD")
            strSaveKey1_4 = aryRow(cnt)("SSH_SEI_CD")
            strSaveKey1_5 = aryRow(cnt)("SSH_TRI_CD")
            intSaveKey2_1 = aryRow(cnt)("SSH_NOU_DT")
            strSaveKey2_2 = aryRow(cnt)("SSH_DEN_NO")
            strSaveKey2_3 = aryRow(cnt)("SSH_REN_NO")
            strSaveKey3_1 = aryRow(cnt)("SSM_GYO_NO")
        Next

        Return True
    End Function
End Class

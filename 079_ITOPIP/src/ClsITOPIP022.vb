' Builds an outgoing data file from the slip rows in dsTemp, using a layout that configuration
' defines for each file ID. For some file IDs it then sends the file through ClsITB011 and records
' the send time in two tables. ControlProc is the entry point. LP_GetConfigInfo loads the record
' definitions into aryCol and creates the seven ClsITZ09H layout objects. CreateSndFile (packed
' fixed-width lines, through LP_WriteRecords) or CreateSndFileCSV then writes the file. Every
' writer and updater treats consecutive rows with equal NHH_MSE_CD, NHH_NOU_DT and NHH_BUN_CD as
' one slip, so a slip's rows must be adjacent in dsTemp. Update_DNHState must run before
' UpdateStatus, because it sets the strNow timestamp that both updates write.
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Text

Public Class ClsITOPIP022

#Region " 宣言部 "
    ''' <summary>
    ''' Holds one record type's layout as read from configuration: its ID (KEY2), its IDENT and
    ''' USAGE values, and the MULTIREC and MIXEDREC flags that LP_WriteRecords uses to decide
    ''' whether records share an output line. Both flags default to "NO" when configuration gives no
    ''' value.
    ''' </summary>
    Private Structure structRec '配列用定義構造体
        Dim strRecID As String
        Dim strIdent As String
        Dim strUsage As String
        Dim strMultiRec As String
        Dim strMixedRec As String
        ''' <summary>
        ''' Must be nonzero for every record whose USAGE is "YES" when strFormat is "FIXED"; a
        ''' non-numeric RECLEN value is stored as 0.
        ''' </summary>
        Dim intRecLen As Integer
    End Structure
#End Region

#Region " グローバル変数 "
    Private ITZ99Z As ITZP.ClsITZ99Z '個所によって、インスタンスが異なっていてはダメ。
    Private ITO99Z As ITOP.ClsITO99Z
    ''' <summary>
    ''' Must hold a table with rows before ControlProc is called. Every writer and updater reads
    ''' Tables(0) in its stored order. CreateSndFile also writes running numbers into each row's
    ''' NHH_DEL_F column.
    ''' </summary>
    Public dsTemp As DataSet    '伝票現品データセット
    Public dsTemp_KPN As DataSet    'KPNデータセット
    ''' <summary>
    ''' Set to the current time by both writers just after the send file has been opened.
    ''' </summary>
    Public datEnd As Date

    '定型設定オブジェクト
    Private objConfFH As ITZP.ClsITZ09H     'ファイルヘッダ
    Private objConfDH As ITZP.ClsITZ09H     '伝票ヘッダ
    Private objConfHO As ITZP.ClsITZ09H     '伝票ヘッダオプション
    Private objConfDM As ITZP.ClsITZ09H     '伝票明細
    Private objConfMO As ITZP.ClsITZ09H     '伝票明細オプション
    Private objConfDT As ITZP.ClsITZ09H     '伝票トレーラ
    Private objConfFT As ITZP.ClsITZ09H     'ファイルトレーラ
    '初期設定構造変数宣言

    Public strFileID As String                  'ファイルＩＤ
    ''' <summary>
    ''' Only the value "FIXED" changes behaviour here: it makes the base length, the identifier
    ''' length and each used record's RECLEN mandatory in LP_GetConfigInfo.
    ''' </summary>
    Public strFormat As String                  'ファイルフォーマット
    ''' <summary>
    ''' When left empty, each writer builds the path itself. A preset name is used as it is, and the
    ''' file at that path is overwritten.
    ''' </summary>
    Public strFileName As String                'ファイル名
    ''' <summary>
    ''' Passed to ClsITB011. Any non-empty value makes ControlProc skip both status updates after a
    ''' successful send.
    ''' </summary>
    Public strReRunMode As String               '再送モード
    ''' <summary>
    ''' Width of each output line in CreateSndFile; LP_WriteRecords packs records into lines of this
    ''' width and pads them to it.
    ''' </summary>
    Public intBaseLen As Integer                '基本レコード長
    Private intIdtLen As Integer                '識別子長
    ''' <summary>
    ''' Read from the FILE/IDTPOS entry; a value of zero makes LP_GetConfigInfo fail for every
    ''' format.
    ''' </summary>
    Public intIdtPos As Integer                 '識別子位置
    ''' <summary>
    ''' Chooses the writer's line terminator: CRLF, CR, LF or TAB. Any other value makes WriteLine
    ''' add no separator at all.
    ''' </summary>
    Public strIdtLine As String                 '識別子設定
    ''' <summary>
    ''' Set by Update_DNHState and reused by UpdateStatus, so ITTDNH and ITTNHH receive the same
    ''' timestamp text.
    ''' </summary>
    Private strNow As String                    '現在日時
    '設定値格納用
    ' ////////////////////////////////////////////////////////////
    '   構造体名　：　structRec
    '   機能　　　：　配列用の定義が盛り込まれた構造体
    '   備考　　　：
    '   　　属性　　：　説明
    ' ////////////////////////////////////////////////////////////
    
    '作成ファイルオブジェクト
    Private objSwriter As IO.StreamWriter

    ''' <summary>
    ''' Record definitions keyed by record ID (FH, DH, HO, DM, MO, DT, FT) and filled by
    ''' LP_GetConfigInfo. A key that was never configured reads back as Nothing. That converts to an
    ''' empty structRec whose strUsage is not "YES", so the record type is treated as unused.
    ''' </summary>
    Private aryCol As SortedList             '配列用宣言

#End Region

    ''' <summary>
    ''' Keeps the two shared objects from the caller. ITZ99Z supplies configuration, messages, path
    ''' helpers and the connection for the ITTDNH update. ITO99Z supplies the connection for the
    ''' ITTNHH update.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

#Region " 処理制御部 "
    ''' <summary>
    ''' Returns True only when the chosen path completes. For CSYFMT and FSYFMT that means the file
    ''' is written. For other IDs it means the ClsITB011 send succeeded and, outside resend mode,
    ''' both status updates ran. An empty dsTemp returns False without reading any layout
    ''' configuration.
    ''' </summary>
    Public Function ControlProc() As Boolean
        Dim blnRet As Boolean = False

        If dsTemp.Tables(0).Rows.Count = 0 Then
            blnRet = False
        '初期設定情報取得　aryColに設定値を行単位で格納
        ElseIf LP_GetConfigInfo() = False Then
            blnRet = False
        Else
            Select Case strFileID
                Case "CSYFMT"
                    blnRet = CreateSndFileCSV()
                Case "FSYFMT"
                    blnRet = CreateSndFile()
                Case Else
                    ' For TSYFMT the file is written first, and a failure stops here. Any file ID
                    ' other than CSYFMT, FSYFMT and TSYFMT goes straight to ClsITB011; no file is
                    ' written for it in this class.
                    If strFileID = "TSYFMT" AndAlso CreateSndFile() = False Then
                        blnRet = False
                    Else
                        ' ClsITB011 receives the file ID, "SND" mode and the resend flag, and its
                        ' result decides whether the status updates run.
                        Dim objITB011 As New ITBP.ClsITB011(ITZ99Z)
                        objITB011.ITB099.strFileID = strFileID
                        objITB011.ITB099.strProcMode = "SND"
                        objITB011.ITB099.strReRunMode = strReRunMode
                        blnRet = objITB011.ControlProc()
                        If blnRet = False Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "通信エラーです", "ClsITB011")
                        ElseIf strReRunMode = String.Empty Then
                            ' The ITZ99Z transaction is opened first and the ITO99Z transaction
                            ' inside it. If the second update fails, both are rolled back. On
                            ' success the commits go in the order ITO99Z, then ITZ99Z.
                            ITZ99Z.p_ITZ09D.BeginTrans()
                            '電放データ状態更新
                            If Update_DNHState() = False Then
                                ITZ99Z.p_ITZ09D.RollbackTrans()
                                blnRet = False
                            Else
                                '伝票データ更新
                                ITO99Z.p_ITZ09D.BeginTrans()
                                If UpdateStatus() = False Then
                                    ITO99Z.p_ITZ09D.RollbackTrans()
                                    ITZ99Z.p_ITZ09D.RollbackTrans()
                                    blnRet = False
                                Else
                                    ITO99Z.p_ITZ09D.CommitTrans()

                                    ITZ99Z.p_ITZ09D.CommitTrans()
                                    blnRet = True
                                End If
                            End If
                        End If
                    End If
            End Select
        End If

        ' Runs on every path, including early failures. The configuration loaded for strFileID is
        ' dropped and the "ITOPIP" configuration is loaded again, so the shared ITZ09E state is
        ' reset before returning.
        ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)
        ITZ99Z.p_ITZ09E.GetConfFile("ITOPIP")

        Return blnRet

    End Function

#End Region

#Region " 初期設定情報取得 "
    ''' <summary>
    ''' Reads the configuration table named by strFileID and turns it into file-level values plus
    ''' one structRec per record ID in aryCol. Rows whose KEY1 is "FILE" set intBaseLen, intIdtPos,
    ''' intIdtLen or strIdtLine from VALUE. Every other row needs a KEY3 and sets one attribute
    ''' (IDENT, USAGE, MULTIREC, MIXEDREC or RECLEN) of the record named by KEY2. On success it also
    ''' creates and prepares the layout objects used by the writers.
    ''' </summary>
    Private Function LP_GetConfigInfo()
        Dim aryFileCol As DataRow()
        Dim strOldRecID As String
        Dim typRecInf As New structRec
        Dim blnRet As Boolean = False

        ' A new list is created on each call, so record definitions from a previous file ID cannot
        ' leak into this one.
        aryCol = Nothing
        aryCol = New SortedList

        Try
            '設定ファイルを読込

            If ITZ99Z.p_ITZ09E.GetConfFile("", "", strFileID) = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsITOPIP022")
                Return False
            End If
            ' Sorting by KEY1 and then KEY2 keeps each record's rows together, which the KEY2
            ' change detection below depends on. Rows with an unknown FILE KEY2 or an unknown KEY3
            ' are ignored.
            aryFileCol = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFileID).Select("", "KEY1 ASC,KEY2 ASC")

            ' GetUpperBound returns the last index, so this check passes only when the table
            ' yields at least two rows.
            If aryFileCol.GetUpperBound(0) <= 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", "ClsITOPIP022")
                Return False
            End If
            
            ' File-level values are reset on each call, so a previous file ID's settings cannot
            ' carry over when this table lacks them.
            strOldRecID = String.Empty
            intBaseLen = 0
            intIdtPos = 0
            intIdtLen = 0
            strIdtLine = String.Empty

            Dim intInd As Integer

            'aryColに設定情報を1レコード単位で格納する
            Dim intRowcnt As Integer = 0
            typRecInf = Nothing
            typRecInf.strIdent = String.Empty
            typRecInf.strUsage = String.Empty
            typRecInf.strMultiRec = "NO"
            typRecInf.strMixedRec = "NO"
            typRecInf.intRecLen = 0
            typRecInf.strRecID = String.Empty
            ' Example: for rows (DH, IDENT), (DH, USAGE), (DM, IDENT), the DM row's KEY2 differs
            ' from strOldRecID "DH". The DH structRec is therefore validated and added before the
            ' DM row starts a fresh one.
            For intInd = aryFileCol.GetLowerBound(0) To aryFileCol.GetUpperBound(0)
                If IsDBNull(aryFileCol(intInd).Item("KUBUN")) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", "ClsITOPIP022")
                    Return False
                End If
                If IsDBNull(aryFileCol(intInd).Item("KEY1")) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", "ClsITOPIP022")
                    Return False
                End If
                If IsDBNull(aryFileCol(intInd).Item("KEY2")) Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", "ClsITOPIP022")
                    Return False
                End If
                If aryFileCol(intInd).Item("KEY1") = "FILE" Then
                    Select Case aryFileCol(intInd).Item("KEY2")
                        Case "BASELEN"
                            intBaseLen = aryFileCol(intInd).Item("VALUE")
                        Case "IDTPOS"
                            intIdtPos = aryFileCol(intInd).Item("VALUE")
                        Case "IDTLEN"
                            intIdtLen = aryFileCol(intInd).Item("VALUE")
                        Case "IDTLINE"
                            strIdtLine = aryFileCol(intInd).Item("VALUE")
                    End Select
                Else
                    'KEY3がNULLの場合はエラー
                    If IsDBNull(aryFileCol(intInd).Item("KEY3")) Then
                        ' A missing KEY3 fails silently, unlike the other checks here, which show
                        ' a message.
                        Return False
                    End If
                    'レコードIDの初期化
                    If strOldRecID = String.Empty Then
                        strOldRecID = aryFileCol(intInd).Item("KEY2")
                    End If
                    'KEY2がoldKeyと一致しない場合は新たなレコードのはず
                    If aryFileCol(intInd).Item("KEY2") <> strOldRecID Then
                        '前レコード情報格納
                        If typRecInf.strUsage = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITOPIP022")
                            Return False
                        End If
                        If typRecInf.strUsage = "YES" Then
                            If typRecInf.strIdent = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITOPIP022")
                                Return False
                            End If
                            If strFormat = "FIXED" And typRecInf.intRecLen = 0 Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITOPIP022")
                                Return False
                            End If
                        End If

                        ' SortedList.Add raises an exception when a record ID is already present,
                        ' which happens if one KEY2 appears under two KEY1 values. No Catch stops
                        ' that exception, so it leaves the method and the Finally block clears the
                        ' layout objects.
                        aryCol.Add(typRecInf.strRecID, typRecInf)
                        intRowcnt = intRowcnt + 1
                        typRecInf = Nothing
                        typRecInf = Nothing
                        typRecInf.strIdent = String.Empty
                        typRecInf.strUsage = String.Empty
                        typRecInf.strMultiRec = "NO"
                        typRecInf.strMixedRec = "NO"
                        typRecInf.intRecLen = 0
                        typRecInf.strRecID = String.Empty
                        ' Remembers the new record ID so that the following rows of the same
                        ' record build up the fresh structRec.
                        strOldRecID = aryFileCol(intInd).Item("KEY2")
                    End If
                    '次のレコードの情報
                    typRecInf.strRecID = aryFileCol(intInd).Item("KEY2")
                    Select Case aryFileCol(intInd).Item("KEY3")
                        Case "IDENT"
                            If IsDBNull(aryFileCol(intInd).Item("VALUE")) Then
                                typRecInf.strIdent = String.Empty
                            Else
                                typRecInf.strIdent = aryFileCol(intInd).Item("VALUE")
                            End If
                        Case "USAGE"
                            If IsDBNull(aryFileCol(intInd).Item("VALUE")) Then
                                typRecInf.strUsage = String.Empty
                            Else
                                typRecInf.strUsage = aryFileCol(intInd).Item("VALUE")
                            End If
                        Case "MULTIREC"
                            If IsDBNull(aryFileCol(intInd).Item("VALUE")) = False Then
                                typRecInf.strMultiRec = aryFileCol(intInd).Item("VALUE")
                            End If
                        Case "MIXEDREC"
                            If IsDBNull(aryFileCol(intInd).Item("VALUE")) = False Then
                                typRecInf.strMixedRec = aryFileCol(intInd).Item("VALUE")
                            End If
                        Case "RECLEN"
                            ' A non-numeric length becomes 0; for FIXED it fails the length
                            ' check.
                            If IsNumeric(aryFileCol(intInd).Item("VALUE")) = False Then
                                typRecInf.intRecLen = 0
                            Else
                                typRecInf.intRecLen = aryFileCol(intInd).Item("VALUE")
                            End If
                    End Select
                End If
            Next

            'ファイルトレーラは必ず最後に登録されている
            If typRecInf.strUsage = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITOPIP022")
                Return False
            End If
            If typRecInf.strUsage = "YES" Then
                If typRecInf.strIdent = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITOPIP022")
                    Return False
                End If
                If strFormat = "FIXED" And typRecInf.intRecLen = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITOPIP022")
                    Return False
                End If
            End If

            aryCol.Add(typRecInf.strRecID, typRecInf)
            intRowcnt = intRowcnt + 1

            ' These file-level checks run only after every row has been read, so a FILE entry
            ' anywhere in the table counts.
            If strFormat = "FIXED" And intBaseLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", "ClsITOPIP022")
                Return False
            End If

            If intIdtPos = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", "ClsITOPIP022")
                Return False
            End If

            If strFormat = "FIXED" And intIdtLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", "ClsITOPIP022")
                Return False
            End If

            typRecInf = Nothing

            If aryCol.Count = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", "ClsITOPIP022")
                Return False
            Else
                '定型送信用オブジェクト生成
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

                'ファイル構成単位にチェックし、ファイルに書込む
                Dim typGetInf As New structRec
                typGetInf = Nothing

                'ファイルヘッダ情報を取得し、パターンチェック
                typGetInf = aryCol("FH")
                typRecInf = typGetInf
                If typRecInf.strUsage = "YES" Then
                    If objConfFH.GetRecordInf() = False Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", "ClsITOPIP022")
                        Return False
                    End If
                End If

                typGetInf = aryCol("DH")
                typRecInf = typGetInf
                If typRecInf.strUsage = "YES" Then
                    If objConfDH.GetRecordInf() = False Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", "ClsITOPIP022")
                        Return False
                    End If
                End If

                typGetInf = aryCol("HO")
                typRecInf = typGetInf
                If typRecInf.strUsage = "YES" Then
                    If objConfHO.GetRecordInf() = False Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", "ClsITOPIP022")
                        Return False
                    End If
                End If

                typGetInf = aryCol("DM")
                typRecInf = typGetInf
                If typRecInf.strUsage = "YES" Then
                    If objConfDM.GetRecordInf() = False Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", "ClsITOPIP022")
                        Return False
                    End If
                End If

                typGetInf = aryCol("MO")
                typRecInf = typGetInf
                If typRecInf.strUsage = "YES" Then
                    If objConfMO.GetRecordInf() = False Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", "ClsITOPIP022")
                        Return False
                    End If
                End If

                typGetInf = aryCol("DT")
                typRecInf = typGetInf
                If typRecInf.strUsage = "YES" Then
                    If objConfDT.GetRecordInf() = False Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", "ClsITOPIP022")
                        Return False
                    End If
                End If

                typGetInf = aryCol("FT")
                typRecInf = typGetInf
                If typRecInf.strUsage = "YES" Then
                    If objConfFT.GetRecordInf() = False Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", "ClsITOPIP022")
                        Return False
                    End If
                End If
            End If

            ' blnRet becomes True only on this path. Every earlier Return False and any exception
            ' leave it False, so the Finally block discards all seven layout objects.
            blnRet = True
            Return True

        Finally
            '取得失敗時は定型設定オブジェクトを破棄
            If blnRet = False Then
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
#End Region

#Region " 送信ファイル作成　2012/07/17★希望分赤黒区分対応 "
    ''' <summary>
    ''' Writes the fixed-width send file in three steps. It resolves the path (only for IDs not
    ''' starting with "F") and counts the records to be produced. It then emits FH, each slip's DH
    ''' and HO followed by its DM or MO rows and a DT, and finally the last DT and the FT. Every
    ''' record passes through LP_WriteRecords, which carries the strOutData buffer and the
    ''' strWorkMixed flag from call to call, so the call order decides how records are packed into
    ''' lines.
    ''' </summary>
    Private Function CreateSndFile()

        Dim typRec As structRec         '作業用レコード定義
        Dim strOutData As String        '作成レコードデータ
        Dim strWorkRec As String        '作成レコードワーク
        Dim strWorkMixed As String      '混在チェック用ワーク

        'ファイルパスの取得 [ファイルパスは直接ファイル名に設定する]
        If Left(strFileID, 1) <> "F" Then
            If ITZ99Z.p_ITZ09E.GetConfFile("", "", "CFTRN") = False Then
                Return False
            End If
            If ITZ99Z.p_ITZ09E.GetConfFile("", "", "CFSNDRCV") = False Then
                Return False
            End If
            Dim intCfTrnColCnt As Integer
            ' Reading Columns.Count fails if the CFTRN table is absent, so that case becomes a
            ' logged False instead of an exception in Select.
            Try
                intCfTrnColCnt = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Columns.Count
            Catch ex As Exception
                ITZ99Z.WriteLog("ClsITOPIP022", "CreateSndFile", "ファイル名 = CFTRN.xml", ex.Message)
                Return False
            End Try
            Dim typGetInfoTrn As String = String.Empty     '検索結果をセット
            ' Single quotes in the chain and vendor codes are doubled so the values stay literal
            ' inside the DataTable filter expression.
            typGetInfoTrn &= "CF010_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' and "
            typGetInfoTrn &= "CF010_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"

            Dim drCFTRN_Sel As DataRow() = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Select(typGetInfoTrn)

            If drCFTRN_Sel.Length = 0 Then
                'DataSetの取得失敗
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテよりＡＳＮＰＣファイル名を設定して下さい", "ClsITOPIP022")

                Return False
            End If

            Dim intGetPcPrtNo As Integer
            ' The trimmed CF010_PRT_NO of the first matching CFTRN row, converted to Integer,
            ' becomes part of the CFSNDRCV lookup key.
            intGetPcPrtNo = Trim(drCFTRN_Sel(0).Item("CF010_PRT_NO"))

            drCFTRN_Sel(0).Delete()

            'ファイル送受信マスタからファイル名を検索する 
            Dim intCfTrnColSndRcv As Integer
            Try
                intCfTrnColSndRcv = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Columns.Count
            Catch ex As Exception
                ITZ99Z.WriteLog("ClsITOPIP022", "CreateSndFile", "ファイル名 = CFSNDRCV.xml", ex.Message)
                Return False
            End Try
            ' The send/receive row must match the chain, vendor, PRT_NO, this file ID and SR_KBN
            ' '1'. The first match supplies CF019_PC_FILE_NM.
            Dim typGetInfoSndRcv As String = String.Empty     '検索結果をセット
            typGetInfoSndRcv &= "CF019_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' and "
            typGetInfoSndRcv &= "CF019_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' and "
            typGetInfoSndRcv &= "CF019_PRT_NO = '" & intGetPcPrtNo & "' and "
            typGetInfoSndRcv &= "CF019_FILE_ID = '" & Replace(strFileID, "'", "''") & "' and "
            typGetInfoSndRcv &= "CF019_SR_KBN = '1'"
            Dim drCFsel As DataRow() = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(typGetInfoSndRcv)

            If drCFsel.Length = 0 Then
                'DataSetの取得失敗
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテよりＡＳＮＰＣファイル名を設定して下さい", "ClsITOPIP022")
                Return False
            End If

            'ディレクトリ名をセット
            If strFileName = String.Empty Then
                ' Example: a PC file name " ABC " becomes "ABC.dt0", which is then joined to the
                ' WKPATH system setting. In debug mode "..\" is placed in front of the combined
                ' path.
                strFileName = Trim(drCFsel(0).Item("CF019_PC_FILE_NM")) & ".dt0"

                drCFsel(0).Delete()

                Dim dr As DataRow()
                ' If WKPATH is not found, the method returns False with no message; the file has
                ' not been opened yet, so nothing needs closing.
                If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr) = True Then
                    strFileName = ITZ99Z.Combine(dr(0).Item("VALUE"), strFileName)

                    If ITZ99Z.blnDebug = True Then
                        strFileName = ITZ99Z.Combine("..\", strFileName)
                    End If
                Else
                    Return False
                End If
            End If
        End If

        '送信ファイルオープン
        Try
            ' Opens the file for overwrite (append is False) in Shift_JIS. The Finally block below
            ' closes the writer on every exit after this point, including exceptions thrown during
            ' conversion.
            objSwriter = New IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsITOPIP022", "CreateSndFile", "送信ファイルパス=" & strFileName, ex.Message)
            Return False
        End Try

        Try
        Dim drMse As DataRow()
        ' Select() with no filter returns the rows in table order, which the slip grouping relies
        ' on.
        drMse = dsTemp.Tables(0).Select()
        Dim longDel As Long = 0
        Dim drOld As DataRow = Nothing
        Dim strOldMse As String = String.Empty
        Dim intOldNendo As Integer = 0
        Dim strOldBun As String = String.Empty
        ' Counts the records the file will contain, starting at 1. Each slip adds one for DH and
        ' one for HO when those are used. Each row adds one for DM (NHM_KPN_FLG "0") or MO (flag
        ' "1") when used. Example: rows for slips A, A, B with flags 0, 0, 1 and all types used
        ' give 1 + 2 + 2 + 3 = 8.
        Dim longData As Long = 1

        Dim intCol As Integer
        '件数を取得
        For intCol = drMse.GetLowerBound(0) To drMse.GetUpperBound(0)
            ' The empty Then branch means a row that continues the current slip adds no header
            ' count. Only the Else path counts a new slip; it is taken on the first row and
            ' whenever any of the three keys changes. CInt raises an exception for a non-numeric
            ' NHH_NOU_DT.
            If strOldMse = drMse(intCol).Item("NHH_MSE_CD") _
                And intOldNendo = CInt(drMse(intCol).Item("NHH_NOU_DT")) _
                And strOldBun = drMse(intCol).Item("NHH_BUN_CD") Then
            Else
                'headerレコードの枚数分とFHo&DHoはセット
                typRec = aryCol("DH") : Dim typDH As structRec = typRec
                If typDH.strUsage = "YES" Then longData = longData + 1
                typRec = aryCol("HO") : Dim typHO As structRec = typRec
                If typHO.strUsage = "YES" Then longData = longData + 1
            End If

            ' A flag other than "0" or "1" produces no detail record and is not counted.
            If drMse(intCol).Item("NHM_KPN_FLG") = "0" Then '0:元
                typRec = aryCol("DM") : Dim typDM As structRec = typRec
                If typDM.strUsage = "YES" Then longData = longData + 1
            End If
            If drMse(intCol).Item("NHM_KPN_FLG") = "1" Then '1:KPN
                typRec = aryCol("MO") : Dim typMO As structRec = typRec
                If typMO.strUsage = "YES" Then longData = longData + 1
            End If
            strOldMse = drMse(intCol).Item("NHH_MSE_CD")
            intOldNendo = drMse(intCol).Item("NHH_NOU_DT")
            strOldBun = drMse(intCol).Item("NHH_BUN_CD")
            drOld = drMse(intCol)
        Next

        datEnd = Now

        '改行コード設定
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
                ' With no separator, successive WriteLine calls simply run the padded lines
                ' together.
                objSwriter.NewLine = ""
        End Select

        strOutData = String.Empty
        strWorkRec = String.Empty
        ' strWorkMixed starts at "YES", so a mixed FH is appended to the empty buffer instead of
        ' forcing a flush. After each record it takes that record's own MIXEDREC value.
        strWorkMixed = "YES"

        'ファイルヘッダ
        typRec = aryCol("FH") : Dim typFH As structRec = typRec
        If typFH.strUsage = "YES" Then
            ' The record total from the counting pass is put into the first row's NHH_DEL_F before
            ' the FH record is converted from that row. Later steps overwrite the column with
            ' running numbers.
            drMse(0).Item("NHH_DEL_F") = longData         'レコードの桁数を指定して下さい。
            objConfFH.ConvData(drMse(0), strWorkRec)
            strOutData = LP_WriteRecords(strOutData, strWorkRec, typFH, strWorkMixed)
            strWorkMixed = typFH.strMixedRec
        End If

        'レコードの枚数分繰り返し
        drOld = Nothing
        strOldMse = String.Empty
        intOldNendo = 0
        strOldBun = String.Empty

        For intCol = drMse.GetLowerBound(0) To drMse.GetUpperBound(0)
            '少なくとも１レコード処理が終わっている場合
            If strOldMse = drMse(intCol).Item("NHH_MSE_CD") _
                And intOldNendo = CInt(drMse(intCol).Item("NHH_NOU_DT")) _
                And strOldBun = drMse(intCol).Item("NHH_BUN_CD") Then
            Else
                ' A DT for the previous slip is written only once a previous row exists. It is
                ' built from drOld, that slip's last row, before the new slip's headers.
                If IsNothing(drOld) = False Then
                    '伝票トレーラ出力
                    typRec = aryCol("DT") : Dim typDT As structRec = typRec
                    If typDT.strUsage = "YES" Then
                        objConfDT.ConvData(drOld, strWorkRec)
                        strOutData = LP_WriteRecords(strOutData, strWorkRec, typDT, strWorkMixed)
                        strWorkMixed = typDT.strMixedRec
                    End If
                End If
                '伝票ヘッダ情報出力
                typRec = aryCol("DH") : Dim typDH As structRec = typRec
                If typDH.strUsage = "YES" Then
                    ' Each written DH, HO, DM and MO gets the next running number in NHH_DEL_F
                    ' before conversion. Example: slip A with DH, HO and two DM rows gets 1, 2, 3
                    ' and 4, and slip B's DH gets 5. FH, DT and FT do not advance the counter.
                    longDel = longDel + 1
                    drMse(intCol).Item("NHH_DEL_F") = longDel
                    objConfDH.ConvData(drMse(intCol), strWorkRec)
                    strOutData = LP_WriteRecords(strOutData, strWorkRec, typDH, strWorkMixed)
                    strWorkMixed = typDH.strMixedRec
                End If
                '伝票ヘッダオプション情報出力
                typRec = aryCol("HO") : Dim typHO As structRec = typRec
                If typHO.strUsage = "YES" Then
                    longDel = longDel + 1
                    drMse(intCol).Item("NHH_DEL_F") = longDel
                    objConfHO.ConvData(drMse(intCol), strWorkRec)
                    strOutData = LP_WriteRecords(strOutData, strWorkRec, typHO, strWorkMixed)
                    strWorkMixed = typHO.strMixedRec
                End If
            End If
            '伝票明細情報出力
            If drMse(intCol).Item("NHM_KPN_FLG") = "0" Then '0:元
                typRec = aryCol("DM") : Dim typDM As structRec = typRec
                If typDM.strUsage = "YES" Then
                    longDel = longDel + 1
                    drMse(intCol).Item("NHH_DEL_F") = longDel
                    objConfDM.ConvData(drMse(intCol), strWorkRec)
                    strOutData = LP_WriteRecords(strOutData, strWorkRec, typDM, strWorkMixed)
                    strWorkMixed = typDM.strMixedRec
                End If
            End If
            '伝票明細オプション情報出力
            If drMse(intCol).Item("NHM_KPN_FLG") = "1" Then '1:KPN
                typRec = aryCol("MO") : Dim typMO As structRec = typRec
                If typMO.strUsage = "YES" Then
                    longDel = longDel + 1
                    drMse(intCol).Item("NHH_DEL_F") = longDel
                    objConfMO.ConvData(drMse(intCol), strWorkRec)
                    strOutData = LP_WriteRecords(strOutData, strWorkRec, typMO, strWorkMixed)
                    strWorkMixed = typMO.strMixedRec
                End If
            End If

            strOldMse = drMse(intCol).Item("NHH_MSE_CD")
            intOldNendo = drMse(intCol).Item("NHH_NOU_DT")
            strOldBun = drMse(intCol).Item("NHH_BUN_CD")
            drOld = drMse(intCol)
        Next

        '伝票トレーラ出力
        typRec = aryCol("DT") : Dim typDTT As structRec = typRec
        If typDTT.strUsage = "YES" Then
            objConfDT.ConvData(drMse(drMse.GetUpperBound(0)), strWorkRec)
            strOutData = LP_WriteRecords(strOutData, strWorkRec, typDTT, strWorkMixed)
            strWorkMixed = typDTT.strMixedRec
        End If

        'ファイルトレーラ出力
        typRec = aryCol("FT") : Dim typFT As structRec = typRec
        If typFT.strUsage = "YES" Then
            objConfFT.ConvData(drMse(drMse.GetUpperBound(0)), strWorkRec)
            strOutData = LP_WriteRecords(strOutData, strWorkRec, typFT, strWorkMixed)
            strWorkMixed = typFT.strMixedRec
        End If

        ' Whatever LP_WriteRecords still holds is written as the last line, padded to intBaseLen;
        ' a buffer holding only spaces is dropped.
        If Trim(strOutData) <> String.Empty Then
            strOutData = ITZ99Z.p_ITZ09A.RPadB(strOutData, intBaseLen)
            objSwriter.WriteLine(strOutData)
        End If

        Finally
            objSwriter.Close()
        End Try

        ' Exceptions raised during conversion are not caught here; they propagate after the
        ' Finally block has closed the writer.
        Return True

    End Function

#End Region

#Region " 送信ファイル作成(CSV) "
    ''' <summary>
    ''' Writes one line per record, with no packing and no NHH_DEL_F numbering. The order matches
    ''' CreateSndFile: FH, then for each slip the previous slip's DT, DH and HO, then DM or MO per
    ''' row, and finally DT and FT built from the last row.
    ''' </summary>
    Private Function CreateSndFileCSV()

        Dim drMse As DataRow()
        If strFileName = String.Empty Then
            Dim drSysConf As DataRow()
            'ファイルパス取得
            '作業パスを取得
            If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSysConf) = True Then
                ' The default path is WKPATH joined with the file ID plus ".csv"; a preset
                ' strFileName is kept.
                strFileName = ITZ99Z.Combine(drSysConf(0).Item("VALUE"), strFileID)
                strFileName &= ".csv"
            Else
                Return False
            End If
        End If

        '送信ファイルオープン
        Try
            objSwriter = New IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsITOPIP022", "CreateSndFileCSV", "送信ファイルパス=" & strFileName, ex.Message)
            Return False
        End Try

        Try
        drMse = dsTemp.Tables(0).Select()

        datEnd = Now

        '改行コード設定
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

        Dim strOutData As String = String.Empty

        'ファイルヘッダ
        Dim typGetInf As structRec = aryCol("FH")
        If typGetInf.strUsage = "YES" Then
            ' drMse(0) requires at least one row, which ControlProc checks before calling this
            ' method.
            objConfFH.ConvDataCSV(drMse(0), strOutData)
            objSwriter.WriteLine(strOutData)
        End If

        'レコードの枚数分繰り返し
        Dim drOld As DataRow = Nothing
        Dim strOldMse As String = String.Empty, intOldNendo As Integer = 0, strOldBun As String = String.Empty
        Dim intCol As Integer

        For intCol = drMse.GetLowerBound(0) To drMse.GetUpperBound(0)
            '少なくとも１レコード処理が終わっている場合
            If strOldMse = drMse(intCol).Item("NHH_MSE_CD") _
                And intOldNendo = CInt(drMse(intCol).Item("NHH_NOU_DT")) _
                And strOldBun = drMse(intCol).Item("NHH_BUN_CD") Then
            Else
                '伝票トレーラ情報出力
                If IsNothing(drOld) = False Then
                    ' CType of a missing aryCol entry yields an empty structRec, so a record type
                    ' that was never configured is simply not written.
                    If CType(aryCol("DT"), structRec).strUsage = "YES" Then
                        objConfDT.ConvDataCSV(drOld, strOutData)
                        objSwriter.WriteLine(strOutData)
                    End If
                End If
                '伝票ヘッダ情報出力
                If CType(aryCol("DH"), structRec).strUsage = "YES" Then
                    objConfDH.ConvDataCSV(drMse(intCol), strOutData)
                    objSwriter.WriteLine(strOutData)
                End If
                '伝票ヘッダオプション情報出力
                If CType(aryCol("HO"), structRec).strUsage = "YES" Then
                    objConfHO.ConvDataCSV(drMse(intCol), strOutData)
                    objSwriter.WriteLine(strOutData)
                End If
            End If
            '伝票明細情報出力
            If drMse(intCol).Item("NHM_KPN_FLG") = "0" And CType(aryCol("DM"), structRec).strUsage = "YES" Then '0:元
                objConfDM.ConvDataCSV(drMse(intCol), strOutData)
                objSwriter.WriteLine(strOutData)
            End If
            '伝票明細オプション情報出力
            If drMse(intCol).Item("NHM_KPN_FLG") = "1" And CType(aryCol("MO"), structRec).strUsage = "YES" Then '1:KPN
                objConfMO.ConvDataCSV(drMse(intCol), strOutData)
                objSwriter.WriteLine(strOutData)
            End If

            strOldMse = drMse(intCol).Item("NHH_MSE_CD")
            intOldNendo = drMse(intCol).Item("NHH_NOU_DT")
            strOldBun = drMse(intCol).Item("NHH_BUN_CD")
            drOld = drMse(intCol)
        Next

        '伝票トレーラ情報出力
        If CType(aryCol("DT"), structRec).strUsage = "YES" Then
            objConfDT.ConvDataCSV(drMse(drMse.GetUpperBound(0)), strOutData)
            objSwriter.WriteLine(strOutData)
        End If

        'ファイルトレーラ情報出力
        If CType(aryCol("FT"), structRec).strUsage = "YES" Then
            objConfFT.ConvDataCSV(drMse(drMse.GetUpperBound(0)), strOutData)
            objSwriter.WriteLine(strOutData)
        End If

        Finally
            objSwriter.Close()
        End Try
        Return True

    End Function

#End Region

#Region "ファイル出力"
    ''' <summary>
    ''' Adds one converted record (strNew) to the pending line buffer (strOld) and returns the
    ''' updated buffer. Any line that becomes complete is written out, padded by RPadB to
    ''' intBaseLen. Callers must pass the returned buffer into the next call and flush whatever
    ''' remains at the end, as CreateSndFile does.
    ''' </summary>
    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, ByVal paraStruct As structRec, ByVal strOldMixed As String) As String

        Dim intWriteLen As Integer
        ' A mixed record that follows a non-mixed one writes out the existing buffer first, so the
        ' mixed record starts a new line.
        If paraStruct.strMixedRec = "YES" Then
            If strOldMixed = "NO" Then
                '前レコードが分離しているので、堂々と書込む
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld = strOld & strNew
                Return strOld
            Else
                '前レコードが継続している場合
                intWriteLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                If intWriteLen > intBaseLen Then
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                    End If
                    strOld = strOld & strNew
                    Return strOld
                ElseIf intWriteLen = intBaseLen Then
                    strOld = strOld & strNew
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                    End If
                    Return strOld
                Else
                    strOld = strOld & strNew
                    Return strOld
                End If
            End If
        ElseIf paraStruct.strMultiRec = "YES" Then
            ' Multi-record types ignore the previous record's mixed flag and apply a length test.
            ' Over the width, the buffer is written and strNew becomes the new buffer, or strNew
            ' is written alone if nothing was buffered. Exactly full, both are written together.
            ' Shorter, strNew is appended.
            intWriteLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
            If intWriteLen > intBaseLen Then
                If strOld = String.Empty Then
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    Return strOld
                End If
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = strNew
                Return strOld
            ElseIf intWriteLen = intBaseLen Then
                If strOld = String.Empty Then
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    Return strOld
                End If
                strOld = strOld & strNew
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
                Return strOld
            Else
                strOld = strOld & strNew
                Return strOld
            End If
        Else
            ' Any other record goes on its own padded line after the buffer is flushed, and the
            ' buffer is left empty.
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
        Return strOld
    End Function

#End Region

#Region " 送信ステータス更新 "
    ''' <summary>
    ''' Issues one UPDATE on ITTNHH per slip through the ITO99Z connection, setting NHH_ASNS_DT and
    ''' NHH_UPD_DT to strNow and NHH_UPD_KBN to 2.
    ''' </summary>
    Private Function UpdateStatus() As Boolean

        Dim strUpd As String        '更新用ＳＱＬ文
        Dim intCol As Integer
        Dim drMse As DataRow()
        drMse = dsTemp.Tables(0).Select()
        Dim strOldMse As String = String.Empty, intOldNendo As Integer = 0, strOldBun As String = String.Empty

        For intCol = drMse.GetLowerBound(0) To drMse.GetUpperBound(0)
            '連続レコードでない場合は処理
            If strOldMse = drMse(intCol).Item("NHH_MSE_CD") _
                And intOldNendo = CInt(drMse(intCol).Item("NHH_NOU_DT")) _
                And strOldBun = drMse(intCol).Item("NHH_BUN_CD") Then
            Else
                strUpd = ""
                strUpd &= " UPDATE ITTNHH SET " & vbCrLf
                strUpd &= " NHH_ASNS_DT = '" & strNow & "'," & vbCrLf
                strUpd &= " NHH_UPD_DT = '" & strNow & "'," & vbCrLf
                strUpd &= " NHH_UPD_KBN = 2 " & vbCrLf
                strUpd &= " WHERE NHH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strUpd &= " AND NHH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                ' Row values are concatenated with "" before Replace so that a DBNull becomes an
                ' empty string, and their quotes are doubled to stay literal in the SQL text.
                strUpd &= " AND NHH_MSE_CD  = '" & Replace(drMse(intCol).Item("NHH_MSE_CD") & "", "'", "''") & "'" & vbCrLf
                ' NHH_NOU_DT is written unquoted as an integer, so the row value must convert with
                ' CInt.
                strUpd &= " AND NHH_NOU_DT  =  " & CInt(drMse(intCol).Item("NHH_NOU_DT")) & "" & vbCrLf
                strUpd &= " AND NHH_BUN_CD  = '" & Replace(drMse(intCol).Item("NHH_BUN_CD") & "", "'", "''") & "'" & vbCrLf
                ' The row's NHH_KEY_DATE text is compared with the column as formatted by the
                ' database's FORMAT function, so both must produce identical text for the slip to
                ' match.
                strUpd &= " AND FORMAT(NHH_KEY_DATE,'yyyy/mm/dd hh:mm:ss') = '" & Replace(drMse(intCol).Item("NHH_KEY_DATE") & "", "'", "''") & "'" & vbCrLf
                ITO99Z.p_ITZ09D.Execute(strUpd)


            End If
            strOldMse = drMse(intCol).Item("NHH_MSE_CD")
            intOldNendo = drMse(intCol).Item("NHH_NOU_DT")
            strOldBun = drMse(intCol).Item("NHH_BUN_CD")
        Next

        Return True

    End Function

#End Region

#Region "電放状態更新"
    ''' <summary>
    ''' Sets strNow from the current time, then issues one UPDATE on ITTDNH per slip through the
    ''' ITZ99Z connection, setting DNH_SHS_DT to strNow.
    ''' </summary>
    Private Function Update_DNHState() As Boolean

        Dim strUpd As String        '更新用ＳＱＬ文

        ' When the year formats to fewer than four characters, strNow comes from passing a yyMMdd
        ' date and the p_dsiTeranConf table to GetSeireki. Characters 3 to 8 of that result go to
        ' EditDateSrash, and the time is appended. Otherwise the plain "yyyy/MM/dd HH:mm:ss"
        ' format is used.
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")
        Else
            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        Dim intCol As Integer
        Dim drMse As DataRow()
        drMse = dsTemp.Tables(0).Select()
        Dim strOldMse As String = String.Empty, intOldNendo As Integer = 0, strOldBun As String = String.Empty

        For intCol = drMse.GetLowerBound(0) To drMse.GetUpperBound(0)
            '連続レコードでない場合は処理
            If strOldMse = drMse(intCol).Item("NHH_MSE_CD") _
                And intOldNendo = CInt(drMse(intCol).Item("NHH_NOU_DT")) _
                And strOldBun = drMse(intCol).Item("NHH_BUN_CD") Then
            Else
                strUpd = ""
                strUpd &= " UPDATE ITTDNH SET " & vbCrLf
                strUpd &= " DNH_SHS_DT = '" & strNow & "'" & vbCrLf
                strUpd &= " WHERE DNH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strUpd &= " AND DNH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strUpd &= " AND DNH_MSE_CD  = '" & Replace(drMse(intCol).Item("NHH_MSE_CD") & "", "'", "''") & "'" & vbCrLf
                strUpd &= " AND DNH_TNH_DT  =  " & CInt(drMse(intCol).Item("NHH_NOU_DT")) & "" & vbCrLf
                strUpd &= " AND DNH_BUN_CD  = '" & Replace(drMse(intCol).Item("NHH_BUN_CD") & "", "'", "''") & "'" & vbCrLf
                ' Only rows with DNH_SHK_DT set and DNH_SHS_DT still empty are stamped, so a row
                ' stamped by an earlier run keeps its first value.
                strUpd &= " AND DNH_SHK_DT IS NOT NULL " & vbCrLf
                strUpd &= " AND DNH_SHS_DT IS NULL " & vbCrLf
                ITZ99Z.p_ITZ09D.Execute(strUpd)

            End If
            ' The keys are tracked after every row, so only the first row of each slip triggers an
            ' UPDATE.
            strOldMse = drMse(intCol).Item("NHH_MSE_CD")
            intOldNendo = drMse(intCol).Item("NHH_NOU_DT")
            strOldBun = drMse(intCol).Item("NHH_BUN_CD")
        Next

        Return True

    End Function


#End Region

End Class

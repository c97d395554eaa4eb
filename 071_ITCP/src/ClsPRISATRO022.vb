' Builds an outgoing slip data file from the rows in dsTemp and, for some file IDs, hands it to
' transmission and then stamps the sent slips in the database. ControlProc drives the sequence.
' LP_GetConfigInfo loads the layout settings for strFileID into aryCol and the FILE parameters,
' and creates one layout object per record type. CreateSndFile (fixed-length, with LP_WriteRecords
' packing records into lines) or CreateSndFileCSV then walks the rows, emitting header, detail and
' trailer records each time the six slip key columns change. After a successful first-time send,
' UpdateStatus runs inside a transaction, and every return from ControlProc drops the
' configuration loaded for strFileID.
Option Strict Off
Option Explicit On

Imports System.IO
Public Class ClsPRISATRO022

#Region "メンバ宣言"
	''' <summary>
	''' Shared context supplied by the caller; every configuration lookup, message box, log write,
	''' database call and layout object in this class goes through it.
	''' </summary>
	Private ITZ99Z As ITZP.ClsITZ99Z
	Private PRISATRO099 As ClsPRISATRO099
	''' <summary>
	''' Input rows, read from Tables(0), one per detail line, with the slip key columns DNH_BST_CD,
	''' DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO and DNH_DEN_EDA repeated on each detail of a
	''' slip. Rows of one slip must be adjacent, because every pass detects a new slip only by
	''' comparing with the previous row. CreateSndFile also writes sequence counts back into these
	''' rows.
	''' </summary>
	Public dsTemp As DataSet
	''' <summary>
	''' Set to the current time by CreateSndFile or CreateSndFileCSV just before records are
	''' written; it is left unchanged when file creation fails earlier.
	''' </summary>
	Public datEnd As DateTime
    ''' <summary>
    ''' Layout objects for the seven record types (file header, slip header, slip header option,
    ''' detail, detail option, slip trailer, file trailer), created in LP_GetConfigInfo from layout
    ''' names chosen by strFileID and used by the writers to turn a data row into record text. All
    ''' seven are set to Nothing when configuration loading fails.
    ''' </summary>
    Private objConfFH As ITZP.ClsITZ09H
    Private objConfDH As ITZP.ClsITZ09H
    Private objConfHO As ITZP.ClsITZ09H
    Private objConfDM As ITZP.ClsITZ09H
    Private objConfMO As ITZP.ClsITZ09H
    Private objConfDT As ITZP.ClsITZ09H
    Private objConfFT As ITZP.ClsITZ09H

    ' パラメタ
    Public strFileID As String 'ファイルID（システムで採番したもの）
    ''' <summary>
    ''' Only the value "FIXED" switches on the record length, base length and identifier length
    ''' checks in LP_GetConfigInfo.
    ''' </summary>
    Public strFormat As String 'データ形式（固定長／可変長）
    ''' <summary>
    ''' When left empty the writers build the path themselves; a value set by the caller is used
    ''' unchanged.
    ''' </summary>
    Public strFileName As String '送信ファイル名
    ''' <summary>
    ''' ControlProc passes it to the transmission step and runs UpdateStatus only when it is empty,
    ''' so a resend leaves the slip status untouched.
    ''' </summary>
    Public strReRunMode As String '再送モード（空文字以外の場合は再送）
    ''' <summary>
    ''' Length of each physical line in fixed-length output: LP_WriteRecords packs records up to
    ''' this length and pads each written line to it. Reset to 0 at the start of every configuration
    ''' load.
    ''' </summary>
    Public intBaseLen As Integer '基本レコード長
    ''' <summary>
    ''' Loaded from the IDTLEN setting; in this class it is only checked to be nonzero for FIXED
    ''' files.
    ''' </summary>
    Private intIdtLen As Integer
    Public intIdtPos As Integer '識別子位置
    ''' <summary>
    ''' The writers use this as the line terminator: CRLF, CR, LF or TAB; any other value, including
    ''' empty, makes WriteLine add nothing, so records follow each other without separators.
    ''' </summary>
    Public strIdtLine As String '改行コード（""の場合は改行無し）
    ''' <summary>
    ''' Opened by one of the two file writers, shared with LP_WriteRecords, and closed in the
    ''' writer's Finally block; LP_WriteRecords must only be called while it is open.
    ''' </summary>
    Private objSwriter As StreamWriter

    '定数定義
    Private aryCol As SortedList
#End Region

#Region "構成体定義"
    ''' <summary>
    ''' Settings of one record type, accumulated from the consecutive configuration rows that share
    ''' a KEY2 value; MULTIREC and MIXEDREC default to "NO" and the length to 0 when not configured.
    ''' </summary>
    Private Structure structRec
        Dim strRecID As String 'レコードID
        Dim strIdent As String 'レコード識別子（レコード判別用の識別子）
        Dim strUsage As String '使用有無フラグ
        Dim strMultiRec As String '複数レコード有無
        Dim strMixedRec As String '複合レコード有無
        Dim intRecLen As Integer 'レコード長
    End Structure
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Only stores the two references; strFileID, strFormat, dsTemp and the other public fields
    ''' must be set before ControlProc is called.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099)
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099
    End Sub
#End Region

#Region "メインルーチン"
    ''' <summary>
    ''' 終了時コントロールプロセス
    ''' </summary>
    ''' <returns>True:正常終了, False:異常終了</returns>
    ''' <remarks></remarks>
	Public Function ControlProc() As Boolean
        ' The result stays False unless a branch below sets it, and every path jumps to
        ' ControlProc_End so the configuration cleanup always runs.
        Dim blnRet As Boolean

        ' An empty input table ends here, because both writers read row 0 unconditionally.
        If dsTemp.Tables(0).Rows.Count = 0 Then
            blnRet = False
            GoTo ControlProc_End

        ElseIf (Not LP_GetConfigInfo()) Then
            blnRet = False
            GoTo ControlProc_End

        End If

        ' CSYFMT and FSYFMT end after writing their file, with no transmission and no status
        ' update; TSYFMT writes its file and continues to transmission only if that succeeded; any
        ' other ID skips file creation here and goes straight to transmission.
        Select Case strFileID
            Case "CSYFMT"
                blnRet = CreateSndFileCSV()
                GoTo ControlProc_End
            Case "FSYFMT"
                blnRet = CreateSndFile()
                GoTo ControlProc_End
            Case "TSYFMT"
                If Not (CreateSndFile()) Then
                    blnRet = False
                    GoTo ControlProc_End
                End If
        End Select

        ' Transmission runs in SND mode with the same file ID and resend mode; its result becomes
        ' the return value unless the status update below replaces it.
        Dim utl11 As New ITBP.ClsITB011(ITZ99Z)
        utl11.ITB099.strFileID = strFileID
        utl11.ITB099.strProcMode = "SND"
        utl11.ITB099.strReRunMode = strReRunMode
        blnRet = utl11.ControlProc()
        If (blnRet = False) Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "通信エラーです", "ClsITB011")
        ElseIf strReRunMode = String.Empty Then
            ' The status update runs only for a first send; all its UPDATE statements share one
            ' transaction, committed when UpdateStatus returns True and rolled back otherwise.
            ITZ99Z.p_ITZ09D.BeginTrans()
            If UpdateStatus() = False Then
                ITZ99Z.p_ITZ09D.RollbackTrans()
                blnRet = False
            Else
                ITZ99Z.p_ITZ09D.CommitTrans()
                blnRet = True
            End If
        End If

ControlProc_End:
        ' Drops the configuration loaded for this file ID and reloads the ITCP configuration, so
        ' the next call starts again from the general settings.
        ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)
        ITZ99Z.p_ITZ09E.GetConfFile("ITCP")
        Return blnRet
    End Function
#End Region

#Region "設定情報取得"
	''' <summary>
	''' Validates the layout settings for strFileID and fills aryCol, the FILE parameters and the
	''' seven layout objects. Declared without a return type, it returns an untyped True or False
	''' that ControlProc tests with Not.
	''' </summary>
	Private Function LP_GetConfigInfo()
		aryCol = Nothing
		' A new list is created on every call so a second load in the same instance starts with no
		' record IDs and cannot collide with keys from the previous load.
		aryCol = New SortedList


        'メモリ上の設定情報クリア 2008.06.04
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", strFileID) = False Then
            With ITZ99Z.p_ITZ09C
                .ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsPRISATRO022")
            End With
            GoTo LP_GetConfigInfo_Err
        End If

		Dim intCount As Integer
		Dim Rec_Aiset As DataRow()
		' Sorting by KEY1 then KEY2 places all settings of one record ID next to each other; the
		' loop closes a record when KEY2 changes, and SortedList.Add throws if the same ID turns
		' up again after a different one.
		Rec_Aiset = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFileID).Select("", "KEY1 ASC,KEY2 ASC")
		' GetUpperBound is -1 for no rows and 0 for one row, so the table needs at least two rows
		' to pass.
		If Rec_Aiset.GetUpperBound(0) <= 0 Then
            With ITZ99Z.p_ITZ09C
                .ShowMsgBox(91, "設定ファイル不備_登録情報なし", "ClsPRISATRO022")
            End With
			GoTo LP_GetConfigInfo_Err
		End If

		' KEY2 of the record being accumulated in structWork; empty means no record row has been
		' seen yet.
		Dim strRecid_Old As String = String.Empty
		Dim structWork As structRec
		Dim intCntStruct As Integer = 0

        '基本レコード長の初期化
		intBaseLen = 0
        '識別子位置の初期化 2010.07.02
        intIdtPos = 0
        intIdtLen = 0

        '識別子位置終了レコードの初期化
        strIdtLine = String.Empty

        ' Defaults for the first record: empty identifier and usage, MULTIREC and MIXEDREC "NO",
        ' length 0; settings missing from the file keep these values.
        structWork = Nothing
        structWork.strIdent = String.Empty
        structWork.strUsage = String.Empty
        structWork.strMultiRec = "NO"
        structWork.strMixedRec = "NO"
        structWork.intRecLen = 0
        structWork.strRecID = String.Empty

        ' Each row is either a FILE parameter (KEY1 = FILE) or one setting, named by KEY3, of the
        ' record whose ID is KEY2.
        For intCount = Rec_Aiset.GetLowerBound(0) To Rec_Aiset.GetUpperBound(0)

            '区分がデータ登録されていない場合
            If IsDBNull(Rec_Aiset(intCount).Item("KUBUN")) Then
                With ITZ99Z.p_ITZ09C
                    .ShowMsgBox(91, "設定ファイル不備_区分未設定", "ClsPRISATRO022")
                End With
                GoTo LP_GetConfigInfo_Err
            End If

            'キー１がデータ登録されていない場合
            If IsDBNull(Rec_Aiset(intCount).Item("KEY1")) Then
                With ITZ99Z.p_ITZ09C
                    .ShowMsgBox(91, "設定ファイル不備_キー１未設定", "ClsPRISATRO022")
                End With
                GoTo LP_GetConfigInfo_Err
            End If

            'キー２がデータ登録されていない場合
            If IsDBNull(Rec_Aiset(intCount).Item("KEY2")) Then
                With ITZ99Z.p_ITZ09C
                    .ShowMsgBox(91, "設定ファイル不備_キー２未設定", "ClsPRISATRO022")
                End With
                GoTo LP_GetConfigInfo_Err
            End If

            'レコードID=FILEの場合（ファイルパラメタの取得）
            If Rec_Aiset(intCount).Item("KEY1") = "FILE" Then

                '基本レコード長の取得
                Select Case Rec_Aiset(intCount).Item("KEY2")
					Case "BASELEN"
						' VALUE is converted implicitly under Option Strict Off; a null or
						' non-numeric value raises a conversion exception here instead of showing
						' a settings message.
						intBaseLen = Rec_Aiset(intCount).Item("VALUE")

                        '識別子位置の取得
                    Case "IDTPOS"
                        intIdtPos = Rec_Aiset(intCount).Item("VALUE")

                        '識別子項目長の取得
                    Case "IDTLEN"
                        intIdtLen = Rec_Aiset(intCount).Item("VALUE")

                        '識別子位置終了レコードの取得
                    Case "IDTLINE"
                        ' Kept as text and later mapped to the writer's line terminator.
                        strIdtLine = Rec_Aiset(intCount).Item("VALUE")
                End Select

                ' FILE rows belong to no record, so they need no KEY3 and do not close the record
                ' being accumulated.
                Continue For
            End If

            'キー３がデータ登録されていない場合
            If IsDBNull(Rec_Aiset(intCount).Item("KEY3")) Then
                ' A record row without KEY3 fails the load without showing a message, unlike the
                ' other checks.
                GoTo LP_GetConfigInfo_Err
            End If

            'レコードIDが変わったとき
            If strRecid_Old = String.Empty Then
                ' The first record row only seeds the tracker, so no empty record is closed before
                ' anything has been accumulated.
                strRecid_Old = Rec_Aiset(intCount).Item("KEY2")
            End If
            ' On a change of KEY2 the finished record is validated and stored before the current
            ' row starts the next one. Example: rows DH/IDENT, DH/USAGE, DM/IDENT store DH when
            ' the DM row arrives.
            If Rec_Aiset(intCount).Item("KEY2") <> strRecid_Old Then

                '使用有無が未設定の場合
                If structWork.strUsage = String.Empty Then
                    ' Every record ID, used or not, needs a USAGE setting.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsPRISATRO022")
                    GoTo LP_GetConfigInfo_Err
                End If

                '利用するレコード構成の場合
                If structWork.strUsage = "YES" Then

                    '識別子未設定の場合
                    If structWork.strIdent = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsPRISATRO022")
                        GoTo LP_GetConfigInfo_Err
                    End If

                    ' In FIXED format a used record needs a nonzero length; other formats accept
                    ' 0.
                    If strFormat = "FIXED" And structWork.intRecLen = 0 Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsPRISATRO022")
                        GoTo LP_GetConfigInfo_Err
                    End If

                End If
                ' Unused records are stored as well, so the lookups of all seven IDs below can
                ' read their usage flag.
                aryCol.Add(structWork.strRecID, structWork)
                intCntStruct += 1

                'レコードパラメタの初期化
                structWork = Nothing
                structWork = Nothing
                structWork.strIdent = String.Empty
                structWork.strUsage = String.Empty
                structWork.strMultiRec = "NO"
                structWork.strMixedRec = "NO"
                structWork.intRecLen = 0
                structWork.strRecID = String.Empty

                strRecid_Old = Rec_Aiset(intCount).Item("KEY2")
            End If

            ' Set on every record row, so the stored struct carries the KEY2 of its rows.
            structWork.strRecID = Rec_Aiset(intCount).Item("KEY2")
            Select Case Rec_Aiset(intCount).Item("KEY3")
                '識別子の場合
                Case "IDENT"
                    ' A null identifier becomes empty, which then fails the identifier check if
                    ' the record is used.
                    If IsDBNull(Rec_Aiset(intCount).Item("VALUE")) Then
                        structWork.strIdent = String.Empty
                    Else
                        structWork.strIdent = Rec_Aiset(intCount).Item("VALUE")
                    End If

                    '使用有無の場合
                Case "USAGE"
                    If IsDBNull(Rec_Aiset(intCount).Item("VALUE")) Then
                        structWork.strUsage = String.Empty
                    Else
                        structWork.strUsage = Rec_Aiset(intCount).Item("VALUE")
                    End If

                    '複数レコード有無の場合
                Case "MULTIREC"
                    ' A null MULTIREC or MIXEDREC keeps the "NO" default, whereas a null IDENT or
                    ' USAGE becomes empty.
                    If IsDBNull(Rec_Aiset(intCount).Item("VALUE")) Then
                    Else
                        structWork.strMultiRec = Rec_Aiset(intCount).Item("VALUE")
                    End If

                    '複合レコード有無の場合
                Case "MIXEDREC"
                    If IsDBNull(Rec_Aiset(intCount).Item("VALUE")) Then
                    Else
                        structWork.strMixedRec = Rec_Aiset(intCount).Item("VALUE")
                    End If

                    'レコード長の場合
                Case "RECLEN"
                    ' A non-numeric record length becomes 0, which in FIXED format then fails the
                    ' length check for a used record.
                    If IsNumeric(Rec_Aiset(intCount).Item("VALUE")) = False Then
                        structWork.intRecLen = 0
                    Else
                        structWork.intRecLen = Rec_Aiset(intCount).Item("VALUE")
                    End If
            End Select
        Next

        '使用有無が未設定の場合
        If structWork.strUsage = String.Empty Then
			' The last record ID never sees a KEY2 change, so it gets the same checks and is
			' stored after the loop; if every row was a FILE row, the untouched defaults fail the
			' usage check here.
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsPRISATRO022")
			GoTo LP_GetConfigInfo_Err
		End If

		'利用するレコード構成の場合
		If structWork.strUsage = "YES" Then

            '識別子未設定の場合
            If structWork.strIdent = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsPRISATRO022")
                GoTo LP_GetConfigInfo_Err
            End If

            If strFormat = "FIXED" And structWork.intRecLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsPRISATRO022")
                GoTo LP_GetConfigInfo_Err
            End If

        End If
        aryCol.Add(structWork.strRecID, structWork)
        intCntStruct += 1

        '基本レコード長の設定チェック
        If strFormat = "FIXED" And intBaseLen = 0 Then
            ' The FILE parameters are checked only after all rows have been read, since their rows
            ' can sit anywhere in the sorted order.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", "ClsPRISATRO022")
            GoTo LP_GetConfigInfo_Err
        End If

        '識別子位置の設定チェック 2010.07.02
        If intIdtPos = 0 Then
            ' The identifier position is required for every format, CSV included.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", "ClsPRISATRO022")
            GoTo LP_GetConfigInfo_Err
        End If

        '識別子項目長の設定チェック 2010.07.02
        If strFormat = "FIXED" And intIdtLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", "ClsPRISATRO022")
            GoTo LP_GetConfigInfo_Err
        End If

        structWork = Nothing

        '構成レコードの登録数チェック
        If aryCol.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", "ClsPRISATRO022")
            GoTo LP_GetConfigInfo_Err
        End If

        '構成する各レコードインスタンスの生成
        Select Case strFileID
            ' Each file ID selects its own set of seven layout names; for any other file ID no
            ' layout objects are created here.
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

        'ファイルヘッダのオブジェクトの取得
        structWork = aryCol("FH")
        ' Only record types marked YES load their layout through GetRecordInf, and a failure for
        ' any one of them fails the whole load. Unused types keep an unloaded object that the
        ' writers never call, because they test the same usage flag first.
        If structWork.strUsage = "YES" Then
            If objConfFH.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", "ClsPRISATRO022")
                GoTo LP_GetConfigInfo_Err
            End If
        End If

        '伝票ヘッダのオブジェクトの取得
        structWork = aryCol("DH")
        If structWork.strUsage = "YES" Then
            If objConfDH.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", "ClsPRISATRO022")
                GoTo LP_GetConfigInfo_Err
            End If
        End If

        '伝票ヘッダオプションのオブジェクトの取得
        structWork = aryCol("HO")
        If structWork.strUsage = "YES" Then
            If objConfHO.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", "ClsPRISATRO022")
                GoTo LP_GetConfigInfo_Err
            End If
        End If

        '伝票明細のオブジェクトの取得
        structWork = aryCol("DM")
        If structWork.strUsage = "YES" Then
            If objConfDM.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", "ClsPRISATRO022")
                GoTo LP_GetConfigInfo_Err
            End If
        End If

        '伝票明細オプションのオブジェクトの取得
        structWork = aryCol("MO")
        If structWork.strUsage = "YES" Then
            If objConfMO.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", "ClsPRISATRO022")
                GoTo LP_GetConfigInfo_Err
            End If
        End If

        '伝票トレーラのオブジェクトの取得
        structWork = aryCol("DT")
        If structWork.strUsage = "YES" Then
            If objConfDT.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", "ClsPRISATRO022")
                GoTo LP_GetConfigInfo_Err
            End If
        End If

        'ファイルトレーラのオブジェクトの取得
        structWork = aryCol("FT")
        If structWork.strUsage = "YES" Then
            If objConfFT.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", "ClsPRISATRO022")
                GoTo LP_GetConfigInfo_Err
            End If
        End If

        Return True

LP_GetConfigInfo_Err:
        ' On failure the layout objects are cleared so no partly built set is left behind; aryCol
        ' and the FILE parameters keep what was read so far.
        objConfFH = Nothing
        objConfDH = Nothing
        objConfHO = Nothing
        objConfDM = Nothing
        objConfMO = Nothing
        objConfDT = Nothing
        objConfFT = Nothing
        Return False
    End Function
#End Region

#Region "送信ファイル(データ配信元)"
    ''' <summary>
    ''' Writes the fixed-length file: resolves the output path, numbers the rows according to the
    ''' chain mode, then emits records through LP_WriteRecords and writes out the last partial line.
    ''' Lookup failures return False before the file is opened; once it is open, exceptions
    ''' propagate after the Finally block closes the writer.
    ''' </summary>
    Private Function CreateSndFile()
        Dim RecFH As structRec
        Dim intCount As Integer
        Dim Rec_dnh As DataRow()
        Dim OldRec As DataRow
        Dim strBstCD As String
        Dim strGrpCD As String
        Dim strMseCD As String
        Dim intNouDT As Integer
        Dim strDenNO As String
        Dim intDenEDA As Short
        Dim lngDetCount As Long
        ' Starts at 0 as a Long default; only chain mode 3 uses it.
        Dim lngFileSq As Long
        'ファイルパスの取得とライタオブジェクトの生成
        If Left(strFileID, 1) <> "F" Then
            'CFTRNから送り先とファイルＩＤを取得（PC_NO）
            If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", "CFTRN") Then
                ' Each GetConfFile call loads one settings table into p_dsModConf; if either
                ' fails, nothing is written.
                Return False
            End If
            'CFSNDRCVから出荷ＰＣファイル名を取得
            If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", "CFSNDRCV") Then
                Return False
            End If

            Try
                ' Reading Columns.Count only tests that the table exists: a missing table throws
                ' here, which is logged with the settings file name and returns False.
                intCount = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Columns.Count
            Catch ex As Exception
                ITZ99Z.WriteLog("ClsPRISATRO022", "CreateSndFile", "ファイル名 = " & "CFTRN.xml", ex.Message)
                Return False
            End Try
            Dim strWhere As String = String.Empty
            ' Selects the connection row for the current chain and vendor codes; only the first
            ' match is used.
            strWhere = strWhere & "CF010_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            strWhere = strWhere & "CF010_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            Rec_dnh = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Select(strWhere)
            If Rec_dnh.Length = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより出荷ＰＣファイル名を設定して下さい", "ClsPRISATRO022")
                Return False
            End If
            ' The port number is read before the row is deleted, because Item can no longer read
            ' values from a deleted DataRow.
            Dim intPrtno As Integer = Trim(Rec_dnh(0).Item("CF010_PRT_NO"))
            Rec_dnh(0).Delete()
            Try
                intCount = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Columns.Count
            Catch ex As Exception
                ITZ99Z.WriteLog("ClsPRISATRO022", "CreateSndFile", "ファイル名 = " & "CFSNDRCV.xml", ex.Message)
                Return False
            End Try
            strWhere = String.Empty
            strWhere = strWhere & "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            strWhere = strWhere & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' and "
            ' The send-file row has to match chain, vendor, port number, file ID and SR_KBN 1.
            strWhere = strWhere & "CF019_PRT_NO = '" & intPrtno & "' and "
            strWhere = strWhere & "CF019_FILE_ID = '" & strFileID & "' and "
            strWhere = strWhere & "CF019_SR_KBN = '1'"
            Rec_dnh = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(strWhere)
            If Rec_dnh.Length = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "接続先マスタメンテより出荷ＰＣファイル名を設定して下さい", "ClsPRISATRO022")
                Return False
            End If
            If strFileName = String.Empty Then
                ' A configured name ABC becomes ABC.dt0 inside the WKPATH directory, placed under
                ' ..\ in debug mode. When the caller already set strFileName, the two lookups
                ' above still have to succeed but their file name is not used.
                strFileName = Trim(Rec_dnh(0).Item("CF019_PC_FILE_NM")) & ".dt0"
                Rec_dnh(0).Delete()
                If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), Rec_dnh) = True Then
                    ' On success Rec_dnh(0) holds the WKPATH setting, whose VALUE is the
                    ' directory.
                    strFileName = ITZ99Z.Combine(Rec_dnh(0).Item("VALUE"), strFileName)
                    If ITZ99Z.blnDebug Then strFileName = ITZ99Z.Combine("..\", strFileName)
                Else
                    Return False
                End If
            End If
        End If

		Try
			' For file IDs starting with F no path is derived, so strFileName must already be set;
			' an empty or invalid path makes the constructor throw, which is logged and returns
			' False. The file is overwritten, not appended, and encoded as Shift_JIS.
			objSwriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
		Catch ex As Exception
            ITZ99Z.WriteLog("ClsPRISATRO022", "CreateSndFile", _
						"送信ファイルパス=" & strFileName, ex.Message)
            Return False
        End Try

        Try
        ' Select() returns the table's live rows, so the counts assigned below are stored in
        ' dsTemp itself and reach the layout objects through the rows passed to ConvData.
        Rec_dnh = dsTemp.Tables(0).Select()

        'Begin Edit 2009/01/20 通番の付番方法を変更
        Select Case ITZ99Z.p_intChainMod
            ' Modes 1 and 2 number headers and details with one running counter across the whole
            ' file: each new slip takes the next number into DNH_SEQ_CNT and each row the next
            ' into DNM_SEQ_CNT. Two slips of two rows give header 1, details 2 and 3, header 4,
            ' details 5 and 6, and DNH_RCD_CNT on the first row becomes 7. FSYFMT, and chain modes
            ' not listed, leave all count columns as they are.
            Case Is = 1, 2
                If strFileID = "FSYFMT" Then
                    Exit Select
                End If
                lngDetCount = 0
                OldRec = Nothing
                strBstCD = String.Empty
                strGrpCD = String.Empty
                strMseCD = String.Empty
                intNouDT = 0
                strDenNO = String.Empty
                intDenEDA = 0
                For intCount = Rec_dnh.GetLowerBound(0) To Rec_dnh.GetUpperBound(0)
                    ' A row starts a new slip when any of the six key columns differs from the
                    ' previous row; And evaluates every comparison, and each value is converted
                    ' for the comparison.
                    If Not ( _
                            strBstCD = Rec_dnh(intCount).Item("DNH_BST_CD") And _
                            strGrpCD = Rec_dnh(intCount).Item("DNH_GRP_CD") And _
                            strMseCD = Rec_dnh(intCount).Item("DNH_MSE_CD") And _
                            intNouDT = CInt(Rec_dnh(intCount).Item("DNH_NOU_DT")) And _
                            strDenNO = Rec_dnh(intCount).Item("DNH_DEN_NO") And _
                            intDenEDA = CShort(Rec_dnh(intCount).Item("DNH_DEN_EDA"))) Then
                        lngDetCount += 1
                        Rec_dnh(intCount).Item("DNH_SEQ_CNT") = lngDetCount
                    End If
                    lngDetCount += 1
                    Rec_dnh(intCount).Item("DNM_SEQ_CNT") = lngDetCount
                    strBstCD = Rec_dnh(intCount).Item("DNH_BST_CD")
                    strGrpCD = Rec_dnh(intCount).Item("DNH_GRP_CD")
                    strMseCD = Rec_dnh(intCount).Item("DNH_MSE_CD")
                    intNouDT = Rec_dnh(intCount).Item("DNH_NOU_DT")
                    strDenNO = Rec_dnh(intCount).Item("DNH_DEN_NO")
                    intDenEDA = Rec_dnh(intCount).Item("DNH_DEN_EDA")
                    OldRec = Rec_dnh(intCount)
                Next
                ' Stored on the first row, the row the file header record is built from below.
                Rec_dnh(0).Item("DNH_RCD_CNT") = lngDetCount + 1
            ' Mode 3 restarts the count for every slip: the header gets 1 and its details 2, 3 and
            ' so on, while lngFileSq counts headers and details over the whole file. The same two
            ' slips of two rows give header 1 and details 2 and 3 in each slip, lngFileSq 6 and
            ' DNH_RCD_CNT 7.
            Case Is = 3

                If strFileID = "FSYFMT" Then
                    Exit Select
                End If
                lngDetCount = 0
                OldRec = Nothing
                strBstCD = String.Empty
                strGrpCD = String.Empty
                strMseCD = String.Empty
                intNouDT = 0
                strDenNO = String.Empty
                intDenEDA = 0
                For intCount = Rec_dnh.GetLowerBound(0) To Rec_dnh.GetUpperBound(0)
                    If Not ( _
                            strBstCD = Rec_dnh(intCount).Item("DNH_BST_CD") And _
                            strGrpCD = Rec_dnh(intCount).Item("DNH_GRP_CD") And _
                            strMseCD = Rec_dnh(intCount).Item("DNH_MSE_CD") And _
                            intNouDT = CInt(Rec_dnh(intCount).Item("DNH_NOU_DT")) And _
                            strDenNO = Rec_dnh(intCount).Item("DNH_DEN_NO") And _
                            intDenEDA = CShort(Rec_dnh(intCount).Item("DNH_DEN_EDA"))) Then
                        lngDetCount = 1
                        lngFileSq += 1
                        Rec_dnh(intCount).Item("DNH_SEQ_CNT") = lngDetCount
                    End If
                    lngDetCount += 1
                    lngFileSq += 1
                    Rec_dnh(intCount).Item("DNM_SEQ_CNT") = lngDetCount
                    strBstCD = Rec_dnh(intCount).Item("DNH_BST_CD")
                    strGrpCD = Rec_dnh(intCount).Item("DNH_GRP_CD")
                    strMseCD = Rec_dnh(intCount).Item("DNH_MSE_CD")
                    intNouDT = Rec_dnh(intCount).Item("DNH_NOU_DT")
                    strDenNO = Rec_dnh(intCount).Item("DNH_DEN_NO")
                    intDenEDA = Rec_dnh(intCount).Item("DNH_DEN_EDA")
                    OldRec = Rec_dnh(intCount)
                Next
                Rec_dnh(0).Item("DNH_RCD_CNT") = lngFileSq + 1
            ' Modes 11 and 12 number details within each slip from 2 and write no per-slip header
            ' number; the first row gets the slip count in DNH_SEQ_CNT and the header-plus-detail
            ' total in DNH_RCD_CNT, with nothing added. Two slips of two rows give details 2 and 3
            ' in each slip, DNH_SEQ_CNT 2 and DNH_RCD_CNT 6.
            Case Is = 11, 12
                If strFileID = "FSYFMT" Then
                    Exit Select
                End If
                lngDetCount = 0
                Dim lngSeqCount As Long = 0
                Dim lngMeisaiCount As Long = 0
                OldRec = Nothing
                strBstCD = String.Empty
                strGrpCD = String.Empty
                strMseCD = String.Empty
                intNouDT = 0
                strDenNO = String.Empty
                intDenEDA = 0
                For intCount = Rec_dnh.GetLowerBound(0) To Rec_dnh.GetUpperBound(0)
                    If Not ( _
                            strBstCD = Rec_dnh(intCount).Item("DNH_BST_CD") And _
                            strGrpCD = Rec_dnh(intCount).Item("DNH_GRP_CD") And _
                            strMseCD = Rec_dnh(intCount).Item("DNH_MSE_CD") And _
                            intNouDT = CInt(Rec_dnh(intCount).Item("DNH_NOU_DT")) And _
                            strDenNO = Rec_dnh(intCount).Item("DNH_DEN_NO") And _
                            intDenEDA = CShort(Rec_dnh(intCount).Item("DNH_DEN_EDA"))) Then
                        lngDetCount = 1
                        lngSeqCount += 1
                        lngMeisaiCount += 1
                    End If
                    lngDetCount += 1
                    lngSeqCount += 1
                    Rec_dnh(intCount).Item("DNM_SEQ_CNT") = lngDetCount
                    strBstCD = Rec_dnh(intCount).Item("DNH_BST_CD")
                    strGrpCD = Rec_dnh(intCount).Item("DNH_GRP_CD")
                    strMseCD = Rec_dnh(intCount).Item("DNH_MSE_CD")
                    intNouDT = Rec_dnh(intCount).Item("DNH_NOU_DT")
                    strDenNO = Rec_dnh(intCount).Item("DNH_DEN_NO")
                    intDenEDA = Rec_dnh(intCount).Item("DNH_DEN_EDA")
                    OldRec = Rec_dnh(intCount)
                Next
                Rec_dnh(0).Item("DNH_SEQ_CNT") = lngMeisaiCount
                Rec_dnh(0).Item("DNH_RCD_CNT") = lngSeqCount

        End Select
        '2009/01/20 通番の付番方法を変更 End

        '日時終了の取得
        datEnd = Now

        '改行コードの設定
        Select Case strIdtLine
            ' Same mapping as in CreateSndFileCSV; the terminator is written after every padded
            ' line.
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

        Dim strBuf As String = String.Empty
        Dim strBufTmp As String = String.Empty
        ' Mixed flag of the last record handed to LP_WriteRecords; starting at "YES" lets a first
        ' mixed record be buffered without forcing a write. It changes only when a record of a
        ' used type is written.
        Dim strMixed As String = "YES"

        'ファイルヘッダレコードの設定
        RecFH = aryCol("FH")
        ' The file header is built once, from the first row.
        If RecFH.strUsage = "YES" Then
            objConfFH.ConvData(Rec_dnh(0), strBufTmp)
            strBuf = LP_WriteRecords(strBuf, strBufTmp, RecFH, strMixed)
            strMixed = RecFH.strMixedRec
        End If

        OldRec = Nothing
        strBstCD = String.Empty
        strGrpCD = String.Empty
        strMseCD = String.Empty
        intNouDT = 0
        strDenNO = String.Empty
        intDenEDA = 0
        For intCount = Rec_dnh.GetLowerBound(0) To Rec_dnh.GetUpperBound(0)
            'ブレーク判断主キーが前と異なる場合
            If Not ( _
                    strBstCD = Rec_dnh(intCount).Item("DNH_BST_CD") And _
                    strGrpCD = Rec_dnh(intCount).Item("DNH_GRP_CD") And _
                    strMseCD = Rec_dnh(intCount).Item("DNH_MSE_CD") And _
                    intNouDT = CInt(Rec_dnh(intCount).Item("DNH_NOU_DT")) And _
                    strDenNO = Rec_dnh(intCount).Item("DNH_DEN_NO") And _
                    intDenEDA = CShort(Rec_dnh(intCount).Item("DNH_DEN_EDA"))) Then
                ' A trailer for the previous slip is written before the next slip's header; the
                ' first slip has no previous row, so it gets none here.
                If IsNothing(OldRec) = False Then
                    '前レコードが登録されている場合、伝票トレーラを構成
                    RecFH = aryCol("DT")
                    If RecFH.strUsage = "YES" Then
                        objConfDT.ConvData(OldRec, strBufTmp)
                        strBuf = LP_WriteRecords(strBuf, strBufTmp, RecFH, strMixed)
                        strMixed = RecFH.strMixedRec
                    End If
                End If

                '伝票ヘッダレコードの設定
                RecFH = aryCol("DH")
                If RecFH.strUsage = "YES" Then
                    objConfDH.ConvData(Rec_dnh(intCount), strBufTmp)
                    strBuf = LP_WriteRecords(strBuf, strBufTmp, RecFH, strMixed)
                    strMixed = RecFH.strMixedRec
                End If

                '伝票ヘッダオプションレコードの設定
                RecFH = aryCol("HO")
                If RecFH.strUsage = "YES" Then
                    objConfHO.ConvData(Rec_dnh(intCount), strBufTmp)
                    strBuf = LP_WriteRecords(strBuf, strBufTmp, RecFH, strMixed)
                    strMixed = RecFH.strMixedRec
                End If
            End If

            '伝票明細レコードの設定
            RecFH = aryCol("DM")
            ' Detail and detail option records are written for every row, whether or not it
            ' started a slip.
            If RecFH.strUsage = "YES" Then
                objConfDM.ConvData(Rec_dnh(intCount), strBufTmp)
                strBuf = LP_WriteRecords(strBuf, strBufTmp, RecFH, strMixed)
                strMixed = RecFH.strMixedRec
            End If

            '伝票明細オプションレコードの設定
            RecFH = aryCol("MO")
            If RecFH.strUsage = "YES" Then
                objConfMO.ConvData(Rec_dnh(intCount), strBufTmp)
                strBuf = LP_WriteRecords(strBuf, strBufTmp, RecFH, strMixed)
                strMixed = RecFH.strMixedRec
            End If

            ' Remembers this row's keys so the next row can be compared with it.
            strBstCD = Rec_dnh(intCount).Item("DNH_BST_CD")
            strGrpCD = Rec_dnh(intCount).Item("DNH_GRP_CD")
            strMseCD = Rec_dnh(intCount).Item("DNH_MSE_CD")
            intNouDT = Rec_dnh(intCount).Item("DNH_NOU_DT")
            strDenNO = Rec_dnh(intCount).Item("DNH_DEN_NO")
            intDenEDA = Rec_dnh(intCount).Item("DNH_DEN_EDA")
            OldRec = Rec_dnh(intCount)

        Next

        '最期の伝票トレーラレコードの設定
        RecFH = aryCol("DT")
        ' The loop writes a trailer only when the next slip begins, so the last slip's trailer and
        ' the file trailer are both built here from the final row.
        If RecFH.strUsage = "YES" Then
            objConfDT.ConvData(Rec_dnh(Rec_dnh.GetUpperBound(0)), strBufTmp)
            strBuf = LP_WriteRecords(strBuf, strBufTmp, RecFH, strMixed)
            strMixed = RecFH.strMixedRec
        End If

        'ファイルトレーラレコードの設定
        RecFH = aryCol("FT")
        If RecFH.strUsage = "YES" Then
            objConfFT.ConvData(Rec_dnh(Rec_dnh.GetUpperBound(0)), strBufTmp)
            strBuf = LP_WriteRecords(strBuf, strBufTmp, RecFH, strMixed)
            strMixed = RecFH.strMixedRec
        End If

        '残りのデータがあれば書き込み
        If Trim(strBuf) <> String.Empty Then
            ' LP_WriteRecords can return a partly filled line; it is padded to intBaseLen and
            ' written here. A buffer holding only spaces fails the Trim test and is dropped.
            strBuf = ITZ99Z.p_ITZ09A.RPadB(strBuf, intBaseLen)
            objSwriter.WriteLine(strBuf)
        End If
        Finally
            ' Close flushes the writer and runs on every exit from the Try, including exceptions
            ' raised by conversion or the layout objects.
            objSwriter.Close()
        End Try

        Return True
    End Function
#End Region

#Region "送信ファイル(ＣＳＶファイル)"
    ''' <summary>
    ''' Writes the CSV variant: same record order and slip-break rules as CreateSndFile, but each
    ''' record comes from ConvDataCSV and goes on its own line, with no packing to intBaseLen and no
    ''' sequence numbering. With no caller-set name the file is strFileID plus .csv in the WKPATH
    ''' directory, for example CSYFMT.csv.
    ''' </summary>
    Private Function CreateSndFileCSV()
        Dim intCount As Integer
        Dim Rec_dnh As DataRow()
        Dim OldRec As DataRow
        Dim strBstCD As String
        Dim strGrpCD As String
        Dim strMseCD As String
        Dim intNouDT As Integer
        Dim strDenNO As String
        Dim intDenEDA As Short

        '送信ファイルパス名の取得とライタオブジェクトの生成
        If strFileName = String.Empty Then
            If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), Rec_dnh) = True Then
                strFileName = ITZ99Z.Combine(Rec_dnh(0).Item("VALUE"), strFileID)
                strFileName = strFileName & ".csv"
            Else
                Return False
            End If
        End If

        Try
            ' Shift_JIS and overwrite mode, as in CreateSndFile; a failure to open is logged and
            ' returns False.
            objSwriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsPRISATRO022", "CreateSndFileCSV", _
            "送信ファイルパス=" & strFileName, ex.Message)
            Return False
        End Try

        Try
        Rec_dnh = dsTemp.Tables(0).Select()

        '日時終了の取得
        datEnd = Now

        '改行コードの設定
        Select Case strIdtLine
            ' Without an IDTLINE setting WriteLine adds nothing, so all CSV records run together.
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

        Dim strCsvBuf As String = String.Empty

        'ファイルヘッダレコードの設定
        If CType(aryCol("FH"), structRec).strUsage = "YES" Then
            ' Each record is written right after conversion; nothing is held back for a final
            ' write, unlike the fixed-length writer.
            objConfFH.ConvDataCSV(Rec_dnh(0), strCsvBuf)
            objSwriter.WriteLine(strCsvBuf)
        End If

        OldRec = Nothing
        strBstCD = String.Empty
        strGrpCD = String.Empty
        strMseCD = String.Empty
        intNouDT = 0
        strDenNO = String.Empty
        intDenEDA = 0
        For intCount = Rec_dnh.GetLowerBound(0) To Rec_dnh.GetUpperBound(0)
            'ブレーク判断主キーが前と異なる場合
            If Not ( _
                    strBstCD = Rec_dnh(intCount).Item("DNH_BST_CD") And _
                    strGrpCD = Rec_dnh(intCount).Item("DNH_GRP_CD") And _
                    strMseCD = Rec_dnh(intCount).Item("DNH_MSE_CD") And _
                    intNouDT = CInt(Rec_dnh(intCount).Item("DNH_NOU_DT")) And _
                    strDenNO = Rec_dnh(intCount).Item("DNH_DEN_NO") And _
                    intDenEDA = CShort(Rec_dnh(intCount).Item("DNH_DEN_EDA"))) Then
                ' Same trailer-before-header order as the fixed-length writer.
                If IsNothing(OldRec) = False Then
                    '前レコードが登録されている場合、伝票トレーラを構成
                    If CType(aryCol("DT"), structRec).strUsage = "YES" Then
                        objConfDT.ConvDataCSV(OldRec, strCsvBuf)
                        objSwriter.WriteLine(strCsvBuf)
                    End If
                End If

                '伝票ヘッダレコードの設定
                If CType(aryCol("DH"), structRec).strUsage = "YES" Then
                    objConfDH.ConvDataCSV(Rec_dnh(intCount), strCsvBuf)
                    objSwriter.WriteLine(strCsvBuf)
                End If

                '伝票ヘッダオプションレコードの設定
                If CType(aryCol("HO"), structRec).strUsage = "YES" Then
                    objConfHO.ConvDataCSV(Rec_dnh(intCount), strCsvBuf)
                    objSwriter.WriteLine(strCsvBuf)
                End If

            End If

            '伝票明細レコードの設定
            If CType(aryCol("DM"), structRec).strUsage = "YES" Then
                objConfDM.ConvDataCSV(Rec_dnh(intCount), strCsvBuf)
                objSwriter.WriteLine(strCsvBuf)
            End If

            '伝票明細オプションレコードの設定
            If CType(aryCol("MO"), structRec).strUsage = "YES" Then
                objConfMO.ConvDataCSV(Rec_dnh(intCount), strCsvBuf)
                objSwriter.WriteLine(strCsvBuf)
            End If

            strBstCD = Rec_dnh(intCount).Item("DNH_BST_CD")
            strGrpCD = Rec_dnh(intCount).Item("DNH_GRP_CD")
            strMseCD = Rec_dnh(intCount).Item("DNH_MSE_CD")
            intNouDT = Rec_dnh(intCount).Item("DNH_NOU_DT")
            strDenNO = Rec_dnh(intCount).Item("DNH_DEN_NO")
            intDenEDA = Rec_dnh(intCount).Item("DNH_DEN_EDA")
            OldRec = Rec_dnh(intCount)

        Next

        '最期の伝票トレーラレコードの設定
        If CType(aryCol("DT"), structRec).strUsage = "YES" Then
            ' The last slip trailer and the file trailer both come from the final row.
            objConfDT.ConvDataCSV(Rec_dnh(Rec_dnh.GetUpperBound(0)), strCsvBuf)
            objSwriter.WriteLine(strCsvBuf)
        End If

        'ファイルトレーラレコードの設定
        If CType(aryCol("FT"), structRec).strUsage = "YES" Then
            objConfFT.ConvDataCSV(Rec_dnh(Rec_dnh.GetUpperBound(0)), strCsvBuf)
            objSwriter.WriteLine(strCsvBuf)
        End If

        Finally
            ' Close runs on every exit from the Try, flushing what has been written.
            objSwriter.Close()
        End Try

        Return True

    End Function
#End Region

#Region "レコード記録"
    ''' <summary>
    ''' Packs converted records into lines of intBaseLen and returns the text still waiting for the
    ''' next record. strOld is the pending buffer, strNew the new record, paraStruct its settings,
    ''' and strOldMixed the mixed flag of the record before it. Mixed records share lines: they are
    ''' appended while the total stays below intBaseLen, a line reaching exactly intBaseLen is
    ''' written at once, and one that would overflow writes the buffer and starts a new one with
    ''' strNew.
    ''' </summary>
    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, _
            ByVal paraStruct As structRec, ByVal strOldMixed As String) As String
        Dim intLen As Integer

        If paraStruct.strMixedRec = "YES" Then

            '複合レコードの場合
            '前のレコードが単文レコードの時
            If strOldMixed = "NO" Then
                'バッファに書き込みがある場合は書き込み、バッファクリア
                If strOld <> String.Empty Then
                    ' A mixed record never shares a line with a preceding non-mixed one: the
                    ' buffer is written first and strNew starts a fresh line.
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                '項目数値を格納
                strOld = strOld & strNew
                Return strOld
            End If

            '前のレコードが複合レコードの時
            intLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)

            '書き込みが必要な場合
            If intLen > intBaseLen Then
                ' An empty buffer here means strNew alone is longer than intBaseLen; it is written
                ' by itself on the path below.
                If strOld = String.Empty Then
                    '新規レコードの長さが基本レコード長を超えている場合は単文レコードとみなして複数レコードのチェック
                    GoTo PROC_MULTI_CHK
                End If
                ' With a base of 128, a 60-character buffer plus a 50-character record totals 110
                ' by LenB and is appended; a further 30-character record would total 140, so the
                ' 110 are padded to 128 and written and the 30 become the new buffer.
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = strNew
                Return strOld

            ElseIf intLen = intBaseLen Then
                ' An empty buffer with an exact fit means strNew alone fills a line; it is written
                ' by itself on the path below.
                If strOld = String.Empty Then
                    '新規レコードの長さが基本レコード長を超えている場合は単文レコードとみなして複数レコードのチェック
                    GoTo PROC_MULTI_CHK
                End If
                '次レコード追記
                strOld = strOld & strNew
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
                Return strOld
            Else
                '次レコード追記
                strOld = strOld & strNew
                Return strOld
            End If

' Reached only with an empty buffer and a record of at least intBaseLen; whether or not it is a
' multiple record, it ends up written alone through RPadB and an empty buffer is returned.
PROC_MULTI_CHK:
            '複数レコードのレコードの場合
            If paraStruct.strMultiRec = "YES" Then
                If strOldMixed = "NO" Then
                    If strOld <> String.Empty Then
                        'バッファに書き込みがある場合は書き込み、バッファクリア
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    Else
                        strOld = strOld & strNew
                        GoTo PROC_EXIT
                    End If
                Else
                    '前のレコードが複合レコードの時
                    intLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                    If intLen > intBaseLen Then
                        If strOld = String.Empty Then
                            GoTo PROC_EXIT
                        End If
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    ElseIf intLen = intBaseLen Then
                        If strOld = String.Empty Then
                            GoTo PROC_EXIT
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
                End If
            End If
            ' With the buffer empty, the oversized record is written by itself and the empty
            ' buffer is returned at the end.
            If strOld = String.Empty Then objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))

        Else
            '複数レコードのレコードの場合
            If paraStruct.strMultiRec = "YES" Then
                ' A non-mixed record marked MULTIREC is packed like a mixed one, appended to
                ' whatever is buffered, including a mixed buffer, while the total stays below
                ' intBaseLen. On overflow the buffer is written and strNew becomes the new buffer,
                ' so later records can still join it.
                intLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                If intLen > intBaseLen Then
                    If strOld = String.Empty Then
                        GoTo PROC_EXIT
                    End If
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = strNew
                    Return strOld
                ElseIf intLen = intBaseLen Then
                    If strOld = String.Empty Then
                        GoTo PROC_EXIT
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
PROC_EXIT:
                ' Entered only with an empty buffer and a record of at least intBaseLen, which is
                ' written alone.
                If strOld = String.Empty Then objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                Return strOld
            Else
                ' Records that are neither mixed nor multiple write any pending buffer and then
                ' take a full line each, so the returned buffer is always empty. With a base of
                ' 128, a 40-character buffer and an 80-character record produce two padded lines
                ' of 128.
                If strOld <> String.Empty Then
                    'バッファに書き込みがある場合は書き込み、バッファクリア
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

#Region "ステータスの更新"
    ''' <summary>
    ''' Stamps each sent slip in ITTDNH with the current time as both ship date and update date and
    ''' sets DNH_UPD_KBN to 2, issuing one UPDATE per slip rather than per row. It runs inside the
    ''' transaction opened by ControlProc and returns True whenever no exception is thrown.
    ''' </summary>
    Private Function UpdateStatus() As Boolean
		Dim strSQL As String
		Dim intCount As Integer
		Dim Rec_dnh As DataRow()

		Dim strNowTime As String

        ' When the current calendar formats the year in fewer than four digits, the date is
        ' converted through GetSeireki with the quateRen configuration instead of formatting the
        ' year directly.
        If Format(Date.Now, "yyyy").ToString.Length < 4 Then
            strNowTime = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            ' The same timestamp string is used for every slip in this run.
            strNowTime = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If
        Rec_dnh = dsTemp.Tables(0).Select()

        Dim strBstCD As String = String.Empty
        Dim strGrpCD As String = String.Empty
        Dim strMseCD As String = String.Empty
        Dim intNouDT As Integer = 0
        Dim strDenNO As String = String.Empty
        Dim intDenEDA As Short = 0

        For intCount = Rec_dnh.GetLowerBound(0) To Rec_dnh.GetUpperBound(0)

            ' Rows of one slip are adjacent, so the UPDATE is issued only for the first row of
            ' each slip.
            If Not ( _
                    strBstCD = Rec_dnh(intCount).Item("DNH_BST_CD") And _
                    strGrpCD = Rec_dnh(intCount).Item("DNH_GRP_CD") And _
                    strMseCD = Rec_dnh(intCount).Item("DNH_MSE_CD") And _
                    intNouDT = CInt(Rec_dnh(intCount).Item("DNH_NOU_DT")) And _
                    strDenNO = Rec_dnh(intCount).Item("DNH_DEN_NO") And _
                    intDenEDA = CShort(Rec_dnh(intCount).Item("DNH_DEN_EDA"))) Then
                strSQL = ""
                strSQL = strSQL & "UPDATE ITTDNH SET " & vbCrLf
                strSQL = strSQL & " DNH_SHS_DT = '" & strNowTime & "'," & vbCrLf
                strSQL = strSQL & " DNH_UPD_DT = '" & strNowTime & "'," & vbCrLf
                strSQL = strSQL & " DNH_UPD_KBN = 2 " & vbCrLf
                ' String values are embedded with single quotes doubled, the date and branch
                ' number as CInt and CShort numbers; the chain and vendor codes come from the
                ' shared context rather than from the rows.
                strSQL = strSQL & "WHERE DNH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_BST_CD  = '" & Replace(Convert.ToString(Rec_dnh(intCount).Item("DNH_BST_CD")), "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_GRP_CD  = '" & Replace(Convert.ToString(Rec_dnh(intCount).Item("DNH_GRP_CD")), "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_MSE_CD  = '" & Replace(Convert.ToString(Rec_dnh(intCount).Item("DNH_MSE_CD")), "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_NOU_DT  =  " & CInt(Rec_dnh(intCount).Item("DNH_NOU_DT")) & "" & vbCrLf
                strSQL = strSQL & "  AND DNH_DEN_NO  = '" & Replace(Convert.ToString(Rec_dnh(intCount).Item("DNH_DEN_NO")), "'", "''") & "'" & vbCrLf
                strSQL = strSQL & "  AND DNH_DEN_EDA =  " & CShort(Rec_dnh(intCount).Item("DNH_DEN_EDA")) & "" & vbCrLf
                ITZ99Z.p_ITZ09D.Execute(strSQL)
            End If
            strBstCD = Rec_dnh(intCount).Item("DNH_BST_CD")
            strGrpCD = Rec_dnh(intCount).Item("DNH_GRP_CD")
            strMseCD = Rec_dnh(intCount).Item("DNH_MSE_CD")
            intNouDT = Rec_dnh(intCount).Item("DNH_NOU_DT")
            strDenNO = Rec_dnh(intCount).Item("DNH_DEN_NO")
            intDenEDA = Rec_dnh(intCount).Item("DNH_DEN_EDA")

        Next

        Return True

    End Function
#End Region

End Class

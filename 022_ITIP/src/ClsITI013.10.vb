' Builds the data for a proof sheet and prepares the record layout settings for the file ID held
' in p_strFileID. LPblnGetConfigInfo reads the layout settings, checks them and keeps one entry
' per record type in aryCol, then loads the layout of each record type in use through
' ITZP.ClsITZ09H objects. LPblnInitDS must run before LPblnOKds: it adds empty copies of the
' header and detail tables under the OK table names, and LPblnOKds then fills them by copying a
' header row with its detail rows. CreateDSProof reads the proof sheet schema named for
' strReportID, and LP_blnDataSet fills it with one row per detail line of each header in dsTemp.
' Most failures are shown through ShowMsgBox and end with a False return.
Partial Public Class ClsITI013

#Region "        宣言       "

    'ワークのカラム名（FileID）
    Private Const c_STRTIYFMT As String = "TIYFMT"       '毎日依頼
    ''' <summary>
    ''' These record IDs, together with TIYFMT, are the names handed to ITZP.ClsITZ09H in
    ''' LPblnGetConfigInfo, one for each record type of the TIYFMT file.
    ''' </summary>
    Private Const c_STRTIYRLDH As String = "TIYRLDH"      '      伝票ヘッダー
    Private Const c_STRTIYRLHO As String = "TIYRLHO"      '      伝票ヘッダーオプション
    Private Const c_STRTIYRLDM As String = "TIYRLDM"      '      伝票明細
    Private Const c_STRTIYRLMO As String = "TIYRLMO"      '      伝票明細オプション
    Private Const c_STRTIYRLDT As String = "TIYRLDT"      '      伝票トレーラー

    '出荷データ

    '訂正・返品用

#End Region

#Region "        Procedure定義     "
    '処理名：条件追加データセット
    '処理説明：
    '   引　数：
    '   戻り値：True  - 正常
    '           False - 異常
    '   備　考：
    Private Function LPblnOKds(ByRef ds As DataSet, ByVal drH As DataRow, ByVal drM As DataRow()) As Boolean

        ' Copies values by column position through ItemArray, so the OK tables must have the same
        ' columns in the same order as the source rows; the clones made in LPblnInitDS provide
        ' this.
        Dim dr As DataRow
        Dim intCnt As Integer
        'ヘッダーデータセット
        dr = ds.Tables(c_STROKKSH).NewRow()
        dr.ItemArray = drH.ItemArray
        ds.Tables(c_STROKKSH).Rows.Add(dr)
        ' With an empty detail array GetUpperBound(0) is -1, so the loop is skipped and only the
        ' header row is added.
        For intCnt = 0 To drM.GetUpperBound(0)
            dr = ds.Tables(c_STROKKSM).NewRow()
            dr.ItemArray = drM(intCnt).ItemArray
            ds.Tables(c_STROKKSM).Rows.Add(dr)
        Next

        Return True
    End Function

#End Region

#Region "        フィールド定義      "


#End Region

#Region "        Form NEW, Dispose 定義      "

#End Region

#Region "        設定ファイル関連    "

    Private Const c_STRClsITI013 As String = "ClsITI013"
    ''' <summary>
    ''' These texts are shown with ShowMsgBox code 91 when LPblnGetConfigInfo rejects the settings;
    ''' messages 25 to 31 each name the record type whose layout could not be loaded.
    ''' </summary>
    Private Const c_STRMSG12 As String = "設定ファイル不備_ファイル読込失敗"
    Private Const c_STRMSG13 As String = "設定ファイル不備_登録情報なし"
    Private Const c_STRMSG14 As String = "設定ファイル不備_区分未設定"
    Private Const c_STRMSG15 As String = "設定ファイル不備_キー１未設定"
    Private Const c_STRMSG16 As String = "設定ファイル不備_キー２未設定"
    Private Const c_STRMSG17 As String = "設定ファイル不備_レコード使用有無未設定"
    Private Const c_STRMSG18 As String = "設定ファイル不備_レコード識別子未設定"
    Private Const c_STRMSG19 As String = "設定ファイル不備_レコード長未設定"
    Private Const c_STRMSG20 As String = "設定ファイル不備_基本レコード長未設定"
    Private Const c_STRMSG21 As String = "設定ファイル不備_識別子位置未設定"
    Private Const c_STRMSG22 As String = "設定ファイル不備_識別子項目長未設定"
    Private Const c_STRMSG23 As String = "設定ファイル不備_ファイル構成情報未登録"
    Private Const c_STRMSG25 As String = "ファイルヘッダ情報を構成できません"
    Private Const c_STRMSG26 As String = "伝票ヘッダ情報を構成できません"
    Private Const c_STRMSG27 As String = "伝票ヘッダオプション情報を構成できません"
    Private Const c_STRMSG28 As String = "伝票明細情報を構成できません"
    Private Const c_STRMSG29 As String = "伝票明細オプション情報を構成できません"
    Private Const c_STRMSG30 As String = "" & _
                "伝票トレーラ情報を構成できません"
    Private Const c_STRMSG31 As String = "" & _
                "ファイルトレーラ情報を構成できません"

    '固定（全レコード共通）分

    '固定部分の情報をMapにセット

    Private Function LPblnInitDS(ByRef ds As DataSet) As Boolean

        ' Loads the header and detail tables into ds, then makes one more call with both table
        ' names.
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet(c_STRITTKSH, ds)
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet(c_STRITTKSM, ds)
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet(c_STRITTKSM, c_STRITTKSH, c_STRITTKSHM, ds)
        'Tableの追加
        Dim dtNew As DataTable
        ' Clone copies only the column structure, so the OK tables start empty with the same
        ' columns, and LPblnOKds can copy whole ItemArrays into them.
        dtNew = ds.Tables(c_STRITTKSH).Clone
        dtNew.TableName = c_STROKKSH
        ds.Tables.Add(dtNew)
        dtNew = ds.Tables(c_STRITTKSM).Clone
        dtNew.TableName = c_STROKKSM
        ds.Tables.Add(dtNew)
        Return True
    End Function

#Region "        初期処理関数      "
    '   処理名：固定部情報取得
    '   処理説明：
    '   引　数：
    '   戻り値：True  - 正常
    '           False - 異常
    '   備　考：
    '******************************************************************************
    Private Function LPblnGetConfigInfo() As Boolean
        Dim intCnt As Integer
        ' aryCol is rebuilt on every call, so no record types from an earlier file ID remain.
        aryCol = Nothing
        aryCol = New SortedList

        '設定ファイルロード
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", p_strFileID) = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG12, c_STRClsITI013)
            Return False
        End If

        Dim draArr() As DataRow
        ' Sorting by KEY1 and then KEY2 places all rows of one record ID next to each other, which
        ' the loop below needs in order to detect where one record type ends.
        draArr = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(p_strFileID).Select("", "KEY1 ASC,KEY2 ASC")

        '設定ファイル情報チェック（０件は異常終了）
        If draArr.GetUpperBound(0) <= 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG13, c_STRClsITI013)
            Return False
        End If

        '設定ファイルの内容チェック
        Dim strKey2 As String = String.Empty
        '基本レコード長
        intBaseLen = 0                             '基本レコード長
        '識別子の開始位置
        intIdtPos = 0
        '識別子項目長
        intIdtLen = 0
        ' These file-level values start at 0 or empty, and the checks after the loop treat 0 as
        ' not set.
        strIdtLine = String.Empty                      '識別子行固定文字

        'レコード設定値取得用
        Dim stcRecord As structRec
        Dim intRecCnt As Integer = 0
        stcRecord = New structRec
        stcRecord.strIdent = String.Empty
        stcRecord.strUsage = String.Empty
        ' MULTIREC and MIXEDREC default to "NO" when their settings rows are missing or null.
        stcRecord.strMultiRec = "NO"
        stcRecord.strMixedRec = "NO"
        stcRecord.intRecLen = 0
        stcRecord.strRecID = String.Empty

        '１行目からレコード識別子を除き、レコード長までを取得
        For intCnt = draArr.GetLowerBound(0) To draArr.GetUpperBound(0)
            If IsDBNull(draArr(intCnt)("KUBUN")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG14, c_STRClsITI013)
                Return False
            End If
            If IsDBNull(draArr(intCnt)("KEY1")) Then                       'KEY１
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG15, c_STRClsITI013)
                Return False
            End If
            If IsDBNull(draArr(intCnt)("KEY2")) Then                       'KEY2
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG16, c_STRClsITI013)
                Return False
            End If
            '先頭レコードの場合でファイル情報を取得
            If draArr(intCnt)("KEY1") = "FILE" Then

                Select Case draArr(intCnt)("KEY2")
                    Case "BASELEN"                         '基本レコード長
                        intBaseLen = draArr(intCnt)("VALUE")
                    Case "IDTPOS"                         '識別子の開始位置
                        intIdtPos = draArr(intCnt)("VALUE")
                    Case "IDTLEN"                         '識別子項目長
                        intIdtLen = draArr(intCnt)("VALUE")
                    Case "IDTLINE"
                        strIdtLine = draArr(intCnt)("VALUE")
                End Select
            Else
                '先頭レコード以降
                If IsDBNull(draArr(intCnt)("KEY3")) = True Then
                    ' A record row without KEY3 ends the load with False, and no message is shown.
                    Return False
                End If
                ' The first record row only records its KEY2, so no empty record is stored before
                ' the first group.
                If strKey2 = String.Empty Then
                    strKey2 = draArr(intCnt)("KEY2")
                End If

                'レコードタイプが変わったところでデータを格納
                If draArr(intCnt)("KEY2") <> strKey2 Then
                    If stcRecord.strUsage = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG17, c_STRClsITI013)
                        Return False
                    End If
                    If stcRecord.strUsage = "YES" Then
                        If stcRecord.strIdent = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG18, c_STRClsITI013)
                            Return False
                        End If
                        ' A record length is required only in FIXED format. Records whose usage is
                        ' not "YES" skip the identifier and length checks but are still stored.
                        If p_strFormat = "FIXED" And stcRecord.intRecLen = 0 Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG19, c_STRClsITI013)
                            Return False
                        End If
                    End If

                    ' The record is keyed by its KEY2 value. SortedList.Add throws if the same key
                    ' is stored twice, for example when one record ID appears under two KEY1
                    ' values.
                    aryCol.Add(stcRecord.strRecID, stcRecord)
                    intRecCnt = intRecCnt + 1

                    '次の明細タイプを取得のため一旦初期化
                    stcRecord = Nothing
                    stcRecord = New structRec
                    stcRecord.strIdent = String.Empty
                    stcRecord.strUsage = String.Empty
                    stcRecord.strMultiRec = "NO"
                    stcRecord.strMixedRec = "NO"
                    stcRecord.intRecLen = 0
                    stcRecord.strRecID = String.Empty

                    strKey2 = draArr(intCnt)("KEY2")
                End If

                ' The ID is set again on every row of the group; within a group it always has the
                ' same value.
                stcRecord.strRecID = draArr(intCnt)("KEY2")
                Select Case draArr(intCnt)("KEY3")
                    Case "IDENT"
                        If IsDBNull(draArr(intCnt)("VALUE")) Then
                            stcRecord.strIdent = String.Empty
                        Else
                            stcRecord.strIdent = draArr(intCnt)("VALUE")
                        End If
                    Case "USAGE"
                        If IsDBNull(draArr(intCnt)("VALUE")) Then
                            stcRecord.strUsage = String.Empty
                        Else
                            stcRecord.strUsage = draArr(intCnt)("VALUE")
                        End If
                    Case "MULTIREC"
                        If IsDBNull(draArr(intCnt)("VALUE")) = False Then
                            stcRecord.strMultiRec = draArr(intCnt)("VALUE")
                        End If
                    Case "MIXEDREC"
                        '混合レコード
                        If IsDBNull(draArr(intCnt)("VALUE")) = False Then
                            stcRecord.strMixedRec = draArr(intCnt)("VALUE")
                        End If
                    Case "RECLEN"
                        ' A non-numeric length is stored as 0, so the check at the end of the record
                        ' reports it as unset in FIXED format.
                        If IsNumeric(draArr(intCnt)("VALUE")) = False Then
                            stcRecord.intRecLen = 0
                        Else
                            stcRecord.intRecLen = draArr(intCnt)("VALUE")
                        End If
                End Select
            End If
        Next

        '最終行の後処理
        If stcRecord.strUsage = String.Empty Then
            ' The last record type is never followed by a change of KEY2, so it is checked and
            ' stored here with the same rules as inside the loop. If there were no record rows at
            ' all, usage is still empty and message 17 is shown.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG17, c_STRClsITI013)
            Return False
        End If
        If stcRecord.strUsage = "YES" Then
            If stcRecord.strIdent = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG18, c_STRClsITI013)
                Return False
            End If
            If p_strFormat = "FIXED" And stcRecord.intRecLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG19, c_STRClsITI013)
                Return False
            End If
        End If

        aryCol.Add(stcRecord.strRecID, stcRecord)
        intRecCnt = intRecCnt + 1


        '固定ファイル情報は、基本レコード長が必須
        If p_strFormat = "FIXED" And intBaseLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG20, c_STRClsITI013)
            Return False
        End If
        If intIdtPos = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG21, c_STRClsITI013)
            Return False
        End If
        If p_strFormat = "FIXED" And intIdtLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG22, c_STRClsITI013)
            Return False
        End If

        stcRecord = Nothing
        If aryCol.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG23, c_STRClsITI013)
            Return False
        End If
        ' Helper objects are created only for TIYFMT; the file header and the file trailer are
        ' both built with the TIYFMT ID.
        Select Case p_strFileID
            Case c_STRTIYFMT            '毎日依頼
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, c_STRTIYFMT)
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, c_STRTIYRLDH)
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, c_STRTIYRLHO)
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, c_STRTIYRLDM)
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, c_STRTIYRLMO)
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, c_STRTIYRLDT)
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, c_STRTIYFMT)
        End Select

        'ファイルヘッダー
        If CType(aryCol("FH"), structRec).strUsage = "YES" Then
            If objConfFH.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG25, c_STRClsITI013)
                Return False
            End If
        End If
        '伝票ヘッダー
        If CType(aryCol("DH"), structRec).strUsage = "YES" Then
            If objConfDH.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG26, c_STRClsITI013)
                Return False
            End If
        End If
        '伝票ヘッダーオプション
        If CType(aryCol("HO"), structRec).strUsage = "YES" Then
            If objConfHO.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG27, c_STRClsITI013)
                Return False
            End If
        End If
        '伝票明細
        If CType(aryCol("DM"), structRec).strUsage = "YES" Then
            If objConfDM.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG28, c_STRClsITI013)
                Return False
            End If
        End If
        '伝票明細オプション
        If CType(aryCol("MO"), structRec).strUsage = "YES" Then
            If objConfMO.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG29, c_STRClsITI013)
                Return False
            End If
        End If
        '伝票トレイラー
        If CType(aryCol("DT"), structRec).strUsage = "YES" Then
            If objConfDT.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG30, c_STRClsITI013)
                Return False
            End If
        End If
        'ファイルトレーラ
        If CType(aryCol("FT"), structRec).strUsage = "YES" Then
            If objConfFT.GetRecordInf() = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG31, c_STRClsITI013)
                Return False
            End If
        End If
        Return True
    End Function
#End Region

#End Region


#Region "        校正票ＸＭＬ作成     "
    '   処理名：校正票作成
    '   処理説明：
    '   引　数：
    '   戻り値：True  - 正常
    '           False - 異常
    '   備　考：
    '******************************************************************************
    Public Function CreateDSProof(ByRef ds As DataSet) As Boolean
        Dim strXmlPath As String
        Dim strXmlFileName As String
        strXmlFileName = strReportID
        ' The caller's DataSet is replaced with a new, empty one before the schema is read into
        ' it.
        ds = Nothing
        ds = New DataSet
        ITZ99Z.p_ITZ09E.GetConfFile("ITIP")

        strXmlPath = String.Empty
        Dim draArr() As DataRow
        ' Looks up the REPORT / strReportID / SCHEMA entry in the first system settings table. The
        ' value found is a file name that is joined to p_strSchemaPath.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strXmlFileName, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), draArr) = True Then
            If Not IsDBNull(draArr(0)("VALUE")) Then
                Dim strResult As String = draArr(0)("VALUE")
                strXmlPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strResult)
            End If
        End If

        ' Without a schema path for the proof list (strReportID) in the settings, no proof sheet is built.
        If strXmlPath = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, c_STRClsITI013)
            Return False
        End If
        ' The schema defines Tables(0) with the RI012_ columns that LP_blnDataSet fills.
        ds.ReadXmlSchema(strXmlPath)

        'データセット作成
        If LP_blnDataSet(ds, dsTemp.Tables(c_STRITTKSH), dsTemp.Tables(c_STRITTKSM)) = False Then
            Return False
        End If

        Return True

    End Function

    '   処理名：DBデータNULL対応（Double）
    '   処理説明：
    '   引　数：
    '   戻り値：True  - 正常
    '           False - 異常
    '   備　考：
    '******************************************************************************
    Public Function GetDouble(ByVal objTarget) As Double
        ' A DB null becomes 0. Any other value goes through Val, which reads only its leading
        ' number, so "12.5kg" gives 12.5 and "abc" gives 0.
        If IsDBNull(objTarget) Then
            GetDouble = 0
        Else
            GetDouble = Val(objTarget)
        End If
    End Function

    '   処理名：DBデータNULL対応（String）
    '   処理説明：
    '   引　数：
    '   戻り値：True  - 正常
    '           False - 異常
    '   備　考：
    '******************************************************************************
    Public Function GetString(ByVal objTarget) As String
        ' A DB null becomes an empty string, and other values lose only their trailing spaces, so
        ' "ABC  " becomes "ABC".
        If IsDBNull(objTarget) Then
            GetString = String.Empty
        Else
            GetString = RTrim(objTarget)
        End If
    End Function

    '   処理名：データセット作成
    '   処理説明：
    '   引　数：ds    -　DataSet
    '           dt    -　DataTable
    '           dtt   -　DataTable
    '   戻り値：True  - 正常
    '           False - 異常
    '   備　考：
    '******************************************************************************
    Public Function LP_blnDataSet(ByRef ds As DataSet, ByRef dt As DataTable, ByRef dtt As DataTable) As Boolean

        Dim drJ As DataRow
        Dim drMeisai As DataRow()
        Dim strSQL As String

        Dim drProof As DataRow
        Dim intCnt As Integer
        Dim intCount As Integer = 0

        For Each drJ In dt.Rows

            '明細データ取得
            strSQL = "      KSM_SYA_CD = " & LPstrEditSQL(drJ("KSH_SYA_CD"), True, False, "")
            strSQL &= " AND KSM_BST_CD = " & LPstrEditSQL(drJ("KSH_BST_CD"), True, False, "")
            strSQL &= " AND ISNULL(KSM_GRP_CD, '') = " & LPstrEditSQL(drJ("KSH_GRP_CD"), True, True, "")
            strSQL &= " AND KSM_MSE_CD = " & LPstrEditSQL(drJ("KSH_MSE_CD"), True, False, "")
            strSQL &= " AND KSM_TRI_CD = " & LPstrEditSQL(drJ("KSH_TRI_CD"), True, False, "")
            strSQL &= " AND KSM_NOU_DT = " & LPstrEditSQL(drJ("KSH_NOU_DT"), False, False, "")
            strSQL &= " AND KSM_DEN_NO = " & LPstrEditSQL(drJ("KSH_DEN_NO"), True, False, "")
            ' Each detail is matched to its header on SYA_CD, BST_CD, GRP_CD (a missing one counts
            ' as empty), MSE_CD, TRI_CD, NOU_DT and DEN_NO. Sorting by KSM_GYO_NO keeps the proof
            ' lines in line number order.
            drMeisai = dtt.Select(strSQL, "KSM_GYO_NO")

            '明細分ループ
            For intCnt = 0 To drMeisai.GetUpperBound(0)

                '校正票データセット
                drProof = ds.Tables(0).NewRow()
                ' Every row gets the same p_STRUpdateTime value as its receipt date.
                drProof("RI012_RCV_DT") = p_STRUpdateTime
                drProof("RI012_TRI_CD") = drJ("KSH_TRI_CD")                   '取引先コード
                drProof("RI012_TRI_NM") = drJ("KSH_JKN_NM")                   '取引先名
                drProof("RI012_SYA_CD") = drJ("KSH_SYA_CD")                   '社コード
                drProof("RI012_SYA_NM") = drJ("KSH_SYA_NM")                   '社名
                ' Appending String.Empty makes the value a String even when the formatted date is
                ' Nothing. For the closing and best-before dates it is appended inside the call, so
                ' a missing date is passed as "" and prints blank.
                drProof("RI012_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(drJ("KSH_NOU_DT")) & String.Empty    '納品日
                drProof("RI012_SIM_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(drJ("KSH_SIM_DT") & String.Empty)
                drProof("RI012_SEI_CD") = drJ("KSH_SEI_CD")                   '正式部門コード
                drProof("RI012_MSE_CD") = drJ("KSH_MSE_CD")                   '正式課コード
                drProof("RI012_SEI_NM") = drJ("KSH_SEI_NM")                   '正式部門名
                drProof("RI012_MSE_NM") = drJ("KSH_MSE_NM")                   '正式課名
                drProof("RI012_NOU_CD") = drJ("KSH_NNS_CD")                   '納品先コード
                drProof("RI012_NOU_NM") = drJ("KSH_NOS_NM")                   '納品先名
                drProof("RI012_DEN_NO") = drJ("KSH_DEN_NO")                   '伝票№
                drProof("RI012_REN_NO") = drJ("KSH_REN_NO")                   '連番
                drProof("RI012_TEI_KBN") = drJ("KSH_TEI_KBN")
                drProof("RI012_JAN_CD") = drMeisai(intCnt)("KSM_JAN_CD")
                drProof("RI012_SHO_CD") = drMeisai(intCnt)("KSM_SHO_CD")      '商品コード
                drProof("RI012_SHO_NM") = drMeisai(intCnt)("KSM_SHO_KANA")    '商品名
                drProof("RI012_ROT_KBN") = drJ("KSH_ROT_KBN")                  'ロット管理区分
                drProof("RI012_IRISU") = drMeisai(intCnt)("KSM_IRISU")        '入数
                drProof("RI012_HTN_KBN") = drMeisai(intCnt)("KSM_HTN_KBN")
                drProof("RI012_JTN_SU") = drMeisai(intCnt)("KSM_JTN_SU")
                drProof("RI012_SU") = drMeisai(intCnt)("KSM_SU")              '数量
                drProof("RI012_SIH_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(drMeisai(intCnt)("KSM_SIH_DT") & String.Empty)      '賞味期限
                drProof("RI012_NOK_NM") = drMeisai(intCnt)("KSM_NOK_NM")      '納価
                drProof("RI012_NSK_GEN") = drMeisai(intCnt)("KSM_NSK_GEN")    '値引き後納価
                drProof("RI012_NSK_GAK") = drMeisai(intCnt)("KSM_NSK_GAK")    '値引き後納価額
                ' The spare columns are set to empty strings instead of being left null.
                drProof("RI012_YOBI1") = String.Empty
                drProof("RI012_YOBI2") = String.Empty
                drProof("RI012_YOBI3") = String.Empty
                ' intCount counts the rows added across all headers. It is checked after the
                ' loops.
                intCount += 1
                ds.Tables(0).Rows.Add(drProof)
            Next
        Next
        ' If no header had any detail line, message 10 is shown and False is returned, even when
        ' header rows exist.
        If intCount = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, c_STRClsITI013)
            Return False
        End If
        Return True
    End Function
#End Region

End Class

' Reads a Shift_JIS record file into the work tables of a DataSet, checks it, writes it to the
' database in one transaction, and prints a proof list when the check fails. ImportData drives the
' sequence: it loads configuration, initialises the work DataSet, then LPblnConvert reads the file
' line by line and dispatches each record by its identifier. LPblnConvData fills reusable DataRows
' through the ClsITZ09H converter for that record type. LPblnSetWork builds rows from header and
' detail data, and LPblnUpdWork merges trailer values into rows already built. Most failures show
' a message box and return False instead of throwing.
Option Strict Off
Option Explicit On
Imports ITZP

Partial Public Class ClsITI013

#Region "メンバ変数＿データ"
    Public p_strFileID As String     'ファイル種類ID
    ''' <summary>
    ''' "FIXED" means fixed-length records whose identifier is cut out at intIdtPos; any other value
    ''' makes LPblnConvert treat every line as a DM detail converted with ConvDataCSV.
    ''' </summary>
    Public p_strFormat As String    'レコード形式
    Public p_strFilePath As String    'ファイルパス
    Public p_intCMHNO As Integer    '伝票枚数
    Public p_blnContainsData As Boolean    'データ存在フラグ
    ''' <summary>
    ''' Set by ImportData when LPblnCheck fails; it is what triggers printing of the proof list.
    ''' </summary>
    Public p_blnContainError As Boolean    'レリストフラグ
    ''' <summary>
    ''' Filled only by the parameterised constructor with the current time as "yyyy/MM/dd HH:mm:ss".
    ''' </summary>
    Public p_STRUpdateTime As String    '更新処理日付
    Public strTime As String
    Public dsTemp As DataSet
    Public dtTemp As DataSet
    Dim datReceive As Date

    Public tempDR As DataRow    '変更前レコード

    '帳票モジュール用関連
    Public strReportPath As String
    Private strReportID As String = "RPTITI012"
    Private strReportID2 As String = "RPTITI013"
    Public strSchemaPath As String
    ''' <summary>
    ''' Reset to True at the start of each ImportData, and only changed by the PrintReport result,
    ''' so it stays True when no proof list is needed.
    ''' </summary>
    Public blnPrinted As Boolean = True    'プルーフリスト印刷フラグ
#End Region

#Region "定数＿メッセージ"
    'このクラス

    'エラーメッセージ
    '機能IDを「ITI01」に変更
    Const c_STRFUNCCONF = "ITI01"

    Const c_STRMSG As String = "ファイルが存在しません。ファイル名"
    Const c_STRMSG2 As String = "データの取込処理を中止しました。"
    Const c_STRMSG3 As String = "データの取り込みが完了しました。"

    Const c_STRMSG4 As String = "ファイル名 = "
    Const c_STRMSG5 As String = "不正なレコード識別区分が設定されています。"
    Const c_STRMSG6 As String = "レコード番号 = "
    Const c_STRMSG7 As String = "レコード識別 = "
    Const c_STRMSG8 As String = "取り込むデータはありません。"
    Const c_STRMSG9 As String = "データの整合性に矛盾がありました。"
    Const c_STRMSG10 As String = "プルーフリストを確認してください。"
    Const c_STRMSG11 As String = "伝票件数 = "

    ' c_STRMSG30 / c_STRMSG31 (トレーラ情報を構成できません) は ClsITI013.10 に
    Const c_STRMSG32 As String = "トレーラーの取込で異常が発生しました"

    Const c_STRMSG33 As String = ""
    Const c_STRMSG34 As String = ""
    Const c_STRMSG35 As String = ""

    'テーブル名称
    '取込確認テーブル
    Const c_STRTIYRLFH As String = "TIYRLFT"
    Const c_STRTIYRLFT As String = "TIYRLFT"

    'テーブル名称
    Public Const c_STRITTKSH As String = "ITTKSH"
    Public Const c_STRITTKSM As String = "ITTKSM"
    Public Const c_STRITTKSHM As String = "ITTKSHM"

    'テーブル名称
    Public Const c_STROKKSH As String = "OKKSH"
    Public Const c_STROKKSM As String = "OKKSM"

#End Region

#Region "定数＿フォーマット"

    '共通
    ' パスワードチェックでのIN1IPW1Y.INWAOFから取得する端末種別
    '===============================================================
    Const c_LNGONLINE As Long = 2
    ' ゼロ値
    Const c_LNGYUKO As Long = 0

    Const c_STRSPACE As String = ""
    Const c_LNGZERO As Long = 0

    '値渡し

    '内部情報
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITI099 As ClsITI099

    '構成値
    Private intBaseLen As Integer    '基本レコード長
    ''' <summary>
    ''' One-based position, so it is reduced by one before being passed to Substring.
    ''' </summary>
    Private intIdtPos As Integer    '識別子開始位置
    Private intIdtLen As Integer    '識別子項目長
    Private strIdtLine As String    '識別子行

    '設定ファイル対応項目
    Private objConfFH As ITZP.ClsITZ09H
    Private objConfDH As ITZP.ClsITZ09H
    Private objConfHO As ITZP.ClsITZ09H
    Private objConfDM As ITZP.ClsITZ09H
    Private objConfMO As ITZP.ClsITZ09H
    Private objConfDT As ITZP.ClsITZ09H
    Private objConfFT As ITZP.ClsITZ09H

    ''' <summary>
    ''' Keyed by FH, DH, HO, DM, MO, DT and FT; each value is cast to structRec to read its
    ''' identifier and usage flag.
    ''' </summary>
    Private aryCol As SortedList    '行格納配列

    '帳票使用DS
    Private dsProof As DataSet
    Private dsPicking As DataSet
    Private dsDenpyo As DataSet

#End Region

    ''' <summary>
    ''' This constructor leaves p_STRUpdateTime and strTime unset and passes a False flag to the new
    ''' ClsITZ99Z.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Dim booMode As Boolean
        ITZ99Z = New ITZP.ClsITZ99Z(booMode)
        ITI099 = New ClsITI099()
    End Sub
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITI099)
        MyBase.New()

        ITZ99Z = paraITZ99Z
        ITI099 = paraITA099


        p_STRUpdateTime = Date.Now.ToString



        ' The "yyyy" format can give fewer than four characters under a calendar with short year
        ' numbers. In that case the date is sent through GetSeireki together with the terminal
        ' configuration table. The Mid calls then split the first eight characters as 4/2/2 and
        ' keep everything from position 9, so "yyyyMMdd HH:mm:ss" becomes "yyyy/MM/dd HH:mm:ss".
        If Format(CDate(p_STRUpdateTime), "yyyy").Length < 4 Then
            strTime = ITZ99Z.p_ITZ09B.GetSeireki(Format(CDate(p_STRUpdateTime), "yyyyMMdd"), _
                                                 ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            strTime &= " " & Format(CDate(p_STRUpdateTime), "HH:mm:ss")
            strTime = Mid(strTime, 1, 4) & _
                       "/" & Mid(strTime, 5, 2) & _
                       "/" & Mid(strTime, 7, 2) & _
                       Mid(strTime, 9, 11)
        Else
            strTime = Format(CDate(p_STRUpdateTime), "yyyy/MM/dd" & " " & "HH:mm:ss")
        End If
        p_STRUpdateTime = strTime

    End Sub

    Private Sub LPsubSetDebugInfo()
        ITZ99Z.p_strChainCD = "4902220000005"
        ITZ99Z.p_strVenderCD = "999999"
    End Sub

    ''' <summary>
    ''' Returns True once data is committed and any proof list has been handled. False means nothing
    ''' was imported, except where report configuration is missing after the commit.
    ''' </summary>
    Public Function ImportData() As Boolean
        Dim strMessage As String    'メッセージ格納
        Dim swStream As System.IO.StreamReader
        Dim blnResult As Boolean
        Dim reporter As Object
        Dim svPath As String = ""
        Dim arDR() As DataRow

        blnPrinted = True

        '設定ファイル情報取得
        If LPblnGetConfigInfo() = False Then
            Return False
        End If
        '==================================================
        ' 取込ワークテーブル定義の複製
        '--------------------------------------------------
        '１．「LPblnInitDS」関数を実行する（IPCSVCI021ワーク削除用）
        '==================================================
        If LPblnInitDS(dsTemp) = False Then
            Return False
        End If

        'CSVファイル読込
        Try
            'ファイルを読み込む

            swStream = New System.IO.StreamReader(p_strFilePath, _
                                                    System.Text.Encoding.GetEncoding("Shift_JIS"))

        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG & p_strFilePath, c_STRClsITI013)
            ITZ99Z.WriteLog(c_STRClsITI013, "ImportData", ex.Message, c_STRMSG4 & p_strFilePath & "'")
            Return False
        End Try

        'CSVファイル初期読込チェック処理
        '============================================
        '１． 「LPblnConvert」関数を呼び出す
        '============================================
        Try
            ' The Finally block closes the reader even when LPblnConvert throws, so the file is
            ' not left open.
            blnResult = LPblnConvert(swStream, dsTemp)
        Finally
            '============================================
            '２．Closeにてリソースを開放する
            '============================================
            swStream.Close()
        End Try

        If blnResult = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsITI013)
            Return False
        End If

        p_blnContainsData = True

        ''''レコード件数０件対応''''
        If dsTemp.Tables(c_STRITTKSH).Rows.Count = 0 Then
            p_blnContainsData = False

            ITZ99Z.p_ITZ09C.ShowMsgBox(93, c_STRMSG8, c_STRClsITI013)
            Return False
        End If

        '整合性チェックへ
        p_blnContainError = False
        ' A failed consistency check does not stop the import; the rows are still inserted and the
        ' flag only causes the proof list to be printed afterwards.
        If Not LPblnCheck(dsTemp) Then
            p_blnContainError = True

            strMessage = c_STRMSG9
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMessage, c_STRClsITI013)
        End If

        ' The insert runs inside one transaction, so a failure in LPblnInsertDB rolls back every
        ' row of this file.
        ITZ99Z.p_ITZ09D.BeginTrans()

        If LPblnInsertDB(dsTemp) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()

            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRClsITI013)
            Return False
        End If

        ITZ99Z.p_ITZ09D.CommitTrans()

        strMessage = c_STRMSG3 & vbCrLf
        ' The reported slip count is the row count of OKKSH, not of the ITTKSH work table.
        strMessage = strMessage & c_STRMSG11 & dsTemp.Tables(c_STROKKSH).Rows.Count


        ITZ99Z.p_ITZ09C.ShowMsgBox(93, strMessage, c_STRClsITI013)

        If p_blnContainError Then


            ' スキーマ名称の取得
            strSchemaPath = String.Empty
            If ITZ99Z.p_ITZ09E.GetConfInfo( _
                        "REPORT", strReportID, _
                        "SCHEMA", _
                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                        arDR) Then
                ' When GetConfInfo succeeds, arDR is expected to hold at least one row; its VALUE
                ' is joined to the shared schema folder.
                If Not IsDBNull(arDR(0).Item("VALUE")) Then
                    svPath = arDR(0).Item("VALUE")
                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, svPath)
                End If
            End If

            ' エラーチェック
            If strSchemaPath = String.Empty Then
                ' This return happens after CommitTrans, so the imported data stays in the
                ' database while the caller receives False.
                ITZ99Z.p_ITZ09C.ShowMsgBox(ITZP.ClsITZ09CP.ECODE.ECS2_0080, "", "")
                Return False
            End If


            ' プルーフリストのwrkテーブル作成
            If LPblnCreateDS(dsTemp.Tables(c_STRITTKSH), dsTemp.Tables(c_STRITTKSM)) = False Then
                Return False
            End If

            ' レポート名称の取得
            strReportPath = String.Empty
            If ITZ99Z.p_ITZ09E.GetConfInfo( _
                        "REPORT", strReportID, _
                        "REPORT", _
                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                        arDR) Then
                If Not IsDBNull(arDR(0).Item("VALUE")) Then
                    svPath = arDR(0).Item("VALUE")
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, svPath)
                End If
            End If

            ' エラーチェック
            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(ITZP.ClsITZ09CP.ECODE.ECS2_0090, "", "")
                Return False
            End If

            ' 帳票クラス生成
            reporter = New ITZP.ClsITZ014(ITZ99Z)

            'レポート処理の呼び出し
            CType(reporter, ITZP.ClsITZ014).PrepareReport(strReportPath, _
                                   strReportID, _
                                   dtTemp)

            'レポート印刷
            blnPrinted = CType(reporter, ITZP.ClsITZ014).PrintReport()

            ' 帳票クラス破棄
            reporter = Nothing

        End If


        Return True
    End Function


    ''' <summary>
    ''' Returns False on the first conversion, work-table or identifier error. Tables filled before
    ''' that point keep their partial contents.
    ''' </summary>
    Private Function LPblnConvert(ByRef rd As System.IO.StreamReader, ByRef ds As DataSet) As Boolean
        Dim strMsg As String = ""
        Dim strLine As String
        Dim strRec As String
        Dim lngRecCountAll As Long
        Dim lngRecCountDH As Long
        Dim lngRecCountFH As Long

        Dim strIdFH As String
        Dim strIDDH As String
        Dim strIDHO As String
        Dim strIDDM As String
        Dim strIDMO As String
        Dim strIDDT As String
        Dim strIDFT As String

        Dim strUsageFH As String
        Dim strUsageDH As String
        Dim strUsageHO As String
        Dim strUsageDM As String
        Dim strUsageMO As String
        Dim strUsageDT As String
        Dim strUsageFT As String

        Dim drFirst As DataRow
        Dim drSecond As DataRow
        Dim drThird As DataRow

        Dim strTargetFH As String

        '識別子
        strIdFH = CType(aryCol.Item("FH"), ClsITI013.structRec).strIdent
        strIDDH = CType(aryCol.Item("DH"), ClsITI013.structRec).strIdent
        strIDHO = CType(aryCol.Item("HO"), ClsITI013.structRec).strIdent
        strIDDM = CType(aryCol.Item("DM"), ClsITI013.structRec).strIdent
        strIDMO = CType(aryCol.Item("MO"), ClsITI013.structRec).strIdent
        strIDDT = CType(aryCol.Item("DT"), ClsITI013.structRec).strIdent
        strIDFT = CType(aryCol.Item("FT"), ClsITI013.structRec).strIdent

        '使用区分
        strUsageFH = CType(aryCol.Item("FH"), ClsITI013.structRec).strUsage.Trim()
        strUsageDH = CType(aryCol.Item("DH"), ClsITI013.structRec).strUsage.Trim()
        strUsageHO = CType(aryCol.Item("HO"), ClsITI013.structRec).strUsage.Trim()
        strUsageDM = CType(aryCol.Item("DM"), ClsITI013.structRec).strUsage.Trim()
        strUsageMO = CType(aryCol.Item("MO"), ClsITI013.structRec).strUsage.Trim()
        strUsageDT = CType(aryCol.Item("DT"), ClsITI013.structRec).strUsage.Trim()
        strUsageFT = CType(aryCol.Item("FT"), ClsITI013.structRec).strUsage.Trim()

        ' The three rows are created from ITTKSHM but never added to it; they are only carriers
        ' for converted field values. drFirst is reused for every header and detail line, so FH,
        ' DH and HO values stay in place and are combined with each DM or MO line.
        drFirst = ds.Tables(c_STRITTKSHM).NewRow()
        drSecond = ds.Tables(c_STRITTKSHM).NewRow()
        drThird = ds.Tables(c_STRITTKSHM).NewRow()

        '必須項目である以下項目を初期化
        drFirst.Item("KSH_SYA_CD") = String.Empty
        drFirst.Item("KSH_BST_CD") = String.Empty
        drFirst.Item("KSH_MSE_CD") = String.Empty
        drFirst.Item("KSH_TRI_CD") = String.Empty
        drFirst.Item("KSH_SEI_CD") = String.Empty
        drFirst.Item("KSH_NOU_DT") = 0
        drFirst.Item("KSH_DEN_NO") = String.Empty
        drFirst.Item("KSH_REN_NO") = String.Empty

        ' Reading stops at end of stream or at the first empty line; any lines after a blank line
        ' are never read.
        While rd.Peek() > -1

            'レコード１行単位に読込
            strLine = rd.ReadLine()

            '空行で読込終了
            If strLine = String.Empty Then
                Exit While
            End If

            lngRecCountAll += 1L

            If p_strFormat = "FIXED" Then

                'レコードの識別子を取得
                strRec = strLine.Substring(intIdtPos - 1, intIdtLen)

                '最初のレコードがトレーラだった場合
                If strRec = strIDDT And strTargetFH = String.Empty Then
                End If

                'ブレイク
                If (strRec = strIDDH And strTargetFH = strIDDH) Then
                End If
            Else
                'レコードの識別子を取得
                strRec = strIDDM

            End If

            'レコード判断
            Select Case strRec
                Case strIdFH
                    ' When FH usage is not YES, file-header lines are skipped silently and are not
                    ' counted.
                    If String.Compare(strUsageFH, "YES", True) = 0 Then
                        'データ変換
                        If Not LPblnConvData(strLine, objConfFH, drFirst) Then
                            Return False
                        End If
                        lngRecCountFH += 1L
                    End If

                Case strIDDH
                    'データ変換
                    If Not LPblnConvData(strLine, objConfDH, drFirst) Then
                        Return False
                    End If
                    lngRecCountDH += 1L

                Case strIDHO
                    If String.Compare(strUsageHO, "YES", True) = 0 Then
                        'データ変換
                        If Not LPblnConvData(strLine, objConfHO, drFirst) Then
                            Return False
                        End If
                    End If

                Case strIDDM
                    'データ変換
                    If Not LPblnConvData(strLine, objConfDM, drFirst) Then
                        Return False
                    End If
                    'ワークDS構成
                    If String.Compare(strUsageMO, "NO", True) = 0 Then

                        '見出し部作成
                        If Not LPblnSetWork(drFirst, _
                                            ds.Tables(c_STRITTKSH), ds.Tables(c_STRITTKSM), _
                                            lngRecCountDH, lngRecCountFH) Then
                            Return False
                        End If
                    End If

                Case strIDMO
                    ' With MO in use, building waits for the MO line so that its fields are merged
                    ' into drFirst first.
                    If String.Compare(strUsageMO, "YES", True) = 0 Then
                        'データ変換
                        If Not LPblnConvData(strLine, objConfMO, drFirst) Then
                            Return False
                        End If

                        '' 全タイプ共通
                        '見出し部作成
                        If Not LPblnSetWork(drFirst, _
                                            ds.Tables(c_STRITTKSH), ds.Tables(c_STRITTKSM), _
                                            lngRecCountDH, lngRecCountFH) Then
                            Return False
                        End If

                    End If

                Case strIDDT
                    If String.Compare(strUsageDT, "YES", True) = 0 Then
                        'データ変換(整合チェック後すぐにデータごと出す場合はdrSecond使用。)
                        If Not LPblnConvData(strLine, objConfDT, drSecond) Then
                            Return False
                        End If

                        '' 全タイプ共通
                        If Not LPblnUpdWork(drSecond, _
                                            ds.Tables(c_STRITTKSH), ds.Tables(c_STRITTKSM), _
                                            lngRecCountDH, True) Then
                            Return False
                        End If

                    End If



                Case strIDFT
                    If String.Compare(strUsageFT, "YES", True) = 0 Then
                        'データ変換
                        If Not LPblnConvData(strLine, objConfFT, drThird) Then
                            Return False
                        End If

                        '' 全タイプ共通
                        '完了
                        If Not LPblnUpdWork(drThird, _
                                            ds.Tables(c_STRITTKSH), ds.Tables(c_STRITTKSM), _
                                            lngRecCountFH, False) Then
                            Return False
                        End If

                        '' 全タイプ共通
                        If String.Compare(strUsageFH, "NO", True) = 0 Then
                            lngRecCountFH += 1L
                        End If

                    End If

                ' Any other identifier aborts the whole conversion. The message reports the
                ' one-based line number and the identifier that was read.
                Case Else
                    strMsg = c_STRMSG5 & vbCrLf '不正なレコード識別区分が設定されています。
                    strMsg = strMsg & c_STRMSG6 & lngRecCountAll.ToString & vbCrLf
                    strMsg = strMsg & c_STRMSG7 & strRec
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMsg, c_STRClsITI013)
                    Return False

            End Select

            ' Keeps the previous record's identifier; it is only read by the FIXED-format checks
            ' at the top of the loop.
            strTargetFH = strRec

        End While

        Return True

    End Function


    ''' <summary>
    ''' Fixed-length lines go to ConvData and all other formats to ConvDataCSV. The converter's
    ''' result is passed back unchanged.
    ''' </summary>
    Private Function LPblnConvData(ByVal strRec As String, ByRef ITZ09H As ITZP.ClsITZ09H, _
                                   ByRef dr As DataRow) As Boolean

        Dim blnResult As Boolean = True

        If p_strFormat = "FIXED" Then
            blnResult = ITZ09H.ConvData(strRec, dr)
        Else
            blnResult = ITZ09H.ConvDataCSV(strRec, dr)
        End If

        Return blnResult

    End Function


    ''' <summary>
    ''' Copies trailer values into every matching ITTKSH row, then into every matching ITTKSM row.
    ''' blnD selects ADD_KBN matching for DT lines and UPD_KBN matching for FT lines.
    ''' </summary>
    Private Function LPblnUpdWork(ByRef drInput As DataRow, _
                                 ByRef dtKSH As DataTable, _
                                 ByRef dtKSM As DataTable, _
                                 ByVal lngCount As Long, _
                                 ByVal blnD As Boolean) As Boolean
        Dim drSaki As DataRow
        Dim stSel As String
        Dim drArr() As DataRow
        Dim intI As Integer
        Dim dc As DataColumn

        '対象データ指定
        If blnD Then
            stSel = "KSH_ADD_KBN = " & lngCount.ToString()
        Else
            stSel = "KSH_UPD_KBN = '" & lngCount.ToString() & "'"
        End If
        drArr = dtKSH.Select(stSel)

        'アップデート行編集
        If drArr.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG32, c_STRClsITI013)
            Return False
        End If

        For intI = 0 To drArr.GetUpperBound(0)

            drSaki = drArr(intI)

            For Each dc In dtKSH.Columns

                ' Only non-null input values are copied, so fields the trailer leaves empty keep
                ' the values already in the row. drInput must contain every column of the target
                ' table, or the indexer throws.
                If Not IsDBNull(drInput(dc.ColumnName)) Then
                    drSaki(dc.ColumnName) = drInput(dc.ColumnName)
                End If

            Next dc
        Next

        'アップデート行編集
        If blnD Then
            stSel = "KSM_ADD_KBN = '" & lngCount.ToString() & "'"
        Else
            stSel = "KSM_UPD_KBN = '" & lngCount.ToString() & "'"
        End If

        drArr = dtKSM.Select(stSel)

        ' If ITTKSM has no match, the ITTKSH rows were already changed above; those changes are
        ' not undone before returning False.
        If drArr.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG32, c_STRClsITI013)
            Return False
        End If

        Dim drSakiM As DataRow

        For intI = 0 To drArr.GetUpperBound(0)

            drSakiM = drArr(intI)

            For Each dc In dtKSM.Columns

                If Not IsDBNull(drInput(dc.ColumnName)) Then
                    drSakiM(dc.ColumnName) = drInput(dc.ColumnName)
                End If

            Next dc
        Next

        Return True

    End Function

End Class

''' <summary>
''' Reads a Shift_JIS text file of payment records and stores it in three database tables: one list
''' table and two detail tables. ImportData drives the run. LPblnGetConfigInfo first loads the file
''' layout and record definitions into the shared fields (aryCol, the identifier position and
''' length, and the objConf objects). LPblnConvert then turns each line into rows of the working
''' DataSet dsTemp, whose tables LPblnInitDS creates. LPblnCheck validates those rows against the
''' trading-partner master, and LPblnInsertDB writes them inside one transaction, which is committed
''' or rolled back as a whole. The configuration step must run before conversion, because the
''' conversion loop reads the identifiers and definition objects that it fills.
''' </summary>
Public Class ClsITOPKP013
    '   To access in the common field
    Public p_strFileID As String
    ''' <summary>
    ''' Compared only with "FIXED". When it equals that value, LPblnGetConfigInfo also requires a
    ''' nonzero record length for each used record, plus a nonzero base length and identifier
    ''' length.
    ''' </summary>
    Public p_strFormat As String
    ''' <summary>
    ''' Opened in ImportData with the Shift_JIS encoding. If the reader cannot be created, the
    ''' import stops with a message and a log entry.
    ''' </summary>
    Public p_strFilePath As String
    Public p_intCMHNO As Integer
    ''' <summary>
    ''' Set to True once conversion succeeds, then back to False when the list table ends up with no
    ''' rows. It lets the caller tell "nothing to import" apart from other outcomes after ImportData
    ''' returns False.
    ''' </summary>
    Public p_blnContainsData As Boolean

    '画面で使うより
    Public p_STRUpdateTime As String
    ''' <summary>
    ''' Working copy of the formatted update time. The two-argument constructor builds it and then
    ''' copies it into p_STRUpdateTime.
    ''' </summary>
    Public strTime As String

    ''' <summary>
    ''' Working DataSet for one import. LPblnInitDS adds the three table schemas and their OK clones
    ''' to it, LPblnConvert fills it, and LPblnCheck and LPblnInsertDB read it.
    ''' </summary>
    Public dsTemp As DataSet
    Public dtTemp As DataSet
    Public tempDR As DataRow

    '========================================================================================
    '==   CONSTANTS
    '========================================================================================
    '   引用終　0422
    '   MSG
    Private Const c_StrClsITOPKP013 As String = "ITOPKP013"
    Private Const c_StrFUNCCONF As String = "ITOPKP01"
    Private Const c_StrMSG As String = "ファイルが存在しません。ファイル名"             '   引用追加　0422
    Private Const c_StrMSG2 As String = "データの取込処理を中止しました。"             '   引用追加　0422
    Private Const c_StrMSG3 As String = "データの取り込みが完了しました。"             '   引用追加　0422
    Private Const c_StrMSG4 As String = "ファイル名 = "           '   引用追加　0422
    Private Const c_StrMSG5 As String = "不正なレコード識別区分が設定されています。"           '   引用追加　0422
    Private Const c_StrMSG6 As String = "レコード番号 = "           '   引用追加　0422
    Private Const c_StrMSG7 As String = "レコード識別 = "          '   引用追加　0422
    Private Const c_StrMSG8 As String = "取り込むデータはありません。"           '   引用追加　0422
    Private Const c_StrMSG9 As String = "データの整合性に矛盾がありました。"           '   引用追加　0422
    Private Const c_StrMSG10 As String = "プルーフリストを確認してください。"           '   引用追加　0422
    Private Const c_StrMSG11 As String = "伝票件数 = "           '   引用追加　0422
    Private Const c_StrMSG12 As String = "設定ファイル不備_ファイル読込失敗"           '   引用追加　0422
    Private Const c_StrMSG13 As String = "設定ファイル不備_登録情報なし"           '   引用追加　0422
    Private Const c_StrMSG14 As String = "設定ファイル不備_区分未設定"           '   引用追加　0422
    Private Const c_StrMSG15 As String = "設定ファイル不備_キー１未設定"           '   引用追加　0422
    Private Const c_StrMSG16 As String = "設定ファイル不備_キー２未設定"           '   引用追加　0422
    Private Const c_StrMSG17 As String = "設定ファイル不備_レコード使用有無未設定"           '   引用追加　0422
    Private Const c_StrMSG18 As String = "設定ファイル不備_レコード識別子未設定"           '   引用追加　0422
    Private Const c_StrMSG19 As String = "設定ファイル不備_レコード長未設定"           '   引用追加　0422
    Private Const c_StrMSG20 As String = "設定ファイル不備_基本レコード長未設定"           '   引用追加　0422
    Private Const c_StrMSG21 As String = "設定ファイル不備_識別子位置未設定"           '   引用追加　0422
    Private Const c_StrMSG22 As String = "設定ファイル不備_識別子項目長未設定"           '   引用追加　0422
    Private Const c_StrMSG23 As String = "設定ファイル不備_ファイル構成情報未登録"           '   引用追加　0422
    Private Const c_StrMSG25 As String = "ファイルヘッダ情報を構成できません"           '   引用追加　0422
    Private Const c_StrMSG26 As String = "伝票ヘッダ情報を構成できません"           '   引用追加　0422
    Private Const c_StrMSG27 As String = "伝票ヘッダオプション情報を構成できません"           '   引用追加　0422
    Private Const c_StrMSG28 As String = "伝票明細情報を構成できません"           '   引用追加　0422
    Private Const c_StrMSG29 As String = "伝票明細オプション情報を構成できません"           '   引用追加　0422
    Private Const c_StrMSG30 As String = "伝票トレーラ情報を構成できません"           '   引用追加　0422
    Private Const c_StrMSG31 As String = "ファイルトレーラ情報を構成できません"           '   引用追加　0422
    Private Const c_StrMSG32 As String = "トレーラーの取込で異常が発生しました"           '   引用追加　0422
    Private Const c_StrMSG33 As String = ""            '   引用追加　0422
    Private Const c_StrMSG34 As String = ""            '   引用追加　0422
    Private Const c_StrMSG35 As String = ""            '   引用追加　0422

    '   ファイルフォーマット定義
    Private Const c_StrTIYFMT As String = "TPAFMT"
    Private Const c_StrTIYRLFH As String = "TPARLFH"
    Private Const c_StrTIYRLDH As String = "TPARLDH"
    Private Const c_StrTIYRLHO As String = "TPARLHO"
    Private Const c_StrTIYRLDM As String = "TPARLDM"
    Private Const c_StrTIYRLMO As String = "TPARLMO"
    Private Const c_StrTIYRLDT As String = "TPARLDT"
    Private Const c_StrTIYRLFT As String = "TPARLFT"
    'Ａ台帳定数定義
    Public Const c_StrList As String = "TALDEBEX_PAYMENT_LIST"
    Public Const c_StrDetails1 As String = "TALDEBEX_PAYMENT_DETAILS1"
    Public Const c_StrDetails2 As String = "TALDEBEX_PAYMENT_DETAILS2"
    Public Const c_StrOKList As String = "OKLIST"
    Public Const c_StrOKDetails1 As String = "OKDETAILS1"
    Public Const c_StrOKDetails2 As String = "OKDETAILS2"

    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Only the two-argument constructor assigns this. ImportData needs it for the table schemas,
    ''' the transaction and every INSERT, so an instance built with New() cannot complete an import.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITOPKP098 As ClsITOPKP098

    ''' <summary>
    ''' File-level layout values taken from configuration rows whose KEY1 is "FILE". They are reset
    ''' to zero or empty at the start of each configuration load.
    ''' </summary>
    Private intBaseLen As Integer
    ''' <summary>
    ''' One-based column where the record identifier starts, used together with intIdtLen. For
    ''' example, position 1 and length 2 make LPblnConvert read Substring(0, 2) of each line.
    ''' </summary>
    Private intIdtPos As Integer
    Private intIdtLen As Integer
    Private strIdtLine As String
    ''' <summary>
    ''' Record definitions, one per record kind. They are created only for the TPAFMT file ID, and
    ''' each one turns a raw record string into DataRow values through ConvData.
    ''' </summary>
    Private objConfFH As ITZP.ClsITZ09H
    Private objConfDH As ITZP.ClsITZ09H
    Private objConfHO As ITZP.ClsITZ09H
    Private objConfDM As ITZP.ClsITZ09H
    Private objConfMO As ITZP.ClsITZ09H
    Private objConfDT As ITZP.ClsITZ09H
    Private objConfFT As ITZP.ClsITZ09H
    '   引用追加　0422     
    '----- カラム情報格納 Array -----
    Private aryCol As SortedList
    ''' <summary>
    ''' Result code from the last LPblnCheck failure: 100 for an unknown partner code (with the code
    ''' kept in errData), 101 for a list row without details1 rows, 102 to 104 for blank list
    ''' fields, and 106 or 107 for a blank slip number in details1 or details2.
    ''' </summary>
    Private errCode As Integer = 0
    Private errData As String
    ''' <summary>
    ''' Settings for one record kind, gathered from configuration rows that share the same KEY2.
    ''' KEY2 becomes strRecID, and the KEY3 values IDENT, USAGE, MULTIREC, MIXEDREC and RECLEN fill
    ''' the other fields.
    ''' </summary>
    Private Structure structRec
        Dim strRecID As String
        Dim strIdent As String
        Dim strUsage As String
        Dim strMultiRec As String
        Dim strMixedRec As String
        Dim intRecLen As Integer
    End Structure
    '========================================================================================
    '== 機能： データ移送クラス　インスタンス化時の実行処理
    '== 引数： なし
    '== 戻値： なし
    '========================================================================================
    Public Sub New()

        '   初期処理(2)
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ' ITO99Z stays Nothing on this path. See the field note: ImportData's database work
        ' depends on it.
        ITOPKP098 = New ClsITOPKP098

    End Sub

    '========================================================================================
    '== 機能： データ移送クラス　インスタンス化時の実行処理
    '== 引数： なし
    '== 戻値： なし
    '========================================================================================
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)

        '   初期処理
        ITZ99Z = paraITZ99Z
        ' Both shared helper objects come from the caller, so this instance uses the caller's
        ' connection and configuration state rather than fresh ones.
        ITO99Z = paraITO99Z
        ITOPKP098 = New ClsITOPKP098

        ' The current time is turned into a string here and parsed back with CDate below. The year
        ' format check therefore sees the year exactly as the current culture prints it.
        p_STRUpdateTime = System.DateTime.Now.ToString

        ' When "yyyy" formats to fewer than four characters, the yyyyMMdd text is passed to
        ' GetSeireki together with the first configuration table. The result, followed by "
        ' HH:mm:ss", is cut into parts with Mid. For example, "yyyyMMdd HH:mm:ss" becomes
        ' "yyyy/MM/dd HH:mm:ss", because Mid(…, 9, 11) takes the space and the time part.
        If Format(CDate(p_STRUpdateTime), "yyyy").Length < 4 Then
            strTime = ITZ99Z.p_ITZ09B.GetSeireki(Format(CDate(p_STRUpdateTime), "yyyyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            strTime = strTime & " " & Format(CDate(p_STRUpdateTime), "HH:mm:ss")
            strTime = Mid(strTime, 1, 4) & "/" & Mid(strTime, 5, 2) & "/" & Mid(strTime, 7, 2) & Mid(strTime, 9, 11)
        Else
            strTime = Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss")
        End If

        ' Whichever branch ran, the public value ends up in the form "yyyy/MM/dd HH:mm:ss".
        p_STRUpdateTime = strTime

    End Sub

    '========================================================================================
    '== 機能： DB保存処理（実行処理）
    '== 引数： なし
    '== 戻値： True   ：   Success    False  ：   Error
    '========================================================================================
    Public Function ImportData() As Boolean
        ' The order matters. Configuration must be loaded before the DataSet is initialised and
        ' the file converted, and each step that fails stops the import with False before any
        ' database write happens.
        Try
            '   引用終　0422
            '   引用追加　0422
            '   定義情報取得
            If LPblnGetConfigInfo() = False Then
                ' LPblnGetConfigInfo has already shown its own message, so nothing more is
                ' reported here.
                Return False
            End If
            '   DataSet初期化
            If LPblnInitDS(dsTemp) = False Then
                ' LPblnInitDS adds the three tables to dsTemp that later steps look up by name, so
                ' no step can continue without it.
                Return False
            End If

            '   ファイルの読み込み
            Dim streamReader As System.IO.StreamReader
            Try
                ' The encoding is fixed to Shift_JIS, which matters for fixed-position records.
                ' Substring offsets count decoded characters, not bytes.
                streamReader = New System.IO.StreamReader(p_strFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Catch ex As System.Exception
                '   ファイルが存在しません
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG & (p_strFilePath), c_StrClsITOPKP013)
                '   引用終　0422
                ITZ99Z.WriteLog(New String() {c_StrClsITOPKP013, "ImportData", ex.Message, _
                                                        c_StrMSG4 & p_strFilePath & "'"})
                Return (False)
            End Try

            '   読み込んだデータをワークに格納する
            Dim blnResult As Boolean
            ' The reader is closed right after conversion, whatever the result. LPblnConvert
            ' catches its own exceptions, so the Close call is always reached.
            blnResult = LPblnConvert(streamReader, dsTemp)
            streamReader.Close()
            If blnResult = False Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG2, "買掛データ受信")
                Return (False)
            End If
            ' Set before the row count check so that the empty-file branch can clear it again.
            p_blnContainsData = True

            '   ファイル連動テーブルへの取り込み
            '   取り込みデータのレコード数を調査
            If dsTemp.Tables(c_StrList).Rows.Count = 0 Then
                ' Only the list table is counted. A file with detail lines but no header line also
                ' counts as empty here.
                p_blnContainsData = False
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, c_StrMSG8, "買掛データ受信")
                Return (False)
            ElseIf LPblnCheck(dsTemp) = False Then
                '   整合性チェック
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG9 & vbCrLf & c_StrMSG2, "買掛データ受信")
                Return (False)
            Else
                '   トランザクション処理開始
                ITO99Z.p_ITZ09D.BeginTrans()
                ' Every row of all three tables is inserted inside one transaction. The first
                ' failing statement makes LPblnInsertDB return False, and the rollback then
                ' discards the rows already written in this run.
                If LPblnInsertDB(dsTemp) = True Then
                    '   コミット処理
                    ITO99Z.p_ITZ09D.CommitTrans()
                Else
                    '   ロールバック処理
                    ITO99Z.p_ITZ09D.RollbackTrans()
                    '   ロールバック成功
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG2, "買掛データ受信")
                    Return (False)
                End If
            End If
            '   引用追加　0422
            Dim strShow As String = c_StrMSG3 & vbCrLf
            ' The count shown to the user is the number of details1 rows plus details2 rows. For
            ' example, 5 rows expanded from detail lines and 2 from option lines show as 7. List
            ' rows are not counted.
            strShow = strShow & c_StrMSG11 & CStr(dsTemp.Tables(c_StrDetails1).Rows.Count + dsTemp.Tables(c_StrDetails2).Rows.Count)
            '   取込完了
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, strShow, "買掛データ受信")
            '   引用終　0422
            Return (True)
        Catch ex As System.Exception
            ' After the message box the function ends without a Return, so VB returns the default
            ' value False.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "買掛データ格納メイン処理")
        End Try

    End Function

    '   引用追加　0422
    '========================================================================================
    '== 機能： ファイル読み込み及びワークへの取り込み処理
    '== 引数： ByRef rd As System.IO.StreamReader ：ファイル読込オブジェクト
    '==       ByRef ds As DataSet             ：データセット
    '== 戻値： True   ：   Success    False  ：   Error
    '========================================================================================
    Private Function LPblnConvert(ByRef rd As System.IO.StreamReader, _
                                  ByRef ds As DataSet) _
                                  As Boolean

        ' ファイルから読み込んだ1行分を格納する変数
        Dim strFileRec As String
        ' 伝票行数
        Dim llngCntLine As Long
        '   キー
        Dim strWorkKey As String

        ' strNew is the index shared by a header row and the detail rows that follow it. strOld
        ' holds the index in force after the previous line and is used to spot an index that
        ' repeats within the same millisecond.
        Dim strOld As String
        Dim strNew As String


        Try

            '-- Record Identing --
            '   単票ヘッダレコード
            Dim strFH As String
            '   単票ヘッダーオプションレコード
            Dim strDH As String
            Dim strHO As String
            '   単票明細レコード
            Dim strDM As String
            '   単票明細オプションレコード
            Dim strMO As String
            '   単票トレーラーレコード
            Dim strDT As String
            '   ファイルトレーラーレコード
            Dim strFT As String
            '   編集後の明細レコード
            Dim strDMRec As String
            '   編集後の明細オプションレコード
            Dim strMORec As String

            Dim dsr As DataRow
            Dim dsr1 As DataRow
            Dim dsr2 As DataRow

            ' The identifiers come from the aryCol entries filled by LPblnGetConfigInfo. Each one
            ' is compared with the key cut from every line.
            strFH = CType(aryCol("FH"), structRec).strIdent
            strDH = CType(aryCol("DH"), structRec).strIdent
            strHO = CType(aryCol("HO"), structRec).strIdent
            strDM = CType(aryCol("DM"), structRec).strIdent
            strMO = CType(aryCol("MO"), structRec).strIdent
            strDT = CType(aryCol("DT"), structRec).strIdent
            strFT = CType(aryCol("FT"), structRec).strIdent

            'Ｕレコードの Usage Check
            Dim strUsageFH As String = CType(aryCol("FH"), structRec).strUsage.Trim
            Dim strUsageDH As String = CType(aryCol("DH"), structRec).strUsage.Trim
            Dim strUsageHO As String = CType(aryCol("HO"), structRec).strUsage.Trim
            Dim strUsageDM As String = CType(aryCol("DM"), structRec).strUsage.Trim
            Dim strUsageMO As String = CType(aryCol("MO"), structRec).strUsage.Trim
            Dim strUsageDT As String = CType(aryCol("DT"), structRec).strUsage.Trim
            Dim strUsageFT As String = CType(aryCol("FT"), structRec).strUsage.Trim

            ' One spare row per table is created up front. The SetWork helpers add that row and
            ' replace it with a new one through ByRef, so the same variable keeps pointing at an
            ' unattached row.
            dsr = ds.Tables(c_StrList).NewRow
            dsr1 = ds.Tables(c_StrDetails1).NewRow
            dsr2 = ds.Tables(c_StrDetails2).NewRow

            ' The time is taken once, so every row of a run carries the same receive date. It is
            ' passed into String parameters and converted to text there.
            Dim dteNow As DateTime = Now

            ' Reading stops at end of stream or at the first empty line. Any lines after a blank
            ' line are never read.
            While rd.Peek > -1
                '   １レコード分読込み
                strFileRec = rd.ReadLine()

                '   まだレコード有る?
                If strFileRec = String.Empty Then
                    Exit While
                End If

                '   カウントアップ
                llngCntLine = llngCntLine + 1
                ' intIdtPos is one-based, hence the -1. A line shorter than intIdtPos - 1 +
                ' intIdtLen makes Substring throw, and the Catch below turns that into False.
                strWorkKey = strFileRec.Substring(intIdtPos - 1, intIdtLen)

                Select Case strWorkKey

                    ' Lines with the FH, HO, DT or FT identifier are accepted but produce no rows.
                    ' A line whose key matches no identifier is skipped in the same way, without a
                    ' message.
                    Case strFH
                    Case strDH
                        ' The index is a 15-digit time stamp (yyMMddHHmmssfff). If it equals the
                        ' previous line's index, one millisecond is added and the thread sleeps 10
                        ' ms, so that the next header is unlikely to reuse the same value.
                        strNew = Format(Now, "yyMMddHHmmssfff")
                        If strNew = strOld Then
                            strNew = Format(Now.AddMilliseconds(1), "yyMMddHHmmssfff")
                            System.Threading.Thread.Sleep(10)
                        End If
                        If LPblnConvData(strFileRec, objConfDH, dsr) = False Then
                            Return False
                        End If
                        ' The list row receives the current index. Detail rows converted later
                        ' reuse the same strNew, which is how LPblnCheck matches them to this
                        ' header.
                        If LPblnSetWork(dsr, ds.Tables(c_StrList), dteNow, strNew, strDH) = False Then
                            Return False
                        End If

                    Case strHO
                    Case strDM
                        '1.DM
                        For k As Integer = 0 To 6
                            If k = 0 Then
                                strDMRec = strDM & strFileRec.Substring(1, 39)
                            Else
                                ' A block whose first 12 characters are all "0" is treated as
                                ' empty and produces no row. The k = 0 part is never skipped.
                                If strFileRec.Substring(40 + 35 * (k - 1), 12) = "000000000000" Then
                                    Continue For
                                End If
                                strDMRec = strDM & strFileRec.Substring(1, 4) & strFileRec.Substring(40 + 35 * (k - 1), 35)
                            End If
                            ' A failure in converting or storing any block ends the whole
                            ' conversion with False. Rows already added to the tables stay in
                            ' dsTemp.
                            If LPblnConvData(strDMRec, objConfDM, dsr1) = False Then
                                Return False
                            End If
                            If LPblnSetWorkD1(dsr1, ds.Tables(c_StrDetails1), dteNow, strNew, strDM) = False Then
                                Return False
                            End If
                            strDMRec = String.Empty
                        Next

                    Case strMO
                        'MO
                        For k As Integer = 0 To 3
                            If k = 0 Then
                                strMORec = strMO & strFileRec.Substring(1, 66)
                            Else
                                If strFileRec.Substring(67 + 62 * (k - 1), 12) = "000000000000" Then
                                    Continue For
                                End If
                                strMORec = strMO & strFileRec.Substring(1, 4) & strFileRec.Substring(67 + 62 * (k - 1), 62)
                            End If
                            If LPblnConvData(strMORec, objConfMO, dsr2) = False Then
                                Return False
                            End If
                            If LPblnSetWorkD2(dsr2, ds.Tables(c_StrDetails2), dteNow, strNew, strMO) = False Then
                                Return False
                            End If
                            strMORec = String.Empty
                        Next

                    Case strDT
                    Case strFT
                End Select
                ' Runs after every line, including ignored ones. The repeat check for the index
                ' therefore compares against the value in force after the previous line.
                strOld = strNew
            End While
            Return True

        Catch ex As System.Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "買掛データ格納コンバート処理")
            Return False
        End Try

    End Function

    '   引用追加　0422
    '========================================================================================
    '== 機能： コンバート処理（レコード）
    '== 引数： ByVal strRec As String                ：調査・変換するレコード
    '==       ByRef ITZ09H As ITZP.ClsITZ09H          ：定義クラス
    '==       ByRef dr As DataRow                     ：変換したデータを格納する行オブジェクト
    '== 戻値： True   ：   Success    False  ：   Error
    '========================================================================================
    Private Function LPblnConvData(ByVal strRec As String, _
                                   ByRef ITZ09H As ITZP.ClsITZ09H, _
                                   ByRef dr As DataRow) As Boolean
        ' The result and the values written into dr come entirely from the definition object's
        ' ConvData. This wrapper adds no checks of its own.
        Return ITZ09H.ConvData(strRec, dr)
    End Function

    '   引用追加　0422
    '========================================================================================
    '== 機能： ワーク行格納処理
    '== 引数： ByRef drInput As DataRow     ： 取込データオブジェクト
    '==                                         及び ret値格納オブジェクト
    '==       ByRef dtDetails1 As DataTable ： 格納先テーブル
    '== 戻値： True   ：   Success    False  ：   Error
    '========================================================================================
    Private Function LPblnSetWorkD1(ByRef drInput As DataRow, _
                               ByRef dtDetails1 As DataTable, _
                                ByVal recDate As String, _
                                 ByVal index As String, _
                                ByVal strDMID As String) As Boolean

        Try
            ' Stamps the receive time, the header index and the record identifier onto the
            ' converted row, then adds it to the details1 table.
            drInput("TWD1_RECV_DATE") = recDate
            drInput("TWD1_INDEX") = index
            drInput("TWD1_RCD_KBN") = strDMID

            dtDetails1.Rows.Add(drInput)

            ' A DataRow can belong to only one table once added, so a new row replaces the
            ' caller's reference for the next record.
            drInput = dtDetails1.NewRow
            Return (True)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "ヘッダワークテーブル格納失敗")
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Same steps as LPblnSetWorkD1, for the details2 table and its TWD2 columns.
    ''' </summary>
    Private Function LPblnSetWorkD2(ByRef drInput As DataRow, _
                               ByRef dtDetails2 As DataTable, _
                                ByVal recDate As String, _
                                 ByVal index As String, _
                                ByVal strMOID As String) As Boolean

        Try
            drInput("TWD2_RECV_DATE") = recDate
            drInput("TWD2_INDEX") = index
            drInput("TWD2_RCD_KBN") = strMOID

            dtDetails2.Rows.Add(drInput)

            drInput = dtDetails2.NewRow
            Return (True)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "ヘッダワークテーブル格納失敗")
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Same steps as LPblnSetWorkD1, for the list table. A list row's TWL_INDEX is the value that
    ''' its details1 and details2 rows also carry.
    ''' </summary>
    Private Function LPblnSetWork(ByRef drInput As DataRow, _
                               ByRef dtList As DataTable, _
                                ByVal recDate As String, _
                                 ByVal index As String, _
                                ByVal strDHID As String) As Boolean

        Try
            drInput("TWL_RECV_DATE") = recDate
            drInput("TWL_INDEX") = index
            drInput("TWL_RCD_KBN") = strDHID

            dtList.Rows.Add(drInput)

            drInput = dtList.NewRow
            Return (True)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "ヘッダワークテーブル格納失敗")
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Inserts all list rows, then all details1 rows, then all details2 rows, one statement per
    ''' row, through ITO99Z's database object. It returns False at the first failed Execute and does
    ''' not continue with later rows.
    ''' </summary>
    Private Function LPblnInsertDB(ByRef ds As DataSet) As Boolean

        Dim strSQL As String
        Dim drS() As DataRow

        '   日付・印字日時特定
        '   社コード・店コードはテーブル更新時にセット
        '   引用終　0422


        drS = ds.Tables(c_StrList).Select("")
        ' Select("") returns every row of the table. An empty table gives an array with an upper
        ' bound of -1, so the loop body does not run.
        For j As Integer = 0 To drS.GetUpperBound(0)

            strSQL = insertDr(drS(j))

            If ITO99Z.p_ITZ09D.Execute(strSQL) = False Then
                Return (False)
            End If

        Next

        strSQL = String.Empty

        drS = ds.Tables(c_StrDetails1).Select("")
        For j As Integer = 0 To drS.GetUpperBound(0)

            strSQL = insertDrm1(drS(j))

            If ITO99Z.p_ITZ09D.Execute(strSQL) = False Then
                Return (False)
            End If

        Next

        strSQL = String.Empty

        drS = ds.Tables(c_StrDetails2).Select("")
        For j As Integer = 0 To drS.GetUpperBound(0)

            strSQL = insertDrm2(drS(j))

            If ITO99Z.p_ITZ09D.Execute(strSQL) = False Then
                Return (False)
            End If

        Next

        strSQL = String.Empty

        Return (True)

    End Function

    ''' <summary>
    ''' Builds a literal INSERT for one list row. The column list and the VALUES list must stay in
    ''' the same order and have the same count whenever a column is added or removed.
    ''' </summary>
    Private Function insertDr(ByRef drUpdated As DataRow) As String
        Dim strSQL As String
        Dim strCrlf As String = vbCrLf

        strSQL = "INSERT INTO TALDEBEX_PAYMENT_LIST (" & strCrlf & _
                 "TWL_INDEX, " & strCrlf & _
                 "TWL_RCD_KBN, " & strCrlf & _
                 "TWL_DATA_KBN, " & strCrlf & _
                 "TWL_HOUJIN_KBN, " & strCrlf & _
                 "TWL_TRI_CD, " & strCrlf & _
                 "TWL_REC_AREA_CD, " & strCrlf & _
                 "TWL_YOBI_TXT, " & strCrlf & _
                 "TWL_PAY_BEGI_DATE, " & strCrlf & _
                 "TWL_PAY_END_DATE, " & strCrlf & _
                 "TWL_PRE_PAY_ZAN_MK, " & strCrlf & _
                 "TWL_PRE_PAY_ZAN, " & strCrlf & _
                 "TWL_PRE_PAY_AMT_MK, " & strCrlf & _
                 "TWL_PRE_PAY_AMT, " & strCrlf & _
                 "TWL_CUR_SIIRE_AMT_MK, " & strCrlf & _
                 "TWL_CUR_SIIRE_AMT, " & strCrlf & _
                 "TWL_CUR_PAY_ZAN_MK, " & strCrlf & _
                 "TWL_CUR_PAY_ZAN, " & strCrlf & _
                 "TWL_NEX_OVER_AMT_MK, " & strCrlf & _
                 "TWL_NEX_OVER_AMT, " & strCrlf & _
                 "TWL_CUR_PAY_YOTEI_AMT_MK, " & strCrlf & _
                 "TWL_CUR_PAY_YOTEI_AMT, " & strCrlf & _
                 "TWL_STOP_AMT_MK, " & strCrlf & _
                 "TWL_STOP_AMT, " & strCrlf & _
                 "TWL_CUR_PAY_FIX_AMT_MK, " & strCrlf & _
                 "TWL_CUR_PAY_FIX_AMT, " & strCrlf & _
                 "TWL_TMP_PAY_TAX_MK, " & strCrlf & _
                 "TWL_TMP_PAY_TAX, " & strCrlf & _
                 "TWL_PAY_SUM_MK, " & strCrlf & _
                 "TWL_PAY_SUM, " & strCrlf & _
                 "TWL_EXTRA_SOUSAI_AMT_MK, " & strCrlf & _
                 "TWL_EXTRA_SOUSAI_AMT, " & strCrlf & _
                 "TWL_CENTER_USEAGE_MK, " & strCrlf & _
                 "TWL_CENTER_USEAGE, " & strCrlf & _
                 "TWL_TA_AMT_MK, " & strCrlf & _
                 "TWL_TA_AMT, " & strCrlf & _
                 "TWL_TAG_AMT_MK, " & strCrlf & _
                 "TWL_TAG_AMT, " & strCrlf & _
                 "TWL_MAIL_AMT_MK, " & strCrlf & _
                 "TWL_MAIL_AMT, " & strCrlf & _
                 "TWL_TMP_REC_TAX_MK, " & strCrlf & _
                 "TWL_TMP_REC_TAX, " & strCrlf & _
                 "TWL_NITTSU_ADV_MK, " & strCrlf & _
                 "TWL_NITTSU_ADV, " & strCrlf & _
                 "TWL_TRANSFER_FEE_MK, " & strCrlf & _
                 "TWL_TRANSFER_FEE, " & strCrlf & _
                 "TWL_SOUSAI_SUM_MK, " & strCrlf & _
                 "TWL_SOUSAI_SUM, " & strCrlf & _
                 "TWL_TRANSFER_AMT_MK, " & strCrlf & _
                 "TWL_TRANSFER_AMT, " & strCrlf & _
                 "TWL_EXTRA_TEXT1, " & strCrlf & _
                 "TWL_EXTRA_TEXT2, " & strCrlf & _
                 "TWL_EXTRA_TEXT3, " & strCrlf & _
                 "TWL_EXTRA_TEXT4, " & strCrlf & _
                 "TWL_EXTRA_TEXT5, " & strCrlf & _
                 "TWL_EXTRA_NUM1, " & strCrlf & _
                 "TWL_EXTRA_NUM2, " & strCrlf & _
                 "TWL_EXTRA_NUM3, " & strCrlf & _
                 "TWL_EXTRA_NUM4, " & strCrlf & _
                 "TWL_EXTRA_NUM5, " & strCrlf & _
                 "TWL_EXTRA_DATE1, " & strCrlf & _
                 "TWL_EXTRA_DATE2, " & strCrlf & _
                 "TWL_RECV_DATE " & strCrlf & _
                 ") VALUES (" & strCrlf
        ' Every value is passed with blnString = True, so numbers and dates also go into the SQL
        ' as quoted text, and DBNull becomes NULL.
        strSQL = strSQL & " " & LPstrEditSQL(drUpdated("TWL_INDEX"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_RCD_KBN"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_DATA_KBN"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_HOUJIN_KBN"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TRI_CD"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_REC_AREA_CD"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_YOBI_TXT"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_PAY_BEGI_DATE"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_PAY_END_DATE"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_PRE_PAY_ZAN_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_PRE_PAY_ZAN"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_PRE_PAY_AMT_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_PRE_PAY_AMT"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_CUR_SIIRE_AMT_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_CUR_SIIRE_AMT"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_CUR_PAY_ZAN_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_CUR_PAY_ZAN"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_NEX_OVER_AMT_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_NEX_OVER_AMT"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_CUR_PAY_YOTEI_AMT_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_CUR_PAY_YOTEI_AMT"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_STOP_AMT_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_STOP_AMT"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_CUR_PAY_FIX_AMT_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_CUR_PAY_FIX_AMT"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TMP_PAY_TAX_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TMP_PAY_TAX"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_PAY_SUM_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_PAY_SUM"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_SOUSAI_AMT_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_SOUSAI_AMT"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_CENTER_USEAGE_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_CENTER_USEAGE"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TA_AMT_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TA_AMT"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TAG_AMT_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TAG_AMT"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_MAIL_AMT_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_MAIL_AMT"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TMP_REC_TAX_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TMP_REC_TAX"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_NITTSU_ADV_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_NITTSU_ADV"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TRANSFER_FEE_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TRANSFER_FEE"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_SOUSAI_SUM_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_SOUSAI_SUM"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TRANSFER_AMT_MK"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_TRANSFER_AMT"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_TEXT1"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_TEXT2"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_TEXT3"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_TEXT4"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_TEXT5"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_NUM1"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_NUM2"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_NUM3"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_NUM4"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_NUM5"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_DATE1"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_EXTRA_DATE2"), True) & strCrlf & _
                 ", " & LPstrEditSQL(drUpdated("TWL_RECV_DATE"), True) & strCrlf & _
                 ") "

        Return (strSQL)

    End Function

    ''' <summary>
    ''' INSERT for one details1 row, built like insertDr. The column and value lists must stay
    ''' aligned.
    ''' </summary>
    Private Function insertDrm1(ByRef drUpdated As DataRow) As String
        Dim strSQL As String
        Dim strCrlf As String = vbCrLf

        strSQL = "INSERT INTO TALDEBEX_PAYMENT_DETAILS1 (" & strCrlf & _
                 "TWD1_INDEX, " & strCrlf & _
                 "TWD1_RCD_KBN, " & strCrlf & _
                 "TWD1_DATA_KBN, " & strCrlf & _
                 "TWD1_REC_AREA_CD, " & strCrlf & _
                 "TWD1_TENPO_CD, " & strCrlf & _
                 "TWD1_BUMON_CD, " & strCrlf & _
                 "TWD1_DEN_NO, " & strCrlf & _
                 "TWD1_DEN_DATE, " & strCrlf & _
                 "TWD1_DELI_DATE, " & strCrlf & _
                 "TWD1_SIIRE_AMT_MK, " & strCrlf & _
                 "TWD1_SIIRE_AMT, " & strCrlf & _
                 "TWD1_EXTRA_TEXT1, " & strCrlf & _
                 "TWD1_EXTRA_TEXT2, " & strCrlf & _
                 "TWD1_EXTRA_TEXT3, " & strCrlf & _
                 "TWD1_EXTRA_TEXT4, " & strCrlf & _
                 "TWD1_EXTRA_TEXT5, " & strCrlf & _
                 "TWD1_EXTRA_NUM1, " & strCrlf & _
                 "TWD1_EXTRA_NUM2, " & strCrlf & _
                 "TWD1_EXTRA_NUM3, " & strCrlf & _
                 "TWD1_EXTRA_NUM4, " & strCrlf & _
                 "TWD1_EXTRA_NUM5, " & strCrlf & _
                 "TWD1_EXTRA_DATE1, " & strCrlf & _
                 "TWD1_EXTRA_DATE2, " & strCrlf & _
                 "TWD1_RECV_DATE " & strCrlf & _
             ") VALUES (" & strCrlf

        strSQL = strSQL & " " & LPstrEditSQL(drUpdated("TWD1_INDEX"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_RCD_KBN"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_DATA_KBN"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_REC_AREA_CD"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_TENPO_CD"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_BUMON_CD"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_DEN_NO"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_DEN_DATE"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_DELI_DATE"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_SIIRE_AMT_MK"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_SIIRE_AMT"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_EXTRA_TEXT1"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_EXTRA_TEXT2"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_EXTRA_TEXT3"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_EXTRA_TEXT4"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_EXTRA_TEXT5"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_EXTRA_NUM1"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_EXTRA_NUM2"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_EXTRA_NUM3"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_EXTRA_NUM4"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_EXTRA_NUM5"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_EXTRA_DATE1"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_EXTRA_DATE2"), True) & strCrlf & _
                            ", " & LPstrEditSQL(drUpdated("TWD1_RECV_DATE"), True) & strCrlf & _
                        ") "

        Return (strSQL)

    End Function

    ''' <summary>
    ''' INSERT for one details2 row, with nine REAL_DELI_QUANT columns. Built the same way, with
    ''' aligned column and value lists.
    ''' </summary>
    Private Function insertDrm2(ByRef drUpdated As DataRow) As String
        Dim strSQL As String
        Dim strCrlf As String = vbCrLf

        strSQL = "INSERT INTO TALDEBEX_PAYMENT_DETAILS2 (" & strCrlf & _
                 "TWD2_INDEX, " & strCrlf & _
                 "TWD2_RCD_KBN, " & strCrlf & _
                 "TWD2_DATA_KBN, " & strCrlf & _
                 "TWD2_REC_AREA_CD, " & strCrlf & _
                 "TWD2_TENPO_CD, " & strCrlf & _
                 "TWD2_BUMON_CD, " & strCrlf & _
                 "TWD2_DEN_NO, " & strCrlf & _
                 "TWD2_DEN_DATE, " & strCrlf & _
                 "TWD2_DELI_DATE, " & strCrlf & _
                 "TWD2_SIIRE_AMT_MK, " & strCrlf & _
                 "TWD2_SIIRE_AMT, " & strCrlf & _
                 "TWD2_REAL_DELI_QUANT1, " & strCrlf & _
                 "TWD2_REAL_DELI_QUANT2, " & strCrlf & _
                 "TWD2_REAL_DELI_QUANT3, " & strCrlf & _
                 "TWD2_REAL_DELI_QUANT4, " & strCrlf & _
                 "TWD2_REAL_DELI_QUANT5, " & strCrlf & _
                 "TWD2_REAL_DELI_QUANT6, " & strCrlf & _
                 "TWD2_REAL_DELI_QUANT7, " & strCrlf & _
                 "TWD2_REAL_DELI_QUANT8, " & strCrlf & _
                 "TWD2_REAL_DELI_QUANT9, " & strCrlf & _
                 "TWD2_EXTRA_TEXT1, " & strCrlf & _
                 "TWD2_EXTRA_TEXT2, " & strCrlf & _
                 "TWD2_EXTRA_TEXT3, " & strCrlf & _
                 "TWD2_EXTRA_TEXT4, " & strCrlf & _
                 "TWD2_EXTRA_TEXT5, " & strCrlf & _
                 "TWD2_EXTRA_NUM1, " & strCrlf & _
                 "TWD2_EXTRA_NUM2, " & strCrlf & _
                 "TWD2_EXTRA_NUM3, " & strCrlf & _
                 "TWD2_EXTRA_NUM4, " & strCrlf & _
                 "TWD2_EXTRA_NUM5, " & strCrlf & _
                 "TWD2_EXTRA_DATE1, " & strCrlf & _
                 "TWD2_EXTRA_DATE2, " & strCrlf & _
                 "TWD2_RECV_DATE " & strCrlf & _
             ") VALUES (" & strCrlf

        strSQL = strSQL & " " & LPstrEditSQL(drUpdated("TWD2_INDEX"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_RCD_KBN"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_DATA_KBN"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_REC_AREA_CD"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_TENPO_CD"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_BUMON_CD"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_DEN_NO"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_DEN_DATE"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_DELI_DATE"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_SIIRE_AMT_MK"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_SIIRE_AMT"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_REAL_DELI_QUANT1"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_REAL_DELI_QUANT2"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_REAL_DELI_QUANT3"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_REAL_DELI_QUANT4"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_REAL_DELI_QUANT5"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_REAL_DELI_QUANT6"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_REAL_DELI_QUANT7"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_REAL_DELI_QUANT8"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_REAL_DELI_QUANT9"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_EXTRA_TEXT1"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_EXTRA_TEXT2"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_EXTRA_TEXT3"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_EXTRA_TEXT4"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_EXTRA_TEXT5"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_EXTRA_NUM1"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_EXTRA_NUM2"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_EXTRA_NUM3"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_EXTRA_NUM4"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_EXTRA_NUM5"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_EXTRA_DATE1"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_EXTRA_DATE2"), True) & strCrlf & _
                             ", " & LPstrEditSQL(drUpdated("TWD2_RECV_DATE"), True) & strCrlf & _
                        ") "

        Return (strSQL)

    End Function

    '   引用時　大部変更の上、使用してください。
    '========================================================================================
    '== 機能： SQL分構築処理
    '== 引数： ByRef objCol As Object        ：調査するオブジェクト
    '==       ByVal blnString As Boolean     ：置き換えたい値がString型ならTrue
    '== 戻値： SQL文字列
    '========================================================================================
    Private Function LPstrEditSQL(ByRef objCol As Object, _
                                  ByVal blnString As Boolean, _
                                  Optional ByVal blnReplace As Boolean = False, _
                                  Optional ByVal txtDefault As String = "") As String
        ' DBNull becomes NULL unless blnReplace is True. In that case a string default is quoted,
        ' while a numeric default is returned as is, with an empty default becoming "0".
        If IsDBNull(objCol) = True Then
            If blnReplace = True Then
                If blnString = True Then
                    Return ("'" & txtDefault & "'")
                Else
                    If txtDefault = String.Empty Then
                        Return "0"
                    Else
                        Return txtDefault
                    End If
                End If
            Else
                Return ("NULL")
            End If
        Else
            Dim strWork As Object
            strWork = CStr(objCol)
            If blnString = True Then
                ' Doubling single quotes keeps the value inside its SQL literal. For example,
                ' O'Neil becomes 'O''Neil'.
                strWork = Replace(CStr(strWork), "'", "''")
                Return ("'" & strWork & "'")
            Else
                Return (CStr(strWork))
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns a "column = value" fragment for an UPDATE, starting with a line break and, by
    ''' default, a comma. It returns an empty string for DBNull, for a blank string, and for a
    ''' numeric value that Val reads as 0. It sets blnUpdated to True only when it returns a
    ''' fragment.
    ''' </summary>
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
                                     ByVal strColName As String, _
                                     ByVal strColName2 As String, _
                                     ByRef dr As DataRow, _
                                     ByVal blnString As Boolean, _
                                     Optional ByVal blnComma As Boolean = True) As String

        If IsDBNull(dr(strColName)) = True Then
            Return (String.Empty)
        Else
            If blnString = True Then
                If Trim(CStr(dr(strColName))) = String.Empty Then
                    Return (String.Empty)
                End If
            Else
                ' Val reads leading digits. For example, "0.00" and "abc" both give 0, so such
                ' columns yield no fragment.
                If Val(dr(strColName)) = 0 Then
                    Return (String.Empty)
                End If
            End If

            Dim strSQL As String

            strSQL = vbCrLf
            If blnComma = True Then
                strSQL = strSQL & ","
            End If
            strSQL = strSQL & strColName2 & " = "
            strSQL = strSQL & LPstrEditSQL(dr(strColName), blnString)

            blnUpdated = True

            Return (strSQL)
        End If

    End Function

    ''' <summary>
    ''' Checks the converted rows header by header and stops at the first rule that fails, leaving
    ''' errCode (and errData for an unknown partner) set. It returns True only when every list row
    ''' passes.
    ''' </summary>
    Private Function LPblnCheck(ByRef ds As DataSet) As Boolean
        Dim strSQL As String

        Dim iCnt As Integer
        Dim dsr As DataRow
        Dim drs1() As DataRow
        Dim drs2() As DataRow

        ' Loads the partner codes of the current chain code that are not deleted. The chain code
        ' is placed inside a quoted literal with its single quotes doubled.
        strSQL = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM " & vbCrLf
        strSQL = strSQL & " FROM  ITMTRI " & vbCrLf
        strSQL = strSQL & " WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND   TRI_DEL_F = 0 " & vbCrLf

        ' Slot 0 is a placeholder. The codes from the reader go into slots 1 and up, and the match
        ' loop below starts at 1.
        Dim strTriToriCD(0) As Object
        strTriToriCD(0) = New Object
        With ITZ99Z.p_ITZ09D

            If .OpenReader(.p_oleRdr, strSQL) = True Then
                While .p_oleRdr.Read = True
                    iCnt = iCnt + 1
                    ReDim Preserve strTriToriCD(iCnt)
                    strTriToriCD(iCnt) = New Object
                    strTriToriCD(iCnt) = .GetString(.p_oleRdr, 0)
                End While
            End If
            .p_oleRdr.Close()
        End With

        ' Detail rows are matched to a header by the index that LPblnConvert gave them. The arrays
        ' are sorted by the management-code column only to fix their order.
        For Each dsr In ds.Tables(c_StrList).Rows
            strSQL = "TWD1_INDEX = '" & dsr("TWL_INDEX") & "'"
            drs1 = ds.Tables(c_StrDetails1).Select(strSQL, "TWD1_KANRI_CD")

            strSQL = String.Empty
            strSQL = "TWD2_INDEX = '" & dsr("TWL_INDEX") & "'"
            drs2 = ds.Tables(c_StrDetails2).Select(strSQL, "TWD2_KANRI_CD")

            strSQL = String.Empty
            ' Appending String.Empty turns DBNull into "", so a null or blank partner code skips
            ' the master lookup. A non-blank code must equal one of the loaded codes.
            If Trim(dsr("TWL_TRI_CD") & String.Empty) <> String.Empty Then
                errCode = 100
                For iCnt = 1 To UBound(strTriToriCD)
                    If dsr("TWL_TRI_CD") = strTriToriCD(iCnt) Then
                        errCode = 0
                        Exit For
                    End If
                Next
                If errCode = 100 Then
                    errData = dsr("TWL_TRI_CD")
                    Return (False)
                End If
            End If

            ' Every header needs at least one details1 row. Having no details2 rows is allowed.
            If drs1.GetLength(0) = 0 Then
                errCode = 101
                Return False

            End If
            ' The same "& String.Empty" and Trim test makes null and all-blank values fail these
            ' three required-field checks alike.
            If Trim(dsr("TWL_HOUJIN_KBN") & String.Empty) = String.Empty Then
                errCode = 102
                Return (False)
            End If
            If Trim(dsr("TWL_PAY_BEGI_DATE") & String.Empty) = String.Empty Then
                errCode = 103
                Return (False)
            End If
            If Trim(dsr("TWL_PAY_END_DATE") & String.Empty) = String.Empty Then
                errCode = 104
                Return (False)
            End If
            ' Each details1 and details2 row belonging to the header must have a slip number. The
            ' first blank one ends the check.
            For iCnt = 0 To drs1.GetUpperBound(0)
                If Trim(drs1(iCnt)("TWD1_DEN_NO") & String.Empty) = String.Empty Then
                    errCode = 106
                    Return (False)
                End If
            Next

            For iCnt = 0 To drs2.GetUpperBound(0)
                If Trim(drs2(iCnt)("TWD2_DEN_NO") & String.Empty) = String.Empty Then
                    errCode = 107
                    Return (False)
                End If
            Next
        Next

        Return (True)
    End Function

    ''' <summary>
    ''' Gets the schemas of the three target tables into ds by name, then adds empty copies of each
    ''' one, named OKLIST, OKDETAILS1 and OKDETAILS2. The OK tables share the column layout but hold
    ''' no rows. The function returns True without any check of its own.
    ''' </summary>
    Private Function LPblnInitDS(ByRef ds As DataSet) As Boolean

        Dim dt As DataTable
        ITO99Z.p_ITZ09D.GetMDBTableDataSet(c_StrList, ds)
        ITO99Z.p_ITZ09D.GetMDBTableDataSet(c_StrDetails1, ds)
        ITO99Z.p_ITZ09D.GetMDBTableDataSet(c_StrDetails2, ds)

        ' Clone copies structure only, not rows, so the OK tables start empty even when the source
        ' tables have rows.
        dt = ds.Tables(c_StrList).Clone
        dt.TableName = c_StrOKList
        ds.Tables.Add(dt)

        dt = ds.Tables(c_StrDetails1).Clone
        dt.TableName = c_StrOKDetails1
        ds.Tables.Add(dt)

        dt = ds.Tables(c_StrDetails2).Clone
        dt.TableName = c_StrOKDetails2
        ds.Tables.Add(dt)

        Return True

    End Function
    '   引用追加　0422
    '========================================================================================
    '== 機能： 定義情報取得処理
    '== 引数： なし
    '== 戻値： True   ：   Success    False  ：   Error
    '========================================================================================
    Private Function LPblnGetConfigInfo() As Boolean
        ' Loads the definition rows for p_strFileID, gathers the file-level settings and the
        ' per-record structRec entries into aryCol while validating them, then builds and loads
        ' the record definition objects. Each failure shows a specific message and returns False.
        ' A missing KEY3 returns False without a message.
        Dim i As Integer
        Dim strKey2 As String
        ' aryCol is recreated on every call, so entries from an earlier load never mix with the
        ' new ones.
        aryCol = Nothing
        aryCol = New SortedList

        Try
            '   定義情報取得
            If (Not (ITZ99Z.p_ITZ09E.GetConfFile("", "", p_strFileID))) Then
                '   定義情報が一件も無い
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG12, c_StrClsITOPKP013)
                Return (False)
            End If

            '   配列にソートされた定義情報格納
            Dim drConf() As DataRow
            ' Sorting by KEY1 and then KEY2 keeps the rows of one record kind together, which the
            ' group-change logic below relies on. An upper bound of 0 or less means fewer than two
            ' rows, and that is rejected.
            drConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(p_strFileID).Select("", "KEY1 ASC,KEY2 ASC")
            If drConf.GetUpperBound(0) <= 0 Then
                '   定義情報が一件も無い
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG13, c_StrClsITOPKP013)
                Return (False)
            End If

            strKey2 = String.Empty                      '  比較用

            ' Reset so that a value missing from this configuration fails the zero checks after
            ' the loop, instead of keeping a value from an earlier load.
            intBaseLen = 0
            intIdtPos = 0
            intIdtLen = 0
            strIdtLine = String.Empty

            '----- Structure配列へ設定情報格納 -----
            Dim c As Integer = 0
            ' The record being gathered. It starts with default values (MULTIREC and MIXEDREC
            ' "NO", length 0), and the same defaults are restored each time a group is saved.
            Dim str As structRec
            str.strIdent = String.Empty
            str.strUsage = String.Empty
            str.strMultiRec = "NO"
            str.strMixedRec = "NO"
            str.intRecLen = 0
            str.strRecID = String.Empty

            For i = drConf.GetLowerBound(0) To drConf.GetUpperBound(0)

                ' 区分設定なし
                If IsDBNull(drConf(i).Item("KUBUN")) = True Then
                    '   メッセージ出力
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG14, c_StrClsITOPKP013)
                    Return (False)
                End If
                ' キー１設定なし
                If IsDBNull(drConf(i).Item("KEY1")) = True Then
                    '   メッセージ出力
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG15, c_StrClsITOPKP013)
                    Return (False)
                End If
                ' キー２設定なし
                If IsDBNull(drConf(i).Item("KEY2")) = True Then
                    '   メッセージ出力
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG16, c_StrClsITOPKP013)
                    Return (False)
                End If

                '   データレコード識別情報格納
                If drConf(i).Item("KEY1") = "FILE" Then

                    ' Other KEY2 values under "FILE" are ignored. VALUE is converted to the
                    ' field's type on assignment.
                    Select Case drConf(i).Item("KEY2")
                        Case "BASELEN"
                            intBaseLen = drConf(i).Item("VALUE")
                        Case "IDTPOS"
                            intIdtPos = drConf(i).Item("VALUE")
                        Case "IDTLEN"
                            intIdtLen = drConf(i).Item("VALUE")
                        Case "IDTLINE"
                            strIdtLine = drConf(i).Item("VALUE")
                    End Select

                Else

                    ' Rows that are not "FILE" rows describe one setting of a record kind, keyed
                    ' by KEY3.
                    If IsDBNull(drConf(i).Item("KEY3")) Then
                        Return (False)
                    End If
                    If strKey2 = String.Empty Then
                        strKey2 = drConf(i).Item("KEY2")
                    End If
                    ' A change of KEY2 closes the previous group. Its USAGE must be set, and a
                    ' used record needs an IDENT and, for a FIXED file, a nonzero length. Only
                    ' then is it stored in aryCol.
                    If drConf(i).Item("KEY2") <> strKey2 Then
                        If str.strUsage = String.Empty Then
                            '   メッセージ出力
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG17, c_StrClsITOPKP013)
                            Return (False)
                        ElseIf str.strUsage = "YES" Then
                            '   定義クラス未インスタンス化の場合
                            If str.strIdent = String.Empty Then
                                '   メッセージ出力
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG18, c_StrClsITOPKP013)
                                Return (False)
                            End If
                            If p_strFormat = "FIXED" And str.intRecLen = 0 Then
                                '   レコード長の設定なし
                                '   メッセージ出力
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG19, c_StrClsITOPKP013)
                                Return (False)
                            End If
                        End If
                        ' SortedList.Add throws on a duplicate key, for example the same KEY2
                        ' under two different KEY1 values. There is no Catch here, so the
                        ' exception goes on to ImportData's handler.
                        aryCol.Add(str.strRecID, str)
                        c = c + 1
                        str = Nothing
                        str.strIdent = String.Empty
                        str.strUsage = String.Empty
                        str.strMultiRec = "NO"
                        str.strMixedRec = "NO"
                        str.intRecLen = 0
                        str.strRecID = String.Empty
                        strKey2 = drConf(i).Item("KEY2")
                    End If
                    ' Assigned on every row of the group, so the group's ID is its KEY2 even when
                    ' the first row for it starts a new group.
                    str.strRecID = drConf(i).Item("KEY2")

                    Select Case drConf(i).Item("KEY3")
                        Case "IDENT"
                            If IsDBNull(drConf(i).Item("VALUE")) Then
                                str.strIdent = String.Empty
                            Else
                                str.strIdent = drConf(i).Item("VALUE")
                            End If
                        Case "USAGE"
                            If IsDBNull(drConf(i).Item("VALUE")) Then
                                str.strUsage = String.Empty
                            Else
                                str.strUsage = drConf(i).Item("VALUE")
                            End If
                        Case "MULTIREC"
                            If IsDBNull(drConf(i).Item("VALUE")) Then
                            Else
                                str.strMultiRec = drConf(i).Item("VALUE")
                            End If
                        Case "MIXEDREC"
                            If IsDBNull(drConf(i).Item("VALUE")) Then
                            Else
                                str.strMixedRec = drConf(i).Item("VALUE")
                            End If
                        Case "RECLEN"
                            ' A non-numeric length becomes 0, which the usage check then rejects
                            ' for a used record of a FIXED file.
                            If Not IsNumeric(drConf(i).Item("VALUE")) Then
                                str.intRecLen = 0
                            Else
                                str.intRecLen = drConf(i).Item("VALUE")
                            End If
                    End Select
                End If

            Next

            ' The loop only saves a group when the next group starts, so the last group is
            ' validated and added here with the same rules.
            If str.strUsage = String.Empty Then
                '   メッセージ出力
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG17, c_StrClsITOPKP013)
                Return (False)
            ElseIf str.strUsage = "YES" Then
                '   定義クラス未インスタンス化の場合
                If str.strIdent = String.Empty Then
                    '   メッセージ出力
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG18, c_StrClsITOPKP013)
                    Return (False)
                End If
                If p_strFormat = "FIXED" And str.intRecLen = 0 Then
                    '   レコード長の設定なし
                    '   メッセージ出力
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG19, c_StrClsITOPKP013)
                    Return (False)
                End If
            End If
            ' Like the Add inside the loop, this throws on a duplicate record ID.
            aryCol.Add(str.strRecID, str)
            c = c + 1

            ' The base length and the identifier length are required only for FIXED files. The
            ' identifier position is required for every format, because LPblnConvert always cuts
            ' the key from it.
            If p_strFormat = "FIXED" And intBaseLen = 0 Then
                '   レコード長の設定なし
                '   メッセージ出力
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG20, c_StrClsITOPKP013)
                Return (False)
            End If
            ' A position of 0 would make intIdtPos - 1 negative in LPblnConvert, so it is rejected
            ' here.
            If intIdtPos = 0 Then
                '   識別子位置の設定なし
                '   メッセージ出力
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG21, c_StrClsITOPKP013)
                Return (False)
            End If
            If p_strFormat = "FIXED" And intIdtLen = 0 Then
                '   識別子長の設定なし
                '   メッセージ出力
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG22, c_StrClsITOPKP013)
                Return (False)
            End If

            str = Nothing

            ' Cannot be reached with zero entries once the Add above has succeeded, but it keeps
            ' the rule that at least one record kind must be defined.
            If aryCol.Count = 0 Then
                '   ファイル構成の記述なし
                '   メッセージ出力
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG23, c_StrClsITOPKP013)
                Return (False)
            End If

            '   各レコード定義情報取得
            Select Case p_strFileID

                ' Only the TPAFMT file ID builds the seven definition objects. For any other ID
                ' they keep their previous value, which is Nothing on a first load, yet the checks
                ' below call GetRecordInf on every used record.
                Case c_StrTIYFMT
                    objConfFH = New ITZP.ClsITZ09H(ITZ99Z, c_StrTIYRLFH)
                    objConfDH = New ITZP.ClsITZ09H(ITZ99Z, c_StrTIYRLDH)
                    objConfHO = New ITZP.ClsITZ09H(ITZ99Z, c_StrTIYRLHO)
                    objConfDM = New ITZP.ClsITZ09H(ITZ99Z, c_StrTIYRLDM)
                    objConfMO = New ITZP.ClsITZ09H(ITZ99Z, c_StrTIYRLMO)
                    objConfDT = New ITZP.ClsITZ09H(ITZ99Z, c_StrTIYRLDT)
                    objConfFT = New ITZP.ClsITZ09H(ITZ99Z, c_StrTIYRLFT)

            End Select

            '   かならずインスタンス化するレコード
            Dim strw2 As structRec
            ' Each record kind with USAGE "YES" loads its layout through GetRecordInf before
            ' conversion. A kind with any other USAGE value is not loaded and keeps only its
            ' identifier entry.
            strw2 = aryCol("FH")
            If strw2.strUsage = "YES" Then
                If objConfFH.GetRecordInf() = False Then
                    '   メッセージ出力
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG25, c_StrClsITOPKP013)
                    Return (False)
                End If
            End If
            strw2 = aryCol("DH")
            If strw2.strUsage = "YES" Then
                If objConfDH.GetRecordInf() = False Then
                    '   メッセージ出力
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG26, c_StrClsITOPKP013)
                    Return (False)
                End If
            End If
            strw2 = aryCol("HO")
            'Ｕオプションレコードの Usage Check
            If strw2.strUsage = "YES" Then
                If objConfHO.GetRecordInf() = False Then
                    '   メッセージ出力
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG27, c_StrClsITOPKP013)
                    Return (False)
                End If
            End If
            strw2 = aryCol("DM")
            If strw2.strUsage = "YES" Then
                'ＵDM明細レコードの Usage Check 
                If objConfDM.GetRecordInf() = False Then
                    '   メッセージ出力
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG28, c_StrClsITOPKP013)
                    Return (False)
                End If
            End If
            strw2 = aryCol("MO")
            If strw2.strUsage = "YES" Then
                'ＵMOオプションレコードの Usage Check 
                If objConfMO.GetRecordInf() = False Then
                    '   メッセージ出力
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG29, c_StrClsITOPKP013)
                    Return (False)
                End If
            End If
            strw2 = aryCol("DT")
            If strw2.strUsage = "YES" Then
                'ＵDT単票トレーラレコードの Usage Check 
                If objConfDT.GetRecordInf() = False Then
                    '   メッセージ出力
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG30, c_StrClsITOPKP013)
                    Return (False)
                End If
            End If
            strw2 = aryCol("FT")
            If strw2.strUsage = "YES" Then
                'ＵFTファイルトレーラレコードの Usage Check 
                If objConfFT.GetRecordInf() = False Then
                    '   メッセージ出力
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_StrMSG31, c_StrClsITOPKP013)
                    Return (False)
                End If
            End If

            Return (True)

        Finally
            '   失敗時は定義クラスを破棄
            If LPblnGetConfigInfo = False Then
                ' Inside Finally, the function name reads the result already set by Return. On any
                ' False result, the seven definition objects are cleared so that a failed load
                ' leaves no partly set-up definitions behind.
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

    '========================================================================================
    '== 機能： コントロール値取得関数
    '== 引数： objTarget: ターゲットコントロールオブジェクト
    '== 戻値： ターゲット値
    '========================================================================================
    Public Function GetDouble(ByVal objTarget As Object) As Double
        ' DBNull gives 0. Any other value goes through Val, which reads leading numeric text, so
        ' "12ab" gives 12 and "ab" gives 0.
        If IsDBNull(objTarget) = True Then
            Return (0)
        Else
            Return (Val(objTarget))
        End If
    End Function

    ''' <summary>
    ''' DBNull gives an empty string. Any other value is converted to text with its trailing spaces
    ''' removed, as fixed-width fields often have.
    ''' </summary>
    Public Function GetString(ByVal objTarget As Object) As String
        If IsDBNull(objTarget) = True Then
            Return (String.Empty)
        Else
            Return (RTrim(CStr(objTarget)))
        End If
    End Function
End Class

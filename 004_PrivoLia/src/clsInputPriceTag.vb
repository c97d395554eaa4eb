' Loads a Shift_JIS price-tag CSV into the PRICETAG basis and loop tables through a database
' engine. The constructor stores the chain, user, XML directory and history object. InputPriceTag
' then runs three phases. First it prepares the engine, the column layouts and the column-mapping
' XML. Next it turns each CSV line into one basis row plus repeated loop rows, giving each line a
' new 20-digit index that continues from the table maximum found by getMaxIndex. Last it re-reads
' that maximum with getMaxIndexForDB and writes every row in one transaction, setting the public
' counters; problems are collected as text in ErrAryLst, and index collisions also produce a
' chain-named .err file via CreateErrFile.
Option Explicit On

Imports System
Imports System.Exception
Imports Microsoft.VisualBasic

Imports System.Data.SqlClient
Imports System.IO

Public Class clsInputPriceTag
    ''' <summary>
    ''' Point at the working datasets once rows are built, so callers can read what was parsed after
    ''' InputPriceTag returns.
    ''' </summary>
    Public tmpPubDsBasis As DataSet
    Public tmpPubDsLoop As DataSet
    ''' <summary>
    ''' Collects every error message as text; InputPriceTag's False return only says that something
    ''' failed, and the details are here.
    ''' </summary>
    Public ErrAryLst As ArrayList        'エラー内容ArrayList
#Region "変数定義"
    Private strChainCode As String                             'チェーンコード
    Private strUserCode As String                              'ユーザーコード
    Private strXmlDir As String                                'XML保存ディレクトリ
    Private HistoryObj As IT2History.clsRegistHistory          'ログクラスオブジェクト
    Private cmf As clsCommonFunc                               '共通処理クラス

    Private log As IT2logger.clsLogger

    Private Const DBLQUOT As String = ControlChars.Quote       '文字列を囲む記号
    Private Const SGLQUOT As String = "'"                      '文字列を囲む記号
    Private Const COMMA As String = ","                        'カンマ
    Private hReader As StreamReader                            '読込み用
    Private dsBasis As DataSet
    Private dsLoop As DataSet
    Private drBasis As DataRow
    Private drLoop As DataRow

    Private engine As ZenmeRa.clsBaseEngine                'データベースエンジン
    Private DBECTL As ZenmeRa.clsDBEngineCtl               'DBコントロール
    Private clsGN As WeldeVio.clsGeneralXml
    ''' <summary>
    ''' Mapping file read from strXmlDir; its keys are CSV column positions as strings, and its
    ''' values are the target column names.
    ''' </summary>
    Const PRICETAG_MAPPING As String = "SET_PRICETAG_MAPPING.xml"      'プライスタグ マッピング定義
    Public dtNow As DateTime

    Private IndexDate As DateTime
    ''' <summary>
    ''' These counters are never reset by InputPriceTag, so repeated calls on one instance keep
    ''' adding to them.
    ''' </summary>
    Public intStoreTrueCount As Integer        'DB格納成功件数
    Public intInCount As Integer               '入力ファイル件数
    ''' <summary>
    ''' Set after commit: 0 when every line was stored, 1 when only some were, and 9 when none were.
    ''' </summary>
    Public intStoreJudge As Integer            'DB格納判定
    Public intIndexConsecutive As Integer = 1          'インデックス連番
    ''' <summary>
    ''' Base index with 20 digits; when the table holds nothing at or above it, the first index
    ''' assigned is this value plus one.
    ''' </summary>
    Private NEW_INDEX As Decimal = 70000000000000000000D     'インデックス初期値
    ''' <summary>
    ''' Holds the first index this run will assign (max + 1); the pre-commit check compares the
    ''' current table maximum against it.
    ''' </summary>
    Private NEW_INDEX_DB As Decimal = 0           'インデックスNULL時
    ''' <summary>
    ''' Raised only when the next index would need more than 20 digits.
    ''' </summary>
    Public IndexErrFlag As Boolean = False             'インデックスエラーフラグ
    Private TBL_BASIS As String = "PRICETAG_BASIS"
    Private COL_INDEX As String = "PTB_INDEX"
    Private strChainName As String

#End Region
#Region "コンストラクタ"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="paraDBECTL">DBコントロール</param>
    ''' <param name="paraChainCode">チェーンコード</param>
    ''' <param name="paraUserCode">ユーザーコード</param>
    ''' <param name="paraXmlDir">XML保存ディレクトリ</param>
    ''' <param name="paraHistoryObj">ログクラスオブジェクト</param>
    ''' <param name="paraChainName">チェーン名</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraDBECTL As ZenmeRa.clsDBEngineCtl, ByVal paraChainCode As String, ByVal paraUserCode As String, ByVal paraXmlDir As String, ByRef paraHistoryObj As IT2History.clsRegistHistory, Optional ByRef paraChainName As String = "")
        DBECTL = paraDBECTL
        strChainCode = paraChainCode
        strUserCode = paraUserCode
        strXmlDir = paraXmlDir
        HistoryObj = paraHistoryObj
        log = New IT2logger.clsLogger()
        ErrAryLst = New ArrayList()
        cmf = New clsCommonFunc()
        ' One timestamp per instance, so every row written by a call gets the same receive and add
        ' date.
        dtNow = Now
        IndexDate = Now
        strChainName = paraChainName
    End Sub

#End Region
#Region "入力処理"

    ''' <summary>
    ''' 処理名称：受信メインモジュール
    ''' 関数名称：InputPriceTag
    ''' 機能：指定されたCSVファイルを取込み（DB格納）する
    '''       受信処理メインルーチン
    ''' 戻り値：True：受信成功　False:受信失敗
    ''' 備考：
    ''' </summary>
    ''' <param name="InFilePath">入力ファイルパス</param>
    ''' <returns> Boolean</returns>
    ''' <remarks></remarks>
    Public Function InputPriceTag(ByVal InFilePath As String) As Boolean
        Dim dsPtBasis As DataSet = Nothing
        Dim dsPtLoop As DataSet = Nothing
        Dim strLine As String
        Dim items() As String = Nothing

        ' Each Where-clause hashtable carries only the chain-code key with a DBNull value; it is
        ' used just to get empty datasets with the table columns.
        Dim hshPtyBscWh As New WeldeVio.IT2EXHashTable
        Dim hshPtyLupWh As New WeldeVio.IT2EXHashTable
        Try
            log = New IT2logger.clsLogger()

            Try
                'エンジン取得
                engine = DBECTL.getEngine("PRICETAG")
                ' When no engine is returned, nothing is started here and the first engine call
                ' below throws; the Catch turns that into a False return.
                If IsNothing(engine) Then
                Else
                    If engine.engineStatus() = True Then
                        ' OK
                    Else
                        engine.engineStart(True)
                    End If
                End If

                'テーブルカラムの情報を保持するWhere句用の値を追加する
                hshPtyBscWh.Add("PTB_CHAIN_CD", DBNull.Value)
                hshPtyLupWh.Add("PTL_CHAIN_CD", DBNull.Value)

                'プライスタグベーステーブルとプライスタグループテーブルの一行分のカラム定義を取得する
                engine.getDataDataSet(dsPtBasis, "PTB_ALL", hshPtyBscWh, Nothing)
                ' The two datasets fetched here are the tables that every new basis and loop row
                ' is created in and added to.
                engine.getDataDataSet(dsPtLoop, "PTL_ALL", hshPtyLupWh, Nothing)

                clsGN = New WeldeVio.clsGeneralXml(Path.Combine(strXmlDir, PRICETAG_MAPPING))

            Catch ex As Exception
                ' Set-up failures return before the CSV is opened; the outer Finally still stops
                ' the engine.
                Me.ErrAryLst.Add(ex.Message.ToString & ControlChars.CrLf & ex.StackTrace.ToString)
                Return False
            End Try

            'CSVを読み込み
            Try

                '------CSV読込み------
                Try
                    ' The reader is a field, and the Finally of this block closes it on every
                    ' exit, including the early Returns below.
                    hReader = New StreamReader(InFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
                Catch excp As Exception
                    Me.ErrAryLst.Add("入力ファイルの読み込みに失敗しました。" & ControlChars.CrLf & excp.Message & "ファイル読込エラー")
                    Return False        '戻り値　ファイル開く時に失敗
                End Try
                '------CSV読込み　End------

                '------設定ファイル読込み------
                clsGN.initReadXml()
                '発注CSV　ベースカラム数取得
                Dim BasisCnt As Integer = CType(clsGN.getValue("GN_END_BASIS_CSV", False), Integer)

                'CSVデータ格納用配列
                Dim arylstCsvData As New ArrayList
                'インデックス格納用
                Dim dclIndx As Decimal = 0.0
                dsBasis = New DataSet
                dsLoop = New DataSet

                '既存のDB値から最終のIndexを取得する。
                dclIndx = getMaxIndex()
                ' getMaxIndex returns at least NEW_INDEX, so this run's first index is that value
                ' plus one; e.g. a table maximum of 70000000000000000042 gives
                ' 70000000000000000043.
                NEW_INDEX_DB = dclIndx + 1

                'ファイルサイズ0バイトのチェック
                If hReader.Peek() < 0 Then '「Peek」は次に読みこみ可能な文字を返す関数、ファイルが空の場合は「-1」を返す
                    'ファイルサイズが0byteのとき処理を終了
                    Me.ErrAryLst.Add("指定されたファイルは０バイトファイルです。")
                    Return False
                End If

                ' Each line produces one basis row plus its loop rows; a line with the wrong field
                ' count is only counted and skipped.
                Do While Not hReader.Peek() < 0
                    ' Declared with an initializer inside the loop, so loop numbering restarts at
                    ' 1 for every CSV line.
                    Dim intLOOP As Integer = 1
                    strLine = hReader.ReadLine

                    '登録用データテーブル作成
                    cmf.CSV2StrAry(strLine, items, strChainCode, strXmlDir)

                    ' The first two fields describe the two repeated groups as text around "CSV"
                    ' and "_Detail"; for "CSV3_Detail2" the digits after CSV span 4-0-3=1
                    ' character ("3") and those after _Detail span 12-4-7=1 character ("2").
                    Dim intZone1 As Integer = items(0).IndexOf("_Detail") - items(0).IndexOf("CSV") - 3           '005
                    Dim intZone2 As Integer = items(1).IndexOf("_Detail") - items(1).IndexOf("CSV") - 3           '000
                    Dim intZone3 As Integer = items(0).Length - items(0).IndexOf("_Detail") - 7                   '005
                    Dim intZone4 As Integer = items(1).Length - items(1).IndexOf("_Detail") - 7                   '000

                    Dim intCnt1 As Integer         'ループグループ１繰返し回数格納
                    Dim intCnt2 As Integer         'ループグループ２繰返し回数格納
                    Dim intDtl1 As Integer         'ループグループ１明細繰返し回数
                    Dim intDtl2 As Integer         'ループグループ２明細繰返し回数
                    Dim intColumnCnt As Integer    'データ項目数

                    '上位2ケタ数字の場合
                    If ((intZone3 < 3) And (intZone1 < 3)) = True Then
                        If ((intZone4 < 3) And (intZone2 < 3)) = True Then
                            ' Mid is 1-based, so IndexOf+4 lands just after "CSV" and IndexOf+8
                            ' just after "_Detail"; an empty digit span makes CInt throw, which
                            ' ends the whole call through the outer Catch.
                            intCnt1 = CInt(Mid(items(0), items(0).IndexOf("CSV") + 4, intZone1))
                            intCnt2 = CInt(Mid(items(1), items(1).IndexOf("CSV") + 4, intZone2))
                            intDtl1 = CInt(Mid(items(0), items(0).IndexOf("_Detail") + 8, intZone3))
                            intDtl2 = CInt(Mid(items(1), items(1).IndexOf("_Detail") + 8, intZone4))
                        Else
                            ' A count with three or more digits rejects the whole file, not just
                            ' this line.
                            Me.ErrAryLst.Add("印字情報の最大繰返し回数は99回です。")
                            Return False
                        End If
                    Else
                        Me.ErrAryLst.Add("バーコードの最大繰返し回数は99回です。")
                        Return False
                    End If
                    ' Expected field count: for BasisCnt=20 with groups 3×2 and 4×1, 20+6+4=30
                    ' fields are required.
                    intColumnCnt = BasisCnt + intCnt1 * intDtl1 + intCnt2 * intDtl2

                    If items.Length = intColumnCnt Then
                        '戻り値がTrueの時、データテーブルに移す
                        'データテーブル
                        drBasis = dsPtBasis.Tables(0).NewRow

                        'インデックスをカウントアップ
                        dclIndx = dclIndx + 1

                        'インデックス最大値チェック
                        If dclIndx.ToString.Length > 20 Then
                            '最大値の場合
                            '失敗をリターン
                            Me.ErrAryLst.Add("インデックスが最大値（20桁）を超えました")
                            ' Callers can use this flag to tell an index overflow apart from other
                            ' failures.
                            Me.IndexErrFlag = True
                            Return False
                        End If
                        ' The index is stored as its decimal text, and every loop row of this line
                        ' copies the same value to link back to it.
                        drBasis("PTB_INDEX") = GetStringItem(dclIndx)

                        '受領日時を設定(日付＋時間)
                        drBasis("PTB_RCV_DATE") = Format(dtNow, "yyyy/MM/dd HH:mm:ss")
                        '更新日時を設定(日付＋時間)
                        drBasis("PTB_ADD_DATE") = Format(dtNow, "yyyy/MM/dd HH:mm:ss")

                        ' Only the first BasisCnt fields go to the basis row; unmapped positions
                        ' are dropped, and empty fields become DBNull.
                        For i As Integer = 0 To BasisCnt - 1
                            If Not (clsGN.getValue(CType(i, String), False) = "") Then

                                If items(i) = "" Then
                                    drBasis(clsGN.getValue(CType(i, String), False)) = DBNull.Value
                                Else
                                    drBasis(clsGN.getValue(CType(i, String), False)) = items(i)
                                End If

                            Else
                                '反映せず
                            End If
                        Next

                        'チェーンコード、クレームコードの設定
                        drBasis("PTB_CHAIN_CD") = strChainCode
                        ' The claim code copies whatever the mapping put into PTB_DESTINA_CD, so
                        ' it must be set before this line.
                        drBasis("PTB_CLAIM_CD") = drBasis("PTB_DESTINA_CD")

                        'データテーブルセット
                        Dim intLOOP1 As Integer
                        Dim intLOOP2 As Integer
                        ' Group 1 fields run from BasisCnt up to intLOOP1-1, and group 2 from
                        ' intLOOP1 up to intLOOP2-1; with BasisCnt=20 and groups 3×2 and 4×1,
                        ' these are positions 20–25 and 26–29.
                        intLOOP1 = BasisCnt + intDtl1 * intCnt1
                        intLOOP2 = intLOOP1 + intDtl2 * intCnt2
                        Dim intDatNm As Integer
                        intDatNm = BasisCnt + intCnt1
                        ' Steps by the per-row field count (the number after CSV), so the loop
                        ' runs once per repeat (the number after _Detail).
                        For i As Integer = BasisCnt To intLOOP1 - 1 Step intCnt1
                            drLoop = dsPtLoop.Tables(0).NewRow
                            drLoop("PTL_CHAIN_CD") = drBasis("PTB_CHAIN_CD")
                            drLoop("PTL_CLAIM_CD") = drBasis("PTB_CLAIM_CD")
                            drLoop("PTL_INDEX") = drBasis("PTB_INDEX")
                            ' Formats the line-local counter as four digits; group 2 continues the
                            ' same sequence, e.g. 0001 and 0002 as type 0, then 0003 as type 1.
                            drLoop("PTL_LOOP_NO") = Format(intLOOP, "0000")
                            drLoop("PTL_LOOP_TYPE") = "0"
                            drLoop("PTL_ADD_DATE") = Format(dtNow, "yyyy/MM/dd HH:mm:ss")
                            Dim intDATCL As Integer
                            intDATCL = BasisCnt
                            ' Every repeat reuses the same mapping keys, starting at BasisCnt, so
                            ' all group 1 rows share one column layout; empty fields are stored as
                            ' text, not DBNull.
                            For j As Integer = i To (i + intCnt1 - 1)
                                If Not (clsGN.getValue(CType(intDATCL, String), False) = "") Then
                                    drLoop(clsGN.getValue(CType(intDATCL, String), False)) = items(j)
                                Else
                                    '反映せず
                                End If
                                intDATCL = intDATCL + 1
                            Next
                            dsPtLoop.Tables(0).Rows.Add(drLoop)
                            'インデックスをカウントアップ
                            intLOOP = intLOOP + 1
                        Next

                        ' Group 2 rows are built the same way but with loop type "1"; their
                        ' mapping keys start right after group 1's first repeat
                        ' (BasisCnt+intCnt1).
                        For i As Integer = intLOOP1 To intLOOP2 - 1 Step intCnt2
                            drLoop = dsPtLoop.Tables(0).NewRow
                            drLoop("PTL_CHAIN_CD") = drBasis("PTB_CHAIN_CD")
                            drLoop("PTL_CLAIM_CD") = drBasis("PTB_CLAIM_CD")
                            drLoop("PTL_INDEX") = drBasis("PTB_INDEX")
                            drLoop("PTL_LOOP_NO") = Format(intLOOP, "0000")
                            drLoop("PTL_LOOP_TYPE") = "1"
                            drLoop("PTL_ADD_DATE") = Format(dtNow, "yyyy/MM/dd HH:mm:ss")
                            Dim intDATCL As Integer
                            intDATCL = intDatNm
                            For j As Integer = i To (i + intCnt2 - 1)
                                If Not (clsGN.getValue(CType(intDATCL, String), False) = "") Then
                                    drLoop(clsGN.getValue(CType(intDATCL, String), False)) = items(j)
                                Else
                                    '反映せず
                                End If
                                intDATCL = intDATCL + 1
                            Next
                            dsPtLoop.Tables(0).Rows.Add(drLoop)
                            'インデックスをカウントアップ
                            intLOOP = intLOOP + 1
                        Next

                        '取込ファイルに基づきデータセット作成
                        dsPtBasis.Tables(0).Rows.Add(drBasis)

                        ' These assignments are repeated for each line; they always refer to the
                        ' same two datasets.
                        tmpPubDsBasis = dsPtBasis
                        tmpPubDsLoop = dsPtLoop

                    Else
                        'データ数不一致
                        Me.ErrAryLst.Add("受信データに不備があります。CSV項目数エラー" & ControlChars.CrLf & "実際の配列数=" & items.Length & "計算値=" & intColumnCnt)
                        '入力件数カウント
                        intInCount += 1

                    End If

                    ' Counts every line read, whether or not it was accepted.
                    intIndexConsecutive += 1

                Loop

            Catch ex As Exception
                Me.ErrAryLst.Add(ex.Message.ToString & ControlChars.CrLf & ex.StackTrace.ToString)
                Return False
            Finally
                'CSVファイルを閉じる
                If Not hReader Is Nothing Then
                    ' Runs on every exit from the read phase, including the early Returns for
                    ' zero-byte files and oversized counts.
                    hReader.Close()
                End If
            End Try

            'DB格納処理
            Try

                Dim rtbFlg As Boolean = False  'ロールバックフラグ True=ロールバックする False=ロールバックしない
                Dim orderErr As Boolean   '秩序エラーフラグ
                Dim indxErr As Boolean    'インデックス重複エラーフラグ
                Dim irndex As New System.Collections.ArrayList
                Dim DcDBMaxIndx As Decimal = 0.0 'DBインデックス最大値格納
                ' Reads the table maximum again, this time without raising it to NEW_INDEX, just
                ' before writing.
                DcDBMaxIndx = getMaxIndexForDB()

                ' If the table already holds an index at or above the first one this run assigned,
                ' the new indexes would collide, so nothing is written and an error file is
                ' produced.
                If DcDBMaxIndx >= NEW_INDEX_DB Then
                    'エラー件数通知　＆　エラーファイルを作成する
                    Me.ErrAryLst.Add("インデックス重複エラー")
                    CreateErrFile()
                    Return False
                End If

                'トランザクション開始
                log.DEBUG("トランザクションを開始します")
                ' Every insert and clean-up delete below runs inside this one transaction and
                ' becomes permanent only at the commit after the loop.
                If Not engine.engineTransStart() Then
                    Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
                End If
                log.DEBUG("トランザクションを開始しました")

                tmpPubDsBasis = dsPtBasis
                tmpPubDsLoop = dsPtLoop
                ' Select with no filter returns the basis rows in table order, which is line
                ' order; (i + 1) in the messages is therefore the position among accepted lines.
                Dim dra() As DataRow = tmpPubDsBasis.Tables(0).Select
                For i As Integer = 0 To (dra.Length - 1) Step 1

                    Dim DcDBBasicImndx As String = dra(i)(COL_INDEX).ToString
                    ' Index strings already written in this run are tracked here, so a repeated
                    ' index stops the whole run instead of only skipping a row.
                    If irndex.Contains(DcDBBasicImndx) Then
                        ' Clearing first leaves only the duplicate-index message for the caller.
                        Me.ErrAryLst.Clear()
                        'エラー件数通知　＆　エラーファイルを作成する
                        Me.ErrAryLst.Add("インデックス重複エラー")
                        ' エラーファイルの作成
                        CreateErrFile()
                        Return False
                    Else
                        irndex.Add(DcDBBasicImndx)
                    End If

                    indxErr = False     'フラグを初期化
                    orderErr = False    '秩序エラーフラグ初期化
                    ' Loop rows are written before their basis row. If one fails, the basis row is
                    ' skipped, and the loop rows already written for this line are deleted below.
                    Dim drlp() As DataRow = tmpPubDsLoop.Tables(0).Select("PTL_INDEX = '" & dra(i)("PTB_INDEX") & "'")
                    ' Counts how many loop rows were inserted in a row before a failure, which
                    ' limits the clean-up delete further down.
                    Dim lpCnt As Integer = 0    '格納した繰返しの件数
                    For j As Integer = 0 To (drlp.Length - 1) Step 1
                        ' executeDataRow's result is read as 0 for stored, 1 for duplicate key,
                        ' and anything else for a failure whose detail is in ERR_MSG.
                        Dim rtn As Integer = engine.executeDataRow(drlp(j))
                        If rtn = 0 Then
                            log.DEBUG(j.ToString & "行目：DB格納成功")
                            ' Set to j + 1, so after the loop it equals the number of leading rows
                            ' that were stored.
                            lpCnt = j + 1
                            rtbFlg = True      'ロールバックする
                        ElseIf rtn = 1 Then
                            Me.ErrAryLst.Add((i + 1).ToString & "行目データは重複しています。繰返し回数" & (j + 1).ToString & "個目が重複しています")
                            indxErr = True  'フラグを立てる
                            ' Later loop rows of this line are not attempted once one fails.
                            Exit For        '重複エラーが発生した場合は、Loop処理を抜ける
                        Else
                            orderErr = True '秩序異常
                            Me.ErrAryLst.Add((i + 1).ToString & "行目データの格納に失敗しました。繰返し回数" & (j + 1).ToString & "に不備があります")
                            Me.ErrAryLst.Add(engine.ERR_MSG)
                            Exit For        '秩序エラーが発生した場合は、Loop処理を抜ける
                        End If
                    Next

                    If indxErr = False And orderErr = False Then
                        Dim rtn As Integer = engine.executeDataRow(dra(i))

                        If rtn = 0 Then
                            log.DEBUG(i.ToString & "行目：DB格納成功")
                            ' Only a stored basis row counts as a success; stored loop rows alone
                            ' do not.
                            intStoreTrueCount += 1  'DB格納成功カウント
                            rtbFlg = True  'ロールバックする
                        ElseIf rtn = 1 Then
                            Me.ErrAryLst.Add((i + 1).ToString & "行目のデータは重複しています")
                            indxErr = True
                        Else
                            orderErr = True '秩序異常
                            Me.ErrAryLst.Add((i + 1).ToString & "行目のデータの格納に失敗しました")
                            Me.ErrAryLst.Add(engine.ERR_MSG)
                        End If
                    End If

                    '格納できなかった行の繰返しは、格納した分を削除する（基本のない繰返しを残さない）
                    If indxErr Or orderErr Then
                        ' Uses the engine's own connection and open transaction, so these deletes
                        ' are committed or rolled back together with the inserts.
                        Dim cmd As OleDbCommand = engine.getDBctl().p_oleCon.CreateCommand()
                        cmd.Transaction = engine.getDBctl().p_oleTrn
                        cmd.CommandText = "DELETE FROM PRICETAG_LOOP WHERE PTL_INDEX = ? AND PTL_LOOP_NO = ?"
                        ' Only the first lpCnt loop rows were inserted, so only those are deleted,
                        ' each matched by index and loop number.
                        For j As Integer = 0 To lpCnt - 1
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("PTL_INDEX", drlp(j)("PTL_INDEX"))
                            cmd.Parameters.AddWithValue("PTL_LOOP_NO", drlp(j)("PTL_LOOP_NO"))
                            cmd.ExecuteNonQuery()
                        Next
                    End If

                    '入力件数カウント
                    intInCount += 1
                Next

                'コミット
                engine.engineTransCommit()

                'DB格納成功フラグ設定
                If intInCount = 0 Then
                    'ファイルが空の場合
                    Me.ErrAryLst.Add("指定されたファイルは０バイトファイルです。")
                    ' With intInCount counting both skipped and attempted lines, the comparisons
                    ' below sort the result into all stored, none stored or partly stored.
                    intStoreJudge = 9
                ElseIf intInCount = intStoreTrueCount Then
                    '全件格納成功の場合
                    intStoreJudge = 0
                ElseIf intStoreTrueCount = 0 Then
                    '全件失敗の場合
                    intStoreJudge = 9
                Else
                    '一部成功の場合
                    intStoreJudge = 1
                End If

                ' True means the run reached the commit; read intStoreJudge and ErrAryLst to find
                ' out how many lines were actually stored.
                Return True

            Catch ex As Exception
                Me.ErrAryLst.Add(ex.Message.ToString & ControlChars.CrLf & ex.StackTrace.ToString)
                Try
                    'ロールバック
                    engine.engineTransRollBack()
                Catch excp As Exception

                End Try
                ' Errors raised by the rollback itself are ignored, so the first error message
                ' stays in ErrAryLst.
                Return False
            End Try

        Catch ex As Exception
            ' Reached by exceptions outside the three inner Try blocks; the rollback is attempted
            ' even if no transaction was started, and its own error is ignored.
            Try
                'ロールバック
                engine.engineTransRollBack()
            Catch excp As Exception

            End Try
            Me.ErrAryLst.Add(ex.Message.ToString & ControlChars.CrLf & ex.StackTrace.ToString)
            Return False

        Finally

            ' Runs on every return path, including every early Return above.
            If Not IsNothing(engine) Then
                engine.engineStop()
            End If

        End Try

    End Function

#End Region
#Region "インデックス取得処理　getMaxIndex"
    ''' <summary>
    ''' 処理名称：インデックス取得処理
    ''' 関数名称：getMaxIndex
    ''' 機能：最大値のインデックスを取得する。
    '''　     
    ''' 戻り値：
    ''' 備考：
    ''' </summary>
    ''' <remarks></remarks>
    Private Function getMaxIndex() As Decimal

        Dim dsMaxIndex As New DataSet

        Try
            'MAX(Right(INDEXColumn + 700000000000000000000, 20))をチェック。
            Dim strSQL As String = "SELECT MAX(Right(" & COL_INDEX & " + 700000000000000000000, 20)) AS INDEX_MAX FROM " & TBL_BASIS
            Dim strIndex As String = String.Empty
            If engine.getDataDataSet(dsMaxIndex, TBL_BASIS, strSQL) Then
                'OK
            Else
                Throw New Exception("getMaxIndex:インデックス最大値取得に失敗しました" & engine.ERR_MSG)
            End If

            ' An empty table gives NEW_INDEX, so numbering starts at NEW_INDEX + 1.
            If dsMaxIndex.Tables(0).Rows.Count = 0 Then
                '最大インデックスが取れない場合、初期値
                Dim ret As Decimal = NEW_INDEX
                Return ret
            End If

            ' A NULL maximum becomes String.Empty here, which the next check turns into NEW_INDEX.
            strIndex = GetStringItem(dsMaxIndex.Tables(0).Rows(0).Item("INDEX_MAX"))

            If strIndex = String.Empty Then
                '最大インデックスが取れない場合、初期値
                Dim ret As Decimal = NEW_INDEX
                Return ret
            End If

            '最大インデックスがInitialより小さかった場合
            If GetDecItem(strIndex) < NEW_INDEX Then
                Dim ret As Decimal = NEW_INDEX
                Return ret
            Else
                Return GetDecItem(strIndex)
            End If

        Catch ex As Exception
            ' Query failures reach InputPriceTag's read-phase Catch and end the call with False.
            Throw ex
        Finally
            If Not IsNothing(dsMaxIndex) Then
                dsMaxIndex.Dispose()
                dsMaxIndex = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' 処理名称：インデックス取得処理
    ''' 関数名称：getMaxIndexForDB
    ''' 機能：DBに格納している最大値のインデックスを取得する。
    '''　     
    ''' 戻り値：
    ''' 備考：
    ''' </summary>
    ''' <remarks></remarks>
    Private Function getMaxIndexForDB() As Decimal

        Dim dsMaxIndex As New DataSet

        Try
            'MAX(Right(INDEXColumn + 700000000000000000000, 20))をチェック。
            Dim strSQL As String = "SELECT MAX(Right(" & COL_INDEX & " + 700000000000000000000, 20)) AS INDEX_MAX FROM " & TBL_BASIS
            Dim strIndex As String = String.Empty
            ' Same query as getMaxIndex, but the result is not raised to NEW_INDEX, so the
            ' comparison in InputPriceTag sees the real stored maximum.
            If engine.getDataDataSet(dsMaxIndex, TBL_BASIS, strSQL) Then
                'OK
            Else
                Throw New Exception("getMaxIndexForDB:既存データインデックス最大値取得に失敗しました" & engine.ERR_MSG)
            End If

            ' No rows, or a NULL maximum (through GetDecItem), both give 0, which is always below
            ' NEW_INDEX_DB.
            If dsMaxIndex.Tables(0).Rows.Count = 0 Then
                '最大インデックスが取れない場合、初期値
                Dim ret As Decimal = 0
                Return ret
            End If

            Return GetDecItem(dsMaxIndex.Tables(0).Rows(0).Item("INDEX_MAX"))

        Catch ex As Exception
            Throw ex
        Finally
            If Not IsNothing(dsMaxIndex) Then
                dsMaxIndex.Dispose()
                dsMaxIndex = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Converts a database value to text: DBNull and Nothing (whose ToString throws) both become
    ''' String.Empty.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String
        Try
            If IsDBNull(obj) Then Return String.Empty
            Return obj.ToString
        Catch
            Return String.Empty
        End Try
    End Function

    Private Function GetDecItem(ByVal obj As Object) As Decimal
        Try
            Dim dcmTemp As Decimal = 0
            If IsDBNull(obj) Then Return 0
            ' Text that is not a valid decimal, including String.Empty from CStr(Nothing), gives 0
            ' instead of an error.
            If Decimal.TryParse(CStr(obj), dcmTemp) Then
                Return dcmTemp
            Else
                Return 0
            End If
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' 処理名称：エラーファイル作成
    ''' 機能：発注を受信時エラーのファイル作成
    ''' 戻り値：True:成功、False:失敗
    ''' 備考：
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateErrFile() As Boolean

        'エラーファイルを作成する
        Try
            ' The error file goes into the folder above the XML directory: the path is cut after
            ' its last backslash, so a\b\xml becomes a\b\, while a path with no backslash leaves
            ' just the file name.
            Dim OutFileDirectory As String = strXmlDir
            Dim OutFilePath As String = String.Empty

            Dim DIR_STR As Integer

            DIR_STR = OutFileDirectory.LastIndexOf("\")
            OutFileDirectory = OutFileDirectory.Substring(0, DIR_STR + 1)
            'フルパスを生成
            OutFilePath = Path.Combine(OutFileDirectory, strChainCode & ".err")

            'すでにファイルが存在する場合は削除
            If File.Exists(OutFilePath) Then
                ' Any earlier error file for this chain is replaced, so it only reflects the
                ' latest failure.
                File.Delete(OutFilePath)
            End If

            ' The file holds only the chain name, written in Shift_JIS; its failures are rethrown
            ' to InputPriceTag's Catch blocks.
            Dim writer As New StreamWriter(OutFilePath, False, System.Text.Encoding.GetEncoding("shift_jis"))
            writer.WriteLine(strChainName)
            writer.Close()
            writer = Nothing
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class

' Loads a Shift_JIS download file into one of two master tables: product records go to ITMSHO
' through UpdateSHO, and store records go to ITMMSE through UpdateMSE. Each entry point reads the
' file twice. The first pass counts its lines and writes that count through LPblnUpdCMH. The
' second pass reads it two lines at a time, converts each pair into one DataRow with two
' record-format objects, and hands the row to LP_ReadSHO or LP_ReadMSE. Those look up an existing
' row by a key chosen from configuration read in the two-argument constructor, then call the
' matching insert or update. Each insert or update commits its own transaction, so rows written
' before a failure stay written.
Option Strict Off
Option Explicit On
Imports System.IO
Imports ITZP
Public Class ClsITE043

    '***************************************************************
    '*  System    : ITE
    '*  Module    : 受信処理
    '*  Name      : ClsITE043
    '***************************************************************

    '* クラス変数の宣言
    '* データベースオープン
    Public ITZ99Z As ITZP.ClsITZ99Z
    ' 共通クラス
    Public ITE099 As ITEP.ClsITE099
    ' 共通クラス
    Public ITE043 As ITEP.ClsITE043

    '* 共通メンバー
    Private strUNIQUE As String
    ''' <summary>
    ''' Configuration value that decides the store lookup key: "NO" matches on the store code, and
    ''' any other value, including Nothing, matches on the group code.
    ''' </summary>
    Private strMSEGRP As String

    ''' <summary>
    ''' Timestamp text shared by the four insert/update methods; each one recomputes it just before
    ''' building its SQL, so it never carries a value over between calls.
    ''' </summary>
    Private strNow As String

    '---------------------------------------------------------------------
    '*　機能    : クラスのイニシャライズ
    '---------------------------------------------------------------------
    Public Sub New()

        MyBase.New()

        ' This constructor builds its own helper objects but reads no configuration, so strUNIQUE
        ' and strMSEGRP stay Nothing; with that, LP_ReadSHO adds no code condition and LP_ReadMSE
        ' takes the group-code branch.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITE099 = New ITEP.ClsITE099

    End Sub     'New

    '---------------------------------------------------------------------
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITE099 As ITEP.ClsITE099)

        ' The caller's instances are stored as they are, so this object shares database and
        ' file-path state with the caller.
        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099

        Dim drList() As DataRow
        With ITZ99Z.p_ITZ09E
            ' GetConfInfo searches the first system-configuration table for section ITMSHO, key
            ' UNIQUE and fills drList; only the first matching row's VALUE is used, and if nothing
            ' is found strUNIQUE keeps its previous value.
            If .GetConfInfo("ITMSHO", "UNIQUE", .p_dsSysConf.Tables(0), drList) Then
                strUNIQUE = drList(0)("VALUE")
            End If

            ' The same lookup for the ITMMSE/MSEGRP pair fills strMSEGRP, which later selects the
            ' store key in LP_ReadMSE and LP_UpdateMSE.
            If .GetConfInfo("ITMMSE", "MSEGRP", .p_dsSysConf.Tables(0), drList) Then
                strMSEGRP = drList(0)("VALUE")
            End If
        End With

    End Sub     'New

    '---------------------------------------------------------------------
    '*　機能    : 商品マスタ更新
    '*  戻り値：True = OK, False = NG
    '---------------------------------------------------------------------
    Public Function UpdateSHO() As Boolean

        Dim strFormatName As String = String.Empty
        Dim dsTemp As DataSet

        With ITZ99Z
            ' Two format objects are used: TSHFMT1 converts the first line of each pair and
            ' TSHFMT2 the second line, and both write into the same DataRow.
            Dim clsITZ09H1 As New ITZP.ClsITZ09H(ITZ99Z, "TSHFMT1")
            Dim clsITZ09H2 As New ITZP.ClsITZ09H(ITZ99Z, "TSHFMT2")

            '更新レコードフォーマット作成
            If Not clsITZ09H1.GetRecordInf() Then
                Return False
            End If

            If Not clsITZ09H2.GetRecordInf() Then
                Return False
            End If

            ' The ITMSHO DataSet only supplies the table schema for NewRow in the loop below; the
            ' database itself is queried and written per row in LP_ReadSHO.
            If Not .p_ITZ09D.GetMDBTableDataSet("ITMSHO", dsTemp) Then
                Return False
            End If

            'ファイルパスチェック
            If ITE099.strFilePath = String.Empty Then
                ' An empty download path stops the run before any file access or count update.
                .p_ITZ09C.ShowMsgBox(91, "ダウンロードファイル格納パスを取得エラー", "CLSITE043")
                Return False
            End If

            Dim stRead As StreamReader = Nothing
            Try
                Dim datas As String()
                Dim intCnt As Integer

                ' The first pass only counts lines; the file is reopened for the second pass below
                ' because this reader is consumed by ReadToEnd.
                stRead = New StreamReader(ITE099.strFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))

                datas = New String(0) {}
                ' Splitting on CR alone leaves the LF at the start of each following piece. For
                ' example, "A" CR LF "B" CR LF gives the pieces "A", LF+"B" and LF.
                datas = stRead.ReadToEnd.Split(vbCr)
                intCnt = datas.Length
                ' Trim removes spaces but not LF, so a final piece that is only LF matches vbLf
                ' and is not counted. In the example above, 3 pieces become a count of 2, which is
                ' the number of lines, not the number of two-line records.
                If Trim(datas(intCnt - 1)) = vbLf Or Trim(datas(intCnt - 1)) = vbCrLf Or Trim(datas(intCnt - 1)) = "" Then
                    intCnt = intCnt - 1
                End If
                ' The line count is written before any master row is touched, so it is recorded
                ' even if the second pass later fails.
                If Not LPblnUpdCMH(intCnt) Then
                    Return False
                End If

                stRead.Close()
                ' Setting the reader to Nothing after closing it makes the Finally block skip a
                ' second Close.
                stRead = Nothing
            Catch e As Exception
                ' Errors are first shown in a message box and then logged with the file name, so
                ' the run pauses until the user dismisses it.
                MsgBox(e.ToString)
                .WriteLog(New String() {"ClsITE043", _
                                         "UpdateSHO", _
                                         "ファイル名=" & ITE099.strFilePath, _
                                         e.Message})
                Return False
            Finally
                If Not stRead Is Nothing Then stRead.Close()
            End Try

            ' OPENTEXT関数使用不可 -> ストリームで対応
            Try
                'ダウンロードデータの更新
                Dim strBuff As String

                ' The second pass reads with ReadLine, which accepts CR LF, LF or CR as line
                ' endings, unlike the CR-only split above.
                stRead = New StreamReader(ITE099.strFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))

                ' Each iteration consumes exactly two lines. Peek returning -1 at the top of the
                ' loop is the only normal way out.
                While stRead.Peek() <> -1
                    strBuff = stRead.ReadLine()

                    'ヘッダ行追加
                    Dim drRow As DataRow
                    ' A fresh row per pair, so no values from the previous record carry over
                    ' between ConvData calls.
                    drRow = dsTemp.Tables("ITMSHO").NewRow

                    'ヘッダ行追加
                    If Not clsITZ09H1.ConvData(strBuff, drRow) Then
                        Return False
                    End If


                    '次の行を読み込む
                    If stRead.Peek() <> -1 Then
                        ' The second line of the pair fills further columns of the same row that
                        ' the first line started.
                        strBuff = stRead.ReadLine()
                        'データ行追加
                        If Not clsITZ09H2.ConvData(strBuff, drRow) Then
                            Return False
                        End If
                    Else
                        ' A first line with no second line makes the whole run return False, while
                        ' every earlier pair has already been committed.
                        Return False
                    End If

                    ' The row is added to the in-memory table only after both lines convert
                    ' successfully.
                    dsTemp.Tables("ITMSHO").Rows.Add(drRow)

                    '商品マスタ処理
                    If Not LP_ReadSHO(drRow) Then
                        ' Stops at the first record that fails to insert or update; the remaining
                        ' lines are not processed.
                        Return False
                    End If
                End While

                stRead.Close()

            Catch e As Exception
                MsgBox(e.ToString)
                .WriteLog(New String() {"ClsITE043", _
                                         "UpdateSHO", _
                                         "ファイル名=" & ITE099.strFilePath, _
                                         e.Message})
                Return False
            Finally
                If Not stRead Is Nothing Then stRead.Close()
            End Try

            Return True
        End With

    End Function    'UpdateSHO

    '---------------------------------------------------------------------
    '*　機能    : 商品マスタ更新
    '*  戻り値：True = OK, False = NG
    '---------------------------------------------------------------------
    Public Function LP_ReadSHO(ByVal paraRow As DataRow) As Boolean

        ' Decides between insert and update for one product row. It selects ITMSHO rows with the
        ' same company and trading-partner codes and, when strUNIQUE is JAN_CD, SHO_CD or HSH_CD,
        ' also the same code of that kind; no rows found means insert.
        Dim dsTemp As DataSet

        Dim strWHERE As String

        Try
            With ITZ99Z
                strWHERE = ""
                strWHERE = strWHERE & " SELECT * FROM ITMSHO " & vbCrLf
                strWHERE = strWHERE & " WHERE  SHO_SYA_CD = '" & LP_SqlStr(paraRow("SHO_SYA_CD")) & "'" & vbCrLf
                strWHERE = strWHERE & "   AND  SHO_TRI_CD = '" & LP_SqlStr(paraRow("SHO_TRI_CD")) & "'" & vbCrLf

                ' For any other strUNIQUE value no code condition is added, so an existing row for
                ' the same company and partner leads to an update.
                Select Case strUNIQUE
                    Case "JAN_CD"
                        strWHERE = strWHERE & "   AND  SHO_JAN_CD = '" & LP_SqlStr(paraRow("SHO_JAN_CD")) & "'" & vbCrLf
                    Case "SHO_CD"
                        strWHERE = strWHERE & "   AND  SHO_SHO_CD = '" & LP_SqlStr(paraRow("SHO_SHO_CD")) & "'" & vbCrLf
                    Case "HSH_CD"
                        strWHERE = strWHERE & "   AND  SHO_HSH_CD = '" & LP_SqlStr(paraRow("SHO_HSH_CD")) & "'" & vbCrLf
                End Select

                '商品マスタ存在チェック
                .p_ITZ09D.OpenDataSet(dsTemp, "tempDT", strWHERE)

                ' An exception from any called method, for example a failed numeric conversion in
                ' LP_SqlNum, is caught below, shown, logged and returned as False.
                If dsTemp.Tables(0).Rows.Count = 0 Then
                    'マスタ追加
                    If Not LP_InsertSHO(paraRow) Then
                        Return False
                    End If
                Else
                    'マスタ更新
                    If Not LP_UpdateSHO(paraRow) Then
                        Return False
                    End If
                End If

            End With

            Return True

        Catch e As Exception
            MsgBox(e.ToString)
            ITZ99Z.WriteLog(New String() {"ClsITE043", _
                                     "LP_ReadSHO", _
                                     e.Message})
            Return False
        End Try

    End Function    'LP_ReadSHO

    '---------------------------------------------------------------------
    '*　機能    : 商品マスタ更新
    '*  戻り値：True = OK, False = NG
    '---------------------------------------------------------------------
    Public Function LP_UpdateSHO(ByVal paraRow As DataRow) As Boolean

        Dim strSql As String
        Dim strJAN As String
        Dim strSHO As String
        Dim strHSH As String
        Dim strMEI As String

        ' When the "yyyy" format gives fewer than four characters, the date part is built instead
        ' from GetSeireki using the configuration table; six characters starting at the third
        ' character of its result are passed to EditDateSrash, and the current time is appended.
        If Format(Date.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        ' IIf evaluates both branches. Prefixing "" turns DBNull into an empty string, and empty
        ' codes are replaced by blanks of fixed width: 13 for JAN, 20 for the product and HSH
        ' codes, 40 for the name.
        strJAN = IIf("" & paraRow("SHO_JAN_CD") = String.Empty, Space(13), paraRow("SHO_JAN_CD"))

        strSHO = IIf("" & paraRow("SHO_SHO_CD") = String.Empty, Space(20), paraRow("SHO_SHO_CD"))

        strHSH = IIf("" & paraRow("SHO_HSH_CD") = String.Empty, Space(20), paraRow("SHO_HSH_CD"))

        strMEI = IIf("" & paraRow("SHO_SHO_NM") = String.Empty, Space(40), paraRow("SHO_SHO_NM"))

        'データ更新処理
        With ITZ99Z
            strSql = "UPDATE ITMSHO SET " & vbCrLf

            ' The column named by strUNIQUE is left out of SET because it identifies the row in
            ' the WHERE clause; the other two codes are overwritten. With an unknown strUNIQUE
            ' none of the three codes is updated.
            Select Case strUNIQUE
                Case "JAN_CD"
                    strSql = strSql & "SHO_SHO_CD = '" & LP_SqlStr(strSHO) & "'," & vbCrLf
                    strSql = strSql & "SHO_HSH_CD = '" & LP_SqlStr(strHSH) & "',"
                Case "SHO_CD"
                    strSql = strSql & "SHO_JAN_CD = '" & LP_SqlStr(strJAN) & "'," & vbCrLf
                    strSql = strSql & "SHO_HSH_CD = '" & LP_SqlStr(strHSH) & "',"
                Case "HSH_CD"
                    strSql = strSql & "SHO_JAN_CD = '" & LP_SqlStr(strJAN) & "'," & vbCrLf
                    strSql = strSql & "SHO_SHO_CD = '" & LP_SqlStr(strSHO) & "',"
            End Select

            strSql = strSql & "SHO_SHO_NM = '" & LP_SqlStr(strMEI) & "'," & vbCrLf
            strSql = strSql & "SHO_SHO_KKK = '" & LP_SqlStr(paraRow("SHO_SHO_KKK")) & "'," & vbCrLf
            strSql = strSql & "SHO_SHO_IRO = '" & LP_SqlStr(paraRow("SHO_SHO_IRO")) & "'," & vbCrLf
            strSql = strSql & "SHO_SHO_SIZ = '" & LP_SqlStr(paraRow("SHO_SHO_SIZ")) & "'," & vbCrLf
            ' Numeric columns go through LP_SqlNum and are written without quotes; the FIL_NUM
            ' columns are written as quoted strings.
            strSql = strSql & "SHO_IRISU = " & LP_SqlNum(paraRow("SHO_IRISU")) & "," & vbCrLf
            strSql = strSql & "SHO_TANI = '" & LP_SqlStr(paraRow("SHO_TANI")) & "'," & vbCrLf
            strSql = strSql & "SHO_GEN_TAN = " & LP_SqlNum(paraRow("SHO_GEN_TAN")) & "," & vbCrLf
            strSql = strSql & "SHO_BAI_TAN = " & LP_SqlNum(paraRow("SHO_BAI_TAN")) & "," & vbCrLf
            strSql = strSql & "SHO_OPT_TAN = " & LP_SqlNum(paraRow("SHO_OPT_TAN")) & "," & vbCrLf
            strSql = strSql & "SHO_BUN_CD = '" & LP_SqlStr(paraRow("SHO_BUN_CD")) & "'," & vbCrLf
            strSql = strSql & "SHO_FIL_CHR1 = '" & LP_SqlStr(paraRow("SHO_FIL_CHR1")) & "'," & vbCrLf
            strSql = strSql & "SHO_FIL_CHR2 = '" & LP_SqlStr(paraRow("SHO_FIL_CHR2")) & "'," & vbCrLf
            strSql = strSql & "SHO_FIL_NUM1 = '" & LP_SqlStr(paraRow("SHO_FIL_NUM1")) & "'," & vbCrLf
            strSql = strSql & "SHO_FIL_NUM2 = '" & LP_SqlStr(paraRow("SHO_FIL_NUM2")) & "'," & vbCrLf
            ' Each update clears the update flag and the delete flag to 0 and stamps the update
            ' time.
            strSql = strSql & "SHO_UPD_KBN = 0," & vbCrLf
            strSql = strSql & "SHO_UPD_DT = '" & strNow & "'," & vbCrLf
            strSql = strSql & "SHO_DEL_F = 0" & vbCrLf
            ' The WHERE clause uses the raw key value from the file, not the blank-padded value,
            ' so an empty key only matches a stored empty key.
            strSql = strSql & " WHERE  SHO_SYA_CD = '" & LP_SqlStr(paraRow("SHO_SYA_CD")) & "'" & vbCrLf
            strSql = strSql & "   AND  SHO_TRI_CD = '" & LP_SqlStr(paraRow("SHO_TRI_CD")) & "'" & vbCrLf

            Select Case strUNIQUE
                Case "JAN_CD"
                    strSql = strSql & " AND  SHO_JAN_CD = '" & LP_SqlStr(paraRow("SHO_JAN_CD")) & "'" & vbCrLf
                Case "SHO_CD"
                    strSql = strSql & " AND  SHO_SHO_CD = '" & LP_SqlStr(paraRow("SHO_SHO_CD")) & "'" & vbCrLf
                Case "HSH_CD"
                    strSql = strSql & " AND  SHO_HSH_CD = '" & LP_SqlStr(paraRow("SHO_HSH_CD")) & "'"
            End Select

            ' The transaction covers this one statement only; a failed Execute is rolled back and
            ' reported as False to LP_ReadSHO.
            .p_ITZ09D.BeginTrans()
            If .p_ITZ09D.Execute(strSql) Then
                .p_ITZ09D.CommitTrans()
                Return True
            Else
                .p_ITZ09D.RollbackTrans()
                Return False
            End If

        End With

    End Function    'LP_UpdateSHO

    '---------------------------------------------------------------------
    '*　機能    : 商品マスタ新規登録処理
    '*  戻り値：True = OK, False = NG
    '---------------------------------------------------------------------
    Public Function LP_InsertSHO(ByVal paraRow As DataRow) As Boolean

        Dim strSql As String
        Dim strJAN As String
        Dim strSHO As String
        Dim strHSH As String
        Dim strMEI As String

        ' Same timestamp rule as in LP_UpdateSHO; strNow is written below as both the creation
        ' time and the update time.
        If Format(Date.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        ' Empty codes and names are stored as fixed-width blanks, the same padding that
        ' LP_UpdateSHO writes.
        strJAN = IIf("" & paraRow("SHO_JAN_CD") = String.Empty, Space(13), paraRow("SHO_JAN_CD"))

        strSHO = IIf("" & paraRow("SHO_SHO_CD") = String.Empty, Space(20), paraRow("SHO_SHO_CD"))

        strHSH = IIf("" & paraRow("SHO_HSH_CD") = String.Empty, Space(20), paraRow("SHO_HSH_CD"))

        strMEI = IIf("" & paraRow("SHO_SHO_NM") = String.Empty, Space(40), paraRow("SHO_SHO_NM"))

        With ITZ99Z
            '新規マスタ追加
            ' This INSERT has no column list, so the 24 values below must follow the ITMSHO column
            ' order exactly. Adding or reordering a table column breaks this statement.
            strSql = "INSERT INTO ITMSHO VALUES(" & vbCrLf
            ' The key columns come first: company code, then trading-partner code, then the three
            ' product codes.
            strSql = strSql & "'" & LP_SqlStr(paraRow("SHO_SYA_CD")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("SHO_TRI_CD")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(strJAN) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(strSHO) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(strHSH) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(strMEI) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("SHO_SHO_KKK")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("SHO_SHO_IRO")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("SHO_SHO_SIZ")) & "'," & vbCrLf
            strSql = strSql & LP_SqlNum(paraRow("SHO_IRISU")) & "," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("SHO_TANI")) & "'," & vbCrLf
            strSql = strSql & LP_SqlNum(paraRow("SHO_GEN_TAN")) & "," & vbCrLf
            strSql = strSql & LP_SqlNum(paraRow("SHO_BAI_TAN")) & "," & vbCrLf
            strSql = strSql & LP_SqlNum(paraRow("SHO_OPT_TAN")) & "," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("SHO_BUN_CD")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("SHO_FIL_CHR1")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("SHO_FIL_CHR2")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("SHO_FIL_NUM1")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("SHO_FIL_NUM2")) & "'," & vbCrLf
            ' The last five values are flag 0, strNow, flag 0, strNow and flag 0, matching the
            ' flag/timestamp pattern used in the update.
            strSql = strSql & "0," & vbCrLf
            strSql = strSql & "'" & strNow & "'," & vbCrLf
            strSql = strSql & "0," & vbCrLf
            strSql = strSql & "'" & strNow & "'," & vbCrLf
            strSql = strSql & "0)" & vbCrLf

            ' Insert failures are rolled back one statement at a time, just like updates.
            .p_ITZ09D.BeginTrans()
            If .p_ITZ09D.Execute(strSql) Then
                .p_ITZ09D.CommitTrans()
                Return True
            Else
                .p_ITZ09D.RollbackTrans()
                Return False
            End If

        End With

    End Function    'LP_InsertSHO


    '---------------------------------------------------------------------
    '*　機能    : 店マスタ更新
    '*  戻り値：True = OK, False = NG
    '---------------------------------------------------------------------
    Public Function UpdateMSE() As Boolean

        Dim strFormatName As String = String.Empty
        Dim dsTemp As DataSet
        Dim stRead As StreamReader

        With ITZ99Z
            ' TMSFMT1 and TMSFMT2 play the same first-line and second-line roles for store records
            ' that the TSHFMT formats play for products.
            Dim clsITZ09H1 As New ITZP.ClsITZ09H(ITZ99Z, "TMSFMT1")
            Dim clsITZ09H2 As New ITZP.ClsITZ09H(ITZ99Z, "TMSFMT2")

            '更新レコードフォーマット作成
            If Not clsITZ09H1.GetRecordInf() Then
                Return False
            End If

            If Not clsITZ09H2.GetRecordInf() Then
                Return False
            End If

            ' Supplies the ITMMSE schema for NewRow; lookups and writes happen per row in
            ' LP_ReadMSE.
            If Not .p_ITZ09D.GetMDBTableDataSet("ITMMSE", dsTemp) Then
                Return False
            End If

            'ファイルパスチェック
            If ITE099.strFilePath = String.Empty Then
                .p_ITZ09C.ShowMsgBox(91, "ダウンロードファイル格納パスを取得エラー", "CLSITE043")
                Return False
            End If

            Try
                Dim sReader As String
                Dim datas As String()
                Dim intCnt As Integer

                stRead = New StreamReader(ITE099.strFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))

                ' The line count uses the same CR split and trailing-piece rule as UpdateSHO, so
                ' it also counts lines rather than record pairs.
                sReader = stRead.ReadToEnd

                datas = New String(0) {}
                datas = sReader.Split(vbCr)
                intCnt = datas.Length
                If Trim(datas(intCnt - 1)) = vbLf Or Trim(datas(intCnt - 1)) = vbCrLf Or Trim(datas(intCnt - 1)) = "" Then
                    intCnt = intCnt - 1
                End If
                ' The count update is its own statement outside any transaction, and a False from
                ' it stops the run before the second pass.
                If Not LPblnUpdCMH(intCnt) Then
                    Return False
                End If

                stRead.Close()
                ' Clearing the reference keeps the Finally block from closing this reader a second
                ' time.
                stRead = Nothing
            Catch e As Exception
                MsgBox(e.ToString)
                .WriteLog(New String() {"ClsITE043", _
                                         "UpdateMSE", _
                                         "ファイル名=" & ITE099.strFilePath, _
                                         e.Message})
                Return False
            Finally
                If Not stRead Is Nothing Then stRead.Close()
            End Try

            Try
                'ダウンロードデータの更新
                Dim strBuff As String
                ' The row variable is declared once outside the loop, but a new row is created on
                ' each pass, so records do not share values.
                Dim drRow As DataRow

                ' OPENTEXT関数使用不可 -> ストリームで対応
                stRead = New StreamReader(ITE099.strFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))

                ' Line pairs are processed exactly as in UpdateSHO; a trailing unpaired line ends
                ' the run with False.
                While stRead.Peek() <> -1
                    strBuff = stRead.ReadLine()

                    'ヘッダ行追加
                    drRow = dsTemp.Tables("ITMMSE").NewRow

                    'ヘッダ行追加
                    If Not clsITZ09H1.ConvData(strBuff, drRow) Then
                        Return False
                    End If

                    '次の行を読み込む
                    If stRead.Peek() <> -1 Then
                        strBuff = stRead.ReadLine()
                        'データ行追加
                        If Not clsITZ09H2.ConvData(strBuff, drRow) Then
                            Return False
                        End If
                    Else
                        Return False
                    End If

                    dsTemp.Tables("ITMMSE").Rows.Add(drRow)

                    '店マスタ処理
                    If Not LP_ReadMSE(drRow) Then
                        ' A failed insert or update stops the loop, and the Finally block still
                        ' closes the reader.
                        Return False
                    End If
                End While

                ' This return runs before the Finally block closes the reader.
                Return True

            Catch e As Exception
                MsgBox(e.ToString)
                .WriteLog(New String() {"ClsITE043", _
                                         "UpdateMSE", _
                                         "ファイル名=" & ITE099.strFilePath, _
                                         e.Message})
                Return False
            Finally
                stRead.Close()
            End Try
        End With

    End Function    'UpdateMSE

    '---------------------------------------------------------------------
    '*　機能    : 店マスタ更新
    '*  戻り値：True = OK, False = NG
    '---------------------------------------------------------------------
    Public Function LP_ReadMSE(ByVal paraRow As DataRow) As Boolean

        Dim dsTemp As DataSet

        Dim strWHERE As String

        Try
            With ITZ99Z
                strWHERE = ""
                strWHERE = strWHERE & " SELECT * FROM ITMMSE " & vbCrLf
                strWHERE = strWHERE & " WHERE  MSE_SYA_CD = '" & LP_SqlStr(paraRow("MSE_SYA_CD")) & "'" & vbCrLf
                strWHERE = strWHERE & "   AND  MSE_TRI_CD = '" & LP_SqlStr(paraRow("MSE_TRI_CD")) & "'" & vbCrLf

                ' With "NO", stores are identified by company, partner and store code. Otherwise
                ' MSE_DATA_KBN decides whether the group code alone or the group plus store code
                ' is the key.
                If strMSEGRP = "NO" Then
                    strWHERE = strWHERE & "   AND  MSE_MSE_CD = '" & LP_SqlStr(paraRow("MSE_MSE_CD")) & "'" & vbCrLf
                Else
                    If paraRow("MSE_DATA_KBN") = "0" Then
                        ' MSE_DATA_KBNが0:DTの場合は、MSE_GRP_CDのみ
                        strWHERE = strWHERE & "   AND  MSE_GRP_CD = '" & LP_SqlStr(paraRow("MSE_GRP_CD")) & "'" & vbCrLf
                    Else
                        ' A non-zero data kind narrows the match to the group code together with
                        ' the store code.
                        strWHERE = strWHERE & "   AND  MSE_GRP_CD = '" & LP_SqlStr(paraRow("MSE_GRP_CD")) & "'" & vbCrLf
                        strWHERE = strWHERE & "   AND  MSE_MSE_CD = '" & LP_SqlStr(paraRow("MSE_MSE_CD")) & "'" & vbCrLf
                    End If
                End If

                '店マスタ存在チェック
                .p_ITZ09D.OpenDataSet(dsTemp, "tempDT", strWHERE)

                ' No matching row means insert; any number of matches means update, and that
                ' update touches every row its WHERE clause matches.
                If dsTemp.Tables(0).Rows.Count = 0 Then
                    '店マスタ追加
                    If Not LP_InsertMSE(paraRow) Then
                        Return False
                    End If
                Else
                    '店マスタ更新
                    If Not LP_UpdateMSE(paraRow) Then
                        Return False
                    End If
                End If

            End With

            Return True

        Catch e As Exception
            MsgBox(e.ToString)
            ITZ99Z.WriteLog(New String() {"ClsITE043", _
                                     "LP_ReadMSE", _
                                     e.Message})
            Return False
        End Try

    End Function    'LP_ReadMSE

    '---------------------------------------------------------------------
    '*　機能    : 店マスタ更新
    '*  戻り値：True = OK, False = NG
    '---------------------------------------------------------------------
    Public Function LP_UpdateMSE(ByVal paraRow As DataRow) As Boolean

        Dim strSql As String

        If Format(Date.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        'データ更新処理
        With ITZ99Z
            ' The transaction opens before the SQL is built; nothing runs against the database
            ' until Execute, which commits or rolls back.
            .p_ITZ09D.BeginTrans()

            strSql = "UPDATE ITMMSE SET " & vbCrLf
            ' Name, address, contact and filler columns are all overwritten from the file row,
            ' with no blank padding as in the product update.
            strSql = strSql & "MSE_MSE_NM = '" & LP_SqlStr(paraRow("MSE_MSE_NM")) & "'," & vbCrLf
            strSql = strSql & "MSE_MSE_KANA = '" & LP_SqlStr(paraRow("MSE_MSE_KANA")) & "'," & vbCrLf
            strSql = strSql & "MSE_PST_CD = '" & LP_SqlStr(paraRow("MSE_PST_CD")) & "'," & vbCrLf
            strSql = strSql & "MSE_ADD = '" & LP_SqlStr(paraRow("MSE_ADD")) & "'," & vbCrLf
            strSql = strSql & "MSE_TEL = '" & LP_SqlStr(paraRow("MSE_TEL")) & "'," & vbCrLf
            strSql = strSql & "MSE_FAX = '" & LP_SqlStr(paraRow("MSE_FAX")) & "'," & vbCrLf
            strSql = strSql & "MSE_TAN_NM = '" & LP_SqlStr(paraRow("MSE_TAN_NM")) & "'," & vbCrLf
            strSql = strSql & "MSE_FIL_CHR1 = '" & LP_SqlStr(paraRow("MSE_FIL_CHR1")) & "'," & vbCrLf
            strSql = strSql & "MSE_FIL_CHR2 = '" & LP_SqlStr(paraRow("MSE_FIL_CHR2")) & "'," & vbCrLf
            strSql = strSql & "MSE_FIL_NUM1 = '" & LP_SqlStr(paraRow("MSE_FIL_NUM1")) & "'," & vbCrLf
            strSql = strSql & "MSE_FIL_NUM2 = '" & LP_SqlStr(paraRow("MSE_FIL_NUM2")) & "'," & vbCrLf
            strSql = strSql & "MSE_UPD_KBN = 0," & vbCrLf
            strSql = strSql & "MSE_UPD_DT = '" & strNow & "'," & vbCrLf
            strSql = strSql & "MSE_DEL_F = 0" & vbCrLf
            strSql = strSql & " WHERE  MSE_SYA_CD = '" & LP_SqlStr(paraRow("MSE_SYA_CD")) & "'" & vbCrLf
            strSql = strSql & "   AND  MSE_TRI_CD = '" & LP_SqlStr(paraRow("MSE_TRI_CD")) & "'" & vbCrLf

            ' This WHERE clause follows the same key choice as LP_ReadMSE, so the rows updated are
            ' the ones that lookup found.
            If strMSEGRP = "NO" Then
                strSql = strSql & "   AND  MSE_MSE_CD = '" & LP_SqlStr(paraRow("MSE_MSE_CD")) & "'" & vbCrLf
            Else
                If paraRow("MSE_DATA_KBN") = "0" Then
                    ' MSE_DATA_KBNが0:DTの場合は、MSE_GRP_CDのみ
                    strSql = strSql & "   AND  MSE_GRP_CD = '" & LP_SqlStr(paraRow("MSE_GRP_CD")) & "'" & vbCrLf
                Else
                    ' MSE_DATA_KBNが0以外:SYの場合は、MSE_GRP_CDとMSE_MSE_CD
                    strSql = strSql & "   AND  MSE_GRP_CD = '" & LP_SqlStr(paraRow("MSE_GRP_CD")) & "'" & vbCrLf
                    strSql = strSql & "   AND  MSE_MSE_CD = '" & LP_SqlStr(paraRow("MSE_MSE_CD")) & "'" & vbCrLf
                End If
            End If

            If .p_ITZ09D.Execute(strSql) Then
                .p_ITZ09D.CommitTrans()
                Return True
            Else
                .p_ITZ09D.RollbackTrans()
                Return False
            End If

        End With

    End Function    'LP_UpdateMSE

    '---------------------------------------------------------------------
    '*　機能    : 店マスタ新規登録処理
    '*  戻り値：True = OK, False = NG
    '---------------------------------------------------------------------
    Public Function LP_InsertMSE(ByVal paraRow As DataRow) As Boolean

        Dim strSql As String

        If Format(Date.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        With ITZ99Z
            '新規マスタ追加
            .p_ITZ09D.BeginTrans()

            ' Values follow the ITMMSE column order: data kind, company, group, store, partner,
            ' then the descriptive columns and the flag/timestamp tail.
            strSql = "INSERT INTO ITMMSE VALUES("
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_DATA_KBN")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_SYA_CD")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_GRP_CD")) & "'," & vbCrLf
            ' For example, a group record with code G01 and an empty store code is inserted with
            ' G01 in both the group and store columns.
            If paraRow("MSE_MSE_CD") = String.Empty Then
                ' 店CDが無ければグループCDを入れる
                strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_GRP_CD")) & "'," & vbCrLf
            Else
                strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_MSE_CD")) & "'," & vbCrLf
            End If
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_TRI_CD")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_MSE_NM")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_MSE_KANA")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_PST_CD")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_ADD")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_TEL")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_FAX")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_TAN_NM")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_FIL_CHR1")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_FIL_CHR2")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_FIL_NUM1")) & "'," & vbCrLf
            strSql = strSql & "'" & LP_SqlStr(paraRow("MSE_FIL_NUM2")) & "'," & vbCrLf
            ' The tail has five values: flag 0, strNow, flag 0, strNow and flag 0, the same layout
            ' as the ITMSHO insert.
            strSql = strSql & "0," & vbCrLf
            strSql = strSql & "'" & strNow & "'," & vbCrLf
            strSql = strSql & "0," & vbCrLf
            strSql = strSql & "'" & strNow & "'," & vbCrLf
            strSql = strSql & "0)" & vbCrLf

            ' A single-statement transaction, as in the other insert and update methods.
            If .p_ITZ09D.Execute(strSql) Then
                .p_ITZ09D.CommitTrans()
                Return True
            Else
                .p_ITZ09D.RollbackTrans()
                Return False
            End If

        End With

    End Function    'LP_InsertMSE

    ''********************************************************************************
    '   処理概要    :   CMHレコードを更新
    '   　 引数     :   intCnt : 受信件数
    '   　 戻り値   :   True :   成功
    '               :   False:   失敗
    ''********************************************************************************
    Private Function LPblnUpdCMH(ByVal intCnt As Integer) As Boolean

        '「CMH」レコード更新処理
        Dim strUpdate As String = "UPDATE ITCCMH" & " SET "
        ' Stores the line count from the first file pass in CMH_SR_CNT, selecting the row by the
        ' chain and vendor codes held on ITZ99Z and by SR_KBN '1'.
        strUpdate = strUpdate & " ITCCMH.CMH_SR_CNT = " & intCnt & vbCrLf
        strUpdate = strUpdate & " WHERE ITCCMH.CMH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strUpdate = strUpdate & " AND ITCCMH.CMH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strUpdate = strUpdate & " AND ITCCMH.CMH_SR_KBN = '1'" & vbCrLf
        ' The subquery takes the newest CMH_ADD_DT for the chain/vendor pair across all SR_KBN
        ' values, so a row is updated only when that newest row also has SR_KBN '1'.
        strUpdate = strUpdate & " AND ITCCMH.CMH_ADD_DT = "
        strUpdate = strUpdate & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'"
        strUpdate = strUpdate & " AND ITCCMH.CMH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "')"

        ' There is no transaction here; the result depends only on whether Execute reports
        ' success.
        If ITZ99Z.p_ITZ09D.Execute(strUpdate) Then
            LPblnUpdCMH = True
        Else
            LPblnUpdCMH = False
        End If

    End Function

    '---------------------------------------------------------------------
    '*　機能    : SQL文字列値の引用符エスケープ
    '---------------------------------------------------------------------
    Private Function LP_SqlStr(ByVal paraValue As Object) As String

        ' Concatenating with "" turns Nothing or DBNull into an empty string; each single quote is
        ' then doubled, so O'Neil becomes O''Neil inside the quoted SQL literal.
        Dim strValue As String = "" & paraValue
        Return strValue.Replace("'", "''")

    End Function

    '---------------------------------------------------------------------
    '*　機能    : SQL数値リテラルへの変換
    '---------------------------------------------------------------------
    Private Function LP_SqlNum(ByVal paraValue As Object) As String

        ' CDec converts the value and the invariant culture always prints a period as the decimal
        ' separator, for example 12.5 becomes "12.5"; a value CDec cannot convert throws, and the
        ' calling Try block catches it.
        Return CDec(paraValue).ToString(System.Globalization.CultureInfo.InvariantCulture)

    End Function

End Class

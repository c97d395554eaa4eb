' Marks the ITTDSH headers listed in the c_STROKSSH table of a DataSet with a timestamp and flag,
' then, for each listed header, runs a fixed sequence of SQL statements that refresh or add ITTSSS
' rows from ITTDSS and update further tables. Every statement is built as a string, with key
' values spliced in through LPstrEditSQL, and run through ITZ99Z.p_ITZ09D.Execute. Each method
' returns False at the first failing statement and True otherwise. The builders shown pick headers
' by ITZ99Z.p_strChainCD, the row's key fields, a set DSH_SHK_DT, a null DSH_SHS_DT and DSH_DEL_F
' = 0. A header therefore only takes part once DSH_SHK_DT is filled, which LPblnUpdateDB_02 does
' for the same keys.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ99Z
Imports System.Data.SqlClient
Imports ITBP.ClsITB02Z

Partial Public Class ClsPRISATRO027

    '   変数宣言

    '   定数宣言

    '   Public 変数宣言

    Private Function LPblnUpdateDB_02(ByRef dsTemp As DataSet) As Boolean

        Dim drTemp As DataRow                       ' rowの位置
        Dim strSQL As String                        ' SQL文
        Dim strEOL As String = vbCrLf               ' 改行コード

        ' Failure is the default, so every early Exit Function below reports False without further
        ' assignment.
        LPblnUpdateDB_02 = False

        ' One UPDATE is run per row, one at a time; an empty table skips the loop and the method
        ' returns True without touching the database.
        For Each drTemp In dsTemp.Tables(c_STROKSSH).Rows
            ' SQL文設定
            strSQL = "UPDATE ITTDSH SET "
            ' DSH_SHK_DT and DSH_UPD_DT both receive p_STRUpdateTime, so every header marked in
            ' one call carries the same stamp. Once DSH_SHK_DT is non-null, the header passes the
            ' DSH_SHK_DT IS NOT NULL filter used by the ITTSSS and ITTSSM statements below.
            strSQL = strSQL & strEOL & " DSH_SHK_DT  = '" & p_STRUpdateTime & "'"
            strSQL = strSQL & strEOL & ",DSH_JYO_FLG = '1'"
            strSQL = strSQL & strEOL & ",DSH_UPD_DT  = '" & p_STRUpdateTime & "'"
            ' Here the company key comes from the row's SSH_SYA_CD, whereas the statement builders
            ' below use ITZ99Z.p_strChainCD instead.
            strSQL = strSQL & strEOL & "WHERE DSH_SYA_CD = " & LPstrEditSQL(drTemp("SSH_SYA_CD"), True, False, "")
            strSQL = strSQL & strEOL & "AND   DSH_BST_CD = " & LPstrEditSQL(drTemp("SSH_BST_CD"), True, False, "")
            strSQL = strSQL & strEOL & "AND   DSH_MSE_CD = " & LPstrEditSQL(drTemp("SSH_MSE_CD"), True, False, "")
            strSQL = strSQL & strEOL & "AND   DSH_SEI_CD = " & LPstrEditSQL(drTemp("SSH_SEI_CD"), True, False, "")
            strSQL = strSQL & strEOL & "AND   DSH_TRI_CD = " & LPstrEditSQL(drTemp("SSH_TRI_CD"), True, False, "")
            ' The date key is the only one passed with False as the second argument, so it is not
            ' edited the same way as the other keys; the ITTDSH filters in the other builders pass
            ' it the same way.
            strSQL = strSQL & strEOL & "AND   DSH_NOU_DT = " & LPstrEditSQL(drTemp("SSH_NOU_DT"), False, False, "")
            strSQL = strSQL & strEOL & "AND   DSH_DEN_NO = " & LPstrEditSQL(drTemp("SSH_DEN_NO"), True, False, "")
            strSQL = strSQL & strEOL & "AND   DSH_REN_NO = " & LPstrEditSQL(drTemp("SSH_REN_NO"), True, False, "")

            ' SQL実行
            If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                ' Stops at the first failed row; the UPDATEs already run for earlier rows have
                ' been executed and nothing here reverses them.
                Exit Function
            End If
        Next

        ' 戻り値に成功をセット
        LPblnUpdateDB_02 = True

    End Function

    ''' <summary>
    ''' For each row of the c_STROKSSH table, runs fourteen database steps in a fixed order and
    ''' returns True only if all of them succeed for all rows.
    ''' </summary>
    Public Function LPblnInsertDB(ByRef dsTemp As DataSet) As Boolean

        Dim drTemp() As DataRow                     ' rowの位置
        Dim strSQL As String                        ' SQL文

        LPblnInsertDB = False

        ' Select() with no filter returns every row as an array; for an empty table
        ' GetUpperBound(0) is -1, so the loop below runs zero times and the result is True.
        drTemp = dsTemp.Tables(c_STROKSSH).Select()

        ' All fourteen steps finish for one row before the next row starts; rows are handled in
        ' the order Select() returned them.
        With drTemp
            ' 出庫指示データの件数分誰渡しSQLを発生させる
            For i As Integer = 0 To .GetUpperBound(0)
                ' 出庫指示データ(ＳＳＳ)の更新SQLの取得
                strSQL = LPstrSQLSSSUpd(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    ' Any failed step ends the whole method at once. For example, with three rows,
                    ' a failure at row 2's fifth step leaves row 1's fourteen statements and row
                    ' 2's first four already executed, with no undo here.
                    Exit Function
                End If

                ' 出庫指示データ(ＳＳＳ)の登録SQLの取得
                strSQL = LPstrSQLSSSIns(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    ' The ITTSSS UPDATE runs before this INSERT. The UPDATE only reaches headers
                    ' that already have an ITTSSH row, and the INSERT only takes headers with no
                    ' undeleted ITTSSH row, so together they cover each header once. Any later
                    ' step that writes ITTSSH rows for the same key must stay after this INSERT,
                    ' or the NOT IN filter would exclude the header.
                    Exit Function
                End If

                ' 出庫指示データ(ＳＳＭ)の更新SQLの取得
                If LPstrSQLSSMDel0(drTemp(i)) = False Then
                    ' LPstrSQLSSMDel0 runs its own DELETE and returns the Execute result, so only
                    ' its Boolean is checked here instead of a SQL string being passed to Execute.
                    Exit Function
                End If

                ' 出庫指示データ(ＳＳＭ)の登録SQLの取得
                strSQL = LPstrSQLSSMIns(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    ' By this point, ITTSSM rows joined to this header's matching ITTDSH row were
                    ' already deleted by LPstrSQLSSMDel0.
                    Exit Function
                End If

                ' 順位ベース(出庫)の更新SQLの取得
                strSQL = LPstrSQLSSMUpd(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Exit Function
                End If

                ' 順位ベース(入庫)の更新SQLの取得
                strSQL = LPstrSQLSSMUpd2(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Exit Function
                End If

                ' 出庫指示データの更新SQLの取得
                strSQL = LPstrSQLSSHDel0(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Exit Function
                End If

                ' 出庫指示データの登録SQLの取得
                strSQL = LPstrSQLSSHIns(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Exit Function
                End If

                ' 出庫指示データの更新SQLの取得
                strSQL = LPstrSQLSSHUpd(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Exit Function
                End If

                ' 出庫指示データの更新SQLの取得
                strSQL = LPstrSQLSSHUpd2(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Exit Function
                End If

                ' ﾄﾗﾝｻﾞｸｼｮﾝ詳細の更新SQLの取得
                strSQL = LPstrSQLSSHUpd3(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Exit Function
                End If

                ' 出荷指示(ITTSSH)の更新SQLの取得
                strSQL = LPstrSQLSSHUpd4(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Exit Function
                End If

                ' 出荷進度の更新SQLの取得
                strSQL = UpdateStatus(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Exit Function
                End If


                ' 状態区分の更新SQLの取得
                strSQL = LP_UpdJYO_KBN(drTemp(i))
                ' SQL実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    ' Reached only after all fourteen steps for this row succeeded.
                    Exit Function
                End If
            Next
        End With

        ' 戻り値に成功をセット
        LPblnInsertDB = True

    End Function

    ''' <summary>
    ''' Deletes the ITTSSM rows whose eight key columns match one ITTDSH header selected by the
    ''' row's keys and the same state filters as the ITTSSS statements, then returns whether Execute
    ''' succeeded.
    ''' </summary>
    Private Function LPstrSQLSSMDel0(ByRef drTemp As DataRow) As Boolean

        Dim strSQL As String                                    ' SQL文
        Dim strEOL As String = vbCrLf                           ' 改行コード


        '初期化
        strSQL = ""

        '破棄SQL文設定
        strSQL = strSQL & strEOL & "DELETE ITTSSM.*"
        ' The statement begins with a line break, because strSQL starts empty and each piece is
        ' prefixed with strEOL. It deletes from ITTSSM only, using the DELETE table.* FROM join
        ' form; ITTDSH serves just to select the header.
        strSQL = strSQL & strEOL & "FROM ITTSSM"
        strSQL = strSQL & strEOL & "INNER JOIN ITTDSH"
        strSQL = strSQL & strEOL & "ON    ITTDSH.DSH_SYA_CD = ITTSSM.SSM_SYA_CD"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_BST_CD = ITTSSM.SSM_BST_CD"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_MSE_CD = ITTSSM.SSM_MSE_CD"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_TRI_CD = ITTSSM.SSM_TRI_CD"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_NOU_DT = ITTSSM.SSM_NOU_DT"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_SEI_CD = ITTSSM.SSM_SEI_CD"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_DEN_NO = ITTSSM.SSM_DEN_NO"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_REN_NO = ITTSSM.SSM_REN_NO"
        ' The company key comes from ITZ99Z.p_strChainCD rather than from the row, while the other
        ' seven keys come from the DataRow.
        strSQL = strSQL & strEOL & "WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_TRI_CD  = " & LPstrEditSQL(drTemp("SSH_TRI_CD"), True, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_BST_CD = " & LPstrEditSQL(drTemp("SSH_BST_CD"), True, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_MSE_CD = " & LPstrEditSQL(drTemp("SSH_MSE_CD"), True, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_SEI_CD = " & LPstrEditSQL(drTemp("SSH_SEI_CD"), True, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_NOU_DT = " & LPstrEditSQL(drTemp("SSH_NOU_DT"), False, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_DEN_NO = " & LPstrEditSQL(drTemp("SSH_DEN_NO"), True, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_REN_NO = " & LPstrEditSQL(drTemp("SSH_REN_NO"), True, False, "")
        ' Only headers with DSH_SHK_DT set, DSH_SHS_DT still null and DSH_DEL_F = 0 qualify, the
        ' same three conditions used by LPstrSQLSSSUpd and LPstrSQLSSSIns.
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_SHS_DT IS NULL"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_DEL_F = 0"

        ' Any Execute failure is passed straight back, so LPblnInsertDB stops before its ITTSSM
        ' insert step.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
            Return False
        Else
            Return True
        End If

    End Function

    ' 出庫指示データ(ＳＳＳ)の更新SQL取得
    Private Function LPstrSQLSSSUpd(ByRef drTemp As DataRow) As String
        Dim strSQL As String                            ' SQL文
        Dim strEOL As String                            ' 改行コード
        strEOL = vbCrLf

        'SQL作成
        strSQL = ""
        ' Builds a multi-table UPDATE that copies four columns from ITTDSS into matching ITTSSS
        ' rows. The joins are nested in parentheses: ITTDSH to ITTDSM, then to ITTDSS, then the
        ' whole result to ITTSSH, and finally to ITTSSS.
        strSQL = strSQL & "      UPDATE ITTSSS INNER JOIN ("
        strSQL = strSQL & strEOL & " ITTSSH INNER JOIN ((ITTDSH " ' 2014.10.09 明細数最適化
        strSQL = strSQL & strEOL & " INNER JOIN ITTDSM "
        strSQL = strSQL & strEOL & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD) " ' 2014.11.21 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO)) " ' 2014.11.21 明細数最適化不具合修正
        strSQL = strSQL & strEOL & " INNER JOIN ITTDSS "
        ' ITTDSS joins ITTDSM on the eight header keys plus DSM_GYO_NO, so each ITTDSS row is tied
        ' to its own ITTDSM line.
        strSQL = strSQL & strEOL & "     ON  (ITTDSS.DSS_SYA_CD  = ITTDSM.DSM_SYA_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_BST_CD  = ITTDSM.DSM_BST_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_MSE_CD  = ITTDSM.DSM_MSE_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_SEI_CD  = ITTDSM.DSM_SEI_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_TRI_CD  = ITTDSM.DSM_TRI_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_NOU_DT  = ITTDSM.DSM_NOU_DT) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_DEN_NO  = ITTDSM.DSM_DEN_NO) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_REN_NO  = ITTDSM.DSM_REN_NO) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_GYO_NO  = ITTDSM.DSM_GYO_NO)) " ' 2014.11.21 明細数最適化不具合修正
        ' The inner join to ITTSSH means that a header with no ITTSSH row yields no joined rows,
        ' so nothing is updated for it. Such headers are handled by LPstrSQLSSSIns instead.
        strSQL = strSQL & strEOL & "     ON  (ITTDSH.DSH_SYA_CD  = ITTSSH.SSH_SYA_CD)"
        strSQL = strSQL & strEOL & "     AND (ITTDSH.DSH_BST_CD  = ITTSSH.SSH_BST_CD)"
        strSQL = strSQL & strEOL & "     AND (ITTDSH.DSH_MSE_CD  = ITTSSH.SSH_MSE_CD)"
        strSQL = strSQL & strEOL & "     AND (ITTDSH.DSH_TRI_CD  = ITTSSH.SSH_TRI_CD)"
        strSQL = strSQL & strEOL & "     AND (ITTDSH.DSH_NOU_DT  = ITTSSH.SSH_NOU_DT)"
        strSQL = strSQL & strEOL & "     AND (ITTDSH.DSH_SEI_CD  = ITTSSH.SSH_SEI_CD)"
        strSQL = strSQL & strEOL & "     AND (ITTDSH.DSH_DEN_NO  = ITTSSH.SSH_DEN_NO)"
        strSQL = strSQL & strEOL & "     AND (ITTDSH.DSH_REN_NO  = ITTSSH.SSH_REN_NO))"
        ' ITTSSS rows are matched on all ten ITTDSS key columns, including SEI_GYO; an ITTDSS row
        ' without a matching ITTSSS row is simply not updated here.
        strSQL = strSQL & strEOL & "     ON  (ITTSSS.SSS_SYA_CD  = ITTDSS.DSS_SYA_CD)"
        strSQL = strSQL & strEOL & "     AND (ITTSSS.SSS_BST_CD  = ITTDSS.DSS_BST_CD)"
        strSQL = strSQL & strEOL & "     AND (ITTSSS.SSS_MSE_CD  = ITTDSS.DSS_MSE_CD)"
        strSQL = strSQL & strEOL & "     AND (ITTSSS.SSS_TRI_CD  = ITTDSS.DSS_TRI_CD)"
        strSQL = strSQL & strEOL & "     AND (ITTSSS.SSS_SEI_CD  = ITTDSS.DSS_SEI_CD)"
        strSQL = strSQL & strEOL & "     AND (ITTSSS.SSS_NOU_DT  = ITTDSS.DSS_NOU_DT)"
        strSQL = strSQL & strEOL & "     AND (ITTSSS.SSS_DEN_NO  = ITTDSS.DSS_DEN_NO)"
        strSQL = strSQL & strEOL & "     AND (ITTSSS.SSS_REN_NO  = ITTDSS.DSS_REN_NO)"
        strSQL = strSQL & strEOL & "     AND (ITTSSS.SSS_GYO_NO  = ITTDSS.DSS_GYO_NO)"
        strSQL = strSQL & strEOL & "     AND (ITTSSS.SSS_SEI_GYO = ITTDSS.DSS_SEI_GYO)"
        strSQL = strSQL & strEOL & " SET "
        ' Only these four columns are copied; the key columns, SSS_ADD_KBN, SSS_ADD_DT and
        ' SSS_DEL_F of existing ITTSSS rows are left as they are.
        strSQL = strSQL & strEOL & " ITTSSS.SSS_SEI_DT    = ITTDSS.DSS_SEI_DT"
        strSQL = strSQL & strEOL & ",ITTSSS.SSS_SHO_DT    = ITTDSS.DSS_SHO_DT"
        strSQL = strSQL & strEOL & ",ITTSSS.SSS_STN_SU    = ITTDSS.DSS_STN_SU"
        strSQL = strSQL & strEOL & ",ITTSSS.SSS_SU        = ITTDSS.DSS_SU"
        ' The header filter matches the one in LPstrSQLSSMDel0 and LPstrSQLSSSIns, with the
        ' company key taken from ITZ99Z.p_strChainCD.
        strSQL = strSQL & strEOL & "WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_TRI_CD = " & LPstrEditSQL(drTemp("SSH_TRI_CD"), True, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_BST_CD = " & LPstrEditSQL(drTemp("SSH_BST_CD"), True, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_MSE_CD = " & LPstrEditSQL(drTemp("SSH_MSE_CD"), True, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_SEI_CD = " & LPstrEditSQL(drTemp("SSH_SEI_CD"), True, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_NOU_DT = " & LPstrEditSQL(drTemp("SSH_NOU_DT"), False, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_DEN_NO = " & LPstrEditSQL(drTemp("SSH_DEN_NO"), True, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_REN_NO = " & LPstrEditSQL(drTemp("SSH_REN_NO"), True, False, "")
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_SHS_DT IS NULL"
        strSQL = strSQL & strEOL & "AND   ITTDSH.DSH_DEL_F = 0"

        Return strSQL
    End Function

    ' 出庫指示データ(ＳＳＳ)の登録SQL取得
    Private Function LPstrSQLSSSIns(ByRef drTemp As DataRow) As String

        Dim strSQL As String                                    ' SQL文
        Dim strEOL As String = vbCrLf                           ' 改行コード

        '初期化
        strSQL = ""

        '作成SQL文設定
        strSQL = strSQL & "INSERT INTO ITTSSS("
        ' The seventeen target columns pair up by position with the seventeen SELECT expressions
        ' below, so adding or reordering a column means editing both lists in step.
        strSQL = strSQL & strEOL & " SSS_SYA_CD"
        strSQL = strSQL & strEOL & ",SSS_BST_CD"
        strSQL = strSQL & strEOL & ",SSS_MSE_CD"
        strSQL = strSQL & strEOL & ",SSS_TRI_CD"
        strSQL = strSQL & strEOL & ",SSS_SEI_CD"
        strSQL = strSQL & strEOL & ",SSS_NOU_DT"
        strSQL = strSQL & strEOL & ",SSS_DEN_NO"
        strSQL = strSQL & strEOL & ",SSS_REN_NO"
        strSQL = strSQL & strEOL & ",SSS_GYO_NO"
        strSQL = strSQL & strEOL & ",SSS_SEI_GYO"
        strSQL = strSQL & strEOL & ",SSS_SEI_DT"
        strSQL = strSQL & strEOL & ",SSS_SHO_DT"
        strSQL = strSQL & strEOL & ",SSS_STN_SU"
        strSQL = strSQL & strEOL & ",SSS_SU"
        strSQL = strSQL & strEOL & ",SSS_ADD_KBN"
        strSQL = strSQL & strEOL & ",SSS_ADD_DT"
        strSQL = strSQL & strEOL & ",SSS_DEL_F"
        strSQL = strSQL & strEOL & ") SELECT "
        strSQL = strSQL & strEOL & " DSS_SYA_CD"
        strSQL = strSQL & strEOL & ",DSS_BST_CD"
        strSQL = strSQL & strEOL & ",DSS_MSE_CD"
        strSQL = strSQL & strEOL & ",DSS_TRI_CD"
        strSQL = strSQL & strEOL & ",DSS_SEI_CD"
        strSQL = strSQL & strEOL & ",DSS_NOU_DT"
        strSQL = strSQL & strEOL & ",DSS_DEN_NO"
        strSQL = strSQL & strEOL & ",DSS_REN_NO"
        strSQL = strSQL & strEOL & ",DSS_GYO_NO"
        strSQL = strSQL & strEOL & ",DSS_SEI_GYO"
        strSQL = strSQL & strEOL & ",DSS_SEI_DT"
        strSQL = strSQL & strEOL & ",DSS_SHO_DT"
        strSQL = strSQL & strEOL & ",DSS_STN_SU"
        strSQL = strSQL & strEOL & ",DSS_SU"
        strSQL = strSQL & strEOL & ",DSS_ADD_KBN"

        ' SSS_ADD_DT is filled with the literal p_STRUpdateTime rather than a column from the
        ' joined tables, so every row inserted in one run gets the same value as the DSH_SHK_DT
        ' stamp set in LPblnUpdateDB_02.
        strSQL = strSQL & strEOL & ",'" & p_STRUpdateTime & "'"
        strSQL = strSQL & strEOL & ",DSS_DEL_F"
        ' The FROM clause gives one result row per ITTDSS row joined through ITTDSM to the
        ' selected ITTDSH header, and each of those becomes one new ITTSSS row.
        strSQL = strSQL & strEOL & " FROM ( ITTDSH "
        strSQL = strSQL & strEOL & " INNER JOIN ITTDSM "
        strSQL = strSQL & strEOL & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD)  " ' 2014.11.21 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD)  " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD)  " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD)  " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD)  " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT)  " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO)  " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO)) " ' 2014.11.21 明細数最適化不具合修正
        strSQL = strSQL & strEOL & " INNER JOIN ITTDSS "
        strSQL = strSQL & strEOL & "     ON  (ITTDSS.DSS_SYA_CD  = ITTDSM.DSM_SYA_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_BST_CD  = ITTDSM.DSM_BST_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_MSE_CD  = ITTDSM.DSM_MSE_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_SEI_CD  = ITTDSM.DSM_SEI_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_TRI_CD  = ITTDSM.DSM_TRI_CD) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_NOU_DT  = ITTDSM.DSM_NOU_DT) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_DEN_NO  = ITTDSM.DSM_DEN_NO) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_REN_NO  = ITTDSM.DSM_REN_NO) " ' 2014.11.20 明細数最適化不具合修正
        strSQL = strSQL & strEOL & "     AND (ITTDSS.DSS_GYO_NO  = ITTDSM.DSM_GYO_NO) " ' 2014.11.21 明細数最適化不具合修正
        strSQL = strSQL & strEOL & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        strSQL = strSQL & strEOL & " AND   ITTDSH.DSH_TRI_CD = " & LPstrEditSQL(drTemp("SSH_TRI_CD"), True, False, "")
        strSQL = strSQL & strEOL & " AND   ITTDSH.DSH_BST_CD = " & LPstrEditSQL(drTemp("SSH_BST_CD"), True, False, "")
        strSQL = strSQL & strEOL & " AND   ITTDSH.DSH_MSE_CD = " & LPstrEditSQL(drTemp("SSH_MSE_CD"), True, False, "")
        strSQL = strSQL & strEOL & " AND   ITTDSH.DSH_SEI_CD = " & LPstrEditSQL(drTemp("SSH_SEI_CD"), True, False, "")
        strSQL = strSQL & strEOL & " AND   ITTDSH.DSH_NOU_DT = " & LPstrEditSQL(drTemp("SSH_NOU_DT"), False, False, "")
        strSQL = strSQL & strEOL & " AND   ITTDSH.DSH_DEN_NO = " & LPstrEditSQL(drTemp("SSH_DEN_NO"), True, False, "")
        strSQL = strSQL & strEOL & " AND   ITTDSH.DSH_REN_NO = " & LPstrEditSQL(drTemp("SSH_REN_NO"), True, False, "")
        strSQL = strSQL & strEOL & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        strSQL = strSQL & strEOL & " AND   ITTDSH.DSH_SHS_DT IS NULL"
        strSQL = strSQL & strEOL & " AND   ITTDSH.DSH_DEL_F = 0"
        ' Header identity is compared by joining the eight key columns into one string, with the
        ' date converted by CStr. The header is inserted only when that string is absent from the
        ' same concatenation built over ITTSSH.
        strSQL = strSQL & strEOL & " AND   ITTDSH.DSH_SYA_CD + ITTDSH.DSH_BST_CD + ITTDSH.DSH_MSE_CD +"
        strSQL = strSQL & strEOL & "       ITTDSH.DSH_SEI_CD + ITTDSH.DSH_TRI_CD + CStr(ITTDSH.DSH_NOU_DT) +"
        strSQL = strSQL & strEOL & "       ITTDSH.DSH_DEN_NO + ITTDSH.DSH_REN_NO "
        strSQL = strSQL & strEOL & " NOT IN ( SELECT ITTSSH.SSH_SYA_CD + ITTSSH.SSH_BST_CD + ITTSSH.SSH_MSE_CD +"
        strSQL = strSQL & strEOL & "                 ITTSSH.SSH_SEI_CD + ITTSSH.SSH_TRI_CD + CStr(ITTSSH.SSH_NOU_DT) +"
        strSQL = strSQL & strEOL & "                 ITTSSH.SSH_DEN_NO + ITTSSH.SSH_REN_NO "
        strSQL = strSQL & strEOL & "          FROM   ITTSSH "
        ' Only ITTSSH rows with SSH_DEL_F = 0 block the insert, so a header whose ITTSSH rows are
        ' all marked deleted still gets ITTSSS rows inserted.
        strSQL = strSQL & strEOL & "          WHERE  ITTSSH.SSH_DEL_F = 0 ) "

        ' The statement is returned, not executed; LPblnInsertDB runs it right after the matching
        ' UPDATE.
        Return strSQL
    End Function

End Class

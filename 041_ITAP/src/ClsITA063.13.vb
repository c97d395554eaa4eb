' Builds SQL text for the ITTDNM table and writes a timestamp to matching ITTDNH rows inside a
' transaction. LPstrSQLDNMUpd turns a before-and-after pair of DataRows into one UPDATE statement:
' it passes each column to LPstrEditUpdSQL and builds the WHERE clause from the original row.
' LPstrSQLDNMDel builds a DELETE for either one line or a whole slip. Both builders only return
' strings. print_denUpdate sets the class field strNow and runs its own UPDATE. LPstrSQLDNMUpd
' reads strNow but never sets it, so the field must already hold a timestamp when that builder is
' called.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA063
    Inherits System.Windows.Forms.Form

    '使用するグローバル変数宣言
    '伝票番号更新用ＳＱＬ文作成関数
    Private Function LPstrSQLDNMUpd(ByRef blnUpdated As Boolean, _
                                 ByRef drOrigin As DataRow, _
                                 ByRef drUpdated As DataRow) As String

        ' Ret is passed ByRef to every LPstrEditUpdSQL call, and its final value is handed back
        ' through blnUpdated. As a Boolean local it starts as False.
        Dim Ret As Boolean
        ' These are scratch buffers for the WHERE clause. Each is reset to a bare line break
        ' before a condition is added, so every WHERE or AND starts on its own line.
        Dim strSQL1, strSQL2 As String

        ' The three fixed SET items do not depend on the column calls below. Both timestamp
        ' columns take strNow, and DNM_UPD_KBN is the literal 1. So the statement always has a SET
        ' list, even if LPstrEditUpdSQL adds nothing.
        LPstrSQLDNMUpd = "UPDATE ITTDNM SET " & vbCrLf
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & " DNM_JTS_DT  = '" & strNow & "'"     '社内時刻
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & (vbCrLf & ",DNM_UPD_KBN = " & "1")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & (vbCrLf & ",DNM_UPD_DT  = '" & strNow & "'")
        ' Every column call passes the column name, both rows and three flags. The last two flags
        ' are always False and True. The first flag differs per column: it is True for DNM_SYA_CD
        ' and the text columns, and False for DNM_NOU_DT, DNM_DEN_EDA and the quantity and price
        ' columns. A new column should take the first flag of the columns it resembles.
        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_SYA_CD", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_BST_CD", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_GRP_CD", drOrigin, drUpdated, True, False, True)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_MSE_CD", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_TRI_CD", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_NOU_DT", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_DEN_NO", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_DEN_EDA", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_GYO_NO", drOrigin, drUpdated, False, False, True)

        '2009/02/10 DNM_LIN_NOからDNM_CMH_NOに変更
        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                    & LPstrEditUpdSQL(Ret, "DNM_CMH_NO", drOrigin, drUpdated, False, False, True)
        'End Cng　-----------------------------------------------------------

        '2009/07/03 データ区分を追加
        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                         & LPstrEditUpdSQL(Ret, "DNM_DAT_KBN", drOrigin, drUpdated, True, False, True)


        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                        & LPstrEditUpdSQL(Ret, "DNM_JAN_CD", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_SHO_CD", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_HSH_CD", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_SHO_NM", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_SHO_KKK", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_SHO_IRO", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_SHO_SIZ", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_IRISU", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_HTN_SU", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_TANI", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_SU", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_GEN_TAN", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_BAI_TAN", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_OPT_TAN", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_GEN_GAK", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_BAI_GAK", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_TEI_SU", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_TEI_HTN", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_TEI_GEN", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_TEI_BAI", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_TEI_GNK", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_TEI_BIK", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                         & LPstrEditUpdSQL(Ret, "DNM_KPN_RYU", drOrigin, drUpdated, True, False, True)


        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_FIL_CHR1", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_FIL_CHR2", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_FIL_CHR3", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_FIL_CHR4", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_FIL_CHR5", drOrigin, drUpdated, True, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_FIL_NUM1", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_FIL_NUM2", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_FIL_NUM3", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_FIL_NUM4", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_FIL_NUM5", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd _
                       & LPstrEditUpdSQL(Ret, "DNM_DEL_F", drOrigin, drUpdated, False, False, True)

        ' Every key value is read from drOrigin, not drUpdated. Key columns such as DNM_SYA_CD or
        ' DNM_DEN_NO also appear in the SET list, so an edited line is still found by the key it
        ' had before the edit.
        strSQL1 = "" & vbCrLf
        strSQL1 = strSQL1 & "WHERE DNM_SYA_CD  = " & LPstrEditSQL(drOrigin("DNM_SYA_CD"), True, False, "")
        strSQL2 = "" & vbCrLf
        strSQL2 = strSQL2 & "AND   DNM_BST_CD  = " & LPstrEditSQL(drOrigin("DNM_BST_CD"), True, False, "")
        ' The first two conditions are built in strSQL1 and strSQL2 and appended together. The
        ' remaining conditions reuse strSQL1 one at a time, which produces the same text.
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & strSQL1 & strSQL2


        strSQL1 = "" & vbCrLf
        strSQL1 = strSQL1 & "AND   DNM_GRP_CD  = " & LPstrEditSQL(drOrigin("DNM_GRP_CD"), True, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & strSQL1

        strSQL1 = "" & vbCrLf
        strSQL1 = strSQL1 & "AND   DNM_MSE_CD  = " & LPstrEditSQL(drOrigin("DNM_MSE_CD"), True, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & strSQL1

        strSQL1 = "" & vbCrLf
        strSQL1 = strSQL1 & "AND   DNM_TRI_CD  = " & LPstrEditSQL(drOrigin("DNM_TRI_CD"), True, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & strSQL1

        strSQL1 = "" & vbCrLf
        ' DNM_NOU_DT and DNM_DEN_EDA pass False as LPstrEditSQL's second argument, while the code
        ' columns pass True. Keep that pairing when copying a condition.
        strSQL1 = strSQL1 & "AND   DNM_NOU_DT  = " & LPstrEditSQL(drOrigin("DNM_NOU_DT"), False, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & strSQL1

        strSQL1 = "" & vbCrLf
        strSQL1 = strSQL1 & "AND   DNM_DEN_NO  = " & LPstrEditSQL(drOrigin("DNM_DEN_NO"), True, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & strSQL1

        strSQL1 = "" & vbCrLf
        strSQL1 = strSQL1 & "AND   DNM_DEN_EDA = " & LPstrEditSQL(drOrigin("DNM_DEN_EDA"), False, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & strSQL1

        strSQL1 = "" & vbCrLf
        strSQL1 = strSQL1 & "AND   DNM_GYO_NO  = " & LPstrEditSQL(drOrigin("DNM_GYO_NO"), True, False, "")
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & strSQL1

        ' The caller gets Ret as the LPstrEditUpdSQL calls left it. The returned SQL string is
        ' fully built whatever that value is.
        blnUpdated = Ret

    End Function
    '伝票番号削除用ＳＱＬ文作成関数
    Private Function LPstrSQLDNMDel(ByRef drOrigin As DataRow, _
                                    Optional ByVal blnAll As Boolean = False) As String
        Dim strSQL1 As String

        ' With blnAll True, key values are read through DNH_ column names, so drOrigin must be a
        ' row that has those columns. That DELETE omits DNM_GYO_NO, so it removes every ITTDNM
        ' line sharing the slip key. Otherwise values come from DNM_ columns, and DNM_GYO_NO
        ' narrows the DELETE to one line.
        If blnAll = True Then
            LPstrSQLDNMDel = "DELETE FROM ITTDNM"

            strSQL1 = "" & vbCrLf
            ' Each condition maps a DNH_ value onto the DNM_ column of the same suffix. For
            ' example, DNH_DEN_NO supplies the DNM_DEN_NO test.
            strSQL1 = strSQL1 & "WHERE DNM_SYA_CD  = " & LPstrEditSQL(drOrigin("DNH_SYA_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_BST_CD  = " & LPstrEditSQL(drOrigin("DNH_BST_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_GRP_CD  = " & LPstrEditSQL(drOrigin("DNH_GRP_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_MSE_CD  = " & LPstrEditSQL(drOrigin("DNH_MSE_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_TRI_CD  = " & LPstrEditSQL(drOrigin("DNH_TRI_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1
            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_NOU_DT  = " & LPstrEditSQL(drOrigin("DNH_NOU_DT"), False, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_DEN_NO  = " & LPstrEditSQL(drOrigin("DNH_DEN_NO"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_DEN_EDA = " & LPstrEditSQL(drOrigin("DNH_DEN_EDA"), False, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1
        Else

            ' This builds the same statement as the blnAll branch, with one more condition on
            ' DNM_GYO_NO at the end. A key column added to one branch has to be added to the other
            ' as well.
            LPstrSQLDNMDel = "DELETE FROM ITTDNM"

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "WHERE DNM_SYA_CD  = " & LPstrEditSQL(drOrigin("DNM_SYA_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_BST_CD  = " & LPstrEditSQL(drOrigin("DNM_BST_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_GRP_CD  = " & LPstrEditSQL(drOrigin("DNM_GRP_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_MSE_CD  = " & LPstrEditSQL(drOrigin("DNM_MSE_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_TRI_CD  = " & LPstrEditSQL(drOrigin("DNM_TRI_CD"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_NOU_DT  = " & LPstrEditSQL(drOrigin("DNM_NOU_DT"), False, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_DEN_NO  = " & LPstrEditSQL(drOrigin("DNM_DEN_NO"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_DEN_EDA = " & LPstrEditSQL(drOrigin("DNM_DEN_EDA"), False, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1

            strSQL1 = "" & vbCrLf
            strSQL1 = strSQL1 & "AND   DNM_GYO_NO  = " & LPstrEditSQL(drOrigin("DNM_GYO_NO"), True, False, "")
            LPstrSQLDNMDel = LPstrSQLDNMDel & strSQL1
        End If

    End Function

    Private Sub numBaikin1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numBaikin1.TextChanged

    End Sub
    ''' <summary>
    ''' Returns True only after the UPDATE has been committed. It returns False when Execute reports
    ''' failure or when an exception is raised anywhere in the transaction.
    ''' </summary>
    Private Function print_denUpdate() As Boolean

        Dim strSQL1 As String

        ' Builds the timestamp used here and by any LPstrSQLDNMUpd call made afterwards. Today's
        ' date as yyMMdd goes to GetSeireki along with the first table of p_dsiTeranConf. Mid
        ' keeps six characters starting at position 3, so an eight-character result loses its
        ' first two. EditDateSrash formats what remains, and the clock time is appended after a
        ' space as HH:mm:ss.
        strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki _
                 (Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) _
                 & " " & Format(Date.Now, "HH:mm:ss")
        ' Only DNH_DHK_DT is changed. Rows are chosen by ITZ99Z.p_strChainCD, ITZ99Z.p_strVenderCD
        ' and the slip number in cboDen.Text. The DNH_DEL_F = 0 condition leaves rows flagged as
        ' deleted untouched.
        strSQL1 = "UPDATE ITTDNH SET"
        strSQL1 = strSQL1 & " DNH_DHK_DT='" & strNow & "'"
        ' Replace doubles each apostrophe, so a value such as AB'C is written as 'AB''C' and stays
        ' a single quoted literal. The two following conditions do the same.
        strSQL1 = strSQL1 & " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf

        strSQL1 = strSQL1 & " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL1 = strSQL1 & " and ITTDNH.DNH_DEN_NO = '" & Replace(cboDen.Text, "'", "''") & "'" & vbCrLf
        strSQL1 = strSQL1 & " and ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        Try
            ' The transaction wraps a single statement, so a commit or rollback applies to exactly
            ' this UPDATE.
            ITZ99Z.p_ITZ09D.BeginTrans()
            'ＳＱＬ文をデータベースに更新
            If ITZ99Z.p_ITZ09D.Execute(strSQL1) = False Then
                ' Execute reports failure by returning False rather than throwing. Rolling back
                ' closes the transaction opened above before the function returns False, and no
                ' message is shown on this path.
                ITZ99Z.p_ITZ09D.RollbackTrans()
                print_denUpdate = False
                Exit Function
            End If
            ITZ99Z.p_ITZ09D.CommitTrans()
        Catch ex As Exception
            ' The rollback has its own Try, so an error raised by RollbackTrans is swallowed and
            ' the original exception is still reported below.
            Try
                ITZ99Z.p_ITZ09D.RollbackTrans()
            Catch
            End Try
            ' ex.ToString includes the exception type, its message and the stack trace, so the
            ' user sees all of them.
            MsgBox("更新処理に失敗しました。" & ex.ToString)
            print_denUpdate = False
            Exit Function
        End Try

        ' This line is reached only when CommitTrans returned without throwing.
        print_denUpdate = True
    End Function
End Class

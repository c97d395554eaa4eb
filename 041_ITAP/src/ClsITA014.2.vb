' Imports header rows from the OKDSH table and their detail rows from OKDSM into the database, and
' can also register or refresh a product master (ITMSHO) row for each detail. LPblnInsertDB reads
' two AUTOREGIST flags from the system configuration. It then walks each header, runs its insert,
' and runs one insert per matching detail in line-number order. When blnGaibu is False, it also
' runs whatever master SQL LPstrSQLAutoMst returns for that detail. LPstrSQLAutoMst first counts
' ITMSHO rows with the detail's key and uses the count to choose between an INSERT, an UPDATE or
' nothing. The first failed statement stops the whole import with False.
Option Explicit On

Imports ITZP
Imports ITEP
Imports ITOP
Imports ITBP
Imports ITYP

Partial Public Class ClsITA014

    'フィールド定義

    Private Function LPstrSQLAutoMst(ByRef drH As DataRow, _
                              ByRef drM As DataRow, _
                              ByVal blnIns As Boolean, _
                              ByVal blnUpd As Boolean, _
                              ByVal strUni As String) As String
        Const C_CRLF As String = vbCrLf
        Dim strSQL As String
        Dim lngCnt As Integer
        Dim blnRetDB As Boolean

        ' With both the insert and the update flag off, the count query is skipped and the empty
        ' result tells the caller there is nothing to run.
        If Not (blnIns Or blnUpd) Then
            Return String.Empty
        End If

        With ITZ99Z.p_ITZ09A

            'SQL文の生成（ITMSHO)
            strSQL = "SELECT COUNT(*)"
            strSQL = strSQL & C_CRLF & "FROM ITMSHO"
            ' The key is company, trading partner and product code, the same three columns the
            ' UPDATE's WHERE clause uses, so the count describes exactly the rows an UPDATE would
            ' touch.
            strSQL = strSQL & C_CRLF & "WHERE SHO_SYA_CD = '" & .ReSNGL(drM("DSM_SYA_CD") & "") & "'"
            strSQL = strSQL & C_CRLF & "AND   SHO_TRI_CD = '" & .ReSNGL(drM("DSM_TRI_CD") & "") & "'"
            strSQL = strSQL & C_CRLF & "AND   SHO_SHO_CD = '" & .ReSNGL(drM("DSM_SHO_CD") & "") & "'"

            'SQL実行
            If Not ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL) Then
                ' "ERROR" sets a failed query apart from the empty "nothing to run" result;
                ' LPblnInsertDB stops and returns False when it sees it.
                Return "ERROR"
            End If

            If ITZ99Z.p_ITZ09D.p_oleRdr.Read = False Then
                Return String.Empty
            End If

            ' The count is read from the first column of the single row that COUNT(*) returns.
            lngCnt = CInt(ITZ99Z.p_ITZ09D.p_oleRdr(0))

            'リーダークローズ
            ITZ99Z.p_ITZ09D.p_oleRdr.Close()

            'データ存在チェック
            If blnIns And lngCnt = 0 Then

                'SQL文の生成
                strSQL = "INSERT INTO ITMSHO("
                ' The 22 names in this column list pair up by position with the 22 values appended
                ' below, so any column added or removed must change both lists in the same place.
                strSQL = strSQL & C_CRLF & " SHO_SYA_CD"
                strSQL = strSQL & C_CRLF & ",SHO_TRI_CD"
                strSQL = strSQL & C_CRLF & ",SHO_JAN_CD"
                strSQL = strSQL & C_CRLF & ",SHO_SHO_CD"
                strSQL = strSQL & C_CRLF & ",SHO_HSH_CD"
                strSQL = strSQL & C_CRLF & ",SHO_SHO_NM"
                strSQL = strSQL & C_CRLF & ",SHO_SHO_KKK"
                strSQL = strSQL & C_CRLF & ",SHO_SHO_IRO"
                strSQL = strSQL & C_CRLF & ",SHO_SHO_SIZ"
                strSQL = strSQL & C_CRLF & ",SHO_IRISU"
                strSQL = strSQL & C_CRLF & ",SHO_TANI"
                strSQL = strSQL & C_CRLF & ",SHO_GEN_TAN"
                strSQL = strSQL & C_CRLF & ",SHO_BAI_TAN"
                strSQL = strSQL & C_CRLF & ",SHO_BUN_CD"
                strSQL = strSQL & C_CRLF & ",SHO_FIL_CHR1"
                strSQL = strSQL & C_CRLF & ",SHO_FIL_NUM1"
                strSQL = strSQL & C_CRLF & ",SHO_FIL_NUM2"
                strSQL = strSQL & C_CRLF & ",SHO_ADD_KBN"
                strSQL = strSQL & C_CRLF & ",SHO_ADD_DT"
                strSQL = strSQL & C_CRLF & ",SHO_UPD_KBN"
                strSQL = strSQL & C_CRLF & ",SHO_UPD_DT"
                strSQL = strSQL & C_CRLF & ",SHO_DEL_F"
                strSQL = strSQL & C_CRLF & ") VALUES ("
                strSQL = strSQL & C_CRLF & "  " & LPstrEditSQL(drM("DSM_SYA_CD"), True, False, "")
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drM("DSM_TRI_CD"), True, False, "")

                Dim strJan As String
                ' Concatenating with "" turns DBNull into an empty string, so a null or blank JAN
                ' code is stored as 16 spaces. Product code, the code from DSM_HSH_CD and the kana
                ' name are padded the same way to 20, 13 and 25 spaces.
                If drM("DSM_JAN_CD") & "" = "" Then
                    strJan = Space(16)
                Else
                    strJan = .ReSNGL(CStr(drM("DSM_JAN_CD")))
                End If
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(strJan, True, False, "")

                Dim strShoCD As String
                If drM("DSM_SHO_CD") & "" = "" Then
                    strShoCD = Space(20)
                Else
                    strShoCD = .ReSNGL(CStr(drM("DSM_SHO_CD")))
                End If
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(strShoCD, True, False, "")

                Dim strHshCD As String
                If drM("DSM_HSH_CD") & "" = "" Then
                    strHshCD = Space(13)
                Else
                    strHshCD = .ReSNGL(CStr(drM("DSM_HSH_CD")))
                End If
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(strHshCD, True, False, "")

                Dim strShoNM As String
                If drM("DSM_SHO_KANA") & "" = "" Then
                    strShoNM = Space(25)
                Else
                    strShoNM = .ReSNGL(CStr(drM("DSM_SHO_KANA")))
                End If
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(strShoNM, True, False, "")
                ' SHO_SHO_KKK always gets an empty literal, because no detail column feeds it.
                strSQL = strSQL & C_CRLF & ", ''"
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drM("DSM_IRO_KANA"), True, False, "")
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drM("DSM_SIZ_KANA"), True, False, "")
                ' Here the fourth argument is "1", while the other value calls pass an empty
                ' string.
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drM("DSM_IRISU"), False, True, "1")
                ' Several target columns differ by name from their source: DSM_HTN_KBN goes to
                ' SHO_TANI, DSM_SHO_KANA to SHO_SHO_NM, DSM_SHO_NM to SHO_FIL_CHR1, DSM_SEI_GEN to
                ' SHO_FIL_NUM1 and DSM_BAN_SU to SHO_FIL_NUM2.
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drM("DSM_HTN_KBN"), True, False, "")
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drM("DSM_GEN_TAN"), False, True, "")
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drM("DSM_BAI_TAN"), False, True, "")
                ' The classification code comes from the header row drH, not from the detail row.
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drH("DSH_BUN_CD"), True, False, "")
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drM("DSM_SHO_NM"), True, False, "")
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drM("DSM_SEI_GEN"), False, True, "")
                strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drM("DSM_BAN_SU"), False, True, "")
                ' SHO_ADD_KBN and SHO_UPD_KBN are both 2 and both timestamps take the strReceive
                ' field, with SHO_DEL_F 0. The UPDATE branch writes the same 2 and strReceive.
                strSQL = strSQL & C_CRLF & ", 2"
                strSQL = strSQL & C_CRLF & ",'" & strReceive & "'"
                strSQL = strSQL & C_CRLF & ", 2"
                strSQL = strSQL & C_CRLF & ",'" & strReceive & "'"
                strSQL = strSQL & C_CRLF & ", 0"
                strSQL = strSQL & C_CRLF & ") "

                Return strSQL

            ElseIf blnUpd And lngCnt > 0 Then

                'SQL文の初期設定
                blnRetDB = False
                'SQL文の生成
                strSQL = "UPDATE ITMSHO SET"
                ' These two SET items are always written first. The fragments appended after them
                ' are joined on directly, with no separator added here.
                strSQL = strSQL & C_CRLF & " SHO_UPD_KBN = 2"
                strSQL = strSQL & C_CRLF & ",SHO_UPD_DT  = '" & strReceive & "'"
                ' The field pairs mirror the INSERT mapping, key columns included, but leave out
                ' SHO_SHO_KKK and the add/delete audit columns.
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_SYA_CD", "SHO_SYA_CD", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_TRI_CD", "SHO_TRI_CD", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_JAN_CD", "SHO_JAN_CD", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_SHO_CD", "SHO_SHO_CD", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_HSH_CD", "SHO_HSH_CD", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_SHO_KANA", "SHO_SHO_NM", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_IRO_KANA", "SHO_SHO_IRO", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_SIZ_KANA", "SHO_SHO_SIZ", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_IRISU", "SHO_IRISU", drM, False, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_HTN_KBN", "SHO_TANI", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_GEN_TAN", "SHO_GEN_TAN", drM, False, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_BAI_TAN", "SHO_BAI_TAN", drM, False, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSH_BUN_CD", "SHO_BUN_CD", drH, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_SHO_NM", "SHO_FIL_CHR1", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_SEI_GEN", "SHO_FIL_NUM1", drM, False, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnRetDB, "DSM_BAN_SU", "SHO_FIL_NUM2", drM, False, True)

                'キー条件
                strSQL = strSQL & C_CRLF & "WHERE SHO_SYA_CD = '" & .ReSNGL(drM("DSM_SYA_CD") & "") & "'"
                strSQL = strSQL & C_CRLF & "AND   SHO_TRI_CD = '" & .ReSNGL(drM("DSM_TRI_CD") & "") & "'"
                strSQL = strSQL & C_CRLF & "AND   SHO_SHO_CD = '" & .ReSNGL(drM("DSM_SHO_CD") & "") & "'"

                If blnRetDB Then
                    Return strSQL
                Else
                    Return String.Empty
                End If

            Else

                'データ無し
                Return String.Empty

            End If
        End With

    End Function

    ''' <summary>
    ''' Returns True only when every header, detail and master statement executed. ds must hold
    ''' tables named OKDSH and OKDSM.
    ''' </summary>
    Private Function LPblnInsertDB(ByRef ds As DataSet, ByVal blnGaibu As Boolean) As Boolean

        Dim drAutoReg() As DataRow = Nothing
        Dim strUni As String = Nothing
        Dim blnRegMst As Boolean = False
        Dim blnRegUpd As Boolean = False

        With ITZ99Z.p_ITZ09E

            ' A flag stays False unless its lookup succeeds, in which case the VALUE column of the
            ' first returned row is converted with CBool. The same drAutoReg array is reused for
            ' the UPDATE lookup.
            If .GetConfInfo("AUTOREGIST", "INSERT", .p_dsSysConf.Tables(0), drAutoReg) Then
                blnRegMst = CBool(drAutoReg(0)("VALUE"))
            End If
            If .GetConfInfo("AUTOREGIST", "UPDATE", .p_dsSysConf.Tables(0), drAutoReg) Then
                blnRegUpd = CBool(drAutoReg(0)("VALUE"))
            End If

        End With

        For Each drDSH As DataRow In ds.Tables("OKDSH").Rows

            '主キー以外の検索条件設定
            Dim strWhere As String
            ' This builds a DataTable.Select filter that links details to their header through
            ' eight columns. Only DSM_NOU_DT is passed with False as the second argument.
            strWhere = "      DSM_SYA_CD = " & LPstrEditSQL(drDSH("DSH_SYA_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_BST_CD = " & LPstrEditSQL(drDSH("DSH_BST_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_MSE_CD = " & LPstrEditSQL(drDSH("DSH_MSE_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_SEI_CD = " & LPstrEditSQL(drDSH("DSH_SEI_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_TRI_CD = " & LPstrEditSQL(drDSH("DSH_TRI_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_NOU_DT = " & LPstrEditSQL(drDSH("DSH_NOU_DT"), False, False, "")
            strWhere = strWhere & " AND DSM_DEN_NO = " & LPstrEditSQL(drDSH("DSH_DEN_NO"), True, False, "")
            strWhere = strWhere & " AND DSM_REN_NO = " & LPstrEditSQL(drDSH("DSH_REN_NO"), True, False, "")

            ' Sorting by DSM_GYO_NO makes the detail inserts run in line-number order.
            Dim drDSM() As DataRow = ds.Tables("OKDSM").Select(strWhere, "DSM_GYO_NO")

            'データ取込SQL生成
            Dim strSQL As String
            ' Each header is inserted before any of its details.
            strSQL = LPstrSQLDSHIns(drDSH, blnGaibu)

            'データ取込実行
            If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                ' A failed execute returns at once, so any remaining headers and details are not
                ' processed.
                Return False
            End If

            ' If no detail matches, the upper bound is -1 and the loop body never runs; the header
            ' insert still stands.
            For intIdx As Integer = 0 To drDSM.GetUpperBound(0)
                'データ取込SQL生成
                strSQL = LPstrSQLDSMIns(drDSH, drDSM(intIdx), blnGaibu)


                'データ取込実行
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Return False
                End If

                '****************************************************
                '検収明細にある商品を自動で商品マスタ登録 ↓↓↓↓
                '****************************************************
                If blnGaibu = False Then
                    strSQL = LPstrSQLAutoMst(drDSH, drDSM(intIdx), blnRegMst, blnRegUpd, strUni)

                    'データチェックでエラーの場合は関数終了
                    If strSQL = "ERROR" Then
                        Return False
                    ElseIf strSQL = String.Empty Then
                        'データ取込済みの場合、何もしない
                    Else
                        'データ取込実行
                        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                            Return False
                        End If
                    End If
                End If
                '****************************************************
                '検収明細にある商品を自動で商品マスタ登録 ↑↑↑↑
                '****************************************************
            Next

        Next


        ' This is reached only after every header and all of its details have been processed
        ' without a failed execute.
        Return True

    End Function

End Class

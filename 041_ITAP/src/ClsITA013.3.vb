' Builds the SQL that keeps the ITMSHO product master in step with one detail row drM and its
' header drH. It first counts ITMSHO rows sharing the detail's SYA_CD, TRI_CD and one more key
' column chosen by strUni. With no matching row and blnIns set, it returns an INSERT. With a
' matching row and blnUpd set, it may return an UPDATE. In every other case it returns an empty
' string. The count uses the shared reader ITZ99Z.p_ITZ09D.p_oleRdr, both statements vary their
' columns by the shared chain mode ITZ99Z.p_intChainMod, and a failed count query returns the text
' ERROR.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA013

    'ITZ99Z:データ作成重複チェック

    Private Function LPstrSQLAutoMst(ByRef drH As System.Data.DataRow, ByRef drM As System.Data.DataRow, ByVal blnIns As Boolean, ByVal blnUpd As Boolean, ByVal strUni As String) As String

        Dim strSQL As String = "" 'SQL文
        Dim SP As String = vbCrLf '改行

        Dim ITNUM As Integer '件数
        Dim strJAN As String 'JANコード
        Dim objSR As ITZP.ClsITZ09A    'ITKKSR

        ' With neither insert nor update allowed there is nothing to build, so the count query is
        ' never run and an empty string comes back.
        Select Case True
            Case Not blnIns And Not blnUpd
                LPstrSQLAutoMst = ""
                Exit Function
        End Select

        ' Every detail value placed in a WHERE clause passes through this shared object's ReSNGL
        ' before being wrapped in quotes.
        objSR = ITZ99Z.p_ITZ09A

        '商品マスタ点数をカウント
        strSQL = "SELECT COUNT(*)"                                        '商品マスタ
        strSQL = strSQL & SP & "FROM ITMSHO"
        strSQL = strSQL & SP & "WHERE SHO_SYA_CD = '" & objSR.ReSNGL(CStr(drM("DNM_SYA_CD"))) & "'"
        strSQL = strSQL & SP & "AND   SHO_TRI_CD = '" & objSR.ReSNGL(CStr(drM("DNM_TRI_CD"))) & "'"
        ' strUni picks the third key by suffix: with strUni = "JAN_CD" this reads AND SHO_JAN_CD =
        ' '<drM DNM_JAN_CD>', so strUni must name a column present under both the SHO_ and DNM_
        ' prefixes.
        strSQL = strSQL & SP & "AND   SHO_" & strUni & " = '" & objSR.ReSNGL(CStr(drM("DNM_" & strUni))) & "'"

        ' ERROR is kept apart from the empty string so a caller can tell a failed query from a row
        ' that needs no SQL.
        If Not ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL) Then
            LPstrSQLAutoMst = "ERROR"
            Exit Function
        End If

        ' If the count query yields no row, nothing is built and an empty string is returned.
        If Not ITZ99Z.p_ITZ09D.p_oleRdr.Read Then
            LPstrSQLAutoMst = ""
            Exit Function
        End If

        ITNUM = CInt(ITZ99Z.p_ITZ09D.p_oleRdr.Item(0))
        ' The shared reader is closed once the count is taken, before any SQL is built.
        ITZ99Z.p_ITZ09D.p_oleRdr.Close()


        ' Cases are tried in order: count 0 with blnIns gives the INSERT, count above 0 with
        ' blnUpd gives the UPDATE. Any other mix falls to Case Else, for example blnIns alone on
        ' an existing row or blnUpd alone with no row.
        Select Case True
            Case blnIns And ITNUM = 0
                '新規登録
                strSQL = "INSERT INTO ITMSHO("

                strSQL = strSQL & SP & " SHO_SYA_CD"
                strSQL = strSQL & SP & ",SHO_TRI_CD"
                strSQL = strSQL & SP & ",SHO_JAN_CD"
                strSQL = strSQL & SP & ",SHO_SHO_CD"
                strSQL = strSQL & SP & ",SHO_HSH_CD"
                strSQL = strSQL & SP & ",SHO_SHO_NM"
                strSQL = strSQL & SP & ",SHO_SHO_KKK"
                strSQL = strSQL & SP & ",SHO_SHO_IRO"
                strSQL = strSQL & SP & ",SHO_SHO_SIZ"
                strSQL = strSQL & SP & ",SHO_IRISU"
                ' The column list depends on the chain mode. Most modes have 20 columns. Mode 9
                ' has 19, without SHO_TANI. Mode 2 has 20, dropping SHO_BAI_TAN and adding
                ' SHO_FIL_NUM1. Mode 3 has 21, adding SHO_FIL_CHR1. The VALUES list below must
                ' test the same modes in the same order, or values land in the wrong columns.
                Select Case ITZ99Z.p_intChainMod
                    Case 9
                    Case Else
                        strSQL = strSQL & SP & ",SHO_TANI"
                End Select
                strSQL = strSQL & SP & ",SHO_GEN_TAN"
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                    Case Else
                        strSQL = strSQL & SP & ",SHO_BAI_TAN"
                End Select
                strSQL = strSQL & SP & ",SHO_OPT_TAN"
                strSQL = strSQL & SP & ",SHO_BUN_CD"
                strSQL = strSQL & SP & ",SHO_ADD_KBN"
                strSQL = strSQL & SP & ",SHO_ADD_DT"
                strSQL = strSQL & SP & ",SHO_UPD_KBN"
                strSQL = strSQL & SP & ",SHO_UPD_DT"
                strSQL = strSQL & SP & ",SHO_DEL_F"
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                        strSQL = strSQL & SP & ",SHO_FIL_NUM1"
                End Select
                Select Case ITZ99Z.p_intChainMod
                    Case 3
                        strSQL = strSQL & SP & ",SHO_FIL_CHR1"
                End Select
                strSQL = strSQL & SP & ") VALUES ("
                ' Values follow the column list one for one, starting with the two key codes.
                strSQL = strSQL & SP & "  " & LPstrEditSQL(drM("DNM_SYA_CD"), True, False, "")
                strSQL = strSQL & SP & ", " & LPstrEditSQL(drM("DNM_TRI_CD"), True, False, "")

                '金額等(ENZAN)-s 20090924 明細マイナス
                If CStr("") & drM("DNM_JAN_CD") = String.Empty Then
                    '金額等(ENZAN)-e 20090924 明細マイナス
                    strJAN = Space(13)
                Else
                    ' strJAN is reused as a scratch holder for each text value in turn, not only
                    ' the JAN code.
                    strJAN = drM("DNM_JAN_CD")
                End If
                strSQL = strSQL & SP & ", " & LPstrEditSQL(strJAN, True, False, "")
                ' Mode 9 fills SHO_SHO_CD straight from DNM_HSH_CD with no blank fallback. Other
                ' modes use DNM_SHO_CD and fall back to 13 spaces when it has no text.
                Select Case ITZ99Z.p_intChainMod
                    Case 9
                        strJAN = drM("DNM_HSH_CD")
                        '金額等(ENZAN)-s 20090924 明細マイナス
                    Case Else
                        If CStr("") & drM("DNM_SHO_CD") = String.Empty Then
                            '金額等(ENZAN)-e 20090924 明細マイナス
                            strJAN = Space(13)
                        Else
                            strJAN = drM("DNM_SHO_CD")
                        End If
                End Select
                strSQL = strSQL & SP & ", " & LPstrEditSQL(strJAN, True, False, "")

                '金額等(ENZAN)-s 20090924 明細マイナス
                If CStr("") & drM("DNM_HSH_CD") = String.Empty Then
                    '金額等(ENZAN)-e 20090924 明細マイナス
                    strJAN = Space(13)
                Else
                    strJAN = drM("DNM_HSH_CD")
                End If
                strSQL = strSQL & SP & ", " & LPstrEditSQL(strJAN, True, False, "")
                '金額等(ENZAN)-s 20090924 明細マイナス
                If CStr("") & drM("DNM_SHO_NM") = String.Empty Then
                    '金額等(ENZAN)-e 20090924 明細マイナス
                    strJAN = Space(13)
                Else
                    ' The product name gets the same 13-space fallback as the code columns when it
                    ' is empty.
                    strJAN = drM("DNM_SHO_NM")
                End If
                strSQL = strSQL & SP & ", " & LPstrEditSQL(strJAN, True, False, "")
                strSQL = strSQL & SP & ", " & LPstrEditSQL(drM("DNM_SHO_KKK"), True, False, "")
                strSQL = strSQL & SP & ", " & LPstrEditSQL(drM("DNM_SHO_IRO"), True, False, "")
                strSQL = strSQL & SP & ", " & LPstrEditSQL(drM("DNM_SHO_SIZ"), True, False, "")
                ' DNM_IRISU is the only value passed "1" as the last argument; every other call
                ' here passes an empty string there.
                strSQL = strSQL & SP & ", " & LPstrEditSQL(drM("DNM_IRISU"), False, True, "1")
                Select Case ITZ99Z.p_intChainMod
                    Case 9
                    Case Else
                        strSQL = strSQL & SP & ", " & LPstrEditSQL(drM("DNM_TANI"), True, False, "")
                End Select
                strSQL = strSQL & SP & ", " & LPstrEditSQL(drM("DNM_GEN_TAN"), False, True, "")
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                    Case Else
                        strSQL = strSQL & SP & ", " & LPstrEditSQL(drM("DNM_BAI_TAN"), False, True, "")
                End Select
                strSQL = strSQL & SP & ", " & LPstrEditSQL(drM("DNM_OPT_TAN"), False, True, "")
                Select Case ITZ99Z.p_intChainMod
                    Case 3
                        ' Mode 3 stores only the last two characters of the header's DNH_BUN_CD,
                        ' so "1234" becomes "34", while a value of two characters or fewer is kept
                        ' whole.
                        strSQL = strSQL & SP & ", " & LPstrEditSQL(Right(CStr(drH("DNH_BUN_CD")), 2), True, False, "")
                    Case Else
                        strSQL = strSQL & SP & ", " & LPstrEditSQL(drH("DNH_BUN_CD"), True, False, "")
                End Select
                ' Fixed values fill SHO_ADD_KBN and SHO_UPD_KBN with 2, both date columns with
                ' strReceive and SHO_DEL_F with 0, matching the column order above.
                strSQL = strSQL & SP & ", " & "2"
                strSQL = strSQL & SP & ",'" & strReceive & "'"
                strSQL = strSQL & SP & ", " & "2"
                strSQL = strSQL & SP & ",'" & strReceive & "'"
                strSQL = strSQL & SP & ", " & "0"
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                        strSQL = strSQL & SP & ", " & LPstrEditSQL(drM("DNM_FIL_NUM1"), True, False, "")
                End Select
                Select Case ITZ99Z.p_intChainMod
                    Case 3
                        strSQL = strSQL & SP & ", " & LPstrEditSQL(drM("DNM_FIL_CHR1"), True, False, "")
                End Select
                ' The INSERT is returned as built; the caller runs it.
                strSQL = strSQL & SP & ") "
                LPstrSQLAutoMst = strSQL

            Case blnUpd And ITNUM > 0
                '更新
                blnIns = False
                ' blnIns is cleared just before this and handed to every LPstrEditUpdSQL call. The
                ' finished UPDATE is returned only if blnIns is True when tested after the WHERE
                ' clause; otherwise it is dropped and an empty string comes back.
                strSQL = "UPDATE ITMSHO SET"
                ' The SET list opens with the update flag and date, so each fragment appended
                ' after it starts with a comma.
                strSQL = strSQL & vbCrLf & " SHO_UPD_KBN = " & "2"
                strSQL = strSQL & vbCrLf & ",SHO_UPD_DT  = '" & strReceive & "'"
                strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_SYA_CD", "SHO_SYA_CD", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_TRI_CD", "SHO_TRI_CD", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_JAN_CD", "SHO_JAN_CD", drM, True, True)
                Select Case ITZ99Z.p_intChainMod
                    Case 9
                        ' As in the INSERT, mode 9 writes DNM_HSH_CD into SHO_SHO_CD.
                        strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_HSH_CD", "SHO_SHO_CD", drM, True, True)
                    Case Else
                        strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_SHO_CD", "SHO_SHO_CD", drM, True, True)
                End Select
                strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_HSH_CD", "SHO_HSH_CD", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_SHO_NM", "SHO_SHO_NM", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_SHO_KKK", "SHO_SHO_KKK", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_SHO_IRO", "SHO_SHO_IRO", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_SHO_SIZ", "SHO_SHO_SIZ", drM, True, True)
                strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_IRISU", "SHO_IRISU", drM, False, True)
                Select Case ITZ99Z.p_intChainMod
                    Case 9
                    Case Else
                        strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_TANI", "SHO_TANI", drM, True, True)
                End Select
                strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_GEN_TAN", "SHO_GEN_TAN", drM, False, True)
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                    Case Else
                        strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_BAI_TAN", "SHO_BAI_TAN", drM, False, True)
                End Select
                strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_OPT_TAN", "SHO_OPT_TAN", drM, False, True)
                Select Case ITZ99Z.p_intChainMod
                    Case 3
                        ' Mode 3 writes this assignment itself instead of calling LPstrEditUpdSQL.
                        ' It is therefore appended without passing through blnIns, and it uses the
                        ' same last-two-characters value as the INSERT.
                        strSQL = strSQL & ",SHO_BUN_CD = " & LPstrEditSQL(Right(CStr(drH("DNH_BUN_CD")), 2), True, False, "")
                    Case Else
                        strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNH_BUN_CD", "SHO_BUN_CD", drH, True, True)
                End Select
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                        strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_FIL_NUM1", "SHO_FIL_NUM1", drM, True, True)
                End Select
                Select Case ITZ99Z.p_intChainMod
                    Case 3
                        strSQL = strSQL & LPstrEditUpdSQL(blnIns, "DNM_FIL_CHR1", "SHO_FIL_CHR1", drM, True, True)
                End Select
                objSR = ITZ99Z.p_ITZ09A
                ' The WHERE clause repeats the count query's key, so the UPDATE aims at the same
                ' rows that were counted.
                strSQL = strSQL & SP & "WHERE SHO_SYA_CD = '" & objSR.ReSNGL(CStr(drM("DNM_SYA_CD"))) & "'"
                strSQL = strSQL & SP & "AND   SHO_TRI_CD = '" & objSR.ReSNGL(CStr(drM("DNM_TRI_CD"))) & "'"
                strSQL = strSQL & SP & "AND   SHO_" & strUni & " = '" & objSR.ReSNGL(CStr(drM("DNM_" & strUni))) & "'"
                objSR = Nothing
                ' The flag cleared at the start of this case decides whether the UPDATE text is
                ' handed back.
                If blnIns Then
                    LPstrSQLAutoMst = strSQL
                Else
                    LPstrSQLAutoMst = ""
                End If
            Case Else
                '登録済み無視
                objSR = Nothing
                ' Reached when a row already exists but only insert is allowed, or none exists but
                ' only update is allowed. Returning an empty string leaves ITMSHO untouched.
                LPstrSQLAutoMst = ""
                Exit Function
        End Select
    End Function

End Class

' Writes order data held in a DataSet to the database and keeps the ITMSHO product master in step
' with the order detail lines. LPblnInsertDB walks each OKDNH header and selects its OKDNM detail
' rows by key. It executes the header insert, then each detail insert, and after each detail runs
' whatever SQL LPstrSQLAutoMst returns. LPstrSQLAutoMst counts existing master rows through the
' shared reader of ITZ99Z.p_ITZ09D and closes it before building an INSERT or UPDATE whose columns
' depend on ITZ99Z.p_intChainMod. The return-goods variant does the same header/detail insert
' without master upkeep, the shipment variant inserts headers only, and all three insert methods
' return False at the first failed statement.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA016

#Region " SQL生成 "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     SQL文生成(ITMSHO（商品マスター）)
    ''' </summary>
    ''' <param name="drH">ヘッダー行のデータロウ</param>
    ''' <param name="drM">明細行のデータロウ</param>
    ''' <param name="blnIns">登録されてない場合自動登録するか</param>
    ''' <param name="blnUpd">登録されてる場合自動更新するか</param>
    ''' <param name="strUni">登録判断をするフィールド名</param>
    ''' <returns>生成したSQL文</returns>
    ''' --------------------------------------------------------------------------------
    Private Function LPstrSQLAutoMst(ByRef drH As DataRow, ByRef drM As DataRow, _
                                     ByVal blnIns As Boolean, ByVal blnUpd As Boolean, _
                                     ByVal strUni As String) As String
        ' Returns one of three kinds of result: an INSERT or UPDATE statement for ITMSHO, an empty
        ' string meaning nothing to run, or the literal "ERROR" when the count query cannot be
        ' opened.
        Dim strSQLSub As String
        Dim strSQL As String
        Dim strCRLF As String = vbCrLf
        Dim intSQLCnt As Integer

        ' With both switches off no query is made at all, so the caller simply skips master upkeep
        ' for this line.
        If (blnIns = False) And (blnUpd = False) Then
            Return String.Empty
        End If

        With ITZ99Z.p_ITZ09A
            strSQLSub = "SELECT COUNT(*)"
            strSQLSub = strSQLSub & strCRLF & "FROM ITMSHO"
            strSQLSub = strSQLSub & strCRLF & "WHERE SHO_SYA_CD = '" & .ReSNGL(CType(drM.Item("DNM_SYA_CD"), String)) & "'"
            strSQLSub = strSQLSub & strCRLF & "AND   SHO_TRI_CD = '" & .ReSNGL(CType(drM.Item("DNM_TRI_CD"), String)) & "'"
            ' strUni picks the matching column pair, e.g. "JAN_CD" compares SHO_JAN_CD with the
            ' row's DNM_JAN_CD, so the lookup key is company, trading partner and that one field.
            strSQLSub = strSQLSub & strCRLF & "AND   SHO_" & strUni & " = '" & .ReSNGL(CType(drM.Item("DNM_" & strUni), String)) & "'"
        End With
        ' "ERROR" is a sentinel that LPblnInsertDB checks before the empty case and turns into a
        ' False result.
        If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQLSub) = False Then
            Return "ERROR"
        End If
        If ITZ99Z.p_ITZ09D.p_oleRdr.Read = False Then
            Return String.Empty
        End If
        intSQLCnt = ITZ99Z.p_ITZ09D.p_oleRdr.Item(0)
        ' The reader is shared through ITZ99Z.p_ITZ09D, so it is closed as soon as the count is
        ' read, before any statement is built or executed.
        ITZ99Z.p_ITZ09D.p_oleRdr.Close()

        ' Decision table: count 0 with insert on gives an INSERT, count above 0 with update on
        ' gives an UPDATE; e.g. insert on, update off and a count of 2 falls through to the empty
        ' result at the end.
        If (blnIns = True) And (intSQLCnt = 0) Then
            ' データが見つからず、自動登録ONの場合
            strSQL = "INSERT INTO ITMSHO("
            strSQL = strSQL & strCRLF & " SHO_SYA_CD"
            strSQL = strSQL & strCRLF & ",SHO_TRI_CD"
            strSQL = strSQL & strCRLF & ",SHO_JAN_CD"
            strSQL = strSQL & strCRLF & ",SHO_SHO_CD"
            strSQL = strSQL & strCRLF & ",SHO_HSH_CD"
            strSQL = strSQL & strCRLF & ",SHO_SHO_NM"
            strSQL = strSQL & strCRLF & ",SHO_SHO_KKK"
            strSQL = strSQL & strCRLF & ",SHO_SHO_IRO"
            strSQL = strSQL & strCRLF & ",SHO_SHO_SIZ"
            strSQL = strSQL & strCRLF & ",SHO_IRISU"
            strSQL = strSQL & strCRLF & ",SHO_TANI"
            strSQL = strSQL & strCRLF & ",SHO_GEN_TAN"
            ' The column list and the VALUES list must stay in the same order, so each
            ' p_intChainMod switch here has a matching switch below: mode 2 drops BAI_TAN and adds
            ' FIL_NUM1, mode 3 adds FIL_CHR1, other modes keep BAI_TAN with no extra column.
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    ' 処理なし
                Case Else
                    strSQL = strSQL & strCRLF & ",SHO_BAI_TAN"
            End Select
            strSQL = strSQL & strCRLF & ",SHO_OPT_TAN"
            strSQL = strSQL & strCRLF & ",SHO_BUN_CD"
            strSQL = strSQL & strCRLF & ",SHO_ADD_KBN"
            strSQL = strSQL & strCRLF & ",SHO_ADD_DT"
            strSQL = strSQL & strCRLF & ",SHO_UPD_KBN"
            strSQL = strSQL & strCRLF & ",SHO_UPD_DT"
            strSQL = strSQL & strCRLF & ",SHO_DEL_F"
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & strCRLF & ",SHO_FIL_NUM1"
                Case 3
                    strSQL = strSQL & strCRLF & ",SHO_FIL_CHR1"
            End Select
            strSQL = strSQL & strCRLF & ") VALUES ("
            strSQL = strSQL & strCRLF & "  " & LPstrEditSQL(drM.Item("DNM_SYA_CD"), True, False, "")
            strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drM.Item("DNM_TRI_CD"), True, False, "")
            ' Prefixing "" lets a null field compare as empty; a blank code is then written as 13
            ' spaces rather than an empty value.
            If "" & drM.Item("DNM_JAN_CD") = String.Empty Then
                strSQLSub = Space(13)
            Else
                strSQLSub = CType(drM.Item("DNM_JAN_CD"), String)
            End If
            strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(strSQLSub, True, False, "")
            If "" & drM.Item("DNM_SHO_CD") = String.Empty Then
                strSQLSub = Space(13)
            Else
                strSQLSub = CType(drM.Item("DNM_SHO_CD"), String)
            End If
            strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(strSQLSub, True, False, "")
            If "" & drM.Item("DNM_HSH_CD") = String.Empty Then
                strSQLSub = Space(13)
            Else
                strSQLSub = CType(drM.Item("DNM_HSH_CD"), String)
            End If
            strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(strSQLSub, True, False, "")
            ' The product name follows the same blank rule, also padded to 13 spaces.
            If "" & drM.Item("DNM_SHO_NM") = String.Empty Then
                strSQLSub = Space(13)
            Else
                strSQLSub = CType(drM.Item("DNM_SHO_NM"), String)
            End If
            strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(strSQLSub, True, False, "")
            strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drM.Item("DNM_SHO_KKK"), True, False, "")
            strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drM.Item("DNM_SHO_IRO"), True, False, "")
            strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drM.Item("DNM_SHO_SIZ"), True, False, "")
            ' IRISU is the only column given "1" as the last argument; the other price columns
            ' pass an empty string.
            strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drM.Item("DNM_IRISU"), False, True, "1")
            strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drM.Item("DNM_TANI"), True, False, "")
            strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drM.Item("DNM_GEN_TAN"), False, True, "")
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    '処理なし
                Case Else
                    strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drM.Item("DNM_BAI_TAN"), False, True, "")
            End Select
            strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drM.Item("DNM_OPT_TAN"), False, True, "")
            Select Case ITZ99Z.p_intChainMod
                Case 3
                    ' In mode 3 only the last two characters of the header's DNH_BUN_CD are
                    ' stored, e.g. "0123" becomes "23"; the category comes from the header row,
                    ' not the detail.
                    strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(Right(CType(drH.Item("DNH_BUN_CD"), String), 2), True, False, "")
                Case Else
                    strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drH.Item("DNH_BUN_CD"), True, False, "")
            End Select
            ' Both register and update kinds are written as 2 and both dates as strReceive, with
            ' DEL_F 0; the UPDATE branch stamps the same strReceive.
            strSQL = strSQL & strCRLF & ", " & "2"
            strSQL = strSQL & strCRLF & ",'" & strReceive & "'"
            strSQL = strSQL & strCRLF & ", " & "2"
            strSQL = strSQL & strCRLF & ",'" & strReceive & "'"
            strSQL = strSQL & strCRLF & ", " & "0"
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drM.Item("DNM_FIL_NUM1"), True, False, "")
                Case 3
                    strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drM.Item("DNM_FIL_CHR1"), True, False, "")
            End Select
            strSQL = strSQL & strCRLF & ") "

            Return strSQL

        ElseIf (blnUpd = True) And (intSQLCnt > 0) Then
            ' データが見つかり、自動更新ONの場合
            Dim blnChg As Boolean = False
            ' blnChg starts False and is passed to every LPstrEditUpdSQL call; the UPDATE is
            ' returned only if some call sets it, since the UPD_KBN and UPD_DT lines alone do not
            ' count as a change.
            strSQL = "UPDATE ITMSHO SET"
            strSQL = strSQL & strCRLF & " SHO_UPD_KBN = " & "2"
            strSQL = strSQL & strCRLF & ",SHO_UPD_DT  = '" & strReceive & "'"

            ' Each call appends its own SET fragment for a source/target column pair, including
            ' company and partner codes that also appear in the WHERE clause.
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_SYA_CD", "SHO_SYA_CD", drM, True, True)
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_TRI_CD", "SHO_TRI_CD", drM, True, True)
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_JAN_CD", "SHO_JAN_CD", drM, True, True)
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_SHO_CD", "SHO_SHO_CD", drM, True, True)
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_HSH_CD", "SHO_HSH_CD", drM, True, True)
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_SHO_NM", "SHO_SHO_NM", drM, True, True)
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_SHO_KKK", "SHO_SHO_KKK", drM, True, True)
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_SHO_IRO", "SHO_SHO_IRO", drM, True, True)
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_SHO_SIZ", "SHO_SHO_SIZ", drM, True, True)
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_IRISU", "SHO_IRISU", drM, False, True)
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_TANI", "SHO_TANI", drM, True, True)
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_GEN_TAN", "SHO_GEN_TAN", drM, False, True)
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    ' 処理なし
                Case Else
                    strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_BAI_TAN", "SHO_BAI_TAN", drM, False, True)
            End Select
            strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_OPT_TAN", "SHO_OPT_TAN", drM, False, True)
            Select Case ITZ99Z.p_intChainMod
                Case 3
                    ' In mode 3 the category is appended directly, not through LPstrEditUpdSQL, so
                    ' it never sets blnChg: a changed category alone does not produce an UPDATE.
                    strSQL = strSQL & ",SHO_BUN_CD = " & LPstrEditSQL(Right(CType(drH.Item("DNH_BUN_CD"), String), 2), True, False, "")
                Case Else
                    ' Here the source row is the header drH, not the detail row.
                    strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNH_BUN_CD", "SHO_BUN_CD", drH, True, True)
            End Select
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_FIL_NUM1", "SHO_FIL_NUM1", drM, True, True)
                Case 3
                    strSQL = strSQL & LPstrEditUpdSQL(blnChg, "DNM_FIL_CHR1", "SHO_FIL_CHR1", drM, True, True)
            End Select
            With ITZ99Z.p_ITZ09A
                ' The WHERE clause repeats the three conditions of the count query, so the UPDATE
                ' targets exactly the rows that were counted.
                strSQL = strSQL & strCRLF & "WHERE SHO_SYA_CD = '" & .ReSNGL(CType(drM.Item("DNM_SYA_CD"), String)) & "'"
                strSQL = strSQL & strCRLF & "AND   SHO_TRI_CD = '" & .ReSNGL(CType(drM.Item("DNM_TRI_CD"), String)) & "'"
                strSQL = strSQL & strCRLF & "AND   SHO_" & strUni & " = '" & .ReSNGL(CType(drM.Item("DNM_" & strUni), String)) & "'"
            End With
            If blnChg = True Then
                Return strSQL
            Else
                Return String.Empty
            End If
        End If
        ' Reached when the count is 0 but only update is on, or rows exist but only insert is on.
        Return String.Empty
    End Function
#End Region

#Region " データベース更新 "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     データベース挿入
    ''' </summary>
    ''' <param name="ds">データセット</param>
    ''' <returns>True ：正常　False：異常</returns>
    ''' --------------------------------------------------------------------------------
    Private Function LPblnInsertDB(ByRef ds As DataSet) As Boolean
        ' Returns True only after every header, its detail lines and any master SQL have been
        ' executed; on the first failure it returns False and does not undo statements already
        ' run.
        Dim drD() As DataRow
        Dim drH As DataRow
        Dim drWks() As DataRow
        Dim intLoopM As Integer
        Dim strSQL As String
        Dim blnInsert As Boolean = False
        Dim blnUpdate As Boolean = False
        Dim strUnique As String = Nothing
        With ITZ99Z.p_ITZ09E
            ' GetConfInfo fills drD; a missing setting leaves the switch False and strUnique
            ' Nothing, and VALUE is converted implicitly because Option Strict is off.
            If .GetConfInfo("AUTOREGIST", "INSERT", .p_dsSysConf.Tables(0), drD) = True Then
                blnInsert = drD(0).Item("VALUE")
            End If
            If .GetConfInfo("AUTOREGIST", "UPDATE", .p_dsSysConf.Tables(0), drD) = True Then
                blnUpdate = drD(0).Item("VALUE")
            End If
            If .GetConfInfo("ITMSHO", "UNIQUE", .p_dsSysConf.Tables(0), drD) = True Then
                strUnique = drD(0).Item("VALUE")
            End If
        End With


        For Each drH In ds.Tables("OKDNH").Rows  '書込客注ヘッダービュー

            ' Builds a DataTable.Select filter from the header key; the delivery date is the only
            ' part passed with both flags False.
            strSQL = "      DNM_SYA_CD = " & LPstrEditSQL(drH.Item("DNH_SYA_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_BST_CD = " & LPstrEditSQL(drH.Item("DNH_BST_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_GRP_CD = " & LPstrEditSQL(drH.Item("DNH_GRP_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_MSE_CD = " & LPstrEditSQL(drH.Item("DNH_MSE_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_TRI_CD = " & LPstrEditSQL(drH.Item("DNH_TRI_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_NOU_DT = " & LPstrEditSQL(drH.Item("DNH_NOU_DT"), False, False, "")
            strSQL = strSQL & " AND DNM_DEN_NO = " & LPstrEditSQL(drH.Item("DNH_DEN_NO"), True, False, "")

            ' Sorting by DNM_GYO_NO makes the detail inserts follow line-number order.
            drWks = ds.Tables("OKDNM").Select(strSQL, "DNM_GYO_NO")

            ' The header is inserted before any of its detail lines.
            strSQL = LPstrSQLDNHIns(drH)
            If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                Return False
            End If

            ' When no detail rows match, GetUpperBound gives -1 and the loop is skipped, so the
            ' header is still inserted on its own.
            For intLoopM = 0 To drWks.GetUpperBound(0)
                strSQL = LPstrSQLDNMIns(drH, drWks(intLoopM))
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Return False
                End If
                '自動登録処理の追加
                strSQL = LPstrSQLAutoMst(drH, drWks(intLoopM), blnInsert, blnUpdate, strUnique)
                ' "ERROR" fails the whole run, an empty string means no master change, and any
                ' other text is executed as master SQL.
                If strSQL = "ERROR" Then
                    Return False
                ElseIf strSQL = String.Empty Then
                    '処理なし
                ElseIf ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Return False
                End If
            Next

        Next

        Return True

    End Function

    ''出荷実績更新
    Private Function LPblnInsertDB_Jyuryo(ByRef ds As DataSet) As Boolean
        ' Inserts one row per OKJRH header with no detail step, executing through ITO99Z cast to
        ' ITZP.ClsITZ99Z.
        Dim strSQL As String
        Dim drH As DataRow

        For Each drH In ds.Tables("OKJRH").Rows
            strSQL = LPstrSQLDNHIns_Jyuryo(drH)
            If CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.Execute(strSQL) = False Then
                Return False
            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Same header-then-details pattern as LPblnInsertDB for return goods, without master upkeep.
    ''' </summary>
    Private Function LPblnInsertDB_Henpin(ByRef ds As DataSet) As Boolean
        Dim strSQL As String
        Dim drH As DataRow
        Dim drWks() As DataRow
        Dim intLoopM As Integer

        '
        ' データの存在するデータセットより、
        ' ヘッダー行のデータテーブル
        '
        For Each drH In ds.Tables("OKHPH").Rows  '返品ヘッダー

            ' The detail filter keys on company, store, partner, return date and slip number; the
            ' return date is passed with both flags False.
            strSQL = "      HPM_SYA_CD = " & LPstrEditSQL(drH.Item("HPH_SYA_CD"), True, False, "")
            strSQL = strSQL & " AND HPM_MSE_CD = " & LPstrEditSQL(drH.Item("HPH_MSE_CD"), True, False, "")
            strSQL = strSQL & " AND HPM_TRI_CD = " & LPstrEditSQL(drH.Item("HPH_TRI_CD"), True, False, "")
            strSQL = strSQL & " AND HPM_HEN_DT = " & LPstrEditSQL(drH.Item("HPH_HEN_DT"), False, False, "")
            strSQL = strSQL & " AND HPM_DEN_NO = " & LPstrEditSQL(drH.Item("HPH_DEN_NO"), True, False, "")

            ' Details are sorted by HPM_GYO_NO so their inserts follow line order.
            drWks = ds.Tables("OKHPM").Select(strSQL, "HPM_GYO_NO")

            ' Any exception while building or executing a statement becomes a False result instead
            ' of propagating to the caller.
            Try
                strSQL = LPstrSQLDNHIns_Henpin(drH)
                If CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.Execute(strSQL) = False Then
                    Return False
                End If

                ' An empty selection gives an upper bound of -1, so a header with no detail rows
                ' is still inserted.
                For intLoopM = 0 To drWks.GetUpperBound(0)
                    strSQL = LPstrSQLDNMIns_Henpin(drH, drWks(intLoopM))

                    If CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.Execute(strSQL) = False Then
                        Return False
                    End If
                Next
            Catch ex As Exception
                Return False
            End Try

        Next


        Return True      'OK !
    End Function

#End Region

End Class

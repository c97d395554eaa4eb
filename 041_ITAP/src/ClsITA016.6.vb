' Writes payment slip data held in a DataSet to the database as header, detail and remarks rows,
' and builds the header INSERT statement for table ITTDNH. LPblnInsertDB_Shiharai walks each OKSHH
' row, picks its matching OKSHM and OKSHT rows by company code, trading partner code and period,
' and runs one INSERT per header, per detail and per remarks row through p_ITZ09D.Execute,
' stopping at the first failure. Detail rows whose slip number is the placeholder "000000000" get
' a new number built from the current month and a running counter. LPstrSQLDNHIns maps a DNH row
' onto the ITTDNH columns, trimming several codes when p_intChainMod is 3 and filling status and
' timestamp columns with fixed values and strReceive.
Imports ITZP


Partial Public Class ClsITA016

    ''' <summary>
    ''' Returns False as soon as any Execute call fails. Rows inserted before that point are not
    ''' removed here. Detail rows in ds may have their SHM_DEN_NO rewritten as a side effect.
    ''' </summary>
    Private Function LPblnInsertDB_Shiharai(ByRef ds As DataSet) As Boolean

        Dim dr As DataRow
        '更新する行
        Dim drsSHM() As DataRow
        Dim drsSHT() As DataRow
        Dim i As Integer
        Dim j As Integer
        Dim strSQL As String
        Dim strSQLShm As String
        Dim strSQLSht As String

        ' The counter is not reset for each header row, so generated slip numbers stay distinct
        ' across the whole call. Example: with strToday "07", the third placeholder becomes "07" &
        ' "0000003" = "070000003", which is nine characters like the placeholder.
        Dim intDNMDenNumChk As Integer = 0
        Dim blnDNMDenNumChk As Boolean = False
        Dim strToday As String = Format(DateTime.Now, "MM")

        ' Each header row is inserted before its details and remarks. An empty OKSHH table inserts
        ' nothing and returns True.
        For Each dr In ds.Tables("OKSHH").Rows

            ' These are DataTable.Select filter expressions, not SQL sent to the database. They
            ' join header to detail and remarks on company, partner and period start and end.
            strSQLShm = "      SHM_SYA_CD = " & LPstrEditSQL(dr("SHH_SYA_CD"), True, False, "")
            strSQLShm = strSQLShm & " AND SHM_TRI_CD = " & LPstrEditSQL(dr("SHH_TRI_CD"), True, False, "")
            strSQLShm = strSQLShm & " AND SHM_KIKAN_ST = " & LPstrEditSQL(dr("SHH_KIKAN_ST"), False, False, "")
            strSQLShm = strSQLShm & " AND SHM_KIKAN_ED = " & LPstrEditSQL(dr("SHH_KIKAN_ED"), False, False, "")

            ' Same four keys as the detail filter, applied to the remarks table columns.
            strSQLSht = "      SHT_SYA_CD = " & LPstrEditSQL(dr("SHH_SYA_CD"), True, False, "")
            strSQLSht = strSQLSht & " AND SHT_TRI_CD = " & LPstrEditSQL(dr("SHH_TRI_CD"), True, False, "")
            strSQLSht = strSQLSht & " AND SHT_KIKAN_ST = " & LPstrEditSQL(dr("SHH_KIKAN_ST"), False, False, "")
            strSQLSht = strSQLSht & " AND SHT_KIKAN_ED = " & LPstrEditSQL(dr("SHH_KIKAN_ED"), False, False, "")

            '取引先傳票一覧表（物件明細）全件読込
            drsSHM = ds.Tables("OKSHM").Select(strSQLShm, "SHM_DEN_NO")
            '取引先傳票一覧表（摘要）全件読込
            drsSHT = ds.Tables("OKSHT").Select(strSQLSht)

            '取引先傳票一覧表（ヘッダ）に挿入用ＳＱＬ作成
            strSQL = Me.LPstrSQLDNHIns_Shiharai(dr)
            '取引先傳票一覧表（ヘッダ）を挿入
            If Me.ITO99Z.p_ITZ09D.Execute(strSQL) = False Then
                Return (False)
            End If

            ' GetUpperBound returns -1 for an empty Select result, so a header with no details
            ' skips this loop.
            For i = 0 To drsSHM.GetUpperBound(0)
                ' The flag is reset for each detail, so only the row renumbered in this pass tells
                ' the SQL builder that its number was generated.
                blnDNMDenNumChk = False
                If drsSHM(i).Item("SHM_DEN_NO") = "000000000" Then
                    blnDNMDenNumChk = True
                    intDNMDenNumChk += 1

                    ' The new number is written back into the DataSet row itself, so later code
                    ' reading OKSHM sees the generated value instead of the placeholder.
                    drsSHM(i).Item("SHM_DEN_NO") = strToday & Format(intDNMDenNumChk, "0000000")

                End If
                '取引先傳票一覧表（物件明細）に挿入用ＳＱＬ作成
                strSQL = Me.LPstrSQLDNMIns_Shiharai(dr, drsSHM(i), blnDNMDenNumChk)
                '取引先傳票一覧表に（物件明細）を挿入
                If Me.ITO99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Return (False)
                End If
            Next

            ' Remarks rows are inserted only after every detail row of the same header has
            ' succeeded.
            For j = 0 To drsSHT.GetUpperBound(0)
                '取引先傳票一覧表（摘要）に挿入用ＳＱＬ作成
                strSQL = Me.LPstrSQLDNTIns_Shiharai(dr, drsSHT(j))
                '取引先傳票一覧表（摘要）を挿入
                If Me.ITO99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Return (False)
                End If
            Next
        Next

        ' Reached only when every header, detail and remarks insert has succeeded.
        Return (True)

    End Function

    ''' <summary>
    ''' Builds, but does not execute, an INSERT for ITTDNH. It lists 51 columns and supplies one
    ''' value for each in the same order, so adding or moving a column means changing both lists
    ''' together.
    ''' </summary>
    Private Function LPstrSQLDNHIns(ByRef drUpdated As DataRow) As String

        Dim strSQL As String
        Dim strCR As String

        strCR = vbNewLine

        strSQL = "INSERT INTO ITTDNH("

        strSQL = strSQL & strCR & " DNH_SYA_CD"
        strSQL = strSQL & strCR & ",DNH_BST_CD"

        strSQL = strSQL & strCR & ",DNH_GRP_CD"
        strSQL = strSQL & strCR & ",DNH_MSE_CD"
        strSQL = strSQL & strCR & ",DNH_TRI_CD"
        strSQL = strSQL & strCR & ",DNH_NOU_DT"
        strSQL = strSQL & strCR & ",DNH_DEN_NO"
        strSQL = strSQL & strCR & ",DNH_DEN_EDA"
        strSQL = strSQL & strCR & ",DNH_CMH_NO"

        strSQL = strSQL & strCR & ",DNH_DAT_KBN"
        strSQL = strSQL & strCR & ",DNH_SYA_NM"
        strSQL = strSQL & strCR & ",DNH_BST_NM"
        strSQL = strSQL & strCR & ",DNH_GRP_NM"
        strSQL = strSQL & strCR & ",DNH_MSE_NM"
        strSQL = strSQL & strCR & ",DNH_BUN_CD"
        strSQL = strSQL & strCR & ",DNH_DEN_KBN"
        strSQL = strSQL & strCR & ",DNH_TRI_NM1"
        strSQL = strSQL & strCR & ",DNH_TRI_NM2"
        strSQL = strSQL & strCR & ",DNH_TRI_NM3"
        strSQL = strSQL & strCR & ",DNH_HAT_DT"
        strSQL = strSQL & strCR & ",DNH_BIN"
        strSQL = strSQL & strCR & ",DNH_URI_KBN"
        strSQL = strSQL & strCR & ",DNH_BIKO"
        strSQL = strSQL & strCR & ",DNH_FIL_CHR1"
        strSQL = strSQL & strCR & ",DNH_FIL_CHR2"
        strSQL = strSQL & strCR & ",DNH_FIL_CHR3"
        strSQL = strSQL & strCR & ",DNH_FIL_CHR4"
        strSQL = strSQL & strCR & ",DNH_FIL_CHR5"
        strSQL = strSQL & strCR & ",DNH_FIL_NUM1"
        strSQL = strSQL & strCR & ",DNH_FIL_NUM2"
        strSQL = strSQL & strCR & ",DNH_FIL_NUM3"
        strSQL = strSQL & strCR & ",DNH_FIL_NUM4"
        strSQL = strSQL & strCR & ",DNH_FIL_NUM5"
        strSQL = strSQL & strCR & ",DNH_TNH_DT"
        strSQL = strSQL & strCR & ",DNH_RCV_DT"
        strSQL = strSQL & strCR & ",DNH_TEL_DT"
        strSQL = strSQL & strCR & ",DNH_JTS_DT"
        strSQL = strSQL & strCR & ",DNH_PCK_DT"
        strSQL = strSQL & strCR & ",DNH_DHK_DT"
        strSQL = strSQL & strCR & ",DNH_SHK_DT"
        strSQL = strSQL & strCR & ",DNH_SHH_DT"
        strSQL = strSQL & strCR & ",DNH_SHS_DT"
        strSQL = strSQL & strCR & ",DNH_SES_DT"
        strSQL = strSQL & strCR & ",DNH_SEL_DT"
        strSQL = strSQL & strCR & ",DNH_SED_DT"
        strSQL = strSQL & strCR & ",DNH_SEI_ID"
        strSQL = strSQL & strCR & ",DNH_ADD_KBN"
        strSQL = strSQL & strCR & ",DNH_ADD_DT"
        strSQL = strSQL & strCR & ",DNH_UPD_KBN"
        strSQL = strSQL & strCR & ",DNH_UPD_DT"
        strSQL = strSQL & strCR & ",DNH_DEL_F"

        ' From here each value line corresponds by position to the column list above. A missing or
        ' extra line shifts every later value into the wrong column.
        strSQL = strSQL & strCR & ") VALUES ("
        strSQL = strSQL & strCR & "  " & LPstrEditSQL(drUpdated("DNH_SYA_CD"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_BST_CD"), True, False, "")
        ' When p_intChainMod is 3, only the rightmost characters of some codes are kept: 3 for the
        ' group and shop codes, 7 for the slip number and 2 for DNH_BUN_CD. Example: slip number
        ' "123456789" is stored as "3456789".
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & strCR & ", " & LPstrEditSQL(Right(drUpdated("DNH_GRP_CD"), 3), True, False, "")
            Case Else
                strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_GRP_CD"), True, False, "")
        End Select
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & strCR & ", " & LPstrEditSQL(Right(drUpdated("DNH_MSE_CD"), 3), True, False, "")
            Case Else
                strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_MSE_CD"), True, False, "")
        End Select

        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_TRI_CD"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_NOU_DT"), False, False, "")
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & strCR & ", " & LPstrEditSQL(Right(drUpdated("DNH_DEN_NO"), 7), True, False, "")
            Case Else
                strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_DEN_NO"), True, False, "")
        End Select
        ' The branch number is always 0. DNH_CMH_NO comes from p_intCMHNO and is not read from the
        ' row.
        strSQL = strSQL & strCR & ", " & "0" 'DNH_DEN_EDA
        strSQL = strSQL & strCR & ", " & p_intCMHNO.ToString

        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_DAT_KBN"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_SYA_NM"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_BST_NM"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_GRP_NM"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_MSE_NM"), True, False, "")
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & strCR & ", " & LPstrEditSQL(Right(drUpdated("DNH_BUN_CD"), 2), True, False, "")
            Case Else
                strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_BUN_CD"), True, False, "")
        End Select
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_DEN_KBN"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_TRI_NM1"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_TRI_NM2"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_TRI_NM3"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_HAT_DT"), False, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_BIN"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_URI_KBN"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_BIKO"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR1"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR2"), True, False, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR3"), True, False, "")
        ' An empty DNH_FIL_CHR4 is stored as the literal '3'. Any other value is passed through
        ' LPstrEditSQL.
        If drUpdated("DNH_FIL_CHR4") = String.Empty Then
            strSQL = strSQL & strCR & ", '3'"                 'DNH_FIL_CHR4
        Else
            strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR4"), True, False, "")
        End If

        ' In mode 3, DNH_FIL_CHR5 gets an unquoted 0 instead of the row value.
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & strCR & ", " & "0" 'DNH_FIL_CHR5
            Case Else
                strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR5"), True, False, "")
        End Select

        ' The numeric filler columns pass True as the third LPstrEditSQL argument, unlike the code
        ' and name columns above.
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM1"), False, True, "")
        ' When p_intDISP_Num is 1, DNH_FIL_NUM2 is forced to 1 regardless of the row.
        Select Case ITA099.p_intDISP_Num
            Case 1
                strSQL = strSQL & strCR & ", " & "1" 'DNH_FIL_NUM2
            Case Else
                strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM2"), False, True, "")
        End Select
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM3"), False, True, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM4"), False, True, "")
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM5"), False, True, "")

        ' DNH_TNH_DT reuses the row's DNH_NOU_DT. DNH_RCV_DT takes strReceive, which is quoted
        ' directly and not passed through LPstrEditSQL.
        strSQL = strSQL & strCR & ", " & LPstrEditSQL(drUpdated("DNH_NOU_DT"), False, False, "")
        strSQL = strSQL & strCR & ",'" & strReceive & "'"
        strSQL = strSQL & strCR & ", NULL" ' DNH_TEL_DT
        strSQL = strSQL & strCR & ", NULL" ' DNH_JTS_DT
        strSQL = strSQL & strCR & ", NULL" ' DNH_PCK_DT
        strSQL = strSQL & strCR & ", NULL" ' DNH_DHK_DT
        strSQL = strSQL & strCR & ", NULL" ' DNH_SHK_DT
        strSQL = strSQL & strCR & ", NULL" ' DNH_SHH_DT
        strSQL = strSQL & strCR & ", NULL" ' DNH_SHS_DT
        strSQL = strSQL & strCR & ", NULL" ' DNH_SES_DT
        strSQL = strSQL & strCR & ", NULL" ' DNH_SEL_DT
        strSQL = strSQL & strCR & ", NULL" ' DNH_SED_DT
        strSQL = strSQL & strCR & ", NULL" ' DNH_SEI_ID
        ' DNH_ADD_KBN and DNH_UPD_KBN are both 2. The add and update dates are both strReceive, so
        ' a new row carries identical add and update stamps.
        strSQL = strSQL & strCR & ", 2"
        strSQL = strSQL & strCR & ",'" & strReceive & "'" ' DNH_ADD_DT
        strSQL = strSQL & strCR & ", 2"
        strSQL = strSQL & strCR & ",'" & strReceive & "'" ' DNH_UPD_DT
        strSQL = strSQL & strCR & ", 0" ' DNH_DEL_F
        ' Only the statement text is returned. Running it and checking the result are left to the
        ' caller.
        strSQL = strSQL & strCR & ") "

        Return (strSQL)

    End Function

End Class

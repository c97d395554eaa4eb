' Loads input rows into header and detail work tables keyed on a nine-column composite key, then
' writes those work tables to the database. LPblnSetWork must run first, once per input row: it
' merges each row into one header (reusing a match) and always appends one detail that copies the
' header's keys. LPblnInsertDB then walks the headers and their details. For each detail and then
' the header, it runs the insert or update builder chosen by the data class, reads the matching
' ITTSSM or ITTSSH row, and inserts it if missing or updates it otherwise. Any failed execute or
' reader open ends the run with False.
Option Explicit On

Imports ITBP
Imports System.Data.OleDb

Partial Public Class ClsITI013

    ''' <summary>
    ''' Data-class values compared with KSH_DAT_KBN and KSM_DAT_KBN: c_STR1ST picks the insert
    ''' builders and c_STR2ND the update builders.
    ''' </summary>
    Private Const c_STR1ST As String = "71"
    Private Const c_STR2ND As String = "73"

    '------------------------------------------------------------------------------------------------------------
    ' 機能      : ワークのテーブル構造にあてはめる
    ' 
    ' 返り値    : True:OK, False:NG
    ' 機能説明  : LPblnSetWork = LPblnSetWork( drInput)
    ' 
    ' 備考      : 
    '------------------------------------------------------------------------------------------------------------
    Private Function LPblnSetWork(ByRef drInput As DataRow, _
                                 ByRef dtKSH As DataTable, _
                                 ByRef dtKSM As DataTable, _
                                 ByVal lngD As Long, _
                                 ByVal lngF As Long) As Boolean
        ' Merges one input row into dtKSH and dtKSM. drInput is read by every column name of both
        ' tables, so DataRow.Item throws if drInput lacks any of them.
        Dim strWHERE As String
        Dim drKSH() As DataRow
        Dim drKSH1 As DataRow
        Dim drKSM1 As DataRow
        Dim dc As DataColumn

        ' Filter in DataTable.Select syntax over the nine key columns. It runs against the
        ' in-memory table, not the database.
        strWHERE = "      KSH_SYA_CD = " & LPstrEditSQL(drInput.Item("KSH_SYA_CD"))
        strWHERE = strWHERE & " AND KSH_BST_CD = " & LPstrEditSQL(drInput.Item("KSH_BST_CD"))
        strWHERE = strWHERE & " AND KSH_MSE_CD = " & LPstrEditSQL(drInput.Item("KSH_MSE_CD"))
        strWHERE = strWHERE & " AND KSH_TRI_CD = " & LPstrEditSQL(drInput.Item("KSH_TRI_CD"))
        strWHERE = strWHERE & " AND KSH_SEI_CD = " & LPstrEditSQL(drInput.Item("KSH_SEI_CD"))
        strWHERE = strWHERE & " AND KSH_NOU_DT = " & LPstrEditSQL(drInput.Item("KSH_NOU_DT"), False)
        strWHERE = strWHERE & " AND KSH_DEN_NO = " & LPstrEditSQL(drInput.Item("KSH_DEN_NO"))
        strWHERE = strWHERE & " AND KSH_REN_NO = " & LPstrEditSQL(drInput.Item("KSH_REN_NO"))
        strWHERE = strWHERE & " AND KSH_DAT_KBN = " & LPstrEditSQL(drInput.Item("KSH_DAT_KBN"))

        drKSH = dtKSH.Select(strWHERE)

        ' With no match a new header row is added; with several matches only the first is reused.
        ' Repeated input rows with the same key therefore update one header.
        If drKSH.GetLength(0) = 0 Then
            drKSH1 = dtKSH.NewRow
            dtKSH.Rows.Add(drKSH1)
        Else
            drKSH1 = drKSH(0)
        End If

        For Each dc In dtKSH.Columns
            ' Only non-null input values overwrite the row, so a reused header keeps earlier
            ' values wherever the new input is DBNull.
            If Not IsDBNull(drInput.Item(dc.ColumnName)) Then
                drKSH1.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
            End If
        Next
        ' Null keys become empty strings (the date becomes 0). A header whose KSH_SYA_CD ends up
        ' empty is later skipped by the KSH_SYA_CD <> '' filter in LPblnInsertDB. KSH_DAT_KBN is
        ' not defaulted.
        If IsDBNull(drKSH1.Item("KSH_SYA_CD")) Then drKSH1.Item("KSH_SYA_CD") = String.Empty
        If IsDBNull(drKSH1.Item("KSH_BST_CD")) Then drKSH1.Item("KSH_BST_CD") = String.Empty
        If IsDBNull(drKSH1.Item("KSH_MSE_CD")) Then drKSH1.Item("KSH_MSE_CD") = String.Empty
        If IsDBNull(drKSH1.Item("KSH_TRI_CD")) Then drKSH1.Item("KSH_TRI_CD") = String.Empty
        If IsDBNull(drKSH1.Item("KSH_SEI_CD")) Then drKSH1.Item("KSH_SEI_CD") = String.Empty
        If IsDBNull(drKSH1.Item("KSH_NOU_DT")) Then drKSH1.Item("KSH_NOU_DT") = 0
        If IsDBNull(drKSH1.Item("KSH_DEN_NO")) Then drKSH1.Item("KSH_DEN_NO") = String.Empty
        If IsDBNull(drKSH1.Item("KSH_REN_NO")) Then drKSH1.Item("KSH_REN_NO") = String.Empty
        ' These overwrite any input values; on a reused header the last call's lngD and lngF win.
        drKSH1.Item("KSH_ADD_KBN") = lngD
        drKSH1.Item("KSH_UPD_KBN") = lngF

        ' A detail row is always added, even when the header was reused, so three input rows with
        ' one key give one header and three details.
        drKSM1 = dtKSM.NewRow
        dtKSM.Rows.Add(drKSM1)

        For Each dc In dtKSM.Columns
            If Not IsDBNull(drInput.Item(dc.ColumnName)) Then
                drKSM1.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
            End If
        Next
        ' Copying the keys from the header, after defaulting, keeps the detail findable by the
        ' header-key select in LPblnInsertDB. KSM_DAT_KBN comes only from the input, and a detail
        ' whose class differs from its header's is not selected there.
        drKSM1.Item("KSM_SYA_CD") = drKSH1.Item("KSH_SYA_CD")
        drKSM1.Item("KSM_BST_CD") = drKSH1.Item("KSH_BST_CD")
        drKSM1.Item("KSM_MSE_CD") = drKSH1.Item("KSH_MSE_CD")
        drKSM1.Item("KSM_TRI_CD") = drKSH1.Item("KSH_TRI_CD")
        drKSM1.Item("KSM_SEI_CD") = drKSH1.Item("KSH_SEI_CD")
        drKSM1.Item("KSM_NOU_DT") = drKSH1.Item("KSH_NOU_DT")
        drKSM1.Item("KSM_DEN_NO") = drKSH1.Item("KSH_DEN_NO")
        drKSM1.Item("KSM_REN_NO") = drKSH1.Item("KSH_REN_NO")
        drKSM1.Item("KSM_ADD_KBN") = lngD
        drKSM1.Item("KSM_UPD_KBN") = lngF

        ' Every path returns True.
        Return True
    End Function

    '------------------------------------------------------------------------------------------------------------
    ' 機能      : ワークより、データベースを更新する
    ' 
    ' 返り値    : True:OK, False:NG
    ' 機能説明  : LPblnInsertDB = LPblnInsertDB(ds)
    ' 
    ' 備考      : 
    '------------------------------------------------------------------------------------------------------------
    Private Function LPblnInsertDB(ByRef ds As DataSet) As Boolean
        Dim drKSM() As DataRow
        Dim strSQL As String
        Dim blnIns, blnCZNSDATAF As Boolean
        Dim i, j As Integer
        'ダミコンflag 2013/11/13 追加s

        Dim row() As DataRow

        ' Headers with a non-empty company code, sorted by KSH_DAT_KBN as text, so "71" rows are
        ' processed before "73" rows.
        row = ds.Tables(c_STROKKSH).Select("KSH_SYA_CD <> ''", "KSH_DAT_KBN ")

        'ダミコンflag 2013/11/13 追加e

        blnIns = False
        ' Records whether any stored quantity, amount, date or total differed from the work data
        ' for the current header. It is handed to LPstrSQLSSHUpd only.
        blnCZNSDATAF = False

        '--------------------------------------------------------------------------
        '   車両／部品
        '--------------------------------------------------------------------------
        For i = 0 To row.GetUpperBound(0)

            ' Reset per header, so a difference found under one header never carries into the
            ' next.
            blnCZNSDATAF = False
            strSQL = "      KSM_SYA_CD = " & LPstrEditSQL(row(i).Item("KSH_SYA_CD"))
            strSQL = strSQL & " AND KSM_BST_CD = " & LPstrEditSQL(row(i).Item("KSH_BST_CD"))
            strSQL = strSQL & " AND KSM_MSE_CD = " & LPstrEditSQL(row(i).Item("KSH_MSE_CD"))
            strSQL = strSQL & " AND KSM_TRI_CD = " & LPstrEditSQL(row(i).Item("KSH_TRI_CD"))
            strSQL = strSQL & " AND KSM_SEI_CD = " & LPstrEditSQL(row(i).Item("KSH_SEI_CD"))
            strSQL = strSQL & " AND KSM_NOU_DT = " & LPstrEditSQL(row(i).Item("KSH_NOU_DT"), False, True)
            strSQL = strSQL & " AND KSM_DEN_NO = " & LPstrEditSQL(row(i).Item("KSH_DEN_NO"))
            strSQL = strSQL & " AND KSM_REN_NO = " & LPstrEditSQL(row(i).Item("KSH_REN_NO"))
            strSQL = strSQL & " AND KSM_DAT_KBN = " & LPstrEditSQL(row(i).Item("KSH_DAT_KBN"))
            ' Details are written in ascending KSM_GYO_NO order.
            drKSM = ds.Tables(c_STROKKSM).Select(strSQL, "KSM_GYO_NO")

            For j = 0 To drKSM.GetUpperBound(0)

                ' Reset per detail: True only when the ITTSSM read below finds no row.
                blnIns = False

                If drKSM(j).Item("KSM_DAT_KBN") = c_STR1ST Then
                    strSQL = LPstrSQLKSMIns(row(i), drKSM(j))
                ElseIf drKSM(j).Item("KSM_DAT_KBN") = c_STR2ND Then
                    strSQL = LPstrSQLKSMUpd(row(i), drKSM(j))
                End If
                ' A False from Execute ends the whole method at once, leaving later details and
                ' headers unwritten.
                If Me.ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Return False
                End If

                strSQL = LPstrSQLSSMRead(row(i), drKSM(j))
                With Me.ITZ99Z.p_ITZ09D
                    If .OpenReader(.p_oleRdr, strSQL) Then
                        If .p_oleRdr.Read Then
                            ' Comparison runs only when a stored row exists. Example: stored
                            ' SSM_SU 5 and work KSM_SU 4 sets the flag, and it stays True for the
                            ' remaining details and the header of this header row.
                            If Not (.GetDouble(.p_oleRdr, "SSM_SU") = drKSM(j).Item("KSM_SU")) _
                               Or Not (.GetDouble(.p_oleRdr, "SSM_GEN_GAK") = drKSM(j).Item("KSM_NSK_GAK")) Then
                                blnCZNSDATAF = True
                            End If
                        Else
                            blnIns = True
                        End If
                    Else
                        Return False
                    End If
                    ' The same p_oleRdr field is reused for the next read, so it is closed here
                    ' before any further command.
                    .p_oleRdr.Close()
                End With

                ' Rows flagged with SSM_DEL_F other than 0 were excluded by the read, so they
                ' count as absent and lead to an insert.
                If blnIns Then
                    strSQL = LPstrSQLSSMIns(row(i), drKSM(j))
                    If Me.ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                        Return False
                    End If
                Else
                    strSQL = LPstrSQLSSMUpd(row(i), drKSM(j))
                    If Me.ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                        Return False
                    End If
                End If

            Next

            '--------------------------------------------------------------------------
            '   車両
            '--------------------------------------------------------------------------
            'ダミコン・バージョンアップflag 2013/11/13 upd s
            If row(i).Item("KSH_DAT_KBN") = c_STR1ST Then
                strSQL = LPstrSQLKSHIns(row(i))
            ElseIf row(i).Item("KSH_DAT_KBN") = c_STR2ND Then
                strSQL = LPstrSQLKSHUpd(row(i))
            End If
            'ダミコン・バージョンアップflag 2013/11/13 upd e

            If Me.ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                Return False
            End If

            ' Reset so the ITTSSH decision depends only on this header's read, not on the last
            ' detail.
            blnIns = False
            strSQL = LPstrSQLSSHRead(row(i))
            With Me.ITZ99Z.p_ITZ09D
                If .OpenReader(.p_oleRdr, strSQL) Then
                    If .p_oleRdr.Read Then
                        ' Stored SSH_TCY_DT is compared with the work KSH_JUR_DT and SSH_NGK_GOU
                        ' with KSH_NGK_GOU. Either mismatch also sets the flag.
                        If Not (.GetString(.p_oleRdr, "SSH_TCY_DT") = row(i).Item("KSH_JUR_DT")) _
                           Or Not (.GetDouble(.p_oleRdr, "SSH_NGK_GOU") = row(i).Item("KSH_NGK_GOU")) Then
                            blnCZNSDATAF = True
                        End If
                    Else
                        blnIns = True
                    End If
                Else
                    Return False
                End If
                .p_oleRdr.Close()
            End With

            If blnIns Then
                strSQL = LPstrSQLSSHIns(row(i))
                If Me.ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Return False
                End If
            Else
                ' The flag accumulated from the details and the header is passed here; the insert
                ' path does not receive it.
                strSQL = LPstrSQLSSHUpd(row(i), blnCZNSDATAF)
                If Me.ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Return False
                End If
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Builds an ITTSSM lookup from the detail's own key columns plus line number, ignoring deleted
    ''' rows (SSM_DEL_F not 0). drH is not referenced.
    ''' </summary>
    Private Function LPstrSQLSSMRead(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String
        Dim strSQL As String
        Dim strCRLF As String

        strCRLF = ControlChars.CrLf
        strSQL = "SELECT * FROM ITTSSM " & strCRLF
        strSQL = strSQL & " WHERE SSM_SYA_CD = " & LPstrEditSQL(drUpdated.Item("KSM_SYA_CD"))
        strSQL = strSQL & strCRLF & " AND   SSM_BST_CD = " & LPstrEditSQL(drUpdated.Item("KSM_BST_CD"))
        strSQL = strSQL & strCRLF & " AND   SSM_MSE_CD = " & LPstrEditSQL(drUpdated.Item("KSM_MSE_CD"))
        strSQL = strSQL & strCRLF & " AND   SSM_TRI_CD = " & LPstrEditSQL(drUpdated.Item("KSM_TRI_CD"))
        strSQL = strSQL & strCRLF & " AND   SSM_SEI_CD = " & LPstrEditSQL(drUpdated.Item("KSM_SEI_CD"))
        strSQL = strSQL & strCRLF & " AND   SSM_NOU_DT = " & LPstrEditSQL(drUpdated.Item("KSM_NOU_DT"), False, True)
        strSQL = strSQL & strCRLF & " AND   SSM_DEN_NO = " & LPstrEditSQL(drUpdated.Item("KSM_DEN_NO"))
        strSQL = strSQL & strCRLF & " AND   SSM_GYO_NO = " & LPstrEditSQL(drUpdated.Item("KSM_GYO_NO"), False, True)
        strSQL = strSQL & strCRLF & " AND   SSM_DEL_F = 0 "

        Return strSQL
    End Function

    ''' <summary>
    ''' Keyed on seven columns without KSH_REN_NO or KSH_DAT_KBN, so work headers differing only in
    ''' those map to the same ITTSSH row. For example, a "71" header and a "73" header with equal
    ''' other keys both read one row: the first inserts it if missing and the second then updates
    ''' it.
    ''' </summary>
    Private Function LPstrSQLSSHRead(ByRef drH As DataRow) As String
        Dim strSQL As String
        Dim strCRLF As String

        strCRLF = ControlChars.CrLf
        strSQL = "SELECT * FROM ITTSSH " & strCRLF
        strSQL = strSQL & " WHERE SSH_SYA_CD = " & LPstrEditSQL(drH.Item("KSH_SYA_CD"))
        strSQL = strSQL & strCRLF & " AND   SSH_BST_CD = " & LPstrEditSQL(drH.Item("KSH_BST_CD"))
        strSQL = strSQL & strCRLF & " AND   SSH_MSE_CD = " & LPstrEditSQL(drH.Item("KSH_MSE_CD"))
        strSQL = strSQL & strCRLF & " AND   SSH_TRI_CD = " & LPstrEditSQL(drH.Item("KSH_TRI_CD"))
        strSQL = strSQL & strCRLF & " AND   SSH_SEI_CD = " & LPstrEditSQL(drH.Item("KSH_SEI_CD"))
        strSQL = strSQL & strCRLF & " AND   SSH_NOU_DT = " & LPstrEditSQL(drH.Item("KSH_NOU_DT"), False, True)
        strSQL = strSQL & strCRLF & " AND   SSH_DEN_NO = " & LPstrEditSQL(drH.Item("KSH_DEN_NO"))
        strSQL = strSQL & strCRLF & " AND   SSH_DEL_F = 0 "

        Return strSQL

    End Function

End Class

' Turns one updated DataRow into a literal INSERT statement for one of two tables: ITTJRH with
' record kind 'B' and data kind '03', or ITTHPH with 'B' and '04'. Each function first writes a
' column list, then a VALUES list in the same order, formatting each row value through
' LPstrEditSQL. When ITZ99Z.p_intChainMod is 3, the slip number, store code and section code are
' cut to their last 7, 3 and 2 characters. Both functions stamp the add and update date columns
' with the class field strReceive, which must already be set. Neither function runs the SQL; it
' only returns the text, and Option Strict Off is what lets Object row values pass straight into
' Right.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Partial Public Class ClsITA016

    '''=========================================================================
    ''' <summary>納品書発行更新SQL文作成(ITTJRH)(レコード区分:"B",データ区分:"03")(発行処理)</summary>
    ''' <param name="drUpdated">(INP)更新レコード</param>
    ''' <returns>納品書発行更新SQL文(INSERT文)</returns>
    '''=========================================================================
    Private Function LPstrSQLDNHIns_Jyuryo(ByRef drUpdated As DataRow) As String

        Dim strSQL As String
        Dim strCRLF As String

        ' Every fragment begins on a new line. The CRLF is only whitespace to the server, so it
        ' splits the statement text into lines without changing what the statement does.
        strCRLF = vbCrLf
        ' The 30 column names here must stay in the same order and count as the 30 values appended
        ' after VALUES. Adding or moving a column on one side only shifts every later value into
        ' the wrong column.
        strSQL = "INSERT INTO ITTJRH("
        strSQL = strSQL & strCRLF & " JRH_REC_KBN"
        strSQL = strSQL & strCRLF & ",JRH_DAT_KBN"
        strSQL = strSQL & strCRLF & ",JRH_DEN_NO"
        strSQL = strSQL & strCRLF & ",JRH_NOU_DT"
        strSQL = strSQL & strCRLF & ",JRH_PAY_DT"
        strSQL = strSQL & strCRLF & ",JRH_MSE_NM"
        strSQL = strSQL & strCRLF & ",JRH_SYA_CD"
        strSQL = strSQL & strCRLF & ",JRH_MSE_CD"
        strSQL = strSQL & strCRLF & ",JRH_BUN_CD"
        strSQL = strSQL & strCRLF & ",JRH_DEN_KBN"
        strSQL = strSQL & strCRLF & ",JRH_DEN_SYU"
        strSQL = strSQL & strCRLF & ",JRH_TRI_NM"
        strSQL = strSQL & strCRLF & ",JRH_TRI_CD"
        strSQL = strSQL & strCRLF & ",JRH_GEN_KEI"
        strSQL = strSQL & strCRLF & ",JRH_FIL_CHR1"
        strSQL = strSQL & strCRLF & ",JRH_FIL_CHR2"
        strSQL = strSQL & strCRLF & ",JRH_FIL_CHR3"
        strSQL = strSQL & strCRLF & ",JRH_FIL_CHR4"
        strSQL = strSQL & strCRLF & ",JRH_FIL_CHR5"
        strSQL = strSQL & strCRLF & ",JRH_FIL_NUM1"
        strSQL = strSQL & strCRLF & ",JRH_FIL_NUM2"
        strSQL = strSQL & strCRLF & ",JRH_FIL_NUM3"
        strSQL = strSQL & strCRLF & ",JRH_FIL_NUM4"
        strSQL = strSQL & strCRLF & ",JRH_FIL_NUM5"
        strSQL = strSQL & strCRLF & ",JRH_JRL_DT"
        strSQL = strSQL & strCRLF & ",JRH_ADD_KBN"
        strSQL = strSQL & strCRLF & ",JRH_ADD_DT"
        strSQL = strSQL & strCRLF & ",JRH_UPD_KBN"
        strSQL = strSQL & strCRLF & ",JRH_UPD_DT"
        strSQL = strSQL & strCRLF & ",JRH_DEL_F"
        strSQL = strSQL & strCRLF & ") VALUES ("
        ' Record kind and data kind are fixed literals and are never read from the row, so this
        ' statement always writes kind 'B' / '03' whatever the row holds.
        strSQL = strSQL & strCRLF & "'B'"
        strSQL = strSQL & strCRLF & ", '03'"
        ' In chain mode 3 only the last seven characters of the slip number are kept. For example,
        ' "0001234567" becomes "1234567", and a value of seven characters or fewer passes through
        ' unchanged.
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(Right(drUpdated.Item("JRH_DEN_NO"), 7), True)             'JRH_DEN_NO
            Case Else
                strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_DEN_NO"), True)             'JRH_DEN_NO
        End Select
        ' Date and numeric filler columns call LPstrEditSQL without the second argument. Code,
        ' name and character filler columns pass True, so the flag must be changed if a column's
        ' type changes.
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_NOU_DT"))                       'JRH_NOU_DT
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_PAY_DT"))                       'JRH_PAY_DT
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_MSE_NM"), True)                 'JRH_MSE_NM
        ' The extra space before the comma is whitespace only and does not change the value list.
        strSQL = strSQL & strCRLF & " , " & LPstrEditSQL(drUpdated.Item("JRH_SYA_CD"), True)                 'JRH_SYA_CD
        ' The same chain mode 3 trimming keeps the last three characters of the store code. For
        ' example, "00123" becomes "123".
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(Right(drUpdated.Item("JRH_MSE_CD"), 3), True)             'JRH_MSE_CD
            Case Else
                strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_MSE_CD"), True)             'JRH_MSE_CD
        End Select
        ' In chain mode 3 the section code keeps its last two characters. For example, "0045"
        ' becomes "45".
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(Right(drUpdated.Item("JRH_BUN_CD"), 2), True)             'JRH_BUN_CD
            Case Else
                strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_BUN_CD"), True)             'JRH_BUN_CD
        End Select
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_DEN_KBN"), True)                'JRH_DEN_KBN
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_DEN_SYU"), True)                'JRH_DEN_SYU
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_TRI_NM"), True)                 'JRH_TRI_NM
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_TRI_CD"), True)                 'JRH_TRI_CD
        ' This is the only column in either function formatted with the arguments False, True, so
        ' it is handled unlike both the text and the date columns.
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_GEN_KEI"), False, True)         'JRH_GEN_KEI
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_FIL_CHR1"), True)               'JRH_FIL_CHR1
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_FIL_CHR2"), True)               'JRH_FIL_CHR2
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_FIL_CHR3"), True)               'JRH_FIL_CHR3
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_FIL_CHR4"), True)               'JRH_FIL_CHR4
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_FIL_CHR5"), True)               'JRH_FIL_CHR5
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_FIL_NUM1"))                     'JRH_FIL_NUM1
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_FIL_NUM2"))                     'JRH_FIL_NUM2
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_FIL_NUM3"))                     'JRH_FIL_NUM3
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_FIL_NUM4"))                     'JRH_FIL_NUM4
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("JRH_FIL_NUM5"))                     'JRH_FIL_NUM5
        ' The date column is written as literal NULL and is never taken from the row, so any value
        ' it holds in drUpdated is ignored on insert.
        strSQL = strSQL & strCRLF & ", " & "NULL"                                                           'JRH_JRL_DT
        ' The add and update kinds are both the literal 2 rather than row values.
        strSQL = strSQL & strCRLF & ", " & "2"                                                              'JRH_ADD_KBN
        ' strReceive goes into the SQL inside single quotes without passing through LPstrEditSQL.
        ' Its text is therefore used exactly as stored and must already be in a form the server
        ' accepts for this column.
        strSQL = strSQL & strCRLF & "," & "'" & strReceive & "'"                                            'JRH_ADD_DT
        strSQL = strSQL & strCRLF & ", " & "2"                                                              'JRH_UPD_KBN
        ' The update date gets the same strReceive as the add date, so a newly inserted row
        ' carries identical creation and update stamps.
        strSQL = strSQL & strCRLF & "," & "'" & strReceive & "'"                                            'JRH_UPD_DT
        ' The delete flag is always inserted as 0, whatever the row holds.
        strSQL = strSQL & strCRLF & ", " & "0"                                                              'JRH_DEL_F
        ' The statement ends with the closing parenthesis and no terminator, so the caller can run
        ' it directly or join it to other text.
        strSQL = strSQL & strCRLF & ") "

        ' Only the SQL string is returned. drUpdated is passed ByRef, but here it is only read and
        ' never written.
        Return strSQL

    End Function


    '''=========================================================================
    ''' <summary>返品処理更新SQL文作成(ITTHPH)(レコード区分:"B",データ区分:"04")(処理区分'03'時)</summary>
    ''' <param name="drUpdated">(INP)更新レコード</param>
    ''' <returns>返品処理レコード更新SQL文(INSERT文)</returns>
    '''=========================================================================
    Private Function LPstrSQLDNHIns_Henpin(ByRef drUpdated As DataRow) As String

        Dim strSQL As String
        Dim strCRLF As String

        strCRLF = vbCrLf
        ' This follows the same pattern for ITTHPH. It has 31 columns: return date, cutoff date
        ' and reason code and name replace the delivery date, payment date and the False, True
        ' formatted column of the first function.
        strSQL = "INSERT INTO ITTHPH("
        strSQL = strSQL & strCRLF & "HPH_REC_KBN"
        strSQL = strSQL & strCRLF & ", HPH_DAT_KBN"
        strSQL = strSQL & strCRLF & ", HPH_DEN_NO"
        strSQL = strSQL & strCRLF & ", HPH_SYA_CD"
        strSQL = strSQL & strCRLF & ", HPH_MSE_CD"
        strSQL = strSQL & strCRLF & ", HPH_BUN_CD"
        strSQL = strSQL & strCRLF & ", HPH_DEN_KBN"
        strSQL = strSQL & strCRLF & ", HPH_DEN_SYU"
        strSQL = strSQL & strCRLF & ", HPH_HEN_DT"
        strSQL = strSQL & strCRLF & ", HPH_SIME_DT"
        strSQL = strSQL & strCRLF & ", HPH_TRI_NM"
        strSQL = strSQL & strCRLF & ", HPH_TRI_CD"
        strSQL = strSQL & strCRLF & ", HPH_MSE_NM"
        strSQL = strSQL & strCRLF & ", HPH_RIYU_CD"
        strSQL = strSQL & strCRLF & ", HPH_RIYU_NM"
        strSQL = strSQL & strCRLF & ", HPH_FIL_CHR1"
        strSQL = strSQL & strCRLF & ", HPH_FIL_CHR2"
        strSQL = strSQL & strCRLF & ", HPH_FIL_CHR3"
        strSQL = strSQL & strCRLF & ", HPH_FIL_CHR4"
        strSQL = strSQL & strCRLF & ", HPH_FIL_CHR5"
        strSQL = strSQL & strCRLF & ", HPH_FIL_NUM1"
        strSQL = strSQL & strCRLF & ", HPH_FIL_NUM2"
        strSQL = strSQL & strCRLF & ", HPH_FIL_NUM3"
        strSQL = strSQL & strCRLF & ", HPH_FIL_NUM4"
        strSQL = strSQL & strCRLF & ", HPH_FIL_NUM5"
        strSQL = strSQL & strCRLF & ", HPH_HPL_DT"
        strSQL = strSQL & strCRLF & ", HPH_ADD_KBN"
        strSQL = strSQL & strCRLF & ", HPH_ADD_DT"
        strSQL = strSQL & strCRLF & ", HPH_UPD_KBN"
        strSQL = strSQL & strCRLF & ", HPH_UPD_DT"
        strSQL = strSQL & strCRLF & ", HPH_DEL_F"

        strSQL = strSQL & strCRLF & ") VALUES ("
        strSQL = strSQL & strCRLF & "'B'"
        ' The data kind is the literal '04', which separates these rows from the '03' rows built
        ' for ITTJRH.
        strSQL = strSQL & strCRLF & ", '04'"
        ' In chain mode 3 the slip number is cut to its last seven characters exactly as in the
        ' ITTJRH statement. This keeps the two tables consistent for the same source data.
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(Right(drUpdated.Item("HPH_DEN_NO"), 7), True)                   'HPH_DEN_NO
            Case Else
                strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_DEN_NO"), True)                   'HPH_DEN_NO
        End Select
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_SYA_CD"), True)     'HPH_SYA_CD
        ' In chain mode 3 the store code keeps its last three characters, the same rule as
        ' JRH_MSE_CD.
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(Right(drUpdated.Item("HPH_MSE_CD"), 3), True)             'HPH_MSE_CD
            Case Else
                strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_MSE_CD"), True)             'HPH_MSE_CD
        End Select
        ' In chain mode 3 the section code keeps its last two characters, the same rule as
        ' JRH_BUN_CD.
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(Right(drUpdated.Item("HPH_BUN_CD"), 2), True)             'HPH_BUN_CD
            Case Else
                strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_BUN_CD"), True)             'HPH_BUN_CD
        End Select
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_DEN_KBN"), True)     'HPH_DEN_KBN
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_DEN_SYU"), True)     'HPH_DEN_SYU
        ' Both dates are formatted without the text flag, like the date columns of the ITTJRH
        ' statement.
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_HEN_DT"))           'HPH_HEN_DT
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_SIME_DT"))          'HPH_SIME_DT
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_TRI_NM"), True)     'HPH_TRI_NM
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_TRI_CD"), True)     'HPH_TRI_CD
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_MSE_NM"), True)     'HPH_MSE_NM
        ' The reason code and reason name are formatted as text with the True flag, even though
        ' the first is a code.
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_RIYU_CD"), True)    'HPH_RIYU_CD
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_RIYU_NM"), True)    'HPH_RIYU_NM
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_FIL_CHR1"), True)   'HPH_FIL_CHR1
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_FIL_CHR2"), True)   'HPH_FIL_CHR2
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_FIL_CHR3"), True)   'HPH_FIL_CHR3
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_FIL_CHR4"), True)   'HPH_FIL_CHR4
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_FIL_CHR5"), True)   'HPH_FIL_CHR5
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_FIL_NUM1"))         'HPH_FIL_NUM1
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_FIL_NUM2"))         'HPH_FIL_NUM2
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_FIL_NUM3"))         'HPH_FIL_NUM3
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_FIL_NUM4"))         'HPH_FIL_NUM4
        strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated.Item("HPH_FIL_NUM5"))         'HPH_FIL_NUM5
        ' This date column is always inserted as literal NULL and is not read from drUpdated.
        strSQL = strSQL & strCRLF & ", " & "NULL"             'HPH_HPL_DT
        strSQL = strSQL & strCRLF & ", " & "2"                'HPH_ADD_KBN
        ' The add and update dates both take strReceive quoted as is, and the add and update kinds
        ' are both the literal 2, matching the ITTJRH statement.
        strSQL = strSQL & strCRLF & "," & "'" & strReceive & "'"            'HPH_ADD_DT
        strSQL = strSQL & strCRLF & ", " & "2"                                            'HPH_UPD_KBN
        strSQL = strSQL & strCRLF & "," & "'" & strReceive & "'"                          'HPH_UPD_DT
        ' The delete flag is the literal 0, and the final parenthesis closes the 31-value list
        ' that must match the column list above.
        strSQL = strSQL & strCRLF & ", " & "0"                'HPH_DEL_F
        strSQL = strSQL & strCRLF & ") "

        Return strSQL

    End Function

End Class

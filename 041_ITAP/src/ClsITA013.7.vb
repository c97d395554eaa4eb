' Builds the text of a single INSERT statement for the ITTDNH table and returns it without running
' it. Most values are read from a DataRow column of the same name and formatted through
' LPstrEditSQL. Other values come from the den argument, the class members p_intCMHNO and
' strReceive, or fixed literals. The caller must set p_intCMHNO and strReceive before calling,
' because both are read here without any check.
Partial Public Class ClsITA013
    '----------------------------
    '   メンバー定数宣言
    '----------------------------
    'コメントNO.


#Region "デコメ新規EXCELデータ登録用SQL"

    ''' <summary>
    ''' drUpdated is only read, never assigned, so passing it ByRef has no visible effect here. den
    ''' is quoted as text, so an empty string becomes '' and not NULL.
    ''' </summary>
    Private Function LPstrSQLDNHIns_Joyful(ByRef drUpdated As DataRow, ByVal den As String) As String
        Dim strSQL As String
        ' The line breaks only make the SQL easier to read in logs or a debugger, since SQL treats
        ' them as whitespace.
        Dim strCrLf As String = vbCrLf

        ' The column list and the VALUES list below are matched only by position: 51 columns and
        ' 51 values. Any column added or removed must change both lists at the same position, or
        ' every later value will shift into the wrong column.
        strSQL = "INSERT INTO ITTDNH("
        strSQL = strSQL & strCrLf & " DNH_SYA_CD"
        strSQL = strSQL & strCrLf & ",DNH_BST_CD"
        strSQL = strSQL & strCrLf & ",DNH_GRP_CD"
        strSQL = strSQL & strCrLf & ",DNH_MSE_CD"
        strSQL = strSQL & strCrLf & ",DNH_TRI_CD"
        strSQL = strSQL & strCrLf & ",DNH_NOU_DT"
        strSQL = strSQL & strCrLf & ",DNH_DEN_NO"
        strSQL = strSQL & strCrLf & ",DNH_DEN_EDA"
        strSQL = strSQL & strCrLf & ",DNH_CMH_NO"
        strSQL = strSQL & strCrLf & ",DNH_DAT_KBN"
        strSQL = strSQL & strCrLf & ",DNH_SYA_NM"
        strSQL = strSQL & strCrLf & ",DNH_BST_NM"
        strSQL = strSQL & strCrLf & ",DNH_GRP_NM"
        strSQL = strSQL & strCrLf & ",DNH_MSE_NM"
        strSQL = strSQL & strCrLf & ",DNH_BUN_CD"
        strSQL = strSQL & strCrLf & ",DNH_DEN_KBN"
        strSQL = strSQL & strCrLf & ",DNH_TRI_NM1"
        strSQL = strSQL & strCrLf & ",DNH_TRI_NM2"
        strSQL = strSQL & strCrLf & ",DNH_TRI_NM3"
        strSQL = strSQL & strCrLf & ",DNH_HAT_DT"
        strSQL = strSQL & strCrLf & ",DNH_BIN"
        strSQL = strSQL & strCrLf & ",DNH_URI_KBN"
        strSQL = strSQL & strCrLf & ",DNH_BIKO"
        strSQL = strSQL & strCrLf & ",DNH_FIL_CHR1"
        strSQL = strSQL & strCrLf & ",DNH_FIL_CHR2"
        strSQL = strSQL & strCrLf & ",DNH_FIL_CHR3"
        strSQL = strSQL & strCrLf & ",DNH_FIL_CHR4"
        strSQL = strSQL & strCrLf & ",DNH_FIL_CHR5"
        strSQL = strSQL & strCrLf & ",DNH_FIL_NUM1"
        strSQL = strSQL & strCrLf & ",DNH_FIL_NUM2"
        strSQL = strSQL & strCrLf & ",DNH_FIL_NUM3"
        strSQL = strSQL & strCrLf & ",DNH_FIL_NUM4"
        strSQL = strSQL & strCrLf & ",DNH_FIL_NUM5"
        strSQL = strSQL & strCrLf & ",DNH_TNH_DT"
        strSQL = strSQL & strCrLf & ",DNH_RCV_DT"
        strSQL = strSQL & strCrLf & ",DNH_TEL_DT"
        strSQL = strSQL & strCrLf & ",DNH_JTS_DT"
        strSQL = strSQL & strCrLf & ",DNH_PCK_DT"
        strSQL = strSQL & strCrLf & ",DNH_DHK_DT"
        strSQL = strSQL & strCrLf & ",DNH_SHK_DT"
        strSQL = strSQL & strCrLf & ",DNH_SHH_DT"
        strSQL = strSQL & strCrLf & ",DNH_SHS_DT"
        strSQL = strSQL & strCrLf & ",DNH_SES_DT"
        strSQL = strSQL & strCrLf & ",DNH_SEL_DT"
        strSQL = strSQL & strCrLf & ",DNH_SED_DT"
        strSQL = strSQL & strCrLf & ",DNH_SEI_ID"
        strSQL = strSQL & strCrLf & ",DNH_ADD_KBN"
        strSQL = strSQL & strCrLf & ",DNH_ADD_DT"
        strSQL = strSQL & strCrLf & ",DNH_UPD_KBN"
        strSQL = strSQL & strCrLf & ",DNH_UPD_DT"
        strSQL = strSQL & strCrLf & ",DNH_DEL_F"
        strSQL = strSQL & strCrLf & ") VALUES ("
        ' The flag pattern follows the column kind. Code and name columns pass (True, False), date
        ' columns pass (False, False), and the FIL_NUM columns pass (False, True). A new column
        ' should copy the pattern of columns of the same kind.
        strSQL = strSQL & strCrLf & "  " & LPstrEditSQL(drUpdated("DNH_SYA_CD"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_BST_CD"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_GRP_CD"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_MSE_CD"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_TRI_CD"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_NOU_DT"), False, False, "")
        ' DNH_DEN_NO comes from the caller, not from the row. Single quotes are doubled so the
        ' value stays inside one SQL literal, for example A'1 becomes 'A''1'.
        strSQL = strSQL & strCrLf & ", '" & Replace(den, "'", "''") & "'"
        ' DNH_DEN_EDA is always inserted as 0, whatever the row holds.
        strSQL = strSQL & strCrLf & ", 0"
        ' DNH_CMH_NO is written as a bare number from the class member, so it is never quoted and
        ' never NULL.
        strSQL = strSQL & strCrLf & ", " & p_intCMHNO.ToString()
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_DAT_KBN"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_SYA_NM"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_BST_NM"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_GRP_NM"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_MSE_NM"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_BUN_CD"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_DEN_KBN"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_TRI_NM1"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_TRI_NM2"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_TRI_NM3"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_HAT_DT"), False, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_BIN"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_URI_KBN"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_BIKO"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR1"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR2"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR3"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR4"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR5"), True, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM1"), False, True, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM2"), False, True, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM3"), False, True, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_NOU_DT"), False, False, "")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM5"), False, True, "")
        ' DNH_TNH_DT is filled from the row's DNH_NOU_DT value, not from a DNH_TNH_DT column in
        ' the row.
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNH_NOU_DT"), False, False, "")
        ' DNH_RCV_DT, and later DNH_ADD_DT and DNH_UPD_DT, all take the same strReceive text. So
        ' one statement stamps all three columns with one identical value, quoted the same way as
        ' den.
        strSQL = strSQL & strCrLf & ",'" & Replace(strReceive, "'", "''") & "'"
        ' These eleven NULLs fill DNH_TEL_DT through DNH_SEI_ID in order. Each new row therefore
        ' starts with all of those columns empty.
        strSQL = strSQL & strCrLf & ", NULL"
        strSQL = strSQL & strCrLf & ", NULL"
        strSQL = strSQL & strCrLf & ", NULL"
        strSQL = strSQL & strCrLf & ", NULL"
        strSQL = strSQL & strCrLf & ", NULL"
        strSQL = strSQL & strCrLf & ", NULL"
        strSQL = strSQL & strCrLf & ", NULL"
        strSQL = strSQL & strCrLf & ", NULL"
        strSQL = strSQL & strCrLf & ", NULL"
        strSQL = strSQL & strCrLf & ", NULL"
        strSQL = strSQL & strCrLf & ", NULL"
        ' DNH_ADD_KBN and DNH_UPD_KBN are both set to the literal 2 on insert, so a new row shows
        ' the same kind for its add and update markers.
        strSQL = strSQL & strCrLf & ", 2"
        strSQL = strSQL & strCrLf & ",'" & Replace(strReceive, "'", "''") & "'"
        strSQL = strSQL & strCrLf & ", 2"
        strSQL = strSQL & strCrLf & ",'" & Replace(strReceive, "'", "''") & "'"
        ' DNH_DEL_F starts at 0 for every row inserted here.
        strSQL = strSQL & strCrLf & ", 0"
        strSQL = strSQL & strCrLf & ") "

        ' The result ends in a closing parenthesis and a space, with no terminator. A caller that
        ' joins several statements must add its own separator.
        Return strSQL
    End Function

#End Region

End Class

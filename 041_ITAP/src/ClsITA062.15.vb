' Builds the SQL text that rewrites or removes one row of the ITTDSH table, found by eight key
' columns. The update builder starts with fixed assignments and then appends one fragment per
' column from LPstrEditUpdSQL, which is given both the original and the edited DataRow. Before
' adding DSH_SSG_KBN, it recomputes that value and writes it into the edited row. It ends with a
' WHERE clause built from the original row. The delete builder uses that same WHERE clause alone,
' and both return plain strings for the caller to run.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA062
	Inherits System.Windows.Forms.Form
    '''********************************************************************************
    ''' <summary>
    ''' UPDATE 文字列取得
    ''' </summary>
    ''' <param name="drOrigin">変更前レコード</param>
    ''' <param name="drUpdated">変更後レコード</param>
    ''' <returns>UPDATE文</returns>
    '''********************************************************************************
    Private Function LPstrSQLDSHUpd( _
            ByRef blnUpdated As Boolean, _
            ByRef drOrigin As DataRow, _
            ByRef drUpdated As DataRow _
        ) As String
        Dim strReturn As String
        ' Starts False and is passed by reference into every LPstrEditUpdSQL call below, so
        ' whatever those calls record there is collected across all columns and handed back
        ' through blnUpdated at the end.
        Dim blnUpd As Boolean = False
        Dim strCRLF As String
        '----------------------------------------------------------------------
        ' SQL 文字列初期化
        '----------------------------------------------------------------------
        strCRLF = vbCrLf

        '----------------------------------------------------------------------
        ' ベース SQL (UPDATE)
        '----------------------------------------------------------------------
        strReturn = "UPDATE ITTDSH SET"

        '----------------------------------------------------------------------
        ' UPDATE SET 文字列
        '----------------------------------------------------------------------
        'キー以外はOKのはず　DSH_JTS_DT
        strReturn = strReturn & strCRLF & " DSH_JTS_DT  = '" & strNow & "'"
        ' Six date columns are set to NULL on every update, whatever either row holds. Calling
        ' this function therefore always clears them in the database.
        strReturn = strReturn & strCRLF & ",DSH_SPN_DT  = NULL"
        strReturn = strReturn & strCRLF & ",DSH_MPN_DT  = NULL"
        strReturn = strReturn & strCRLF & ",DSH_BJH_DT  = NULL"
        strReturn = strReturn & strCRLF & ",DSH_NMH_DT  = NULL"
        strReturn = strReturn & strCRLF & ",DSH_DHK_DT  = NULL"
        strReturn = strReturn & strCRLF & ",DSH_SHK_DT  = NULL"
        strReturn = strReturn & strCRLF & ",DSH_UPD_KBN = 1"
        ' strNow is form-level state that is read twice here. DSH_JTS_DT and DSH_UPD_DT get the
        ' same text within one statement, and any change to strNow between calls changes both.
        strReturn = strReturn & strCRLF & ",DSH_UPD_DT  = '" & strNow & "'"
        ' The key columns also go through the SET builder, while the WHERE clause below reads only
        ' drOrigin. A changed key can therefore be written while the row is still found by its old
        ' key values.
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SYA_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_BST_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SEI_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_MSE_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_TRI_CD", drOrigin, drUpdated, True, False, True, "")
        ' Columns such as DSH_NOU_DT, the numeric fillers and DSH_DEL_F pass False as the fifth
        ' argument, and the text columns pass True. The WHERE clause uses the same split for
        ' LPstrEditSQL, so keep a column's flag consistent if you move it.
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_NOU_DT", drOrigin, drUpdated, False, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_DEN_NO", drOrigin, drUpdated, True, False, True, "")
        ' This is the only column given True as the sixth argument and a non-empty last argument,
        ' the ten-zero string. Every other column passes False and an empty string there.
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_REN_NO", drOrigin, drUpdated, True, True, True, "0000000000") '0撲滅
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_CMH_NO", drOrigin, drUpdated, False, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SOU_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_DSY_NO", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_ACT_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_GYO_MSG", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_DAT_DT", drOrigin, drUpdated, False, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_HAT_DT", drOrigin, drUpdated, False, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SAN_DT", drOrigin, drUpdated, False, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_KIN_TIM", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_TOK_KBN", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_KIK_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_BUN_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_DEN_KBN", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_KTO_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_URI_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_NRU_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_BIN", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_NBA_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_MSG", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_DNH_KBN", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_NMH_KBN", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_BJH_KBN", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_TA_KBN", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_NDN_KBN", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_ROT_KBN", drOrigin, drUpdated, True, False, True, "") '1997/09/29
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_NSK_MSG", drOrigin, drUpdated, True, False, True, "") '1997/09/29
        'DSH_SSG_KBN
        Dim intGakRoundingFlg As Integer
        ' The threshold starts at 0, so if GenGakRoundingFile returns True without setting it, any
        ' DSH_NOU_DT value of 0 or more still selects "1".
        intGakRoundingFlg = 0
        ' DSH_SSG_KBN is not copied from the edited row as entered. It is overwritten here from
        ' the rounding setting or from strSSG_KBN, and this must happen before the DSH_SSG_KBN
        ' fragment below is built so that the diff sees the computed value.
        If GenGakRoundingFile(intGakRoundingFlg) Then
            ' The edited row's DSH_NOU_DT is converted with GetIntegerItem and compared with the
            ' threshold. For example, a threshold of 500 and a value of 600 gives "1", while a
            ' value of 400 falls to strSSG_KBN.
            If intGakRoundingFlg <= GetIntegerItem(drUpdated("DSH_NOU_DT")) Then
                ' This writes into the caller's DataRow object itself, so the computed flag is
                ' still in drUpdated after this function returns.
                drUpdated("DSH_SSG_KBN") = "1"
            Else
                drUpdated("DSH_SSG_KBN") = strSSG_KBN
            End If
        Else
            ' When GenGakRoundingFile returns False, the threshold is ignored and the form-level
            ' strSSG_KBN is used unconditionally.
            drUpdated("DSH_SSG_KBN") = strSSG_KBN
        End If
        ' This fragment compares drOrigin with the value just assigned above, not with what the
        ' user typed.
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SSG_KBN", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SWB_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_NOK_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SWK_KBN", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_JCK_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_JUN_KANA", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_JUN_NM", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SSB_CD", drOrigin, drUpdated, True, False, True, "")     '20061201　追加
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_NTS_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SYA_KANA", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SYA_NM", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SEI_KANA", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SEI_NM", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_MSE_KANA", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_MSE_NM", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_HSI_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_NOS_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_NOS_KANA", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_NOS_NM", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_TNO_KBN", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_TNS_JUS", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_TNS_TEL", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_SHU_DT", drOrigin, drUpdated, False, False, True, "") '1998/02/08
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_KAG_NO", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_OKR_NO", drOrigin, drUpdated, True, False, True, "") '2000/01/20
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_BUT_MSG", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_USO_CD", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_USO_NM", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_USO_REN", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_FIL_CHR1", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_FIL_CHR2", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_FIL_CHR3", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_FIL_CHR4", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_FIL_CHR5", drOrigin, drUpdated, True, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_FIL_NUM1", drOrigin, drUpdated, False, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_FIL_NUM2", drOrigin, drUpdated, False, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_FIL_NUM3", drOrigin, drUpdated, False, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_FIL_NUM4", drOrigin, drUpdated, False, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_FIL_NUM5", drOrigin, drUpdated, False, False, True, "")
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_TNH_DT", drOrigin, drUpdated, False, False, True, "")
        ' DSH_DEL_F is the last SET item. The WHERE text is appended directly after it.
        strReturn = strReturn & LPstrEditUpdSQL(blnUpd, "DSH_DEL_F", drOrigin, drUpdated, False, False, True, "") '予備項目セット

        '----------------------------------------------------------------------
        ' WHERE 文字列
        '----------------------------------------------------------------------
        strReturn = strReturn & strCRLF & "WHERE DSH_SYA_CD  = " & LPstrEditSQL(drOrigin("DSH_SYA_CD"), True, False, "")
        strReturn = strReturn & strCRLF & "AND   DSH_BST_CD  = " & LPstrEditSQL(drOrigin("DSH_BST_CD"), True, False, "")
        strReturn = strReturn & strCRLF & "AND   DSH_SEI_CD  = " & LPstrEditSQL(drOrigin("DSH_SEI_CD"), True, False, "")
        strReturn = strReturn & strCRLF & "AND   DSH_MSE_CD  = " & LPstrEditSQL(drOrigin("DSH_MSE_CD"), True, False, "")
        strReturn = strReturn & strCRLF & "AND   DSH_TRI_CD  = " & LPstrEditSQL(drOrigin("DSH_TRI_CD"), True, False, "")
        strReturn = strReturn & strCRLF & "AND   DSH_NOU_DT  = " & LPstrEditSQL(drOrigin("DSH_NOU_DT"), False, False, "")
        strReturn = strReturn & strCRLF & "AND   DSH_DEN_NO  = " & LPstrEditSQL(drOrigin("DSH_DEN_NO"), True, False, "")
        ' No closing terminator or extra condition is added. The statement ends with the
        ' DSH_REN_NO match and affects only rows equal on all eight keys.
        strReturn = strReturn & strCRLF & "AND   DSH_REN_NO = " & LPstrEditSQL(drOrigin("DSH_REN_NO"), True, False, "")

        '----------------------------------------------------------------------
        ' 戻り
        '----------------------------------------------------------------------
        blnUpdated = blnUpd
        ' Assigning to the function name sets the return value. The text is only built here and is
        ' not executed.
        LPstrSQLDSHUpd = strReturn

    End Function
    '''********************************************************************************
    ''' <summary>
    ''' DELETE 文字列取得
    ''' </summary>
    ''' <param name="drOrigin">変更前レコード</param>
    ''' <returns>DELETE文</returns>
    ''' <remarks>Nothingが返る事は無しと理解</remarks>
    '''********************************************************************************
    Private Function LPstrSQLDSHDel( _
        ByRef drOrigin As DataRow _
    ) As String

        ' The DELETE is built the same way as the update's WHERE clause: a base statement followed
        ' by one line per key column, joined with vbCrLf.
        Dim strReturn As String
        Dim strCRLF As String
        '----------------------------------------------------------------------
        ' SQL 文字列初期化
        '----------------------------------------------------------------------
        strCRLF = vbCrLf

        '----------------------------------------------------------------------
        ' ベース SQL (DELETE)
        '----------------------------------------------------------------------
        strReturn = "DELETE FROM ITTDSH"

        '----------------------------------------------------------------------
        ' WHERE 文字列
        '----------------------------------------------------------------------
        strReturn = strReturn & strCRLF & "WHERE DSH_SYA_CD  = " & LPstrEditSQL(drOrigin("DSH_SYA_CD"), True, False, "")
        ' The key columns, their order and their LPstrEditSQL flags match the update builder's
        ' WHERE clause exactly. Both statements therefore address the same single row when given
        ' the same original DataRow, and a key change must be made in both places.
        strReturn = strReturn & strCRLF & "AND   DSH_BST_CD  = " & LPstrEditSQL(drOrigin("DSH_BST_CD"), True, False, "")
        strReturn = strReturn & strCRLF & "AND   DSH_SEI_CD  = " & LPstrEditSQL(drOrigin("DSH_SEI_CD"), True, False, "")
        strReturn = strReturn & strCRLF & "AND   DSH_MSE_CD  = " & LPstrEditSQL(drOrigin("DSH_MSE_CD"), True, False, "")
        strReturn = strReturn & strCRLF & "AND   DSH_TRI_CD  = " & LPstrEditSQL(drOrigin("DSH_TRI_CD"), True, False, "")
        strReturn = strReturn & strCRLF & "AND   DSH_NOU_DT  = " & LPstrEditSQL(drOrigin("DSH_NOU_DT"), False, False, "")
        strReturn = strReturn & strCRLF & "AND   DSH_DEN_NO  = " & LPstrEditSQL(drOrigin("DSH_DEN_NO"), True, False, "")
        ' Only drOrigin is read, so edits held in a separate updated row have no effect on which
        ' row is deleted.
        strReturn = strReturn & strCRLF & "AND   DSH_REN_NO = " & LPstrEditSQL(drOrigin("DSH_REN_NO"), True, False, "")

        '----------------------------------------------------------------------
        ' 戻り
        '----------------------------------------------------------------------
        LPstrSQLDSHDel = strReturn

    End Function
End Class

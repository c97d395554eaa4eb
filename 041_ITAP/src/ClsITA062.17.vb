' Part of a Windows Forms form class that builds SQL text for the ITTDSM detail table and fills
' the form's drop-down lists and slip-navigation fields. The UPDATE builder walks an original and
' an edited DataRow column by column through LPstrEditUpdSQL, always stamps the update columns,
' and keys the WHERE clause on the original row. The DELETE builder removes either one line or
' every line of a slip. LPsubSetcboDen loads open slip numbers for the chain and vendor codes held
' in ITZ99Z and then calls LPsubSetcboDen2, which resets the position fields and sets intDataMax.
' LPsubSetCboBox fills the master-data combos and keeps extra buffers, and LPstrGetCheckDigit
' computes a weighted modulo-10 check digit.
Option Strict Off
Option Explicit On

Imports ITAP.ClsCmnITA
Imports ITBP.ClsCmnITB
Imports ITYP.ClsComPrt

Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form
	'共通構造体
    '明細行Collection
    '変更フラグ

    '発注区分

    '各種バッファ

    '現在時刻

#Region " SQL - DSM "
    ''' <summary>
    ''' [SQL]ITTDSM UPDATE文の作成/更新
    ''' </summary>
    ''' <param name="blnUpdated">OUT:更新あり=True</param>
    ''' <param name="drOrigin"> IN:更新元 注文仮データセット OUT:更新後		  </param>
    ''' <param name="drUpdated">IN:更新先 注文仮データセット OUT:更新後		  </param>
    ''' <returns>SQL文</returns>
    Private Function LPstrSQLDSMUpd(ByRef blnUpdated As Boolean, _
                                    ByRef drOrigin As DataRow, _
                                    ByRef drUpdated As DataRow) As String
		Dim strSQL As String
        ' Starts False and is passed to every LPstrEditUpdSQL call; whatever it holds after the
        ' last call is copied to blnUpdated, so the caller can tell whether the statement is worth
        ' running.
        Dim blnUpdatedBuf As Boolean = False
        Dim crlf As String = vbCrLf

        ' The processing timestamp, the update division and the update timestamp are written
        ' unconditionally, so the SET list is never empty whatever the helper calls return. strNow
        ' has its single quotes doubled because it is spliced into a quoted SQL literal.
        strSQL = "UPDATE ITTDSM SET "
        strSQL += crlf & " DSM_JTS_DT  = '" & Replace(strNow, "'", "''") & "'"
        strSQL += crlf & ",DSM_UPD_KBN = 1"
        strSQL += crlf & ",DSM_UPD_DT  = '" & Replace(strNow, "'", "''") & "'"

        ' The key columns also appear in the SET list, so an edited key is written to the row. The
        ' WHERE clause below still locates the row by the original keys.
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SYA_CD", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_BST_CD", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SEI_CD", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_MSE_CD", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_TRI_CD", drOrigin, drUpdated, True, False, True, "")

        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_NOU_DT", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_DEN_NO", drOrigin, drUpdated, True, False, True, "")
        ' Only this column passes a second True and a ten-zero string to the helper; the WHERE
        ' clause reads the same column without those extra arguments.
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_REN_NO", drOrigin, drUpdated, True, True, True, "0000000000")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_GYO_NO", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_CMH_NO", drOrigin, drUpdated, False, False, True, "")

        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_HYM_KBN", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SKH_KBN", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_AZA_KBN", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SHI_KBN", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_THA_KBN", drOrigin, drUpdated, True, False, True, "")

        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_JAN_CD", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_HSH_CD", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SHO_CD", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_KJN_CD", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SHO_KANA", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SHO_NM", drOrigin, drUpdated, True, False, True, "")

        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SIZ_CD", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_IRO_CD", drOrigin, drUpdated, True, False, True, "")

        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SIZ_KANA", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_IRO_KANA", drOrigin, drUpdated, True, False, True, "")
        ' When bln128a_0020 is True, the column is forced to strHTK_KBN regardless of either row.
        ' This assignment does not go through LPstrEditUpdSQL, so it has no effect on
        ' blnUpdatedBuf.
        If bln128a_0020 = True Then
            strSQL += crlf & ",DSM_HTK_KBN = '" & Replace(strHTK_KBN, "'", "''") & "'"
        Else
            strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_HTK_KBN", drOrigin, drUpdated, True, False, True, "")
        End If
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_HDK_KBN", drOrigin, drUpdated, True, False, True, "")

        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_UGI_DAY", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_USE_DT", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_UGS_DT", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SSZ_DT", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SLO_NO", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_AIT_NO", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SU", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_HTN_SU", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_HTN_KBN", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_IRISU", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SU_FU", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_BAN_SU", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_KPN_RYU", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_TEI_SU", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_TEI_TAN", drOrigin, drUpdated, False, False, True, "")

        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SEI_GEN", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_GEN_TAN", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_BAI_TAN", drOrigin, drUpdated, False, False, True, "")

        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_KIN_FU", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SEI_GNK", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_GEN_GAK", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_BAI_GAK", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_TEI_GNK", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_TEI_BIK", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_EDI_SU", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_EDI_TAN", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_EDI_GNK", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_EDI_BIK", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_ZEI_KBN", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_ZEI_RIT", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_KUN_KBN", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_KUN_RIT", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_PAR_MSU", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_PAR_DSU", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SEI_DT", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_SHO_DT", drOrigin, drUpdated, False, False, True, "")

        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_FIL_CHR1", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_FIL_CHR2", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_FIL_CHR3", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_FIL_CHR4", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_FIL_CHR5", drOrigin, drUpdated, True, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_FIL_NUM1", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_FIL_NUM2", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_FIL_NUM3", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_FIL_NUM4", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_FIL_NUM5", drOrigin, drUpdated, False, False, True, "")
        strSQL += LPstrEditUpdSQL(blnUpdatedBuf, "DSM_DEL_F", drOrigin, drUpdated, False, False, True, "")

        ' Every condition reads drOrigin, never drUpdated, so the statement targets the row as it
        ' was loaded. The second LPstrEditSQL argument is True for code columns and False for the
        ' delivery date and line number, matching what each column passes in the SET part.
        strSQL += crlf & "WHERE DSM_SYA_CD  = " & LPstrEditSQL(drOrigin("DSM_SYA_CD"), True, False, "")
        strSQL += crlf & "AND   DSM_BST_CD  = " & LPstrEditSQL(drOrigin("DSM_BST_CD"), True, False, "")
        strSQL += crlf & "AND   DSM_SEI_CD  = " & LPstrEditSQL(drOrigin("DSM_SEI_CD"), True, False, "")
        strSQL += crlf & "AND   DSM_MSE_CD  = " & LPstrEditSQL(drOrigin("DSM_MSE_CD"), True, False, "")
        strSQL += crlf & "AND   DSM_TRI_CD  = " & LPstrEditSQL(drOrigin("DSM_TRI_CD"), True, False, "")
        strSQL += crlf & "AND   DSM_NOU_DT  = " & LPstrEditSQL(drOrigin("DSM_NOU_DT"), False, False, "")
        strSQL += crlf & "AND   DSM_DEN_NO  = " & LPstrEditSQL(drOrigin("DSM_DEN_NO"), True, False, "")
        strSQL += crlf & "AND   DSM_REN_NO = " & LPstrEditSQL(drOrigin("DSM_REN_NO"), True, False, "")
        strSQL += crlf & "AND   DSM_GYO_NO  = " & LPstrEditSQL(drOrigin("DSM_GYO_NO"), False, False, "")

        ' The flag is handed back only after the whole statement is built. The SQL is returned
        ' even when no column differed, so the caller decides from blnUpdated whether to execute
        ' it.
        blnUpdated = blnUpdatedBuf
        Return (strSQL)

	End Function

    ''' <summary>
    ''' [SQL]ITTDSM DELETE文の作成
    ''' </summary>
    ''' <param name="drOrigin">  IN:削除条件となるデータロウ</param>
    ''' <param name="blnAll">    True:伝票単位で削除（ヘッダの列を条件とする）</param>
    ''' <returns>生成したSQL文</returns>
    ''' <remarks>ITTDSMテーブルへのDELETE文を生成する</remarks>
    Private Function LPstrSQLDSMDel(ByRef drOrigin As DataRow, _
                                    Optional ByVal blnAll As Boolean = False) As String
        Dim strSQL As String
        Dim crlf As String = vbCrLf

        ' With blnAll, drOrigin must be a header row carrying DSH_ columns; a detail row would
        ' fail the DataRow column lookup. There is no line-number condition, so every ITTDSM line
        ' of the slip is deleted.
        If blnAll = True Then
            strSQL = "DELETE FROM ITTDSM"
            strSQL += crlf & "WHERE DSM_SYA_CD  = " & LPstrEditSQL(drOrigin("DSH_SYA_CD"), True, False, "")
            strSQL += crlf & "AND   DSM_BST_CD  = " & LPstrEditSQL(drOrigin("DSH_BST_CD"), True, False, "")
            strSQL += crlf & "AND   DSM_SEI_CD  = " & LPstrEditSQL(drOrigin("DSH_SEI_CD"), True, False, "")
            strSQL += crlf & "AND   DSM_MSE_CD  = " & LPstrEditSQL(drOrigin("DSH_MSE_CD"), True, False, "")
            strSQL += crlf & "AND   DSM_TRI_CD  = " & LPstrEditSQL(drOrigin("DSH_TRI_CD"), True, False, "")
            strSQL += crlf & "AND   DSM_NOU_DT  = " & LPstrEditSQL(drOrigin("DSH_NOU_DT"), False, False, "")
            strSQL += crlf & "AND   DSM_DEN_NO  = " & LPstrEditSQL(drOrigin("DSH_DEN_NO"), True, False, "")
            strSQL += crlf & "AND   DSM_REN_NO = " & LPstrEditSQL(drOrigin("DSH_REN_NO"), True, False, "")
        Else
            ' Without blnAll, drOrigin is a detail row and the extra DSM_GYO_NO condition limits
            ' the delete to that single line.
            strSQL = "DELETE FROM ITTDSM"
            strSQL += crlf & "WHERE DSM_SYA_CD  = " & LPstrEditSQL(drOrigin("DSM_SYA_CD"), True, False, "")
            strSQL += crlf & "AND   DSM_BST_CD  = " & LPstrEditSQL(drOrigin("DSM_BST_CD"), True, False, "")
            strSQL += crlf & "AND   DSM_SEI_CD  = " & LPstrEditSQL(drOrigin("DSM_SEI_CD"), True, False, "")
            strSQL += crlf & "AND   DSM_MSE_CD  = " & LPstrEditSQL(drOrigin("DSM_MSE_CD"), True, False, "")
            strSQL += crlf & "AND   DSM_TRI_CD  = " & LPstrEditSQL(drOrigin("DSM_TRI_CD"), True, False, "")
            strSQL += crlf & "AND   DSM_NOU_DT  = " & LPstrEditSQL(drOrigin("DSM_NOU_DT"), False, False, "")
            strSQL += crlf & "AND   DSM_DEN_NO  = " & LPstrEditSQL(drOrigin("DSM_DEN_NO"), True, False, "")
            strSQL += crlf & "AND   DSM_REN_NO = " & LPstrEditSQL(drOrigin("DSM_REN_NO"), True, False, "")
            strSQL += crlf & "AND   DSM_GYO_NO  = " & LPstrEditSQL(drOrigin("DSM_GYO_NO"), False, False, "")
        End If
        Return (strSQL)

    End Function

#End Region

#Region "①発注日で前発注取得：コンボボックス用データ取得(cboDen)"
    Private Sub LPsubSetcboDen()
        Dim objBuf() As Object   'コード取得用
        Dim strSQL As String

        ' Both position fields and the change flag are reset before the slip list is reloaded, so
        ' navigation starts from the first entry.
        intDataPos = 0
        intDataPos_T = 0
        blnChange = False

        '↓↓2011/05/23 CaseCD関連対応=================================================================
        strSQL = "SELECT DISTINCT DSH_DEN_NO" & vbCrLf
        strSQL = strSQL & "FROM  ITTDSH" & vbCrLf
        ' The filter keeps only undeleted slips of the current chain and vendor that have
        ' DSH_TEL_DT set but no purchase date yet. Both codes have their quotes doubled before
        ' being spliced into the literals.
        strSQL = strSQL & "WHERE  DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND    DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND    DSH_TEL_DT IS NOT NULL" & vbCrLf
        strSQL = strSQL & "AND    DSH_SHS_DT IS NULL" & vbCrLf '仕入日付がない時
        strSQL = strSQL & "AND    DSH_DEL_F = 0" & vbCrLf
        strSQL = strSQL & " ORDER BY DSH_DEN_NO " & vbCrLf
        '↑↑2011/05/23 CaseCD関連対応=================================================================
        ITZ99Z.p_ITZ09G.GetCboString(objBuf, 0, strSQL, True)
        ' GetCboString returns at least the blank entry, so with no slips cboDen is left with
        ' that entry alone.
        If objBuf.GetLength(0) = 0 Then
            ' On an empty buffer the combo is not cleared, and LPsubSetcboDen2 is not called, so
            ' intDataMax is not refreshed either.
            Exit Sub
        End If
        ' The combo is refilled from a copy of the buffer, and its first entry is selected before
        ' the position state is rebuilt.
        cboDen.Items.Clear()
        cboDen.Items.AddRange(objBuf.Clone)
        cboDen.SelectedIndex = 0

        ' Runs only after cboDen holds the new list, and recomputes the position fields from the
        ' same filter.
        LPsubSetcboDen2()

    End Sub
#End Region

#Region "②伝票NOで前発注取得：伝票カレント位置セット(LPsubSetcboDen2)"
    Private Sub LPsubSetcboDen2()
        Dim strSQL As String
        ' Local list; only its entry count survives the method, through intDataMax.
        Dim myList As New SortedList


        '↓↓2011/05/23 CaseCD関連対応=================================================================
        strSQL = "SELECT DISTINCT DSH_DEN_NO,DSH_REN_NO,DSH_SEI_CD,DSH_NOU_DT " & vbCrLf
        strSQL = strSQL & "FROM  ITTDSH " & vbCrLf
        ' Same filter as LPsubSetcboDen, but DISTINCT runs over four columns, so one slip number
        ' can produce several entries when it has more than one DSH_REN_NO, DSH_SEI_CD or
        ' DSH_NOU_DT.
        strSQL = strSQL & "WHERE  DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND    DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND    DSH_TEL_DT IS NOT NULL" & vbCrLf
        strSQL = strSQL & "AND    DSH_SHS_DT IS NULL" & vbCrLf '仕入日付がない時
        strSQL = strSQL & "AND    DSH_DEL_F = 0" & vbCrLf
        strSQL = strSQL & " ORDER BY DSH_DEN_NO, DSH_REN_NO " & vbCrLf
        '↑↑2011/05/23 CaseCD関連対応=================================================================
        myList.Clear()
        ITZ99Z.p_ITZ09G.GetSortString2(myList, strSQL)

        ' Both branches reset the positions to 0, but the empty branch leaves intDataMax holding
        ' whatever it held before.
        If myList.Count = 0 Then
            intDataPos = 0   'カレント位置先頭
            intDataPos_T = 0   'カレント位置先頭
            Exit Sub
        End If

        intDataPos = 0   'カレント位置先頭
        intDataPos_T = 0   'カレント位置先頭
        ' intDataMax is the entry count GetSortString2 placed in the list; it can be larger than
        ' the number of slip numbers shown in cboDen.
        intDataMax = myList.Count

    End Sub
#End Region

#Region "③コンボボックス用データ取得(LPsubSetCboBox)"
    Private Sub LPsubSetCboBox()
        Dim strSQL As String
        Dim objBuf() As Object   'コード取得用

        cboKSeikyoCD.Items.Clear()
        ' The combo receives the buffer built with index 1 of the two-column result, for this list
        ' only.
        strSQL = "SELECT DISTINCT COP_COP_CD,COP_MSE_KAN"
        strSQL = strSQL & "  FROM  ITMCOP "
        strSQL = strSQL & "  WHERE COP_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        strSQL = strSQL & "  AND COP_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
        strSQL = strSQL & "  AND COP_DEL_F = 0"
        strSQL = strSQL & "  ORDER BY COP_COP_CD"
        ITZ99Z.p_ITZ09G.GetCboString(objBuf, 1, strSQL, True)
        cboKSeikyoCD.Items.AddRange(objBuf.Clone)

        cboBstKbn.Items.Clear()
        ' When p_intChainMod is 10, the branch list is the single fixed entry "83" and no query
        ' runs, so objBufBst keeps its previous contents.
        Select Case ITZ99Z.p_intChainMod
            Case 10
                cboBstKbn.Items.Add("83")
            Case Else
                strSQL = "SELECT DISTINCT BST_BST_CD,BST_KANA_NM"
                strSQL = strSQL & "  FROM  ITMBST "
                strSQL = strSQL & "  WHERE BST_DATA_KBN = '1'"
                strSQL = strSQL & "  AND BST_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
                strSQL = strSQL & "  AND BST_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
                strSQL = strSQL & "  AND BST_DEL_F = 0"
                strSQL = strSQL & "  ORDER BY BST_BST_CD"
                ITZ99Z.p_ITZ09G.GetCboString(objBuf, 0, strSQL, True)
                ' The same query is read twice: index 0 feeds the combo, while index 1 is kept in
                ' objBufBst for use outside this method. objBufTri and objBufUns below follow the
                ' same pattern.
                ITZ99Z.p_ITZ09G.GetCboString(objBufBst, 1, strSQL, True)
                cboBstKbn.Items.AddRange(objBuf.Clone)
        End Select

        cboTriCD.Items.Clear()
        ' The display text is joined inside the SQL with the & operator, so the database itself
        ' must accept & as string concatenation.
        strSQL = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_KANA & ':' & TRI_FIL_CHR1"
        strSQL = strSQL & "  FROM  ITMTRI "
        strSQL = strSQL & "  WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        strSQL = strSQL & "  AND TRI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
        strSQL = strSQL & "  AND TRI_DEL_F = 0"
        strSQL = strSQL & "  ORDER BY TRI_TRI_CD"
        ITZ99Z.p_ITZ09G.GetCboString(objBuf, 0, strSQL, True)
        ITZ99Z.p_ITZ09G.GetCboString(objBufTri, 1, strSQL, True)
        cboTriCD.Items.AddRange(objBuf.Clone)

        cboUnsoten.Items.Clear()
        ' This query has no ORDER BY, so the transport-company entries appear in whatever order
        ' the database returns them.
        strSQL = "SELECT DISTINCT USO_USO_CD & ':' & USO_USO_NM,USO_USO_REN"
        strSQL = strSQL & " FROM ITMUSO "
        strSQL = strSQL & " WHERE USO_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND   USO_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND   USO_DEL_F = 0" & vbCrLf
        ITZ99Z.p_ITZ09G.GetCboString(objBuf, 0, strSQL, True)
        ITZ99Z.p_ITZ09G.GetCboString(objBufUns, 1, strSQL, True)
        cboUnsoten.Items.AddRange(objBuf.Clone)

        cboNDenKbn.Items.Clear()
        ' A two-space entry goes in first so the user can leave the division unselected.
        cboNDenKbn.Items.Add(Space(2))
        ' Entries come from sub-configuration table 0, filtered on Kubun and Key1 and sorted by
        ' Key2. Each entry is shown as "Key2:Value"; for example, Key2 "01" and Value "A" give
        ' "01:A".
        Dim MCompArray() As DataRow = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'COMBSET' and Key1 = 'NDENKBN'", "key2 ASC")
        Dim MCntA_i As Integer
        Dim Index As Integer
        Dim Parity As String
        ' If no row matches, Select returns an empty array whose upper bound is -1, the loop body
        ' never runs, and only the blank entry remains.
        For MCntA_i = MCompArray.GetLowerBound(0) To MCompArray.GetUpperBound(0)
            Index = MCntA_i
            Parity = MCompArray(Index).Item("Key2")
            Parity = Parity & ":"
            Parity = Parity & MCompArray(Index).Item("Value")
            cboNDenKbn.Items.Add(Parity)
        Next

        cboTokKbn.Items.Clear()
        cboTokKbn.Items.Add(Space(2))
        ' Same blank-entry and "Key2:Value" scheme as cboNDenKbn, filtered on Key1 'TOKKBN'.
        Dim MCompArray1() As DataRow = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'COMBSET' and Key1 = 'TOKKBN'", "key2 ASC")
        Dim MCntA_i1 As Integer
        Dim Index1 As Integer
        Dim Parity1 As String
        For MCntA_i1 = MCompArray1.GetLowerBound(0) To MCompArray1.GetUpperBound(0)
            Index1 = MCntA_i1
            Parity1 = MCompArray1(Index1).Item("Key2")
            Parity1 = Parity1 & ":"
            Parity1 = Parity1 & MCompArray1(Index1).Item("Value")
            cboTokKbn.Items.Add(Parity1)
        Next

        ' The product-code list is read once and copied into all six detail-line combos,
        ' cboNShoCD1 through cboNShoCD6.
        ITZ99Z.p_ITZ09G.GetCboStringSHOCD(objBuf, 0, "")
        For i As Integer = 1 To 6
            ' Each combo is looked up in clcDetail by its name built from the loop counter, and it
            ' must be a ComboBox for the CType to succeed.
            CType(clcDetail("cboNShoCD" & i.ToString), ComboBox).Items.Clear()
            CType(clcDetail("cboNShoCD" & i.ToString), ComboBox).Items.AddRange(objBuf.Clone)
        Next

    End Sub
#End Region

#Region " LPstrGetCheckDigit "
    ''' <summary>チェックデジットの算出</summary>
    ''' <remarks>JANコードの自動生成チェック</remarks>
    Private Function LPstrGetCheckDigit(ByVal val As String) As String
        Dim i As Integer
        ' Weights alternate 3, 1, 3, 1 starting from the rightmost digit, the scheme used for
        ' JAN/EAN check digits.
        Dim multiple As Integer = 3
        Dim Sum As Integer = 0

        ' Walks the string from its last character to its first. Every character must convert
        ' through CDbl, so a non-numeric character raises an exception. An empty string skips the
        ' loop and yields "0".
        For i = val.Length To 1 Step -1
            Sum += CDbl(val.Substring(i - 1, 1)) * multiple
            ' Toggles the weight between 3 and 1: 4 − 3 = 1 and 4 − 1 = 3.
            multiple = 4 - multiple
        Next

        ' (1000 − Sum) Mod 10 is the amount needed to round Sum up to a multiple of 10. For "123",
        ' Sum is 3×3 + 2×1 + 1×3 = 14, and 986 Mod 10 = 6. A 12-digit input gives Sum at most 216,
        ' so the result stays between 0 and 9. VB's Mod keeps the dividend's sign, so a Sum above
        ' 1000 would give a negative result. The Integer result is returned as a String through
        ' implicit conversion.
        Return (1000 - Sum) Mod 10
    End Function
#End Region

End Class

' Loads the header rows for the item-by-item list screen. LPblnReadDB2 builds one SELECT on
' ITTSSH, left-joined to ITTSSM, from the form's G_str* filter values and combo-box texts. It
' fills dsDen, then copies the result into dtDen and dtDenTemp, whose row collections drcDen and
' drcDenTemp the rest of the form reads. It returns False after showing a message when nothing
' matches; otherwise it stores the row count in G_intSQLCount.
Partial Public Class ClsITI021
    Inherits System.Windows.Forms.Form

#Region "追加、変更、削除項目一覧表示 DB取得処理(変更１)-(ヘッダー)"
    '------------------------------------------------準備行---------------------------------------------------------------------'
#Region "定数定義"
    '-------------------------------------------------------------------------------
    '   定数宣言
    '-------------------------------------------------------------------------------

#End Region


#Region "変数定義"


#End Region

#Region " クラス変数 "

#End Region

#Region "項目別一覧表 DB取得処理(ヘッダー)"
    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' 項目別一覧表　ヘッダーデータ読み込み処理
    ''' </summary>
    ''' <returns>True:成功/False:失敗</returns>
    '''-----------------------------------------------------------------------------
    Private Function LPblnReadDB2() As Boolean

        '------------------------------------------------準備行---------------------------------------------------------------------'

        Try

            '初期化
            drcDen.Clear()
            drcDenTemp.Clear()
            dtDen.Clear()
            dtDenTemp.Clear()
            ' Any exception while clearing skips the remaining Clear calls and is ignored, so a
            ' call made before these fields are set still goes on to build the query.
            dsDen.Clear()

        Catch ex As Exception

        End Try

        Dim strSQL As String
        ' strWhere is set below to "1", "2" or "3" and picks which date column the delivery-date
        ' filter tests.
        Dim strWhere As String = ""

        strSQL = ""

        '------------------------------------------------読込用SQL文字列組成行-------------------------------------------------------'
        'ＳＱＬ文作成
        strSQL = ""
        ' DISTINCT is needed because the LEFT JOIN yields one row per matching ITTSSM row, while
        ' only ITTSSH columns are selected; duplicates collapse to a single header row.
        strSQL = "   SELECT DISTINCT    " & ControlChars.CrLf
        strSQL += "  ITTSSH.SSH_SYA_CD  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_BST_CD  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_MSE_CD  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_SEI_CD  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_TRI_CD  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_NOU_DT  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_DEN_NO  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_REN_NO  " & ControlChars.CrLf

        ' SSH_FIL_CHR1 is also matched against G_strRengo near the end, as an alternative to
        ' SSH_REN_NO.
        strSQL += " ,ITTSSH.SSH_FIL_CHR1" & ControlChars.CrLf

        strSQL += " ,ITTSSH.SSH_SSI_DT  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_SRO_KBN " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_TCY_DT  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_SJU_DT  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_NGK_GOU " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_SNG_GOU " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_SSI_NM  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_NOS_NM  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_SNS_NM  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_MSE_NM  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_HSI_CD  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_NOS_CD  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_SNS_CD  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_SSI_CD  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_SJN_DT  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_SHO_KBN " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_STE_KBN " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_SHU_DT  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_SSE_NM  " & ControlChars.CrLf
        strSQL += " ,ITTSSH.SSH_KIK_CD  " & ControlChars.CrLf
        strSQL += "FROM   ITTSSH        " & ControlChars.CrLf

        ' The join uses the same eight key columns on both tables. It keeps headers that have no
        ' ITTSSM rows, and it supplies the ITTSSM columns used by the c_STRJOUKYO5 status filter.
        strSQL += "LEFT JOIN ITTSSM     " & ControlChars.CrLf
        strSQL += "    ON  ITTSSM.SSM_SYA_CD = ITTSSH.SSH_SYA_CD" & ControlChars.CrLf
        strSQL += "    AND ITTSSM.SSM_BST_CD = ITTSSH.SSH_BST_CD" & ControlChars.CrLf
        strSQL += "    AND ITTSSM.SSM_MSE_CD = ITTSSH.SSH_MSE_CD" & ControlChars.CrLf
        strSQL += "    AND ITTSSM.SSM_SEI_CD = ITTSSH.SSH_SEI_CD" & ControlChars.CrLf
        strSQL += "    AND ITTSSM.SSM_TRI_CD = ITTSSH.SSH_TRI_CD" & ControlChars.CrLf
        strSQL += "    AND ITTSSM.SSM_NOU_DT = ITTSSH.SSH_NOU_DT" & ControlChars.CrLf
        strSQL += "    AND ITTSSM.SSM_DEN_NO = ITTSSH.SSH_DEN_NO" & ControlChars.CrLf
        strSQL += "    AND ITTSSM.SSM_REN_NO = ITTSSH.SSH_REN_NO" & ControlChars.CrLf

        ' Chain and vendor codes always restrict the result, and only rows whose SSH_DEL_F is 0
        ' are read.
        strSQL += "WHERE  ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & ControlChars.CrLf
        strSQL += "AND    ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & ControlChars.CrLf
        strSQL += "AND    ITTSSH.SSH_DEL_F = 0 " & ControlChars.CrLf


        If G_strSimeDT <> String.Empty Then
            ' The test is on G_strSimeDT, but the value comes from cboSimeDT.Text through Val,
            ' unquoted; text with no leading digits becomes 0.
            strSQL += "AND   ITTSSH.SSH_SSI_DT = " & Val(cboSimeDT.Text) & ControlChars.CrLf
        End If
        If G_strKaiin <> String.Empty Then
            ' The cboKaiin text must contain a colon: part 0 is matched to SSH_SSI_CD and part 1
            ' to SSH_SSI_NM. For example "001:ABC" gives code '001' and name 'ABC'. Without a
            ' colon, indexing part 1 throws.
            strSQL += "AND   ITTSSH.SSH_SSI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKaiin.Text.Split(":"c)(0)) & "'" & ControlChars.CrLf
            strSQL += "AND   ITTSSH.SSH_SSI_NM = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKaiin.Text.Split(":"c)(1)) & "'" & ControlChars.CrLf
        End If
        ' c_STRJOUKYO4 ("1") filters on SSH_TCY_DT, an empty status ("3") accepts a match in
        ' either SSH_TCY_DT or SSH_SJU_DT, and every other status ("2") uses SSH_SJU_DT.
        If G_strJoukyo = c_STRJOUKYO4 Then
            strWhere = "1"
        ElseIf G_strJoukyo = "" Then
            strWhere = "3"
        Else
            strWhere = "2"
        End If
        If G_strNouhinFrom <> String.Empty Then
            If G_strNouhinTo <> String.Empty Then
                Dim strkeep As String = G_strNouhinTo
                Dim intNouhin As Integer
                Dim dblNouhinFrom As Double = Val(cboNouhinFrom.Text)
                ' G_strNouhinTo chooses the upper bound. For c_STRNOMI it is the From value,
                ' giving a single-value range. For c_STRIZEN the From value becomes the upper
                ' bound and the lower bound drops to 0; for example, From 500 gives BETWEEN 0 AND
                ' 500. c_STRIKOU uses 99999999, and anything else uses cboNouhinTo.Text.
                Select Case strkeep
                    Case c_STRNOMI
                        ' CInt throws on non-numeric text, whereas the Val call above returns 0.
                        intNouhin = CInt(cboNouhinFrom.Text)
                    Case c_STRIZEN
                        intNouhin = dblNouhinFrom
                        dblNouhinFrom = 0
                    Case c_STRIKOU
                        intNouhin = 99999999
                    Case Else
                        intNouhin = CInt(cboNouhinTo.Text)
                End Select
                Select Case strWhere
                    Case "1"
                        strSQL += "AND ITTSSH.SSH_TCY_DT BETWEEN " & dblNouhinFrom & " AND " & intNouhin & ControlChars.CrLf
                    Case "2"
                        strSQL += "AND ITTSSH.SSH_SJU_DT BETWEEN " & dblNouhinFrom & " AND " & intNouhin & ControlChars.CrLf
                    Case "3"
                        strSQL += "AND ( ITTSSH.SSH_TCY_DT BETWEEN " & dblNouhinFrom & " AND " & intNouhin & ControlChars.CrLf
                        strSQL += "OR    ITTSSH.SSH_SJU_DT BETWEEN " & dblNouhinFrom & " AND " & intNouhin & ")" & ControlChars.CrLf
                End Select

            Else
                ' With only a From value, the chosen column or columns must equal it exactly.
                Select Case strWhere
                    Case "1"
                        strSQL += "AND   ITTSSH.SSH_TCY_DT = " & Val(cboNouhinFrom.Text) & ControlChars.CrLf
                    Case "2"
                        strSQL += "AND   ITTSSH.SSH_SJU_DT = " & Val(cboNouhinFrom.Text) & ControlChars.CrLf
                    Case "3"
                        strSQL += "AND ( ITTSSH.SSH_TCY_DT = " & Val(cboNouhinFrom.Text) & ControlChars.CrLf
                        strSQL += "OR    ITTSSH.SSH_SJU_DT = " & Val(cboNouhinFrom.Text) & ")" & ControlChars.CrLf
                End Select
            End If

        Else
            ' With only a To value, it is likewise used as an exact match, not as an upper bound.
            If G_strNouhinTo <> String.Empty Then
                Select Case strWhere
                    Case "1"
                        strSQL += "AND ITTSSH.SSH_TCY_DT = " & Val(cboNouhinTo.Text) & ControlChars.CrLf
                    Case "2"
                        strSQL += "AND ITTSSH.SSH_SJU_DT = " & Val(cboNouhinTo.Text) & ControlChars.CrLf
                    Case "3"
                        strSQL += "AND ( ITTSSH.SSH_TCY_DT = " & Val(cboNouhinTo.Text) & ControlChars.CrLf
                        strSQL += "OR    ITTSSH.SSH_SJU_DT = " & Val(cboNouhinTo.Text) & ")" & ControlChars.CrLf
                End Select
            End If
        End If
        If G_strJushinDT <> String.Empty Then
            ' The date is formatted in the database with the pattern 'yyyymmdd' and compared as
            ' text with G_strJushinDT.
            strSQL += " AND FORMAT(ITTSSH.SSH_SJN_DT,'yyyymmdd') = '" & ITZ99Z.p_ITZ09A.ReSNGL(G_strJushinDT) & "'" & ControlChars.CrLf
        End If
        If G_strNounyu <> String.Empty Then
            ' Only the code before the first colon of cboNounyu is used.
            strSQL += "AND   ITTSSH.SSH_SNS_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboNounyu.Text.Split(":"c)(0)) & "'" & ControlChars.CrLf
        End If
        If G_strKaiinJigyo <> String.Empty Then
            strSQL += "AND   ITTSSH.SSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(G_strKaiinJigyo) & "'" & ControlChars.CrLf
        End If
        ' Status filters. c_STRJOUKYO1 needs a received date plus either SSH_JYO_KBN '1' or
        ' SSH_STE_KBN not '0'. c_STRJOUKYO2 needs both the date and SSH_JYO_KBN '1'. c_STRJOUKYO3
        ' needs both the date and SSH_STE_KBN not '0'. c_STRJOUKYO4 needs no received date. Any
        ' other value adds nothing.
        Select Case G_strJoukyo
            Case c_STRJOUKYO1
                strSQL += "AND   ITTSSH.SSH_SJN_DT  IS NOT NULL             " & ControlChars.CrLf
                strSQL += "AND (ITTSSH.SSH_JYO_KBN = '1' " & ControlChars.CrLf
                strSQL += "OR    ITTSSH.SSH_STE_KBN <> '0'                ) " & ControlChars.CrLf
            Case c_STRJOUKYO2
                strSQL += "AND   ITTSSH.SSH_SJN_DT  IS NOT NULL             " & ControlChars.CrLf
                strSQL += "AND   ITTSSH.SSH_JYO_KBN = '1'                   " & ControlChars.CrLf
            Case c_STRJOUKYO3
                strSQL += "AND   ITTSSH.SSH_STE_KBN <> '0'                " & ControlChars.CrLf
                strSQL += "AND   ITTSSH.SSH_SJN_DT  IS NOT NULL           " & ControlChars.CrLf
            Case c_STRJOUKYO4
                strSQL += "AND   ITTSSH.SSH_SJN_DT IS NULL                 " & ControlChars.CrLf
            Case c_STRJOUKYO5
                strSQL += "AND   ITTSSH.SSH_SJN_DT IS NOT NULL              " & ControlChars.CrLf
                strSQL += "AND   ITTSSH.SSH_NGK_GOU = ITTSSH.SSH_SNG_GOU    " & ControlChars.CrLf
                strSQL += "AND   ITTSSH.SSH_TCY_DT  = ITTSSH.SSH_SJU_DT     " & ControlChars.CrLf
                strSQL += "AND   ITTSSM.SSM_SU      = ITTSSM.SSM_SIR_SU     " & ControlChars.CrLf
                strSQL += "AND   ITTSSM.SSM_GEN_GAK = ITTSSM.SSM_SNS_GAK    " & ControlChars.CrLf
                ' The subquery compares only SSM_REN_NO. A header is therefore dropped whenever
                ' any ITTSSM row in the whole table with the same REN_NO has a mismatched quantity
                ' or amount, even one under other key values.
                strSQL += "AND   ITTSSH.SSH_REN_NO NOT IN ( SELECT ITTSSM.SSM_REN_NO  " & ControlChars.CrLf
                strSQL += "                       FROM   ITTSSM               " & ControlChars.CrLf
                strSQL += "                       WHERE  ( ITTSSM.SSM_SU    <> ITTSSM.SSM_SIR_SU   " & ControlChars.CrLf
                strSQL += "                       OR     ITTSSM.SSM_GEN_GAK <> ITTSSM.SSM_SNS_GAK))" & ControlChars.CrLf
                strSQL += "AND   ITTSSH.SSH_STE_KBN = '0'                   " & ControlChars.CrLf
        End Select

        ' An empty approval value, or any other value, adds no condition on SSH_SHO_KBN.
        Select Case G_strShounin
            Case c_STRSHOUNIN1
                strSQL += "AND   ITTSSH.SSH_SHO_KBN = '1'" & ControlChars.CrLf
            Case c_STRSHOUNIN2
                strSQL += "AND   ITTSSH.SSH_SHO_KBN = '0'" & ControlChars.CrLf
            Case String.Empty

        End Select

        '★帳票の種類
        Select Case ITZ99Z.p_ITZ09A.RightB(G_strRoot, 1)
            ' The report kind is taken from the last character RightB returns for G_strRoot. Only
            ' "2", "3" or "4" restrict SSH_SRO_KBN; any other ending reads all kinds.
            Case "2"
                strSQL += "AND   ITTSSH.SSH_SRO_KBN = '2'" & ControlChars.CrLf
            Case "3"
                strSQL += "AND   ITTSSH.SSH_SRO_KBN = '3'" & ControlChars.CrLf
            Case "4"
                strSQL += "AND   ITTSSH.SSH_SRO_KBN = '4'" & ControlChars.CrLf
        End Select


        If G_strDenpyoNO <> String.Empty Then
            ' Every text value from the user goes through ReSNGL before being placed between
            ' quotes.
            strSQL += "AND   ITTSSH.SSH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(G_strDenpyoNO) & "'" & ControlChars.CrLf
        End If
        If G_strRengo <> String.Empty Then
            ' The parentheses keep this OR inside the overall AND chain, so a match in either
            ' SSH_REN_NO or SSH_FIL_CHR1 passes.
            strSQL += "AND  (ITTSSH.SSH_REN_NO   = '" & ITZ99Z.p_ITZ09A.ReSNGL(G_strRengo) & "'" & ControlChars.CrLf
            strSQL += "OR    ITTSSH.SSH_FIL_CHR1 = '" & ITZ99Z.p_ITZ09A.ReSNGL(G_strRengo) & "')" & ControlChars.CrLf
        End If
        ' Rows are ordered by SSH_REN_NO first, then by the remaining key columns in join order.
        strSQL += " ORDER BY ITTSSH.SSH_REN_NO ASC" & ControlChars.CrLf
        '-----------------一致-----------------------
        strSQL += "         ,ITTSSH.SSH_SYA_CD ASC" & ControlChars.CrLf
        strSQL += "         ,ITTSSH.SSH_BST_CD ASC" & ControlChars.CrLf
        strSQL += "         ,ITTSSH.SSH_MSE_CD ASC" & ControlChars.CrLf
        strSQL += "         ,ITTSSH.SSH_SEI_CD ASC" & ControlChars.CrLf
        strSQL += "         ,ITTSSH.SSH_TRI_CD ASC" & ControlChars.CrLf
        strSQL += "         ,ITTSSH.SSH_NOU_DT ASC" & ControlChars.CrLf
        strSQL += "         ,ITTSSH.SSH_DEN_NO ASC" & ControlChars.CrLf
        '------------------------------------------------データテーブル格納行-------------------------------------------------------'
        ITZ99Z.p_ITZ09D.OpenDataSet(dsDen, c_STRSSH, strSQL)
        ' DataTable.Copy copies both structure and rows, so dtDen and dtDenTemp are independent.
        ' Changes to one do not show in the other.
        dtDen = dsDen.Tables(c_STRSSH).Copy                         ' データテーブル作成
        dtDenTemp = dsDen.Tables(c_STRSSH).Copy                         ' データテーブル作成
        ' drcDen and drcDenTemp are the live row collections of the copied tables, not of dsDen.
        drcDen = dtDen.Rows
        drcDenTemp = dtDenTemp.Rows
        '------------------------------------------------件数取得 戻り値設定行------------------------------------------------------'
        If drcDen.Count = 0 Then
            ' With no rows, G_intSQLCount keeps its previous value, and callers must rely on the
            ' False result.
            ITZ99Z.p_ITZ09C.ShowMsgBox(c_INTMAXDETAIL, Nothing, Me.Text)                          '該当するデータがありません。
            Return False                                                                        'Falseを返す
        Else
            G_intSQLCount = drcDen.Count
            Return True                                                                         'Trueを返す
        End If
        '------------------------------------------------戻り値 設定行--------------------------------------------------------------'

    End Function
#End Region


#End Region
End Class

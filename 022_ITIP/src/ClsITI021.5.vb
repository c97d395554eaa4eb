' Reads the rows for this form's list. It builds one SQL statement from the G_str* search fields
' and the related combo boxes, joining ITTSSH header rows to their ITTSSM rows. The statement runs
' twice. The first run fills dsDen, whose copies dtDen and dtDenTemp (with row collections drcDen
' and drcDenTemp) hold the raw result. The second run goes through a reader that fills clcWKLine
' with every returned row and clcLine with one entry per distinct key. G_intSQLCount gets the raw
' row count and G_intDispCount the number of clcLine entries, so callers should read them only
' after a True result.
Imports ITBP.ClsITB99B
Partial Public Class ClsITI021
    Inherits System.Windows.Forms.Form

#Region "定数宣言"
#End Region

#Region "変数宣言"

#End Region

#Region "プライベート関数/プロシージャー"

    '----------------------------------------------------------------------
    '機能：ＤＢの読込
    '引数：なし
    '戻値：True--読込OK, False--読込NG
    '機能詳細：
    '備考：
    '----------------------------------------------------------------------
    Private Function LPblnReadDB() As Boolean

        '初期化
        Try
            ' A catch-all wraps the clearing, so a collection that is still Nothing does not stop
            ' the reload; any collection after the failing one is then left uncleared.
            drcDen.Clear()
            drcDenTemp.Clear()
            dtDen.Clear()
            dtDenTemp.Clear()
            dsDen.Clear()
        Catch '例外は全てクリア
        End Try
        ' clcWKLine restarts with only element 0, which the reader loop uses as the predecessor of
        ' the first row, so the comparison at index inti - 1 never goes out of range.
        ReDim clcWKLine(0)

        Dim strSQL As String                'ＳＱＬ文格納域
        Dim strKeisansai As String = ""
        ' G_intDispCount is the last used index of clcLine; entries start at 1, so 0 means the
        ' list is still empty.
        G_intDispCount = 0

        strSQL = ""
        strSQL = "   SELECT             " & vbCrLf
        strSQL = strSQL & "  ITTSSH.SSH_SYA_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_BST_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_MSE_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SEI_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_TRI_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_NOU_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_DEN_NO  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_REN_NO  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SSI_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SRO_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_TCY_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SJU_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_NGK_GOU " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SNG_GOU " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SSI_NM  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_NOS_NM  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SNS_NM  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_MSE_NM  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_HSI_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_NOS_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SNS_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SSI_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SJN_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SHO_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_STE_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SU      " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_HTN_SU  " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_GEN_GAK " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SIR_SU  " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_STN_SU  " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SNS_GAK " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_JYO_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SHU_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SSE_NM  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_KIK_CD  " & vbCrLf
        ' The LEFT JOIN on all eight key columns returns one row per matching ITTSSM row, or one
        ' row with null detail columns when there is none. The same header can therefore repeat,
        ' and the reader loop below collapses those repeats.
        strSQL = strSQL & "FROM      ITTSSH     " & vbCrLf
        strSQL = strSQL & "LEFT JOIN ITTSSM     " & vbCrLf
        strSQL = strSQL & "    ON  ITTSSM.SSM_SYA_CD = ITTSSH.SSH_SYA_CD" & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_BST_CD = ITTSSH.SSH_BST_CD" & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_MSE_CD = ITTSSH.SSH_MSE_CD" & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_SEI_CD = ITTSSH.SSH_SEI_CD" & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_TRI_CD = ITTSSH.SSH_TRI_CD" & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_NOU_DT = ITTSSH.SSH_NOU_DT" & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_DEN_NO = ITTSSH.SSH_DEN_NO" & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_REN_NO = ITTSSH.SSH_REN_NO" & vbCrLf
        ' Chain and vendor codes always restrict the result, and only rows whose SSH_DEL_F is 0
        ' are read.
        strSQL = strSQL & "WHERE  ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        strSQL = strSQL & "AND    ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL = strSQL & "AND    ITTSSH.SSH_DEL_F = 0 " & vbCrLf

        '「締日」指定ありの場合
        If Not G_strSimeDT = String.Empty Then
            ' G_strSimeDT decides whether this filter applies, but the value comes from
            ' cboSimeDT.Text; CInt throws if that text is not numeric, and nothing in this method
            ' catches it.
            strSQL = strSQL & "AND   ITTSSH.SSH_SSI_DT = " & CInt(cboSimeDT.Text) & vbCrLf
        End If

        '「会員」指定ありの場合
        If Not G_strKaiin = String.Empty Then
            ' The member combo text is expected as code:name. Part 0 filters SSH_SSI_CD and part 1
            ' filters SSH_SSI_NM, so text without a colon makes index 1 throw.
            strSQL = strSQL & "AND   ITTSSH.SSH_SSI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKaiin.Text.Split(":")(0)) & "'" & vbCrLf
            strSQL = strSQL & "AND   ITTSSH.SSH_SSI_NM = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKaiin.Text.Split(":")(1)) & "'" & vbCrLf
        End If

        ' strKeisansai picks the date column the delivery-date range is applied to. "1" (status
        ' c_STRJOUKYO4) uses SSH_TCY_DT, "2" (any other chosen status) uses SSH_SJU_DT, and "3"
        ' (no status chosen) accepts a match in either column.
        If G_strJoukyo = c_STRJOUKYO4 Then
            strKeisansai = "1"
        ElseIf G_strJoukyo = "" Then
            strKeisansai = "3"
        Else
            strKeisansai = "2"
        End If

        Dim intTo As Integer
        Dim intFrom As Integer
        '「納品日」指定（FROM)ありの場合
        If Not G_strNouhinFrom = String.Empty Then

            intFrom = CInt(cboNouhinFrom.Text)

            '「納品日」指定（TO)ありの場合  
            If Not G_strNouhinTo = String.Empty Then

                ' The To entry may be a keyword instead of a value. With From = F: c_STRNOMI gives
                ' F to F, one day only; c_STRIZEN moves F into the upper bound and sets the lower
                ' to 0, giving 0 to F; c_STRIKOU gives F to 99999999; anything else is read as an
                ' explicit upper value from cboNouhinTo.
                Select Case G_strNouhinTo
                    Case c_STRNOMI
                        intTo = cboNouhinFrom.Text
                    Case c_STRIZEN
                        intTo = intFrom
                        intFrom = 0
                    Case c_STRIKOU
                        intTo = 99999999
                    Case Else
                        intTo = cboNouhinTo.Text
                End Select

                Select Case strKeisansai

                    Case "1"
                        strSQL = strSQL & "AND ITTSSH.SSH_TCY_DT BETWEEN " & intFrom & " AND " & intTo & vbCrLf
                    Case "2"
                        strSQL = strSQL & "AND ITTSSH.SSH_SJU_DT BETWEEN " & intFrom & " AND " & intTo & vbCrLf
                    Case "3"
                        strSQL = strSQL & "AND ( ITTSSH.SSH_TCY_DT BETWEEN " & intFrom & " AND " & intTo & vbCrLf
                        strSQL = strSQL & "OR    ITTSSH.SSH_SJU_DT BETWEEN " & intFrom & " AND " & intTo & ")" & vbCrLf

                End Select
                '「納品日」指定（TO)なしの場合  
            Else

                ' With only From set, the range collapses to an exact match on F in the chosen
                ' column or columns.
                Select Case strKeisansai

                    Case "1"
                        strSQL = strSQL & "AND   ITTSSH.SSH_TCY_DT = " & intFrom & vbCrLf
                    Case "2"
                        strSQL = strSQL & "AND   ITTSSH.SSH_SJU_DT = " & intFrom & vbCrLf
                    Case "3"
                        strSQL = strSQL & "AND ( ITTSSH.SSH_TCY_DT = " & intFrom & vbCrLf
                        strSQL = strSQL & "OR    ITTSSH.SSH_SJU_DT = " & intFrom & ")" & vbCrLf

                End Select

            End If
        Else
            '「納品日」指定（FROM)なし、且つ「納品日」指定（TO)ありの場合  
            If Not G_strNouhinTo = String.Empty Then

                ' With only To set, the search is an exact match on that value, not an upper
                ' bound.
                intTo = CInt(cboNouhinTo.Text)

                Select Case strKeisansai

                    Case "1"
                        strSQL = strSQL & "AND ITTSSH.SSH_TCY_DT = " & intTo & vbCrLf
                    Case "2"
                        strSQL = strSQL & "AND ITTSSH.SSH_SJU_DT = " & intTo & vbCrLf
                    Case "3"
                        strSQL = strSQL & "AND ( ITTSSH.SSH_TCY_DT = " & intTo & vbCrLf
                        strSQL = strSQL & "OR    ITTSSH.SSH_SJU_DT = " & intTo & ")" & vbCrLf

                End Select

            End If
        End If

        '「受信日」指定ありの場合
        If Not G_strJushinDT = String.Empty Then
            ' SSH_SJN_DT is formatted as yyyymmdd text inside the SQL and compared as a string, so
            ' G_strJushinDT must use the same eight-character form.
            strSQL = strSQL & " AND FORMAT(ITTSSH.SSH_SJN_DT,'yyyymmdd') = '" & ITZ99Z.p_ITZ09A.ReSNGL(G_strJushinDT) & "'" & vbCrLf
        End If

        '「入力担当者」コードと名称を選択ありの場合
        If Not G_strNounyu = String.Empty Then
            strSQL = strSQL & "AND   ITTSSH.SSH_SNS_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboNounyu.Text.Split(":")(0)) & "'" & vbCrLf
        End If

        '「会員事業」指定ありの場合
        If Not G_strKaiinJigyo = String.Empty Then
            strSQL = strSQL & "AND   ITTSSH.SSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(G_strKaiinJigyo) & "'" & vbCrLf
        End If

        '「状況」指定ありの場合
        Select Case G_strJoukyo
            ' Every status except c_STRJOUKYO4 requires SSH_SJN_DT to be set, while c_STRJOUKYO4
            ' requires it to be null. An empty or unlisted status adds no condition. c_STRJOUKYO1
            ' matches anything that c_STRJOUKYO2 or c_STRJOUKYO3 would match.
            Case c_STRJOUKYO1   '違算有

                '注）成績計上して、且つ、違算有無のチャックがON
                strSQL = strSQL & "AND   ITTSSH.SSH_SJN_DT  IS NOT NULL             " & vbCrLf
                strSQL = strSQL & "AND (ITTSSH.SSH_JYO_KBN = '1' " & vbCrLf
                ' The closing parenthesis keeps the OR inside this status test, so the earlier AND
                ' conditions still apply to both alternatives.
                strSQL = strSQL & "OR    ITTSSH.SSH_STE_KBN <> '0'                ) " & vbCrLf
            Case c_STRJOUKYO2   '差異有

                '注）成績計上して、且つ、差異有無のチャックがON
                strSQL = strSQL & "AND   ITTSSH.SSH_SJN_DT  IS NOT NULL             " & vbCrLf
                strSQL = strSQL & "AND   ITTSSH.SSH_JYO_KBN = '1'                   " & vbCrLf
            Case c_STRJOUKYO3   '諸伝票分

                '注）成績計上して、且つ、諸伝票があり
                strSQL = strSQL & "AND   ITTSSH.SSH_STE_KBN <> '0'                  " & vbCrLf
                strSQL = strSQL & "AND   ITTSSH.SSH_SJN_DT  IS NOT NULL             " & vbCrLf
            Case c_STRJOUKYO4   '仕入計上なし

                '注）成績計上はNULLであること（なし）
                strSQL = strSQL & "AND   ITTSSH.SSH_SJN_DT IS NULL                  " & vbCrLf
            Case c_STRJOUKYO5   '一致

                '注）成績計上はNULLでないこと（あり） また　差異無はON
                strSQL = strSQL & "AND   ITTSSH.SSH_SJN_DT IS NOT NULL              " & vbCrLf
                strSQL = strSQL & "AND   ITTSSH.SSH_JYO_KBN = '0'                   " & vbCrLf
        End Select

        '「承認」指定ありの場合
        Select Case G_strShounin
            ' c_STRSHOUNIN1 keeps rows with SSH_SHO_KBN '1' and c_STRSHOUNIN2 keeps rows with '0';
            ' an empty choice reads both.
            Case c_STRSHOUNIN1  '承認済

                strSQL = strSQL & "AND   ITTSSH.SSH_SHO_KBN = " & "'1'" & vbCrLf
            Case c_STRSHOUNIN2  '未承認

                strSQL = strSQL & "AND   ITTSSH.SSH_SHO_KBN = " & "'0'" & vbCrLf
            Case ""

        End Select

        ' When the last character of G_strRoot (taken with RightB) is 2, 3 or 4, SSH_SRO_KBN is
        ' restricted to that same digit; any other ending reads every value.
        Select Case ITZ99Z.p_ITZ09A.RightB(G_strRoot, 1)
            Case "2"
                strSQL = strSQL & "AND   ITTSSH.SSH_SRO_KBN = " & "'2'" & vbCrLf
            Case "3"
                strSQL = strSQL & "AND   ITTSSH.SSH_SRO_KBN = " & "'3'" & vbCrLf
            Case "4"
                strSQL = strSQL & "AND   ITTSSH.SSH_SRO_KBN = " & "'4'" & vbCrLf
        End Select

        '「伝票№」指定ありの場合
        If Not G_strDenpyoNO = String.Empty Then
            strSQL = strSQL & "AND   ITTSSH.SSH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(G_strDenpyoNO) & "'" & vbCrLf
        End If

        '「連番」指定ありの場合
        If Not G_strRengo = String.Empty Then
            ' G_strRengo matches either SSH_REN_NO or SSH_FIL_CHR1, and the parentheses stop the
            ' OR from escaping the earlier AND conditions.
            strSQL = strSQL & "AND  (ITTSSH.SSH_REN_NO   = '" & ITZ99Z.p_ITZ09A.ReSNGL(G_strRengo) & "' " & vbCrLf
            strSQL = strSQL & "OR    ITTSSH.SSH_FIL_CHR1 = '" & ITZ99Z.p_ITZ09A.ReSNGL(G_strRengo) & "')" & vbCrLf
        End If

        ' Ordering by SSH_REN_NO and then by every other key column keeps the joined rows of one
        ' header adjacent, which the repeat check in the reader loop depends on.
        strSQL = strSQL & " ORDER BY ITTSSH.SSH_REN_NO ASC" & vbCrLf
        strSQL = strSQL & "         ,ITTSSH.SSH_SYA_CD ASC" & vbCrLf
        strSQL = strSQL & "         ,ITTSSH.SSH_BST_CD ASC" & vbCrLf
        strSQL = strSQL & "         ,ITTSSH.SSH_MSE_CD ASC" & vbCrLf
        strSQL = strSQL & "         ,ITTSSH.SSH_SEI_CD ASC" & vbCrLf
        strSQL = strSQL & "         ,ITTSSH.SSH_TRI_CD ASC" & vbCrLf
        strSQL = strSQL & "         ,ITTSSH.SSH_NOU_DT ASC" & vbCrLf
        strSQL = strSQL & "         ,ITTSSH.SSH_DEN_NO ASC" & vbCrLf

        'SQL実行
        ITZ99Z.p_ITZ09D.OpenDataSet(dsDen, c_STRSSH, strSQL)

        '静的カーソルを動的カーソルに内部変換
        dtDen = dsDen.Tables(c_STRSSH).Copy()
        '更新用テーブル作成
        dtDenTemp = dsDen.Tables(c_STRSSH).Copy()
        '表の行コレクションをセット
        drcDen = dtDen.Rows
        '更新用
        drcDenTemp = dtDenTemp.Rows

        '抽出件数なしの場合
        If drcDen.Count = 0 Then
            ' An empty result shows message c_INTMAXDETAIL and returns False before the reader
            ' runs, leaving clcLine and G_intSQLCount as an earlier call left them.
            ITZ99Z.p_ITZ09C.ShowMsgBox(c_INTMAXDETAIL, Nothing, Me.Text)
            Return False
        End If

        ' G_intSQLCount counts joined rows, so it can exceed G_intDispCount when a header has
        ' several ITTSSM rows.
        G_intSQLCount = drcDen.Count

        With ITZ99Z.p_ITZ09D
            ' The same SQL is executed again through a reader; if that fails, the method returns
            ' False even though dsDen has already been filled.
            If Not .OpenReader(.p_oleRdr, strSQL) Then Return False

            Dim inti As Integer = 0

            Do While .p_oleRdr.Read

                ' The counter is raised before use, so the first row lands at index 1 and
                ' clcWKLine(0) stays as its predecessor.
                inti += 1

                ' ReDim Preserve grows clcWKLine by one element per row and keeps every earlier
                ' row for the comparison below.
                ReDim Preserve clcWKLine(inti)

                clcWKLine(inti).wk_strSyaCD = .GetString(.p_oleRdr, "SSH_SYA_CD")
                clcWKLine(inti).wk_strBstCD = .GetString(.p_oleRdr, "SSH_BST_CD")
                clcWKLine(inti).wk_strMseCD = .GetString(.p_oleRdr, "SSH_MSE_CD")
                clcWKLine(inti).wk_strSeiCD = .GetString(.p_oleRdr, "SSH_SEI_CD")
                clcWKLine(inti).wk_strTriCD = .GetString(.p_oleRdr, "SSH_TRI_CD")
                clcWKLine(inti).wk_intNouDT = .GetInt(.p_oleRdr, "SSH_NOU_DT")
                clcWKLine(inti).wk_strDenNO = .GetString(.p_oleRdr, "SSH_DEN_NO")
                clcWKLine(inti).wk_strRenNO = .GetString(.p_oleRdr, "SSH_REN_NO")
                clcWKLine(inti).wk_strSiire = .GetString(.p_oleRdr, "SSH_SJN_DT")

                '承認チェック
                If .GetString(.p_oleRdr, "SSH_SHO_KBN") = "0" Then
                    clcWKLine(inti).wk_blnShounin = False
                    clcWKLine(inti).wk_blnchkShounin = False
                Else
                    clcWKLine(inti).wk_blnShounin = True
                    clcWKLine(inti).wk_blnchkShounin = True
                End If

                clcWKLine(inti).wk_blnPrint = False
                'SSH_JYO_KBN　＝0の時、差異条件を満たします、「１」の時、差異条件を満たしません。
                If .GetString(.p_oleRdr, "SSH_JYO_KBN") = "0" Then
                    clcWKLine(inti).wk_strSaiFLG = ""
                Else
                    clcWKLine(inti).wk_strSaiFLG = "1"
                End If

                'WKレコード数＞ to 一覧表レコード数
                '前のレコードは黒字表示（再計算レコード）、NULLでクリア
                If clcWKLine(inti - 1).wk_strRenNO & clcWKLine(inti - 1).wk_strBstCD & _
                  clcWKLine(inti - 1).wk_strMseCD & clcWKLine(inti - 1).wk_strSeiCD & clcWKLine(inti - 1).wk_strTriCD & clcWKLine(inti - 1).wk_intNouDT & _
                  clcWKLine(inti - 1).wk_strDenNO & clcWKLine(inti - 1).wk_strSyaCD = _
                  clcWKLine(inti).wk_strRenNO & clcWKLine(inti).wk_strBstCD & _
                  clcWKLine(inti).wk_strMseCD & clcWKLine(inti).wk_strSeiCD & clcWKLine(inti).wk_strTriCD & clcWKLine(inti).wk_intNouDT & _
                  clcWKLine(inti).wk_strDenNO & clcWKLine(inti).wk_strSyaCD Then
                    ' The eight key fields of this row and the previous one are concatenated and
                    ' compared. When they are equal, the row repeats the header already in clcLine
                    ' and adds no entry, but a "1" flag still marks that existing clcLine entry.
                    If clcWKLine(inti).wk_strSaiFLG = "1" Then
                        '前のレコードは再計算レコードの場合
                        clcLine(G_intDispCount).wk_strSaiFLG = clcWKLine(inti).wk_strSaiFLG
                    End If
                    ' Skipping here is what leaves clcLine with one entry per distinct key while
                    ' clcWKLine keeps every row.
                    Continue Do
                End If

                '再計算レコード
                G_intDispCount += 1

                ' ReDim Preserve keeps the earlier list entries and adds one at the new
                ' G_intDispCount index.
                ReDim Preserve clcLine(G_intDispCount)

                '今のレコード(一覧に表示)取得
                clcLine(G_intDispCount).wk_strSyaCD = clcWKLine(inti).wk_strSyaCD
                clcLine(G_intDispCount).wk_strBstCD = clcWKLine(inti).wk_strBstCD
                clcLine(G_intDispCount).wk_strMseCD = clcWKLine(inti).wk_strMseCD
                clcLine(G_intDispCount).wk_strSeiCD = clcWKLine(inti).wk_strSeiCD
                clcLine(G_intDispCount).wk_strTriCD = clcWKLine(inti).wk_strTriCD
                clcLine(G_intDispCount).wk_intNouDT = clcWKLine(inti).wk_intNouDT
                clcLine(G_intDispCount).wk_strDenNO = clcWKLine(inti).wk_strDenNO
                clcLine(G_intDispCount).wk_strRenNO = clcWKLine(inti).wk_strRenNO
                clcLine(G_intDispCount).wk_strSiire = clcWKLine(inti).wk_strSiire
                clcLine(G_intDispCount).wk_blnPrint = clcWKLine(inti).wk_blnPrint
                clcLine(G_intDispCount).wk_blnShounin = clcWKLine(inti).wk_blnShounin
                clcLine(G_intDispCount).wk_blnchkShounin = clcWKLine(inti).wk_blnchkShounin


                ' A new entry's flag comes from its first row only; later repeat rows can turn it
                ' to "1" but never back to "".
                If clcWKLine(inti).wk_strSaiFLG = "1" Then
                    '今のレコードも再計算レコードの場合
                    clcLine(G_intDispCount).wk_strSaiFLG = clcWKLine(inti).wk_strSaiFLG
                Else
                    clcLine(G_intDispCount).wk_strSaiFLG = ""
                End If

            Loop

            ' The reader is held on ITZ99Z.p_ITZ09D rather than in this method, so it is closed
            ' and set to Nothing here once all rows are read.
            .p_oleRdr.Close()
            .p_oleRdr = Nothing

        End With

        ' True means at least one row was found and both clcWKLine and clcLine were rebuilt from
        ' it.
        Return True

    End Function


#End Region

End Class

' Builds one SQL statement that keeps the ITMSHO table in step with a single detail row (drM) and
' its header row (drH). It first counts the ITMSHO rows that match three key columns, then returns
' an INSERT when none exist, an UPDATE when some do, or an empty string when the flags do not
' allow that action. The statement is only returned as text, not run here. LPstrSQLAutoMst_V2 and
' LPstrSQLAutoMst_Joyful follow the same path and differ only in a few source column mappings.
' Both share the reader ITZ99Z.p_ITZ09D.p_oleRdr and the class member strReceive, which is used as
' the timestamp. Option Strict Off lets the object values read from the DataRow and the reader
' convert implicitly to String and Integer below.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA013

#Region "　メンバー　変数定義　 "

#End Region

#Region "　自動マスタ生成　Ver2　SQL分離作成処理　"
    '******************************************************************
    '*　処理名　：　自動マスタ生成　Ver2　SQL分離作成処理　　　　　　*
    '*　機能　　：　自動マスタ生成　Ver2　SQL分離作成処理　　　　　　*
    '*　返り値　：　文字列　　：　作成SQL文　　　　　　　　　　　　　*
    '*　機能　　：　自動マスタ生成　Ver2　SQL分離作成処理　　　　　　*
    '******************************************************************
    Private Function LPstrSQLAutoMst_V2(ByRef drH As DataRow,
                                       ByRef drM As DataRow,
                                       ByVal blnIns As Boolean,
                                       ByVal blnUpd As Boolean,
                                       ByVal strUni As String) As String

        'SQL文保管
        Dim strSel As String
        ' drH only supplies the classification code. Every other value comes from drM. strUni
        ' names the third key column with its prefix removed, so it is joined to both "SHO_" and
        ' "DNM_".
        Dim strSQL As String
        Dim strVal As String
        Dim CRLF As String = vbCrLf
        Dim ERRFlg As Boolean
        Dim intCnt As Integer
        Dim strMODE As String
        Dim cItzEditSQL As ITZP.ClsITZ09A
        '
        If blnIns = False And blnUpd = False Then
            ' When both insert and update are disallowed, no count query is sent at all.
            Return String.Empty
        End If
        '
        cItzEditSQL = ITZ99Z.p_ITZ09A
        ' The With target is the shared helper. Each key value placed inside quotes in the count
        ' query and the WHERE clause is passed through ReSNGL first.
        With cItzEditSQL
            'SQLの生成
            strSel = "SELECT COUNT(*)"
            strSel &= CRLF & "FROM ITMSHO"
            strSel &= CRLF & "WHERE SHO_SYA_CD = '" & .ReSNGL(CStr(drM("DNM_SYA_CD"))) & "'"
            strSel &= CRLF & "AND   SHO_TRI_CD = '" & .ReSNGL(CStr(drM("DNM_TRI_CD"))) & "'"
            ' Example: with strUni = "JAN_CD", this line adds "AND SHO_JAN_CD = '" plus the ReSNGL
            ' of drM("DNM_JAN_CD") plus "'". strUni itself goes into the column name unquoted, and
            ' drM must have a DNM_ column with that suffix.
            strSel &= CRLF & "AND   SHO_" & strUni & " = '" & .ReSNGL(CStr(drM("DNM_" & strUni))) & "'"
            'レコードセット作成
            If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSel) = False Then
                ' "ERROR" lets the caller tell a failed query from the empty string that means
                ' nothing needs to be done.
                Return "ERROR"
            ElseIf ITZ99Z.p_ITZ09D.p_oleRdr.Read() = False Then
                ' If the count query yields no row, no statement is built.
                Return String.Empty
            Else
                ' COUNT(*) comes back as an Object and converts implicitly to Integer. The shared
                ' reader is closed before any statement is built.
                intCnt = ITZ99Z.p_ITZ09D.p_oleRdr.Item(0)
                ITZ99Z.p_ITZ09D.p_oleRdr.Close()
            End If
            ' Decision table: insert allowed and count 0 gives an INSERT; update allowed and count
            ' above 0 gives an UPDATE; every other combination returns empty. For example, blnIns
            ' True, blnUpd False and count 1 returns empty.
            If blnIns = True And intCnt = 0 Then
                'SQL作成
                strSQL = "INSERT INTO ITMSHO("
                strSQL &= CRLF & " SHO_SYA_CD"      '車種シンボルコード
                strSQL &= CRLF & ",SHO_TRI_CD"      '取引先コード
                strSQL &= CRLF & ",SHO_JAN_CD"      '日配品用ＪＡＮコード
                strSQL &= CRLF & ",SHO_SHO_CD"      '商品コード
                strSQL &= CRLF & ",SHO_HSH_CD"      '品種コード
                strSQL &= CRLF & ",SHO_SHO_NM"      '商品名
                strSQL &= CRLF & ",SHO_SHO_KKK"     '商品名カナ
                strSQL &= CRLF & ",SHO_SHO_IRO"     '商品カラー
                strSQL &= CRLF & ",SHO_SHO_SIZ"     '商品サイズ
                strSQL &= CRLF & ",SHO_IRISU"       '入数
                strSQL &= CRLF & ",SHO_TANI"        '単位（袋、箱など）
                strSQL &= CRLF & ",SHO_GEN_TAN"     '掛け原単価
                strSQL &= CRLF & ",SHO_BAI_TAN"     '売上単価
                strSQL &= CRLF & ",SHO_OPT_TAN"     '油外単価
                strSQL &= CRLF & ",SHO_BUN_CD"      '分類コード
                strSQL &= CRLF & ",SHO_ADD_KBN"     '追加処理区分
                strSQL &= CRLF & ",SHO_ADD_DT"      '追加処理日付
                strSQL &= CRLF & ",SHO_UPD_KBN"     '更新処理区分
                strSQL &= CRLF & ",SHO_UPD_DT"      '更新処理日付
                strSQL &= CRLF & ",SHO_DEL_F"       '削除フラグ
                strSQL &= CRLF & ",SHO_FIL_CHR1"    'フィラー  文字  1 
                ' The 21 column names above must stay in the same order as the 21 values below,
                ' because values are matched by position.
                strSQL &= CRLF & ") VALUES ("
                ' For code and name columns, LPstrEditSQL gets True, False as its flags. For
                ' quantity and price columns it gets False, True.
                strSQL &= CRLF & "  " & LPstrEditSQL(drM("DNM_SYA_CD"), True, False, "")         '車種シンボルコード
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_TRI_CD"), True, False, "")         '取引先コード
                ' Concatenating with "" turns a DBNull into an empty string, so both a null and an
                ' empty JAN code become 13 spaces. Only JAN, product code, kind code and product
                ' name get this padding.
                If "" & drM("DNM_JAN_CD") = String.Empty Then
                    strMODE = Space(13)
                Else
                    strMODE = drM("DNM_JAN_CD")
                End If
                strSQL &= CRLF & ", " & LPstrEditSQL(strMODE, True, False, "")          '日配品用ＪＡＮコード
                If "" & drM("DNM_SHO_CD") = String.Empty Then
                    strMODE = Space(13)
                Else
                    strMODE = drM("DNM_SHO_CD")
                End If
                strSQL &= CRLF & ", " & LPstrEditSQL(strMODE, True, False, "")          '商品コード
                If "" & drM("DNM_HSH_CD") = String.Empty Then
                    strMODE = Space(13)
                Else
                    strMODE = drM("DNM_HSH_CD")
                End If
                strSQL &= CRLF & ", " & LPstrEditSQL(strMODE, True, False, "")          '品種コード
                If "" & drM("DNM_SHO_NM") = String.Empty Then
                    ' The product name is also padded to 13 spaces when empty, the same width as
                    ' the code columns.
                    strMODE = Space(13)
                Else
                    strMODE = drM("DNM_SHO_NM")
                End If
                strSQL &= CRLF & ", " & LPstrEditSQL(strMODE, True, False, "")          '商品名
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_SHO_KKK"), True, False, "")       '商品名カナ
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_SHO_IRO"), True, False, "")       '商品カラー
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_SHO_SIZ"), True, False, "")       '商品サイズ
                ' The quantity is the only value whose last argument is "1". All other columns
                ' pass an empty string there.
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_IRISU"), False, True, "1")        '入数
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_TANI"), True, False, "")          '単位（袋、箱など）
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_GEN_TAN"), False, True, "")        '掛け原単価
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_BAI_TAN"), False, True, "")        '売上単価
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_OPT_TAN"), False, True, "")        '油外単価
                ' The classification code is taken from the header row, so every detail row under
                ' one header gets the same value.
                strSQL &= CRLF & ", " & LPstrEditSQL(drH("DNH_BUN_CD"), True, False, "")      '分類コード
                '追加処理区分
                strSQL &= CRLF & ", " & "2"
                '追加処理日付
                strSQL &= CRLF & ",'" & strReceive & "'"
                '更新処理区分
                strSQL &= CRLF & ", " & "2"
                '更新処理日付
                strSQL &= CRLF & ",'" & strReceive & "'"
                ' A new row starts with delete flag 0. Its add and update divisions are both 2,
                ' and both dates are strReceive, placed inside quotes without ReSNGL.
                strSQL &= CRLF & ", " & "0"     '削除フラグ
                ' The filler column takes DNM_FIL_CHR1 in this variant.
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_FIL_CHR1"), True, False, "")       'フィラー  文字  1 
                strSQL &= CRLF & ") "
                '
                strVal = strSQL
            ElseIf blnUpd = True And intCnt > 0 Then
                ' Nothing in this method sets ERRFlg except the LPstrEditUpdSQL calls below.
                ' Resetting it here means only those calls decide whether the UPDATE is returned.
                ERRFlg = False
                ' The update division and date are always set. The add division and date are never
                ' touched by an update.
                strSQL = "UPDATE ITMSHO SET"
                '更新処理区分
                strSQL &= CRLF & " SHO_UPD_KBN = " & "2"
                '更新処理日付
                strSQL &= CRLF & ",SHO_UPD_DT  = '" & strReceive & "'"
                ' Each call names the source column, the target column and the row to read. Text
                ' columns pass True, True and numeric columns pass False, True. The key columns
                ' are also in the SET list, with the same values used in the WHERE clause.
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_SYA_CD", "SHO_SYA_CD", drM, True, True)          '車種シンボルコード
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_TRI_CD", "SHO_TRI_CD", drM, True, True)          '取引先コード
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_JAN_CD", "SHO_JAN_CD", drM, True, True)          '日配品用ＪＡＮコード
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_SHO_CD", "SHO_SHO_CD", drM, True, True)          '商品コード
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_HSH_CD", "SHO_HSH_CD", drM, True, True)          '品種コード
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_SHO_NM", "SHO_SHO_NM", drM, True, True)          '商品名
                ' The filler column comes right after the product name in this SET list. The kana
                ' name column is not in this list.
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_FIL_CHR1", "SHO_FIL_CHR1", drM, True, True)      'フィラー  文字  1
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_SHO_IRO", "SHO_SHO_IRO", drM, True, True)        '商品カラー
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_SHO_SIZ", "SHO_SHO_SIZ", drM, True, True)        '商品サイズ
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_IRISU", "SHO_IRISU", drM, False, True)          '入数
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_TANI", "SHO_TANI", drM, True, True)              '単位（袋、箱など）
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_GEN_TAN", "SHO_GEN_TAN", drM, False, True)      '掛け原単価
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_BAI_TAN", "SHO_BAI_TAN", drM, False, True)      '売上単価
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_OPT_TAN", "SHO_OPT_TAN", drM, False, True)      '油外単価
                ' The classification code again comes from drH, not drM.
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNH_BUN_CD", "SHO_BUN_CD", drH, True, True)          '分類コード
                '
                '条件
                strSQL &= CRLF & "WHERE SHO_SYA_CD = '" & .ReSNGL(CStr(drM("DNM_SYA_CD"))) & "'"
                ' The WHERE clause repeats the same three-key condition as the count query. When
                ' the count was above 1, every one of those rows is updated.
                strSQL &= CRLF & "AND   SHO_TRI_CD = '" & .ReSNGL(CStr(drM("DNM_TRI_CD"))) & "'"
                ' ITZ99Z.p_ITZ09A is the same object as the With target, so this call matches the
                ' .ReSNGL calls above.
                strSQL &= CRLF & "AND   SHO_" & strUni & " = '" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drM("DNM_" & strUni))) & "'"
                '
                If ERRFlg = True Then
                    ' The UPDATE is returned only when LPstrEditUpdSQL left ERRFlg True. Otherwise
                    ' empty is returned even though matching rows exist.
                    strVal = strSQL
                Else
                    strVal = String.Empty
                End If
            Else
                ' This only clears the local variable. The shared ITZ99Z.p_ITZ09A instance and the
                ' reference held by the With block are not affected.
                cItzEditSQL = Nothing
                Return String.Empty
            End If
        End With
        '
        Return strVal
    End Function
#End Region

#Region "　自動マスタ生成　取引先別　SQL分離作成処理　"
    '******************************************************************
    '*　処理名　：　自動マスタ生成　取引先別　SQL分離作成処理　　　　*
    '*　機能　　：　自動マスタ生成　取引先別　SQL分離作成処理　　　　*
    '*　返り値　：　文字列　　：　作成SQL文　　　　　　　　　　　　　*
    '*　機能　　：　自動マスタ生成　取引先別　SQL分離作成処理　　　　*
    '******************************************************************
    Private Function LPstrSQLAutoMst_Joyful(ByRef drH As DataRow,
                                            ByRef drM As DataRow,
                                            ByVal blnIns As Boolean,
                                            ByVal blnUpd As Boolean,
                                            ByVal strUni As String) As String

        'SQL文保管
        Dim strSel As String
        ' Same flow as the V2 method. The differences are that the oil-other unit price column is
        ' filled from DNM_HTN_SU, the filler from DNM_FIL_CHR3, and the UPDATE also sets the kana
        ' name.
        Dim strSQL As String
        Dim strVal As String
        Dim CRLF As String = vbCrLf
        Dim ERRFlg As Boolean
        Dim intCnt As Integer
        Dim strMODE As String
        Dim cItzEditSQL As ITZP.ClsITZ09A
        '
        If blnIns = False And blnUpd = False Then
            ' Same early exit as V2: no allowed action means no query.
            Return String.Empty
        End If
        '
        cItzEditSQL = ITZ99Z.p_ITZ09A
        ' As in V2, each key value inside quotes goes through ReSNGL on the shared helper.
        With cItzEditSQL
            'SQLの生成
            strSel = "SELECT COUNT(*)"
            strSel &= CRLF & "FROM ITMSHO"
            strSel &= CRLF & "WHERE SHO_SYA_CD = '" & .ReSNGL(CStr(drM("DNM_SYA_CD"))) & "'"
            strSel &= CRLF & "AND   SHO_TRI_CD = '" & .ReSNGL(CStr(drM("DNM_TRI_CD"))) & "'"
            ' strUni picks the third key column exactly as in V2, and the DNM_ column with that
            ' suffix must exist in drM.
            strSel &= CRLF & "AND   SHO_" & strUni & " = '" & .ReSNGL(CStr(drM("DNM_" & strUni))) & "'"
            'レコードセット作成
            If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSel) = False Then
                ' A failed reader open returns "ERROR" rather than an empty string.
                Return "ERROR"
            ElseIf ITZ99Z.p_ITZ09D.p_oleRdr.Read() = False Then
                Return String.Empty
            Else
                ' The count converts implicitly to Integer, and the shared reader is closed before
                ' the statement is built.
                intCnt = ITZ99Z.p_ITZ09D.p_oleRdr.Item(0)
                ITZ99Z.p_ITZ09D.p_oleRdr.Close()
            End If
            ' Same decision table as V2: INSERT only when allowed and no rows match, UPDATE only
            ' when allowed and rows match.
            If blnIns = True And intCnt = 0 Then
                'SQL作成
                strSQL = "INSERT INTO ITMSHO("
                strSQL &= CRLF & " SHO_SYA_CD"      '車種シンボルコード
                strSQL &= CRLF & ",SHO_TRI_CD"      '取引先コード
                strSQL &= CRLF & ",SHO_JAN_CD"      '日配品用ＪＡＮコード
                strSQL &= CRLF & ",SHO_SHO_CD"      '商品コード
                strSQL &= CRLF & ",SHO_HSH_CD"      '品種コード
                strSQL &= CRLF & ",SHO_SHO_NM"      '商品名
                strSQL &= CRLF & ",SHO_SHO_KKK"     '商品名カナ
                strSQL &= CRLF & ",SHO_SHO_IRO"     '商品カラー
                strSQL &= CRLF & ",SHO_SHO_SIZ"     '商品サイズ
                strSQL &= CRLF & ",SHO_IRISU"       '入数
                strSQL &= CRLF & ",SHO_TANI"        '単位（袋、箱など）
                strSQL &= CRLF & ",SHO_GEN_TAN"     '掛け原単価
                strSQL &= CRLF & ",SHO_BAI_TAN"     '売上単価
                strSQL &= CRLF & ",SHO_OPT_TAN"     '油外単価
                strSQL &= CRLF & ",SHO_BUN_CD"      '分類コード
                strSQL &= CRLF & ",SHO_ADD_KBN"     '追加処理区分
                strSQL &= CRLF & ",SHO_ADD_DT"      '追加処理日付
                strSQL &= CRLF & ",SHO_UPD_KBN"     '更新処理区分
                strSQL &= CRLF & ",SHO_UPD_DT"      '更新処理日付
                strSQL &= CRLF & ",SHO_DEL_F"       '削除フラグ
                strSQL &= CRLF & ",SHO_FIL_CHR1"    'フィラー  文字  1 
                ' The column list and the VALUES list must keep the same 21-item order.
                strSQL &= CRLF & ") VALUES ("
                strSQL &= CRLF & "  " & LPstrEditSQL(drM("DNM_SYA_CD"), True, False, "")         '車種シンボルコード
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_TRI_CD"), True, False, "")         '取引先コード
                ' As in V2, a null or empty value becomes 13 spaces for these four columns only.
                If "" & drM("DNM_JAN_CD") = String.Empty Then
                    strMODE = Space(13)
                Else
                    strMODE = drM("DNM_JAN_CD")
                End If
                strSQL &= CRLF & ", " & LPstrEditSQL(strMODE, True, False, "")          '日配品用ＪＡＮコード
                If "" & drM("DNM_SHO_CD") = String.Empty Then
                    strMODE = Space(13)
                Else
                    strMODE = drM("DNM_SHO_CD")
                End If
                strSQL &= CRLF & ", " & LPstrEditSQL(strMODE, True, False, "")          '商品コード
                If "" & drM("DNM_HSH_CD") = String.Empty Then
                    strMODE = Space(13)
                Else
                    strMODE = drM("DNM_HSH_CD")
                End If
                strSQL &= CRLF & ", " & LPstrEditSQL(strMODE, True, False, "")          '品種コード
                If "" & drM("DNM_SHO_NM") = String.Empty Then
                    strMODE = Space(13)
                Else
                    strMODE = drM("DNM_SHO_NM")
                End If
                strSQL &= CRLF & ", " & LPstrEditSQL(strMODE, True, False, "")          '商品名
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_SHO_KKK"), True, False, "")       '商品名カナ
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_SHO_IRO"), True, False, "")       '商品カラー
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_SHO_SIZ"), True, False, "")       '商品サイズ
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_IRISU"), False, True, "1")        '入数
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_TANI"), True, False, "")          '単位（袋、箱など）
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_GEN_TAN"), False, True, "")        '掛け原単価
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_BAI_TAN"), False, True, "")        '売上単価
                ' SHO_OPT_TAN is filled from DNM_HTN_SU here, not from DNM_OPT_TAN.
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_HTN_SU"), False, True, "")         '油外単価
                strSQL &= CRLF & ", " & LPstrEditSQL(drH("DNH_BUN_CD"), True, False, "")      '分類コード
                '追加処理区分
                strSQL &= CRLF & ", " & "2"
                '追加処理日付
                strSQL &= CRLF & ",'" & strReceive & "'"
                '更新処理区分
                strSQL &= CRLF & ", " & "2"
                '更新処理日付
                strSQL &= CRLF & ",'" & strReceive & "'"
                ' Both divisions are 2, both dates are strReceive, and the delete flag starts at
                ' 0.
                strSQL &= CRLF & ", " & "0"     '削除フラグ
                ' The filler column SHO_FIL_CHR1 is filled from DNM_FIL_CHR3 in this variant.
                strSQL &= CRLF & ", " & LPstrEditSQL(drM("DNM_FIL_CHR3"), True, False, "")       'フィラー  文字  1 
                strSQL &= CRLF & ") "
                '
                strVal = strSQL
            ElseIf blnUpd = True And intCnt > 0 Then
                ' ERRFlg can only turn True through the LPstrEditUpdSQL calls that follow.
                ERRFlg = False
                strSQL = "UPDATE ITMSHO SET"
                '更新処理区分
                strSQL &= CRLF & " SHO_UPD_KBN = " & "2"
                '更新処理日付
                strSQL &= CRLF & ",SHO_UPD_DT  = '" & strReceive & "'"
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_SYA_CD", "SHO_SYA_CD", drM, True, True)          '車種シンボルコード
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_TRI_CD", "SHO_TRI_CD", drM, True, True)          '取引先コード
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_JAN_CD", "SHO_JAN_CD", drM, True, True)          '日配品用ＪＡＮコード
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_SHO_CD", "SHO_SHO_CD", drM, True, True)          '商品コード
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_HSH_CD", "SHO_HSH_CD", drM, True, True)          '品種コード
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_SHO_NM", "SHO_SHO_NM", drM, True, True)          '商品名
                ' This variant includes the kana name in the SET list.
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_SHO_KKK", "SHO_SHO_KKK", drM, True, True)        '商品名カナ
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_SHO_IRO", "SHO_SHO_IRO", drM, True, True)        '商品カラー
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_SHO_SIZ", "SHO_SHO_SIZ", drM, True, True)        '商品サイズ
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_IRISU", "SHO_IRISU", drM, False, True)          '入数
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_TANI", "SHO_TANI", drM, True, True)              '単位（袋、箱など）
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_GEN_TAN", "SHO_GEN_TAN", drM, False, True)      '掛け原単価
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_BAI_TAN", "SHO_BAI_TAN", drM, False, True)      '売上単価
                ' The UPDATE keeps the same mapping as the INSERT, filling SHO_OPT_TAN from
                ' DNM_HTN_SU.
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_HTN_SU", "SHO_OPT_TAN", drM, False, True)       '油外単価
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNH_BUN_CD", "SHO_BUN_CD", drH, True, True)          '分類コード
                ' The filler comes last here and is taken from DNM_FIL_CHR3, matching the INSERT.
                strSQL &= LPstrEditUpdSQL(ERRFlg, "DNM_FIL_CHR3", "SHO_FIL_CHR1", drM, True, True)      'フィラー  文字  1
                '
                '条件
                strSQL &= CRLF & "WHERE SHO_SYA_CD = '" & .ReSNGL(CStr(drM("DNM_SYA_CD"))) & "'"
                strSQL &= CRLF & "AND   SHO_TRI_CD = '" & .ReSNGL(CStr(drM("DNM_TRI_CD"))) & "'"
                ' All three WHERE conditions use the With target's ReSNGL and the same key values
                ' as the count query.
                strSQL &= CRLF & "AND   SHO_" & strUni & " = '" & .ReSNGL(CStr(drM("DNM_" & strUni))) & "'"
                '
                If ERRFlg = True Then
                    ' Without ERRFlg set to True, the built UPDATE is discarded and an empty
                    ' string is returned.
                    strVal = strSQL
                Else
                    strVal = String.Empty
                End If
            Else
                ' Clearing the local reference leaves the shared helper instance in place for
                ' other callers.
                cItzEditSQL = Nothing
                Return String.Empty
            End If
        End With
        '
        Return strVal
    End Function
#End Region

End Class

' Builds the SQL text that inserts or updates one line of the order-detail ledger table ITTKSM.
' Values are spliced into literal strings through LPstrEditSQL rather than passed as parameters.
' The insert takes its key columns from the header row drH and everything else from the detail row
' drUpdated. The update takes both its SET values and its WHERE key from drUpdated. Both functions
' read p_intCMHNO, p_STRUpdateTime and ITZ99Z.p_strChainCD, so those must be set before either is
' called, and both only return text for the caller to run.
Option Strict Off
Option Explicit On

Partial Public Class ClsITI013

    '------------------------------------------------------------------------------
    '　機能：注文内訳台帳を新規追加するSQL文を返す
    '　返却値：SQL文
    '　引数　：drH  ヘッダレコードデータ  drUpdated  内訳レコードデータ
    '------------------------------------------------------------------------------
    Private Function LPstrSQLKSMIns(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String
        ' Cn is a newline put before each column, so the generated SQL shows one column or value
        ' per line, which makes logged statements readable without changing their meaning.
        Dim Cn As String
        Dim Cm As String
        Cn = vbNewLine
        Cm = ""


        '#########################################################################
        '   注文内訳台帳テーブルの追加
        '#########################################################################
        Cm = "INSERT INTO ITTKSM("
        ' The column list and the VALUES list are matched by position, 41 entries each, so adding,
        ' removing or reordering a column here needs the same change in the VALUES block below.
        Cm = Cm & Cn & " KSM_SYA_CD"        '車輌コード
        Cm = Cm & Cn & ",KSM_BST_CD"        '部品センターコード
        Cm = Cm & Cn & ",KSM_MSE_CD"        '見積書番号
        Cm = Cm & Cn & ",KSM_TRI_CD"        '取引先コード
        Cm = Cm & Cn & ",KSM_SEI_CD"        '整備工場コード
        Cm = Cm & Cn & ",KSM_NOU_DT"        '納品日付
        Cm = Cm & Cn & ",KSM_DEN_NO"        '伝票番号
        Cm = Cm & Cn & ",KSM_REN_NO"        '連番
        Cm = Cm & Cn & ",KSM_GYO_NO"        '行番号
        Cm = Cm & Cn & ",KSM_CMH_NO"        '注文書番号
        Cm = Cm & Cn & ",KSM_DAT_KBN"       'データ区分
        Cm = Cm & Cn & ",KSM_JAN_CD"        'ＪＡＮコード
        Cm = Cm & Cn & ",KSM_SHO_CD"        '商品コード
        Cm = Cm & Cn & ",KSM_KJN_CD"        '区分コード
        Cm = Cm & Cn & ",KSM_IRISU"         '入り数
        Cm = Cm & Cn & ",KSM_SHO_KANA"      '商品名（カナ）
        Cm = Cm & Cn & ",KSM_SHO_NM"        '商品名
        Cm = Cm & Cn & ",KSM_SU"            '数量
        Cm = Cm & Cn & ",KSM_JTN_SU"        '事情入数
        Cm = Cm & Cn & ",KSM_HTN_KBN"       '返品区分
        Cm = Cm & Cn & ",KSM_NSK_GEN"       '仕入原単価
        Cm = Cm & Cn & ",KSM_NSK_GAK"       '仕入額
        Cm = Cm & Cn & ",KSM_ZEI_KBN"       '課税区分
        Cm = Cm & Cn & ",KSM_ZEI_RIT"       '適用税率
        Cm = Cm & Cn & ",KSM_NOK_CD"        '納期コード
        Cm = Cm & Cn & ",KSM_NOK_NM"        '納期名
        Cm = Cm & Cn & ",KSM_SIH_SIT"       '仕入時点
        Cm = Cm & Cn & ",KSM_SIH_DT"        '仕入日付
        Cm = Cm & Cn & ",KSM_FIL_CHR1"    'FIL_CHR1
        Cm = Cm & Cn & ",KSM_FIL_CHR2"    'FIL_CHR2
        Cm = Cm & Cn & ",KSM_FIL_CHR3"   'FIL_CHR3
        Cm = Cm & Cn & ",KSM_FIL_CHR4"   'FIL_CHR4
        Cm = Cm & Cn & ",KSM_FIL_CHR5"   'FIL_CHR5
        Cm = Cm & Cn & ",KSM_FIL_NUM1"    'FIL_NUM1
        Cm = Cm & Cn & ",KSM_FIL_NUM2"    'FIL_NUM2
        Cm = Cm & Cn & ",KSM_FIL_NUM3"    'FIL_NUM3
        Cm = Cm & Cn & ",KSM_FIL_NUM4"    'FIL_NUM4
        Cm = Cm & Cn & ",KSM_FIL_NUM5"    'FIL_NUM5
        Cm = Cm & Cn & ",KSM_ADD_KBN"       '追加区分
        Cm = Cm & Cn & ",KSM_ADD_DT"        '追加日時
        Cm = Cm & Cn & ",KSM_DEL_F"         '削除フラグ
        Cm = Cm & Cn & ") VALUES ("

        ' The first eight key columns come from the header row's KSH_ fields, so the new detail
        ' line gets its header's key; only the line number comes from the detail row.
        Cm = Cm & Cn & "  " & LPstrEditSQL(drH("KSH_SYA_CD"), True, False, "")                 '車輌コード
        Cm = Cm & Cn & ", " & LPstrEditSQL(drH("KSH_BST_CD"), True, False, "")                 '部品センターコード
        Cm = Cm & Cn & ", " & LPstrEditSQL(drH("KSH_MSE_CD"), True, False, "")                 '見積書番号
        Cm = Cm & Cn & ", " & LPstrEditSQL(drH("KSH_TRI_CD"), True, False, "")                 '取引先コード
        Cm = Cm & Cn & ", " & LPstrEditSQL(drH("KSH_SEI_CD"), True, False, "")                 '整備工場コード
        ' The delivery date is passed with both flags False, unlike the other key codes, and the
        ' update's WHERE clause uses the same flags, so the inserted value and the later match are
        ' written the same way.
        Cm = Cm & Cn & ", " & LPstrEditSQL(drH("KSH_NOU_DT"), False, False, "")                '納品日付
        Cm = Cm & Cn & ", " & LPstrEditSQL(drH("KSH_DEN_NO"), True, False, "")                 '伝票番号
        Cm = Cm & Cn & ", " & LPstrEditSQL(drH("KSH_REN_NO"), True, False, "")                 '連番
        ' The line number is the last part of the key and also uses False, False, as in the
        ' update's WHERE clause.
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_GYO_NO"), False, False, "")          '行番号
        ' p_intCMHNO is appended with ToString and no quotes, so it lands as a bare number and
        ' must be set before this is called.
        Cm = Cm & Cn & ", " & Me.p_intCMHNO.ToString                                '注文書番号 = 注文書ヘッダの数
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_DAT_KBN"), True, False, "")          'データ区分
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_JAN_CD"), True, False, "")           'JANコード
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_SHO_CD"), True, False, "")           '商品コード
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_KJN_CD"), True, False, "")           '区分コード
        ' Quantity, price, amount and rate columns use the flag pair False, True, while code and
        ' name columns use True, False; keep each column's pair the same here and in
        ' LPstrSQLKSMUpd.
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_IRISU"), False, True, "")     '入り数
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_SHO_KANA"), True, False, "")         '商品名（カナ）
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_SHO_NM"), True, False, "")           '商品名
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_SU"), False, True, "")        '数量
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_JTN_SU"), False, True, "")    '事情入数
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_HTN_KBN"), True, False, "")          '返品区分
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_NSK_GEN"), False, True, "")   '仕入原単価
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_NSK_GAK"), False, True, "")   '仕入額
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_ZEI_KBN"), True, False, "")          '課税区分
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_ZEI_RIT"), False, True, "")   '適用税率
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_NOK_CD"), True, False, "")           '納期コード
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_NOK_NM"), True, False, "")                 '納期名
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_SIH_SIT"), False, True, "")   '仕入時点
        ' The purchase date uses True, False like the text columns, while the delivery date in the
        ' key uses False, False.
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_SIH_DT"), True, False, "")                '仕入日付
        ' FIL_CHR1 and FIL_CHR2 are the only columns passed True, True, and the update passes them
        ' the same way.
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_FIL_CHR1"), True, True, "")    'FIL_CHR1
        Cm = Cm & Cn & ", " & LPstrEditSQL(drUpdated("KSM_FIL_CHR2"), True, True, "")    'FIL_CHR2
        ' FIL_CHR3 and FIL_CHR4 are always written as an empty quoted string, whatever the detail
        ' row holds.
        Cm = Cm & Cn & ",'" & "'"                                                   'FIL_CHR3
        Cm = Cm & Cn & ",'" & "'"                                                   'FIL_CHR4
        ' CStr turns the numeric literal into its digit string, and the test is an exact string
        ' comparison. Only when the chain code equals that string is FIL_CHR5 copied from the row;
        ' any other value, including one with padding, stores an empty string.
        If ITZ99Z.p_strChainCD = CStr(4902220000005) Then
            Cm = Cm & Cn & "," & LPstrEditSQL(drUpdated("KSM_FIL_CHR5"), True, False, "")       'FIL_CHR5
        Else
            Cm = Cm & Cn & ",'" & "'"                                               'FIL_CHR5
        End If
        ' The five numeric filler columns are always zero on insert.
        Cm = Cm & Cn & ", " & 0.ToString            'FIL_NUM1
        Cm = Cm & Cn & ", " & 0.ToString            'FIL_NUM2
        Cm = Cm & Cn & ", " & 0.ToString            'FIL_NUM3
        Cm = Cm & Cn & ", " & 0.ToString            'FIL_NUM4
        Cm = Cm & Cn & ", " & 0.ToString            'FIL_NUM5
        ' The add category is fixed at 2; the update writes the same 2 into the update category.
        Cm = Cm & Cn & ", " & 2.ToString            '追加区分
        ' The timestamp is placed between quotes as it is, without LPstrEditSQL, so
        ' p_STRUpdateTime must already be text the database accepts as a date-time.
        Cm = Cm & Cn & ",'" & Me.p_STRUpdateTime & "'"              '追加日時 = システム日時
        Cm = Cm & Cn & ", " & 0.ToString            '削除フラグ
        ' Closes the VALUES list; no statement terminator is added, so the caller runs one
        ' statement per string.
        Cm = Cm & Cn & ") "

        ' Assigning to the function name sets its return value.
        LPstrSQLKSMIns = Cm
    End Function
    '------------------------------------------------------------------------------
    '　機能：注文内訳台帳を更新するSQL文を返す
    '　返却値：SQL文
    '　引数　：drH  ヘッダレコードデータ  drUpdated  内訳レコードデータ
    '------------------------------------------------------------------------------
    Private Function LPstrSQLKSMUpd(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String
        ' Same newline layout as the insert, one assignment per line.
        Dim Cn As String
        Dim Cm As String
        Cn = vbNewLine
        Cm = ""

        '#########################################################################
        '   注文内訳台帳テーブルの更新
        '#########################################################################
        Cm = "UPDATE ITTKSM SET"
        ' The SET list leaves out the nine key columns and the add category and add time, so an
        ' update never moves a row to another key and keeps its original insertion stamp.
        Cm = Cm & Cn & " KSM_CMH_NO    = " & Me.p_intCMHNO.ToString                                     '注文書番号 = 注文書ヘッダの数
        ' Each SET value uses the same flag pair as the matching insert value, so a row reads the
        ' same whether it was inserted or updated.
        Cm = Cm & Cn & ",KSM_DAT_KBN   = " & LPstrEditSQL(drUpdated("KSM_DAT_KBN"), True, False, "")          'データ区分
        Cm = Cm & Cn & ",KSM_JAN_CD    = " & LPstrEditSQL(drUpdated("KSM_JAN_CD"), True, False, "")           'JANコード
        Cm = Cm & Cn & ",KSM_SHO_CD    = " & LPstrEditSQL(drUpdated("KSM_SHO_CD"), True, False, "")           '商品コード
        Cm = Cm & Cn & ",KSM_KJN_CD    = " & LPstrEditSQL(drUpdated("KSM_KJN_CD"), True, False, "")           '区分コード
        Cm = Cm & Cn & ",KSM_IRISU     = " & LPstrEditSQL(drUpdated("KSM_IRISU"), False, True, "")     '入り数
        Cm = Cm & Cn & ",KSM_SHO_KANA  = " & LPstrEditSQL(drUpdated("KSM_SHO_KANA"), True, False, "")         '商品名（カナ）
        Cm = Cm & Cn & ",KSM_SHO_NM    = " & LPstrEditSQL(drUpdated("KSM_SHO_NM"), True, False, "")           '商品名
        Cm = Cm & Cn & ",KSM_SU        = " & LPstrEditSQL(drUpdated("KSM_SU"), False, True, "")        '数量
        Cm = Cm & Cn & ",KSM_JTN_SU    = " & LPstrEditSQL(drUpdated("KSM_JTN_SU"), False, True, "")    '事情入数
        Cm = Cm & Cn & ",KSM_HTN_KBN   = " & LPstrEditSQL(drUpdated("KSM_HTN_KBN"), True, False, "")          '返品区分
        Cm = Cm & Cn & ",KSM_NSK_GEN   = " & LPstrEditSQL(drUpdated("KSM_NSK_GEN"), False, True, "")   '仕入原単価
        Cm = Cm & Cn & ",KSM_NSK_GAK   = " & LPstrEditSQL(drUpdated("KSM_NSK_GAK"), False, True, "")   '仕入額
        Cm = Cm & Cn & ",KSM_ZEI_KBN   = " & LPstrEditSQL(drUpdated("KSM_ZEI_KBN"), True, False, "")          '課税区分
        Cm = Cm & Cn & ",KSM_ZEI_RIT   = " & LPstrEditSQL(drUpdated("KSM_ZEI_RIT"), False, True, "")   '適用税率
        Cm = Cm & Cn & ",KSM_NOK_CD    = " & LPstrEditSQL(drUpdated("KSM_NOK_CD"), True, False, "")           '納期コード
        Cm = Cm & Cn & ",KSM_NOK_NM    = " & LPstrEditSQL(drUpdated("KSM_NOK_NM"), True, False, "")           '納期名
        Cm = Cm & Cn & ",KSM_SIH_SIT   = " & LPstrEditSQL(drUpdated("KSM_SIH_SIT"), False, True, "")   '仕入時点
        Cm = Cm & Cn & ",KSM_SIH_DT    = " & LPstrEditSQL(drUpdated("KSM_SIH_DT"), True, False, "")           '仕入日付
        ' The filler columns follow the insert's rules, so each update rewrites FIL_CHR3 and
        ' FIL_CHR4 as empty strings and all numeric fillers as zero, replacing whatever was
        ' stored.
        Cm = Cm & Cn & ",KSM_FIL_CHR1   = " & LPstrEditSQL(drUpdated("KSM_FIL_CHR1"), True, True, "")      'FIL_CHR1
        Cm = Cm & Cn & ",KSM_FIL_CHR2    = " & LPstrEditSQL(drUpdated("KSM_FIL_CHR2"), True, True, "")      'FIL_CHR2
        Cm = Cm & Cn & ",KSM_FIL_CHR3  = '" & "'"                                                       'FIL_CHR3
        Cm = Cm & Cn & ",KSM_FIL_CHR4  = '" & "'"                                                       'FIL_CHR4
        ' Same exact string test on the chain code as the insert; when it fails, FIL_CHR5 is set
        ' to an empty string on update.
        If ITZ99Z.p_strChainCD = CStr(4902220000005) Then
            Cm = Cm & Cn & ",KSM_FIL_CHR5 = " & LPstrEditSQL(drUpdated("KSM_FIL_CHR5"), True, False, "")    'FIL_CHR5
        Else
            Cm = Cm & Cn & ",KSM_FIL_CHR5 = '" & "'"                                             'FIL_CHR5
        End If
        Cm = Cm & Cn & ",KSM_FIL_NUM1  = " & 0.ToString                  'FIL_NUM1
        Cm = Cm & Cn & ",KSM_FIL_NUM2  = " & 0.ToString                  'FIL_NUM2
        Cm = Cm & Cn & ",KSM_FIL_NUM3  = " & 0.ToString                  'FIL_NUM3
        Cm = Cm & Cn & ",KSM_FIL_NUM4  = " & 0.ToString                  'FIL_NUM4
        Cm = Cm & Cn & ",KSM_FIL_NUM5  = " & 0.ToString                  'FIL_NUM5
        ' The update category 2 and the update time mark the row as changed by this process;
        ' p_STRUpdateTime goes in quoted, as in the insert.
        Cm = Cm & Cn & ",KSM_UPD_KBN   = " & 2.ToString                 '更新区分
        Cm = Cm & Cn & ",KSM_UPD_DT    ='" & Me.p_STRUpdateTime & "'"   '更新日時 = システム日時
        ' The delete flag is set to 0 on every matched row, so a row flagged as deleted becomes
        ' active again when updated here.
        Cm = Cm & Cn & ",KSM_DEL_F     = " & 0.ToString                 '削除フラグ
        '#########################################################################
        '   注文書ヘッダのキー（注文内訳台帳更新のキー）
        '#########################################################################
        Cm = Cm & Cn & " WHERE KSM_SYA_CD   = " & LPstrEditSQL(drUpdated("KSM_SYA_CD"), True, False, "")           '車輌コード
        Cm = Cm & Cn & " AND   KSM_BST_CD   = " & LPstrEditSQL(drUpdated("KSM_BST_CD"), True, False, "")           '部品センターコード
        Cm = Cm & Cn & " AND   KSM_MSE_CD   = " & LPstrEditSQL(drUpdated("KSM_MSE_CD"), True, False, "")           '見積書番号
        Cm = Cm & Cn & " AND   KSM_TRI_CD   = " & LPstrEditSQL(drUpdated("KSM_TRI_CD"), True, False, "")           '取引先コード
        Cm = Cm & Cn & " AND   KSM_SEI_CD   = " & LPstrEditSQL(drUpdated("KSM_SEI_CD"), True, False, "")           '整備工場コード
        ' The delivery date uses False, False, as in the insert, so the comparison uses the same
        ' literal form as the stored value.
        Cm = Cm & Cn & " AND   KSM_NOU_DT   = " & LPstrEditSQL(drUpdated("KSM_NOU_DT"), False, False, "")          '納品日付
        Cm = Cm & Cn & " AND   KSM_DEN_NO   = " & LPstrEditSQL(drUpdated("KSM_DEN_NO"), True, False, "")           '伝票番号
        Cm = Cm & Cn & " AND   KSM_REN_NO   = " & LPstrEditSQL(drUpdated("KSM_REN_NO"), True, False, "")           '連番
        ' The line number completes the key and picks out one line within the slip.
        Cm = Cm & Cn & " AND   KSM_GYO_NO   = " & LPstrEditSQL(drUpdated("KSM_GYO_NO"), False, False, "")                    '行番号
        ' Returns the finished UPDATE text; the caller runs it and checks how many rows it
        ' affected.
        LPstrSQLKSMUpd = Cm
    End Function
    '------------------------------------------------------------------------------
End Class

' Builds the text of one INSERT statement that adds a delivery detail row to ITTDNM. The column
' list comes first, then a VALUES clause whose entries pair with those columns strictly by
' position. Values come from three places: the header row drH (department, group, store, delivery
' date), the edited detail row drUpdated (line number, item fields, quantities, prices, fillers),
' and state held on the form (ITZ99Z parameters, the slip number in cboDen, strDNH_DAT_KBN,
' strTA_KBN, strNow). Those form fields must be set before the call. The statement is only
' returned as a string, and running it is left to the caller.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

    '　サービス共通クラス生成

    '伝票呼出区分（１：納品データ、2：納品不足データ）


    '''********************************************************************************
    ''' <summary>
    '''  納品データ（ITTDNM）のＩＮＳＥＲＴ文字列（INSERT文＋VALUES節）生成処理
    ''' </summary>
    ''' <param name="drH">ヘッダーレイアウト情報</param>
    ''' <param name="drUpdated">更新後情報</param>
    ''' <returns>SQL文字列</returns>
    ''' <remarks>INSERT INTO ITTDNM（...) VALUES(...)文字列生成</remarks>
    ''' <history>
    ''' <para>納品不足データ用に店舗項目（担当者、用紙）は不要</para> 
    ''' </history>
    '''********************************************************************************
    Private Function LPstrSQLDNMIns(ByRef drH As DataRow, _
                                    ByRef drUpdated As DataRow _
                                    ) As String

        'INSERT文＆カラム部
        LPstrSQLDNMIns = "INSERT INTO ITTDNM("
        ' The function name serves as the accumulator, and each piece is appended after a
        ' vbNewLine. The comma leads each following column, so adding or removing a column here
        ' needs a matching value at the same position in the VALUES part below.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & " DNM_SYA_CD"         'チェーンコード（固定項目）
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_BST_CD"         '部門コード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_GRP_CD"         'グループコード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_MSE_CD"         '店舗コード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_TRI_CD"         '取引先コード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_NOU_DT"         '納品伝票日付
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_DEN_NO"         '納品伝票番号
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_DEN_EDA"        '納品伝票_枝番
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_GYO_NO"         '行番号
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_CMH_NO"         '注文書番号
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_DAT_KBN"        '納品区分
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_JAN_CD"         'ＪＡＮコード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_SHO_CD"         '商品コード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_HSH_CD"         '品種コード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_SHO_NM"         '商品名
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_SHO_KKK"        '商品規格
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_SHO_IRO"        '商品色
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_SHO_SIZ"        '商品サイズ
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_IRISU"          '入数
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_HTN_SU"         '発注数量
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_TANI"           '単位コード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_SU"             '数量
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_GEN_TAN"        '原単価(本体)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_BAI_TAN"        '売単価(本体)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_OPT_TAN"        'オプション単価
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_GEN_GAK"        '原価金額
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_BAI_GAK"        '売単価金額
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_TEI_SU"         '訂正後数量
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_TEI_HTN"        '訂正後発注数量
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_TEI_GEN"        '訂正後原単価
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_TEI_BAI"        '訂正後売単価
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_TEI_OPT"        '訂正後オプション単価
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_TEI_GNK"        '訂正後原価金額
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_TEI_BIK"        '訂正後売単価金額
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_KPN_RYU"        '個別プログラム用文字列
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_FIL_CHR1"       'フィラー(文字１)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_FIL_CHR2"       'フィラー(文字２)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_FIL_CHR3"       'フィラー(文字３)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_FIL_CHR4"       'フィラー(文字４)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_FIL_CHR5"       'フィラー(文字５)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_FIL_NUM1"       'フィラー(数値１)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_FIL_NUM2"       'フィラー(数値２)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_FIL_NUM3"       'フィラー(数値３)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_FIL_NUM4"       'フィラー(数値４)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_FIL_NUM5"       'フィラー(数値５)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_JTS_DT"         '自動仕訳処理日付
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_ADD_KBN"        '追加削除区分
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_ADD_DT"         '追加更新日時
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_UPD_KBN"        '更新区分
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_UPD_DT"         '更新日時
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",DNM_DEL_F"          '削除フラグ
        ' From here the column list is closed and values are supplied in exactly the same order as
        ' the columns above.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ") VALUES ("
        '項目編集
        'チェーンＣＤ（VPCA1KT更新パラメータより取得）
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & " '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        ' Department, group and store are read from the header row, not from drUpdated. The second
        ' LPstrEditSQL argument is True for these code columns and False for the delivery date.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drH("DNH_BST_CD"), True, False, "")                    '部門コード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drH("DNH_GRP_CD"), True, False, "")                    'グループコード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drH("DNH_MSE_CD"), True, False, "")                    '店舗コード
        ' Single quotes are doubled so a quote inside the vendor code stays inside the SQL
        ' literal; for example, O'B becomes 'O''B'.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",'" & Replace(Me.ITZ99Z.p_strVenderCD, "'", "''") & "'"                      '取引先コード（VPCA1KT更新パラメータより取得）
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drH("DNH_NOU_DT"), False, False, "")                    '納品伝票日付
        ' The slip number is read from the combo box text at the moment of the call, so whatever
        ' slip cboDen shows decides which slip the new line joins.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",'" & Replace(Me.cboDen.Text, "'", "''") & "'"                               '納品伝票番号
        ' The branch number and the order-sheet number are fixed at 0 for every row built here.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", 0"                                                 '納品伝票_枝番
        ' The line number comes from the edited row, so the caller decides where the new line sits
        ' within the slip.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_GYO_NO"), True, False, "")              '行番号
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", 0"                                                 '注文書番号
        ' Under chain mode 7 the delivery category comes from the header row passed in. Every
        ' other mode uses the value already held in strDNH_DAT_KBN.
        Select Case Me.ITZ99Z.p_intChainMod
            Case 7
                LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drH("DNH_DAT_KBN"), True, False, "")           '納品区分
            Case Else
                '納品区分（納品データヘッダ（ITTDNH）一件目より取得）
                LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",'" & Replace(strDNH_DAT_KBN, "'", "''") & "'"
        End Select
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_JAN_CD"), True, False, "")              'ＪＡＮコード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_SHO_CD"), True, False, "")              '商品コード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_HSH_CD"), True, False, "")              '品種コード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_SHO_NM"), True, False, "")              '商品名
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_SHO_KKK"), True, False, "")             '商品規格
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_SHO_IRO"), True, False, "")             '商品色
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_SHO_SIZ"), True, False, "")             '商品サイズ
        ' Quantities, unit prices and amounts are passed with False, while the item code and name
        ' columns above are passed with True.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_IRISU"), False, False, "")               '入数
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, False, "")              '発注数量
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_TANI"), True, False, "")                '単位コード
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_SU"), False, False, "")                  '数量
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, False, "")             '原単価(本体)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, False, "")             '売単価(本体)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_OPT_TAN"), False, False, "")             'オプション単価
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_GEN_GAK"), False, False, "")             '原価金額
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_BAI_GAK"), False, False, "")             '売単価金額
        ' The corrected-value columns reuse the same source fields as the originals above. A newly
        ' inserted line therefore starts with corrected quantity, prices and amounts equal to the
        ' uncorrected ones; for example, DNM_SU of 5 writes 5 to both DNM_SU and DNM_TEI_SU.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_SU"), False, False, "")                  '訂正後数量
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, False, "")              '訂正後発注数量
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, False, "")             '訂正後原単価
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, False, "")             '訂正後売単価
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_OPT_TAN"), False, False, "")             '訂正後オプション単価
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_GEN_GAK"), False, False, "")             '訂正後原価金額
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_BAI_GAK"), False, False, "")             '訂正後売単価金額
        ' The per-program string column is written as NULL rather than copied from drUpdated.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", NULL"                                              '個別プログラム用文字列
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR1"), True, False, "")            'フィラー(文字１)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR2"), True, False, "")            'フィラー(文字２)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR3"), True, False, "")            'フィラー(文字３)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR4"), True, False, "")            'フィラー(文字４)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR5"), True, False, "")            'フィラー(文字５)
        ' Only the second numeric filler varies by chain mode. Numeric fillers 1, 3, 4 and 5 are
        ' copied from drUpdated as they are.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM1"), False, False, "")            'フィラー(数値１)

        ' In chain mode 3, strTA_KBN "1" forces numeric filler 2 to zero and "3" copies it from
        ' drUpdated. In any other mode it is copied from drUpdated.
        Select Case Me.ITZ99Z.p_intChainMod
            Case 3
                If strTA_KBN = "1" Then
                    ' String concatenation turns the integer 0 into the text "0", so the SQL
                    ' receives a bare numeric literal.
                    LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & 0                                          'フィラー(数値２)
                ElseIf strTA_KBN = "3" Then
                    ' For category "3" the row's own filler value is kept, the same as in the
                    ' non-3 modes.
                    LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM2"), False, False, "")        'フィラー(数値２)
                End If
            Case Else
                LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM2"), False, False, "")        'フィラー(数値２)
        End Select

        ' The remaining numeric fillers are copied unchanged whatever the chain mode.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM3"), False, False, "")            'フィラー(数値３)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM4"), False, False, "")            'フィラー(数値４)
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM5"), False, False, "")            'フィラー(数値５)
        ' The auto-journal processing date is left NULL for a newly added row.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", NULL"                                                 '自動仕訳処理日付
        ' Both the add/delete category and the update category are written as 1 for a new row.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", 1"                                                 '追加削除区分
        ' strNow is placed between quotes as it stands, so it must already be text the database
        ' accepts as a date-time. The same value fills both the added and updated timestamps,
        ' making them equal on insert.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",'" & strNow & "'"                               '追加更新日時
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", 1"                                                 '更新区分
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ",'" & strNow & "'"                                '更新日時
        ' New rows are inserted with the delete flag cleared to 0.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ", 0"                                                 '削除フラグ
        ' The closing parenthesis ends the VALUES list. No statement terminator is appended, so
        ' the caller receives a single statement.
        LPstrSQLDNMIns = LPstrSQLDNMIns & vbNewLine & ") "

    End Function

End Class

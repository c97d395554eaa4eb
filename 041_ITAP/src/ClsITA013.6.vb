' Builds, without running it, the text of one INSERT into ITTDNH from a single DataRow, listing 51
' columns and then 51 values in the same order. Most values come from same-named row columns
' formatted by LPstrEditSQL. A few are fixed literals or NULLs, the class field p_intCMHNO, or the
' class string strReceive. Two shared settings change single values: ITZ99Z.p_intChainMod trims
' several codes when it is 3, and ITA099.p_intDISP_Num fixes DNH_FIL_NUM2 when it is 1. Both
' settings, strReceive and p_intCMHNO are read as they stand, so they must hold the intended
' values before the call.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsITA013

    '********************************************************************************
    'メソッド名     ：発着管理テーブルIns用SQLの設定
    '********************************************************************************
    Private Function LPstrSQLDNHIns(ByRef drUpdated As DataRow) As String
        ' Each clause goes on its own line only so the generated text is easy to read; the
        ' separator does not change the statement.
        Dim CrLf As String = vbCrLf
'************編集項目以外****************
        LPstrSQLDNHIns = "INSERT INTO ITTDNH("
        ' The column order is positional: the Nth column here receives the Nth value appended
        ' after VALUES, so adding, removing or moving a column means making the same change in the
        ' value list.
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & " DNH_SYA_CD"              '車輌コード
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_BST_CD"              '物種
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_GRP_CD"              '取引区分
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_MSE_CD"              'コード
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_TRI_CD"              '取引先コード
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_NOU_DT"              '納品先日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_DEN_NO"              '伝票NO
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_DEN_EDA"              '伝票枝番
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_CMH_NO"             '運送会社連番
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_DAT_KBN"              '荷主区分
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_SYA_NM"              '車輌名
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_BST_NM"              '物種名
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_GRP_NM"              '取引区分名
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_MSE_NM"              'コード名
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_BUN_CD"              '部門コード
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_DEN_KBN"             '伝票区分
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_TRI_NM1"              '取引先名１
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_TRI_NM2"              '取引先名２
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_TRI_NM3"              '取引先名３
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_HAT_DT"              '発注日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_BIN"              '便
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_URI_KBN"             '売上区分
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_BIKO"              '備考
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_FIL_CHR1"              'ﾌｨ-ﾙﾄﾞ項目（文字）1
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_FIL_CHR2"              'ﾌｨ-ﾙﾄﾞ項目（文字）2
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_FIL_CHR3"              'ﾌｨ-ﾙﾄﾞ項目（文字）3
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_FIL_CHR4"              'ﾌｨ-ﾙﾄﾞ項目（文字）4
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_FIL_CHR5"              'ﾌｨ-ﾙﾄﾞ項目（文字）5
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_FIL_NUM1"              'ﾌｨ-ﾙﾄﾞ項目（数値）1
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_FIL_NUM2"              'ﾌｨ-ﾙﾄﾞ項目（数値）2
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_FIL_NUM3"              'ﾌｨ-ﾙﾄﾞ項目（数値）3
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_FIL_NUM4"              'ﾌｨ-ﾙﾄﾞ項目（数値）4
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_FIL_NUM5"              'ﾌｨ-ﾙﾄﾞ項目（数値）5
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_TNH_DT"              'データ発生処理日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_RCV_DT"              '受信処理日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_TEL_DT"              '運送手配連絡処理日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_JTS_DT"              '受付処理日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_PCK_DT"              '出荷指示書作成日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_DHK_DT"              '荷札印刷処理日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_SHK_DT"              '出荷処理日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_SHH_DT"              '出荷報告書作成日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_SHS_DT"              '出荷報告書送信処理日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_SES_DT"              '（売上）実績送信処理日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_SEL_DT"              '（売上）実績データ作成日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_SED_DT"              '物種データ作成日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_SEI_ID"              '登録者ID
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_ADD_KBN"              '登録区分
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_ADD_DT"              '登録処理日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_UPD_KBN"              '更新区分
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_UPD_DT"              '更新処理日付
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",DNH_DEL_F"             '削除フラグ
        ' From here one value is appended per column above; each value line carries its own
        ' leading comma, so only the first value starts with spaces instead.
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ") VALUES ("
'************編集項目****************
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & "  " & LPstrEditSQL(drUpdated("DNH_SYA_CD"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_BST_CD"), True, False, "")
        ' When p_intChainMod is 3, only the last 3 characters are kept, so "00123" is stored as
        ' "123". A value of 3 characters or fewer passes through unchanged, because Right never
        ' pads. With Option Strict Off, the row's Object value is converted to String implicitly
        ' for Right.
        Select Case ITZ99Z.p_intChainMod
            Case 3
                '運賃
                LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(Right(drUpdated("DNH_GRP_CD"), 3), True, False, "")
            Case Else
                LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_GRP_CD"), True, False, "")
        End Select
        ' Same rule as DNH_GRP_CD: only the last 3 characters are kept when p_intChainMod is 3.
        Select Case ITZ99Z.p_intChainMod
            Case 3
                '運賃
                LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(Right(drUpdated("DNH_MSE_CD"), 3), True, False, "")
            Case Else
                LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_MSE_CD"), True, False, "")
        End Select
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_TRI_CD"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_NOU_DT"), False, False, "")
        ' In mode 3 the slip number keeps its last 7 characters, so "0001234567" becomes
        ' "1234567".
        Select Case ITZ99Z.p_intChainMod
            Case 3
                '運賃
                LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(Right(drUpdated("DNH_DEN_NO"), 7), True, False, "")
            Case Else
                LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_DEN_NO"), True, False, "")
        End Select

        ' DNH_DEN_EDA is always inserted as 0, whatever the row holds.
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", 0"
        ' DNH_CMH_NO takes the class field p_intCMHNO as an unquoted integer, so every row built
        ' while that field holds one value gets the same number.
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & p_intCMHNO.ToString                         '//運送会社連番
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_DAT_KBN"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_SYA_NM"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_BST_NM"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_GRP_NM"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_MSE_NM"), True, False, "")
        ' In mode 3 the department code keeps its last 2 characters, so "0105" becomes "05".
        Select Case ITZ99Z.p_intChainMod
            Case 3
                '運賃
                LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(Right(drUpdated("DNH_BUN_CD"), 2), True, False, "")
            Case Else
                LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_BUN_CD"), True, False, "")
        End Select

        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_DEN_KBN"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_TRI_NM1"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_TRI_NM2"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_TRI_NM3"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_HAT_DT"), False, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_BIN"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_URI_KBN"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_BIKO"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR1"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR2"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR3"), True, False, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR4"), True, False, "")
        ' In mode 3, DNH_FIL_CHR5 receives the unquoted literal 0 instead of the row value; every
        ' other mode takes the row's DNH_FIL_CHR5.
        Select Case ITZ99Z.p_intChainMod
            Case 3  '合併伝票時に ,"合併出荷指示書数(0)"なし
                LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", 0"
            Case Else
                LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_CHR5"), True, False, "")
        End Select

        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM1"), False, True, "")
        ' When p_intDISP_Num is 1, DNH_FIL_NUM2 is fixed at 1; any other setting copies the row's
        ' DNH_FIL_NUM2.
        Select Case ITA099.p_intDISP_Num
            Case 1  '発行枚数なし
                LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", 1"
            Case Else
                LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM2"), False, True, "")
        End Select
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM3"), False, True, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM4"), False, True, "")
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_FIL_NUM5"), False, True, "")
        ' DNH_TNH_DT is filled from the row's DNH_NOU_DT, so both date columns of a new record
        ' start equal.
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", " & LPstrEditSQL(drUpdated("DNH_NOU_DT"), False, False, "")
        ' DNH_RCV_DT takes strReceive, placed between single quotes as it stands. The same string
        ' is used again for DNH_ADD_DT and DNH_UPD_DT below, so all three match.
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",'" & strReceive & "'"
        ' The eleven columns from DNH_TEL_DT through DNH_SEI_ID start as NULL; count these lines
        ' against the column list when editing.
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", NULL"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", NULL"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", NULL"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", NULL"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", NULL"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", NULL"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", NULL"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", NULL"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", NULL"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", NULL"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", NULL"
        ' DNH_ADD_KBN and DNH_UPD_KBN are both 2, and DNH_DEL_F is 0, for every row this builds.
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", 2"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",'" & strReceive & "'"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", 2"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ",'" & strReceive & "'"
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ", 0"
        ' Closes the VALUES list; the result ends with a space, not a semicolon.
        LPstrSQLDNHIns = LPstrSQLDNHIns & CrLf & ") "

    End Function

End Class

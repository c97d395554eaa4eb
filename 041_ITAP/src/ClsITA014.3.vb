' Builds, but does not run, one INSERT statement for table ITTDSH from the columns of a single
' DataRow, returned as text for the caller to execute. The column list is written first and the
' VALUES list after it in the same order, so both lists must change together. Most values go
' through LPstrEditSQL; the rest come from class-level state (p_intCMHNO, strReceive), from
' fallback rules between columns, or from fixed literals. The blnGaibu argument changes only the
' fourth argument passed for five status columns. Because p_intCMHNO and strReceive are read
' directly, the caller must set them before calling.
Imports System.Data.SqlClient
Imports ITZP
Imports ITBP
Imports ITOP

Partial Public Class ClsITA014

#Region "medDSH編集 SQL文を返却します。(INSERT) 別の修理依頼データを作成し、問寺関連データを作成（外部アクセス用）"

    ''' <summary>
    ''' medDSH編集 SQL文を返却します。(INSERT) 別の修理依頼データを作成し、問寺関連データを作成（外部アクセス用）
    ''' </summary>
    ''' <param name="drUpdated"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPstrSQLDSHIns(ByRef drUpdated As DataRow, ByVal blnGaibu As Boolean) _
                                                                            As String

        ' The statement is built by repeated string concatenation; sVB holds the growing text and
        ' becomes the return value.
        Dim sVB As String               '編集SQL文
        ' A line break goes before every column and value so the generated SQL reads one item per
        ' line; SQL itself ignores the breaks.
        Dim ENT As String = vbNewLine   '改行コード

        'EDIT基本SQL文生成
        sVB = "INSERT INTO ITTDSH("
        ' The column list has 90 entries and the VALUES list below also produces 90, in the same
        ' order. Adding, removing or moving a column here without the matching value puts data in
        ' the wrong column or makes the counts differ.
        sVB = sVB & ENT & " DSH_SYA_CD"     '車両基本情報-車台番号
        sVB = sVB & ENT & ",DSH_BST_CD"     '車両基本情報-部品集約情報基本コード
        sVB = sVB & ENT & ",DSH_MSE_CD"     '車両基本情報-車名コード
        sVB = sVB & ENT & ",DSH_SEI_CD"     '車両基本情報-型式コード
        sVB = sVB & ENT & ",DSH_TRI_CD"     '車両基本情報-取引区分コード
        sVB = sVB & ENT & ",DSH_NOU_DT"     '車両基本情報-販売日付
        sVB = sVB & ENT & ",DSH_DEN_NO"     '管理情報-ブロック伝票番号
        sVB = sVB & ENT & ",DSH_REN_NO"     '管理情報-行番号
        sVB = sVB & ENT & ",DSH_CMH_NO"     '管理情報-メッセージ_車両情報補完番号
        sVB = sVB & ENT & ",DSH_SOU_CD"     '管理情報-発信元コード
        sVB = sVB & ENT & ",DSH_DSY_NO"     '管理情報-データ種別番号
        sVB = sVB & ENT & ",DSH_ACT_CD"     '管理情報-処理選択コード
        sVB = sVB & ENT & ",DSH_GYO_MSG"    '管理情報-業務種別内容
        sVB = sVB & ENT & ",DSH_DAT_DT"     '管理情報-データ作成日時
        sVB = sVB & ENT & ",DSH_HAT_DT"     '管理情報-発生日時
        sVB = sVB & ENT & ",DSH_SAN_DT"     '管理情報-算定日時
        sVB = sVB & ENT & ",DSH_KIN_TIM"    '管理情報-金額計算時間
        sVB = sVB & ENT & ",DSH_TOK_KBN"    '管理情報-同報系図番区分
        sVB = sVB & ENT & ",DSH_KIK_CD"     '管理情報-基準コード
        sVB = sVB & ENT & ",DSH_BUN_CD"     '管理情報-分割情報コード
        sVB = sVB & ENT & ",DSH_DEN_KBN"    '管理情報-伝票区分
        sVB = sVB & ENT & ",DSH_KTO_CD"     '管理情報-拡張情報コード
        sVB = sVB & ENT & ",DSH_URI_CD"     '管理情報-売上区分コード
        sVB = sVB & ENT & ",DSH_NRU_CD"     '管理情報-入出庫コード
        sVB = sVB & ENT & ",DSH_BIN"        '管理情報-便
        sVB = sVB & ENT & ",DSH_NBA_CD"     '管理情報-納品場所コード
        sVB = sVB & ENT & ",DSH_MSG"        '管理情報-フリー項目コード
        sVB = sVB & ENT & ",DSH_DNH_KBN"    '状況区分情報-電話区分
        sVB = sVB & ENT & ",DSH_NMH_KBN"    '状況区分情報-入力モード区分
        sVB = sVB & ENT & ",DSH_BJH_KBN"    '状況区分情報-文書作成区分
        sVB = sVB & ENT & ",DSH_TA_KBN"     '状況区分情報-他区分
        sVB = sVB & ENT & ",DSH_NDN_KBN"    '状況区分情報-入力伝票区分
        sVB = sVB & ENT & ",DSH_ROT_KBN"    '状況区分情報-ロット区分
        sVB = sVB & ENT & ",DSH_NSK_MSG"    '状況区分情報-納期メッセージコード
        sVB = sVB & ENT & ",DSH_SSG_KBN"    '状況区分情報-精算区分
        ' Related-code columns; their values below all go through LPstrEditSQL with the same flags
        ' and no special handling.
        sVB = sVB & ENT & ",DSH_SWB_CD"     '関連コード情報-割引場所コード
        sVB = sVB & ENT & ",DSH_NOK_CD"     '関連コード情報-入庫先コード
        sVB = sVB & ENT & ",DSH_SWK_KBN"    '関連コード情報-作業区分コード
        sVB = sVB & ENT & ",DSH_JCK_CD"     '関連コード情報-受取方コード
        sVB = sVB & ENT & ",DSH_JUN_KANA"   '関連コード情報-準拠操作用カナ
        sVB = sVB & ENT & ",DSH_JUN_NM"     '関連コード情報-準拠自由入力用名前
        sVB = sVB & ENT & ",DSH_SSB_CD"     '関連コード情報-仕入先コード
        sVB = sVB & ENT & ",DSH_NTS_CD"     '関連コード情報-納品書コード
        ' Name columns. DSH_NOS_CD and DSH_NOS_NM are the only ones whose values fall back to
        ' another column when empty.
        sVB = sVB & ENT & ",DSH_SYA_KANA"   '名称情報-車名用カナ
        sVB = sVB & ENT & ",DSH_SYA_NM"     '名称情報-車名名
        sVB = sVB & ENT & ",DSH_SEI_KANA"   '名称情報-型式用カナ
        sVB = sVB & ENT & ",DSH_SEI_NM"     '名称情報-型式名
        sVB = sVB & ENT & ",DSH_MSE_KANA"   '名称情報-メーカー名用カナ
        sVB = sVB & ENT & ",DSH_MSE_NM"     '名称情報-メーカー名名
        sVB = sVB & ENT & ",DSH_HSI_CD"     '名称情報-ひし型コード
        sVB = sVB & ENT & ",DSH_NOS_CD"     '名称情報-納車区型式コード
        sVB = sVB & ENT & ",DSH_NOS_KANA"   '名称情報-納車先名前用カナ
        sVB = sVB & ENT & ",DSH_NOS_NM"     '名称情報-納車先名名
        ' Communication columns; only DSH_SHU_DT among them is edited as a date below.
        sVB = sVB & ENT & ",DSH_TNO_KBN"    '通信欄情報-通信欄_納車区分
        sVB = sVB & ENT & ",DSH_TNS_JUS"    '通信欄情報-通信欄_住所
        sVB = sVB & ENT & ",DSH_TNS_TEL"    '通信欄情報-通信欄_電話番号
        sVB = sVB & ENT & ",DSH_SHU_DT"     '通信欄情報-通信欄_車検日
        sVB = sVB & ENT & ",DSH_KAG_NO"     '通信欄情報-通信欄_加減区分
        sVB = sVB & ENT & ",DSH_OKR_NO"     '通信欄情報-通信欄_著名
        sVB = sVB & ENT & ",DSH_BUT_MSG"    '通信欄情報-部追加メッセージ
        ' Spare columns. Their values use several different flag combinations for LPstrEditSQL, so
        ' check each value line before copying one to another.
        sVB = sVB & ENT & ",DSH_USO_CD"     '予備項目-うそコード
        sVB = sVB & ENT & ",DSH_USO_NM"     '予備項目-予備文字列３０_うそ名
        sVB = sVB & ENT & ",DSH_USO_REN"    '予備項目-予備文字列３０__うそ連
        sVB = sVB & ENT & ",DSH_FIL_CHR1"   '予備項目-予備文字列１０1
        sVB = sVB & ENT & ",DSH_FIL_CHR2"   '予備項目-予備文字列１０2
        sVB = sVB & ENT & ",DSH_FIL_CHR3"   '予備項目-予備文字列１０3
        sVB = sVB & ENT & ",DSH_FIL_CHR4"   '予備項目-予備文字列１０4
        sVB = sVB & ENT & ",DSH_FIL_CHR5"   '予備項目-予備文字列１０5
        sVB = sVB & ENT & ",DSH_FIL_NUM1"   '予備項目-予備数値２１_1
        sVB = sVB & ENT & ",DSH_FIL_NUM2"   '予備項目-予備数値２１_2
        sVB = sVB & ENT & ",DSH_FIL_NUM3"   '予備項目-予備数値２１_3
        sVB = sVB & ENT & ",DSH_FIL_NUM4"   '予備項目-予備数値２１_4
        sVB = sVB & ENT & ",DSH_FIL_NUM5"   '予備項目-予備数値２１_5
        ' From here on, values are not taken from drUpdated except the first one; the rest are
        ' strReceive, NULL or fixed literals.
        sVB = sVB & ENT & ",DSH_TNH_DT"     'ファーストタッチデータ-テレコム日時
        sVB = sVB & ENT & ",DSH_RCV_DT"     'ファーストタッチデータ-電送受信日時
        sVB = sVB & ENT & ",DSH_TEL_DT"     'ファーストタッチデータ-電話日時
        sVB = sVB & ENT & ",DSH_JTS_DT"     'ファーストタッチデータ-準拠日時
        sVB = sVB & ENT & ",DSH_PRF_DT"     'ファーストタッチデータ-準拠決定日時
        sVB = sVB & ENT & ",DSH_DHK_DT"     '学習拡張データ-電話加工
        sVB = sVB & ENT & ",DSH_SPN_DT"     '学習拡張データ-仕様
        sVB = sVB & ENT & ",DSH_MPN_DT"     '学習拡張データ-見積パターン
        sVB = sVB & ENT & ",DSH_BJH_DT"     '学習拡張データ-文書作成
        sVB = sVB & ENT & ",DSH_NMH_DT"     '学習拡張データ-入力モード
        sVB = sVB & ENT & ",DSH_SHK_DT"     '学習拡張データ-差額発生表示情報
        sVB = sVB & ENT & ",DSH_SHS_DT"     '学習拡張データ-ソフト色情報
        ' Control columns: registered-by and updated-by categories with their timestamps, then the
        ' delete flag.
        sVB = sVB & ENT & ",DSH_ADD_KBN"    '制御情報-登録担当者区分
        sVB = sVB & ENT & ",DSH_ADD_DT"     '制御情報-登録日時
        sVB = sVB & ENT & ",DSH_UPD_KBN"    '制御情報-更新担当者区分
        sVB = sVB & ENT & ",DSH_UPD_DT"     '制御情報-更新日時
        sVB = sVB & ENT & ",DSH_DEL_F"      '制御情報-削除フラグ
        ' The first value is preceded by spaces and each later one by ", ", which keeps exactly
        ' one comma between values.
        sVB = sVB & ENT & ") VALUES ("

        'VALUE作成
        'NUMBER型項目の編集
        sVB = sVB & ENT & "  " & LPstrEditSQL(drUpdated!DSH_SYA_CD, True, True, "")     '車両基本情報-車台番号
        ' drUpdated is declared ByRef but is only read in this function; nothing in it is changed.
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_BST_CD, True, True, "")     '車両基本情報-部品集約情報基本コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_MSE_CD, True, True, "")     '車両基本情報-車名コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SEI_CD, True, True, "")     '車両基本情報-型式コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_TRI_CD, True, True, "")     '車両基本情報-取引区分コード
        'DATE型項目の編集
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_NOU_DT, False, True, "")    '車両基本情報-販売日付
        ' The same LPstrEditSQL helper handles both the number-type and the date-type items; only
        ' its boolean arguments differ between them.
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_DEN_NO, True, True, "")     '管理情報-ブロック伝票番号
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_REN_NO, True, True, "")     '管理情報-行番号
        '．メッセージ_車両情報補完番号
        sVB = sVB & ENT & ", " & p_intCMHNO.ToString()                                   '管理情報-メッセージ_車両情報補完番号
        ' DSH_CMH_NO is skipped from the row: the value in the line above is p_intCMHNO written as
        ' a bare number, so the new row gets the class's current value and not the one stored in
        ' drUpdated.
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SOU_CD, True, True, "")     '管理情報-発信元コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_DSY_NO, True, True, "")     '管理情報-データ種別番号
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_ACT_CD, True, True, "")     '管理情報-処理選択コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_GYO_MSG, True, True, "")    '管理情報-業務種別内容
        'DATE型項目の編集
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_DAT_DT, False, True, "")    '管理情報-データ作成日時
        'DATE型項目の編集
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_HAT_DT, False, True, "")    '管理情報-発生日時
        'DATE型項目の編集
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SAN_DT, False, True, "")    '管理情報-算定日時
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_KIN_TIM, True, True, "")    '管理情報-金額計算時間
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_TOK_KBN, True, True, "")    '管理情報-同報系図番区分
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_KIK_CD, True, True, "")     '管理情報-基準コード
        ' Unlike its neighbours, DSH_BUN_CD passes False as the third argument to LPstrEditSQL.
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_BUN_CD, True, False, "")    '管理情報-分割情報コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_DEN_KBN, True, True, "")    '管理情報-伝票区分
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_KTO_CD, True, True, "")     '管理情報-拡張情報コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_URI_CD, True, True, "")     '管理情報-売上区分コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_NRU_CD, True, True, "")     '管理情報-入出庫コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_BIN, True, True, "")        '管理情報-便
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_NBA_CD, True, True, "")     '管理情報-納品場所コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_MSG, True, True, "")        '管理情報-フリー項目コード

        '-- 2009/12/11 送信(外部アクセス)区分 有する場合
        If blnGaibu = True Then
            ' When blnGaibu is True, the status columns pass "0", "1", "0", "0" as the fourth
            ' argument instead of an empty string. Otherwise the calls are the same as in the Else
            ' branch, so the value count stays the same either way.
            sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_DNH_KBN, True, True, "0")   '状況区分情報-電話区分
            sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_NMH_KBN, True, True, "1")   '状況区分情報-入力モード区分
            sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_BJH_KBN, True, True, "0")   '状況区分情報-文書作成区分
            sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_TA_KBN, True, True, "0")    '状況区分情報-他区分
        Else
            ' Both branches add exactly four values, so the column and value lists stay aligned
            ' whatever blnGaibu is.
            sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_DNH_KBN, True, True, "")    '状況区分情報-電話区分
            sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_NMH_KBN, True, True, "")    '状況区分情報-入力モード区分
            sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_BJH_KBN, True, True, "")    '状況区分情報-文書作成区分
            sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_TA_KBN, True, True, "")     '状況区分情報-他区分
        End If

        ' These three columns are edited the same way whatever the external-access flag is.
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_NDN_KBN, True, True, "")    '状況区分情報-入力伝票区分
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_ROT_KBN, True, True, "")    '状況区分情報-ロット区分
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_NSK_MSG, True, True, "")    '状況区分情報-納期メッセージコード
        ' DSH_SSG_KBN is the fifth column affected by blnGaibu; its fourth argument becomes "0" on
        ' the external-access path.
        If blnGaibu = True Then
            sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SSG_KBN, True, True, "0")   '状況区分情報-精算区分
        Else
            sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SSG_KBN, True, True, "")    '状況区分情報-精算区分
        End If
        ' From here to DSH_HSI_CD every value uses the same LPstrEditSQL call pattern with an
        ' empty fourth argument.
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SWB_CD, True, True, "")     '関連コード情報-割引場所コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_NOK_CD, True, True, "")     '関連コード情報-入庫先コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SWK_KBN, True, True, "")    '関連コード情報-作業区分コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_JCK_CD, True, True, "")     '関連コード情報-受取方コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_JUN_KANA, True, True, "")   '関連コード情報-準拠操作用カナ
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_JUN_NM, True, True, "")     '関連コード情報-準拠自由入力用名前
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SSB_CD, True, True, "")     '関連コード情報-仕入先コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_NTS_CD, True, True, "")     '関連コード情報-納品書コード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SYA_KANA, True, True, "")   '名称情報-車名用カナ
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SYA_NM, True, True, "")     '名称情報-車名名
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SEI_KANA, True, True, "")   '名称情報-型式用カナ
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SEI_NM, True, True, "")     '名称情報-型式名
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_MSE_KANA, True, True, "")   '名称情報-メーカー名用カナ
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_MSE_NM, True, True, "")     '名称情報-メーカー名名
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_HSI_CD, True, True, "")     '名称情報-ひし型コード
        ' When DSH_NOS_CD is DBNull or an empty string, DSH_SEI_CD is used instead; & "" turns a
        ' DBNull fallback into an empty string. OrElse skips the = "" comparison for DBNull, but
        ' IIf evaluates both branch values before choosing. Single quotes are doubled and the
        ' result is always quoted, so this column is never NULL: NOS_CD empty and SEI_CD AB'C
        ' gives 'AB''C'.
        sVB &= ENT & ", '" & Replace(CStr(IIf(IsDBNull(drUpdated("DSH_NOS_CD")) OrElse drUpdated("DSH_NOS_CD") = "", drUpdated("DSH_SEI_CD") & "", drUpdated("DSH_NOS_CD"))), "'", "''") & "'"     '名称情報-納車区型式コード（指定がない場合型式コードを設定）
        ' DSH_NOS_KANA gets no fallback, unlike the code and name columns next to it.
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_NOS_KANA, True, True, "")   '名称情報-納車先名前用カナ
        ' Same rule as DSH_NOS_CD, with DSH_MSE_NM as the fallback for DSH_NOS_NM. Quotes are
        ' doubled and the value is always written as a quoted string, possibly ''.
        sVB &= ENT & ", '" & Replace(CStr(IIf(IsDBNull(drUpdated("DSH_NOS_NM")) OrElse drUpdated("DSH_NOS_NM") = "", drUpdated("DSH_MSE_NM") & "", drUpdated("DSH_NOS_NM"))), "'", "''") & "'"     '名称情報-納車先名名（指定がない場合メーカー名を設定）
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_TNO_KBN, True, True, "")    '通信欄情報-通信欄_納車区分
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_TNS_JUS, True, True, "")    '通信欄情報-通信欄_住所
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_TNS_TEL, True, True, "")    '通信欄情報-通信欄_電話番号
        'DATE型項目の編集
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_SHU_DT, False, True, "")    '通信欄情報-通信欄_車検日
        ' DSH_SHU_DT in the line above is the only date-edited column in this group; the others
        ' keep the default flags.
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_KAG_NO, True, True, "")     '通信欄情報-通信欄_加減区分
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_OKR_NO, True, True, "")     '通信欄情報-通信欄_著名
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_BUT_MSG, True, True, "")    '通信欄情報-部追加メッセージ
        ' DSH_USO_CD passes False for both flags, a combination no other column here uses.
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_USO_CD, False, False, "")   '予備項目-うそコード
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_USO_NM, True, True, "")     '予備項目-予備文字列３０_うそ名
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_USO_REN, True, True, "")    '予備項目-予備文字列３０__うそ連
        ' The five character spare columns pass True, False, like DSH_BUN_CD.
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_FIL_CHR1, True, False, "")  '予備項目-予備文字列１０1
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_FIL_CHR2, True, False, "")  '予備項目-予備文字列１０2
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_FIL_CHR3, True, False, "")  '予備項目-予備文字列１０3
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_FIL_CHR4, True, False, "")  '予備項目-予備文字列１０4
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_FIL_CHR5, True, False, "")  '予備項目-予備文字列１０5
        ' The five numeric spare columns pass False, True, the same combination as the date
        ' columns above.
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_FIL_NUM1, False, True, "")  '予備項目-予備数値２１_1
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_FIL_NUM2, False, True, "")  '予備項目-予備数値２１_2
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_FIL_NUM3, False, True, "")  '予備項目-予備数値２１_3
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_FIL_NUM4, False, True, "")  '予備項目-予備数値２１_4
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_FIL_NUM5, False, True, "")  '予備項目-予備数値２１_5
        'DATE型項目の編集
        sVB = sVB & ENT & ", " & LPstrEditSQL(drUpdated!DSH_NOU_DT, False, False, "")   'ファーストタッチデータ-テレコム日時
        ' strReceive is placed between quotes as it stands, with no quote doubling. The same value
        ' is written again for the registration and update timestamps, so all three match in the
        ' new row.
        sVB = sVB & ENT & ",'" & strReceive & "'"   'ファーストタッチデータ-電送受信日時
        ' The next ten columns are always inserted as NULL, whatever drUpdated holds for them.
        sVB = sVB & ENT & ", NULL"                  'ファーストタッチデータ-電話日時
        sVB = sVB & ENT & ", NULL"                  'ファーストタッチデータ-準拠日時
        sVB = sVB & ENT & ", NULL"                  'ファーストタッチデータ-準拠決定日時
        sVB = sVB & ENT & ", NULL"                  '学習拡張データ-電話加工
        sVB = sVB & ENT & ", NULL"                  '学習拡張データ-仕様
        sVB = sVB & ENT & ", NULL"                  '学習拡張データ-見積パターン
        sVB = sVB & ENT & ", NULL"                  '学習拡張データ-文書作成
        sVB = sVB & ENT & ", NULL"                  '学習拡張データ-入力モード
        sVB = sVB & ENT & ", NULL"                  '学習拡張データ-差額発生表示情報
        sVB = sVB & ENT & ", NULL"                  '学習拡張データ-ソフト色情報
        ' Registered-by and updated-by categories are both the fixed string '2' for every row this
        ' function builds.
        sVB = sVB & ENT & ", '2'"                   '制御情報-登録担当者区分
        ' Registration time comes from the same strReceive value, not from DSH_ADD_DT in the
        ' source row.
        sVB = sVB & ENT & ",'" & strReceive & "'"   '制御情報-登録日時
        sVB = sVB & ENT & ", '2'"                   '制御情報-更新担当者区分
        ' Update time also comes from strReceive, so a new row starts with equal registration and
        ' update times.
        sVB = sVB & ENT & ",'" & strReceive & "'"   '制御情報-更新日時
        ' The new row is always inserted with delete flag 0.
        sVB = sVB & ENT & ", 0"                     '制御情報-削除フラグ
        ' Closes the VALUES list; nothing follows it, so the caller gets one complete statement.
        sVB = sVB & ENT & ") "

        ' The result is returned by assigning to the function name; no database call is made here.
        LPstrSQLDSHIns = sVB

    End Function

#End Region

End Class

Option Strict Off
Option Explicit On

Partial Public Class ClsITA061
	Inherits System.Windows.Forms.Form

	'Private CLASS share data
    '----MODULE Level data  ----
    '画面情報領域の取得用
    '貸主のデフォルト場所コードを一般行データから取得するためのKEY値
    '三者売買時の取引先名入力値

    ' システム日付


    '++++++++++++++++++++++++++++++++++++++++
    '-- 一般行情報用SQL作成
    '　　機能：一般行情報用登録SQL作成
    '++++++++++++++++++++++++++++++++++++++++
    Private Function LPstrSQLDNHIns(ByRef drUpdated As DataRow) As String
        '-- ローカル変数定義
        Dim strSQL As String                '編集用SQL文字列

        ' The column list and the VALUES list are matched by position: 51 columns are named here,
        ' and the code below appends exactly 51 values in the same order. Every If and Select Case
        ' branch further down appends exactly one value per column, so adding or moving a column
        ' means changing both lists in step.
        strSQL = "INSERT INTO ITTDNH("
        strSQL = strSQL & vbCrLf & " DNH_SYA_CD"                         '車輌事業所コード
        strSQL = strSQL & vbCrLf & ",DNH_BST_CD"                         '部署コード
        strSQL = strSQL & vbCrLf & ",DNH_GRP_CD"                         'グループコード
        strSQL = strSQL & vbCrLf & ",DNH_MSE_CD"                         '明細取引先コード
        strSQL = strSQL & vbCrLf & ",DNH_TRI_CD"                         '取引区分
        strSQL = strSQL & vbCrLf & ",DNH_NOU_DT"                         '納品日付
        strSQL = strSQL & vbCrLf & ",DNH_DEN_NO"                         '伝票№
        strSQL = strSQL & vbCrLf & ",DNH_DEN_EDA"                        '伝票枝番
        strSQL = strSQL & vbCrLf & ",DNH_CMH_NO"                         '請求書№
        strSQL = strSQL & vbCrLf & ",DNH_DAT_KBN"                        'データ区分
        strSQL = strSQL & vbCrLf & ",DNH_SYA_NM"                         '車輌事業所名
        strSQL = strSQL & vbCrLf & ",DNH_BST_NM"                         '部署名
        strSQL = strSQL & vbCrLf & ",DNH_GRP_NM"                         'グループ名
        strSQL = strSQL & vbCrLf & ",DNH_MSE_NM"                         '明細取引先名
        strSQL = strSQL & vbCrLf & ",DNH_BUN_CD"                         '部門コード
        strSQL = strSQL & vbCrLf & ",DNH_DEN_KBN"                        '伝票区分
        strSQL = strSQL & vbCrLf & ",DNH_TRI_NM1"                        '取引先名１
        strSQL = strSQL & vbCrLf & ",DNH_TRI_NM2"                        '取引先名２
        strSQL = strSQL & vbCrLf & ",DNH_TRI_NM3"                        '取引先名３
        strSQL = strSQL & vbCrLf & ",DNH_HAT_DT"                         '発行日
        strSQL = strSQL & vbCrLf & ",DNH_BIN"                            '便
        strSQL = strSQL & vbCrLf & ",DNH_URI_KBN"                        '売上区分
        strSQL = strSQL & vbCrLf & ",DNH_BIKO"                           '備考
        strSQL = strSQL & vbCrLf & ",DNH_FIL_CHR1"                       '（ＣＨＡＲ型）予備１
        strSQL = strSQL & vbCrLf & ",DNH_FIL_CHR2"                       '（ＣＨＡＲ型）予備２
        strSQL = strSQL & vbCrLf & ",DNH_FIL_CHR3"                       '（ＣＨＡＲ型）予備３
        strSQL = strSQL & vbCrLf & ",DNH_FIL_CHR4"                       '（ＣＨＡＲ型）予備４
        strSQL = strSQL & vbCrLf & ",DNH_FIL_CHR5"                       '（ＣＨＡＲ型）予備５
        strSQL = strSQL & vbCrLf & ",DNH_FIL_NUM1"                       '（数値型）予備１
        strSQL = strSQL & vbCrLf & ",DNH_FIL_NUM2"                       '（数値型）予備２
        strSQL = strSQL & vbCrLf & ",DNH_FIL_NUM3"                       '（数値型）予備３
        strSQL = strSQL & vbCrLf & ",DNH_FIL_NUM4"                       '（数値型）予備４
        strSQL = strSQL & vbCrLf & ",DNH_FIL_NUM5"                       '（数値型）予備５
        strSQL = strSQL & vbCrLf & ",DNH_TNH_DT"                         '担当者変更履歴
        strSQL = strSQL & vbCrLf & ",DNH_RCV_DT"                         '回収日
        strSQL = strSQL & vbCrLf & ",DNH_TEL_DT"                         '（入力単位）取引先直送是正日
        strSQL = strSQL & vbCrLf & ",DNH_JTS_DT"                         '受信日
        strSQL = strSQL & vbCrLf & ",DNH_PCK_DT"                         'パック出力日
        strSQL = strSQL & vbCrLf & ",DNH_DHK_DT"                         '伝票作成日
        strSQL = strSQL & vbCrLf & ",DNH_SHK_DT"                         '仕訳処理日
        strSQL = strSQL & vbCrLf & ",DNH_SHH_DT"                         '出品店出力定義変更区分
        strSQL = strSQL & vbCrLf & ",DNH_SHS_DT"                         '出品店出力定義変更前
        strSQL = strSQL & vbCrLf & ",DNH_SES_DT"                         '出品店説明／下代
        strSQL = strSQL & vbCrLf & ",DNH_SEL_DT"                         '出品店請求書／下代
        strSQL = strSQL & vbCrLf & ",DNH_SED_DT"                         '出品店送品書／下代
        strSQL = strSQL & vbCrLf & ",DNH_SEI_ID"                         '成分ＩＤナンバー
        strSQL = strSQL & vbCrLf & ",DNH_ADD_KBN"                        '登録区分
        strSQL = strSQL & vbCrLf & ",DNH_ADD_DT"                         '登録処理日付
        strSQL = strSQL & vbCrLf & ",DNH_UPD_KBN"                        '更新区分
        strSQL = strSQL & vbCrLf & ",DNH_UPD_DT"                         '更新処理日付
        strSQL = strSQL & vbCrLf & ",DNH_DEL_F"                          '削除Ｆ
        ' From here on each appended piece is one value, in the same order as the column list
        ' above, and each piece after the first starts with its own comma.
        strSQL = strSQL & vbCrLf & ") VALUES ("
        '設定値エリア
        ''取引先コードスペースの設定
        If Trim(CStr(drUpdated.Item("DNH_BST_CD") & String.Empty)) = String.Empty Then
            ' This runs before any value is built and writes into drUpdated itself, so the
            ' caller's row keeps the filled-in code. Concatenating String.Empty turns a DBNull
            ' cell into an empty string, so Trim can test it. For example, a department code of "
            ' " trims to "" and is replaced by p_strChainCD.
            drUpdated.Item("DNH_BST_CD") = ITZ99Z.p_strChainCD                     '部署コード = 事業所コード
        End If
        ''グループコードスペースの設定
        If Trim(CStr(drUpdated.Item("DNH_GRP_CD") & String.Empty)) = String.Empty Then
            ' A blank group code takes the detail partner code. For example, DNH_MSE_CD "1234"
            ' with a blank DNH_GRP_CD makes both "1234", and that value is then written below as
            ' the group code.
            drUpdated.Item("DNH_GRP_CD") = drUpdated.Item("DNH_MSE_CD")            'グループコード = 明細取引先コード
        End If
        ' The vehicle office code always comes from the chain code, never from the row. Replace
        ' doubles each single quote so the value stays one SQL literal; for example, A'B is
        ' written as 'A''B'.
        strSQL = strSQL & vbCrLf & " '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"          '車輌事業所コード=事業所コード
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_BST_CD"), True, False, "") '部署コード
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_GRP_CD"), True, False, "") 'グループコード
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_MSE_CD"), True, False, "") '明細取引先コード
        ' The trading code column is filled from the global vendor code rather than from the row.
        strSQL = strSQL & vbCrLf & ",'" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"         '取引区分=ベンダーコード
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_NOU_DT"), False, False, "") '納品日付
        ' The slip number is the combo box text, not a row value, so every row inserted while
        ' cboDen shows the same text gets the same slip number.
        strSQL = strSQL & vbCrLf & ",'" & Replace(cboDen.Text, "'", "''") & "'"                  '伝票№
        ' The slip branch number and the invoice number are always 0 on insert. DNH_DEN_EDA is
        ' part of the key that the update and delete search on, so a new row is later found with
        ' branch 0.
        strSQL = strSQL & vbCrLf & ", 0"                                     '伝票枝番 =0
        strSQL = strSQL & vbCrLf & ", 0"                                     '請求書№   =0
        ' In chain modes 1 and 7 the data category comes from the row. In every other mode it
        ' comes from the form field strDNH_DAT_KBN, whatever the row holds.
        Select Case ITZ99Z.p_intChainMod
            Case 1, 7                                                        'チェーン１、７
                strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_DAT_KBN"), True, False, "") 'データ区分
            Case Else
                strSQL = strSQL & vbCrLf & ",'" & Replace(strDNH_DAT_KBN, "'", "''") & "'"       'データ区分
        End Select
        ' In modes 1, 7 and 9 the vehicle office name is strBST_KANA. In any other mode it is the
        ' global chain name.
        Select Case ITZ99Z.p_intChainMod
            Case 1, 7, 9                                                        'チェーン１、７、９
                strSQL = strSQL & vbCrLf & ",'" & Replace(strBST_KANA, "'", "''") & "'"          '車輌事業所名 = チェーン名
            Case Else
                strSQL = strSQL & vbCrLf & ",'" & Replace(ITZ99Z.p_strChainNM, "'", "''") & "'"  '車輌事業所名 = チェーン名
        End Select
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_BST_NM"), True, False, "") '部署名（カナ）
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_GRP_NM"), True, False, "") 'グループ名（カナ）
        ' In mode 9 the detail partner name is not taken from the edited row: it is whatever
        ' LPsubReadMSE returns for the row's detail partner code. CStr needs that code cell to be
        ' non-null here.
        If ITZ99Z.p_intChainMod = 9 Then
            'チェーン９番の時には、マスター固定（変更の必要時には個別案件にする）
            strSQL = strSQL & vbCrLf & ", '" & Replace(LPsubReadMSE(CStr(drUpdated.Item("DNH_MSE_CD"))), "'", "''") & "' "                'チェーン名
        Else
            strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_MSE_NM"), True, False, "")                'チェーン名
        End If
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_BUN_CD"), True, False, "")                '部門コード
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_DEN_KBN"), True, False, "")               '伝票区分
        ' Modes 1, 3 and 9 write the single kana name strDNH_TRI_KANA and two empty literals, so
        ' Case 1 and Case 3, 9 append identical text. Other modes write the three form fields
        ' strDNH_TRI_NM1 to strDNH_TRI_NM3.
        Select Case ITZ99Z.p_intChainMod
            Case 1 'チェーン１
                strSQL = strSQL & vbCrLf & ",'" & Replace(strDNH_TRI_KANA, "'", "''") & "'"       '取引先名１
                strSQL = strSQL & vbCrLf & ",''"       '取引先名２
                strSQL = strSQL & vbCrLf & ",''"       '取引先名３
            Case 3, 9 'チェーン３、９
                strSQL = strSQL & vbCrLf & ",'" & Replace(strDNH_TRI_KANA, "'", "''") & "'"       '取引先名１
                strSQL = strSQL & vbCrLf & ",''"       '取引先名２
                strSQL = strSQL & vbCrLf & ",''"       '取引先名３
            Case Else
                strSQL = strSQL & vbCrLf & ",'" & Replace(strDNH_TRI_NM1, "'", "''") & "'"       '取引先名１
                strSQL = strSQL & vbCrLf & ",'" & Replace(strDNH_TRI_NM2, "'", "''") & "'"       '取引先名２
                strSQL = strSQL & vbCrLf & ",'" & Replace(strDNH_TRI_NM3, "'", "''") & "'"       '取引先名３
        End Select
        ' For these character columns the second argument to LPstrEditSQL is True, while the date,
        ' number and filler-number columns pass False.
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_HAT_DT"), True, False, "")                '発行日
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_BIN"), True, False, "")                   '便
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_URI_KBN"), True, False, "")               '売上区分
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_BIKO"), True, False, "")                  '備考
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_FIL_CHR1"), True, False, "")              '予備１
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_FIL_CHR2"), True, False, "")              '予備２
        ' In mode 9 the third character filler is always the fixed literal below; the row's value
        ' is ignored.
        If ITZ99Z.p_intChainMod = 9 Then
            strSQL = strSQL & vbCrLf & ", 'ｼﾞ ﾋﾂﾁﾔｸ'"                     '予備3
        Else
            strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_FIL_CHR3"), True, False, "")          '予備３
        End If
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_FIL_CHR4"), True, False, "")              '予備４
        ' In mode 3 the fifth character filler is written as the bare number 1, not as a quoted
        ' literal and not from the row.
        If ITZ99Z.p_intChainMod = 3 Then
            strSQL = strSQL & vbCrLf & ", 1"                     '予備5
        Else
            strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_FIL_CHR5"), True, False, "")          '予備５
        End If
        ' The numeric filler columns are the only ones that pass True as the third argument to
        ' LPstrEditSQL.
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_FIL_NUM1"), False, True, "")              '数値型予備１
        ' Mode 1 always stores 2 in the second numeric filler.
        If ITZ99Z.p_intChainMod = 1 Then
            strSQL = strSQL & vbCrLf & ", 2"                     '数値型予備2
        Else
            strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_FIL_NUM2"), False, True, "")          '数値型予備２
        End If
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_FIL_NUM3"), False, True, "")              '数値型予備3
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_FIL_NUM4"), False, True, "")              '数値型予備4
        ' Mode 9 always stores 1 in the fifth numeric filler.
        If ITZ99Z.p_intChainMod = 9 Then
            strSQL = strSQL & vbCrLf & ", 1"                     '数値型予備5
        Else
            strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_FIL_NUM5"), False, True, "")          '数値型予備5
        End If
        ' This is the last value taken from the row; every value after it is fixed or comes from
        ' strNow.
        strSQL = strSQL & vbCrLf & ", " & LPstrEditSQL(drUpdated.Item("DNH_TNH_DT"), False, False, "")           '担当者変更履歴
        ' On insert the collection date and the ten columns from DNH_JTS_DT through DNH_SEI_ID are
        ' NULL. Only DNH_TEL_DT is stamped with strNow.
        strSQL = strSQL & vbCrLf & ", " & "NULL"                                              '回収日
        strSQL = strSQL & vbCrLf & ",'" & strNow & "'"                       '（入力単位）取引先直送是正日
        strSQL = strSQL & vbCrLf & ", " & "NULL"                                              '受信日
        strSQL = strSQL & vbCrLf & ", " & "NULL"                                              'パック出力日
        strSQL = strSQL & vbCrLf & ", " & "NULL"                                              '伝票作成日
        strSQL = strSQL & vbCrLf & ", " & "NULL"                                              '仕訳処理日
        strSQL = strSQL & vbCrLf & ", " & "NULL"                                              '出品店出力定義変更区分
        strSQL = strSQL & vbCrLf & ", " & "NULL"                                              '出品店出力定義変更前
        strSQL = strSQL & vbCrLf & ", " & "NULL"                                              '出品店説明／下代
        strSQL = strSQL & vbCrLf & ", " & "NULL"                                              '出品店請求書／下代
        strSQL = strSQL & vbCrLf & ", " & "NULL"                                              '出品店送品書／下代
        strSQL = strSQL & vbCrLf & ", " & "NULL"                                              '成分ＩＤナンバー
        ' The registration and update categories are both 1, and both dates are strNow, so a new
        ' row starts with equal add and update stamps and a delete flag of 0.
        strSQL = strSQL & vbCrLf & ", " & "1"                                                '登録区分 = 1 :ｵﾝﾗｲﾝ
        strSQL = strSQL & vbCrLf & ",'" & strNow & "'"                       '登録処理日付  =処理日
        strSQL = strSQL & vbCrLf & ", " & "1"                                                '更新区分 =1 :ｵﾝﾗｲﾝ
        strSQL = strSQL & vbCrLf & ",'" & strNow & "'"                       '更新処理日付  =処理日
        strSQL = strSQL & vbCrLf & ", " & "0"                                                '削除Ｆ
        ' The statement ends with the closing parenthesis and no terminator. The finished text is
        ' only returned to the caller.
        strSQL = strSQL & vbCrLf & ") "
        'SQL文編集終了

        LPstrSQLDNHIns = strSQL                 '編集結果返送

    End Function
    '++++++++++++++++++++++++++++++++++++++++
    '-- 一般行情報用SQL作成
    '　　機能：一般行情報用更新SQL作成
    '++++++++++++++++++++++++++++++++++++++++
    Private Function LPstrSQLDNHUpd(ByRef blnUpdated As Boolean,        '更新対象Ｆ
                                    ByRef drOrigin As DataRow, ByRef drUpdated As DataRow) As String
        '-- ローカル変数定義
        Dim strSQL As String                '編集用SQL文字列
        ' blnUpdFlg starts False and is handed to every LPstrEditUpdSQL call below. Whatever value
        ' it holds after the last call is copied into the caller's blnUpdated.
        Dim blnUpdFlg As Boolean = False    '更新対象Ｆ（作業用）

        '更新SQL文編集
        strSQL = "UPDATE ITTDNH SET"
        ' These seven assignments are emitted on every call, even when no column differs. As a
        ' result, every update stamps DNH_JTS_DT and DNH_UPD_DT with strNow, clears the four
        ' processing columns to NULL and sets the update category to 1. The first assignment has
        ' no leading comma; each fragment appended after it starts with one, as the mode 9 line
        ' below shows.
        strSQL = strSQL & vbCrLf & " DNH_JTS_DT  = '" & strNow & "'"                                    '受信日
        strSQL = strSQL & vbCrLf & ",DNH_PCK_DT  = " & "NULL"                                           'パック出力日
        strSQL = strSQL & vbCrLf & ",DNH_DHK_DT  = " & "NULL"                                           '伝票作成日
        strSQL = strSQL & vbCrLf & ",DNH_SHK_DT  = " & "NULL"                                           '仕入確定処理日
        strSQL = strSQL & vbCrLf & ",DNH_SHH_DT  = " & "NULL"                                           '仕入変更区分
        strSQL = strSQL & vbCrLf & ",DNH_UPD_KBN = " & "1"                                              '更新区分
        strSQL = strSQL & vbCrLf & ",DNH_UPD_DT  = '" & strNow & "'"                                    '更新処理日付
        ' Each column is handled by LPstrEditUpdSQL with both the original and the edited row. The
        ' eight key columns are among them, so a key can be rewritten while the WHERE clause below
        ' still looks the row up by its original key. The first boolean is True for code and name
        ' columns and False for date and number columns.
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_SYA_CD", drOrigin, drUpdated, True, False, True)         '車輌事業所コード
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_BST_CD", drOrigin, drUpdated, True, False, True)         '部署コード
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_GRP_CD", drOrigin, drUpdated, True, False, True)         'グループコード
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_MSE_CD", drOrigin, drUpdated, True, False, True)         '明細取引先コード
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_TRI_CD", drOrigin, drUpdated, True, False, True)         '取引先コード
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_NOU_DT", drOrigin, drUpdated, False, False, True)        '納品日付
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_DEN_NO", drOrigin, drUpdated, True, False, True)         '伝票№
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_DEN_EDA", drOrigin, drUpdated, False, False, True)       '伝票枝番
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_CMH_NO", drOrigin, drUpdated, False, False, True)        '請求書№
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_DAT_KBN", drOrigin, drUpdated, True, False, True)        'データ区分
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_SYA_NM", drOrigin, drUpdated, True, False, True)         '車輌事業所名
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_BST_NM", drOrigin, drUpdated, True, False, True)         '部署名
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_GRP_NM", drOrigin, drUpdated, True, False, True)         'グループ名
        '伝票明細の中に0は入ってきていることは事前に確認済みのため、マスターを読み直す
        Select Case ITZ99Z.p_intChainMod
            ' In mode 9 the detail partner name is always reset to whatever LPsubReadMSE returns
            ' for the edited detail partner code. This line does not pass blnUpdFlg, so on its own
            ' it cannot change blnUpdated, and CStr needs a non-null code.
            Case 9 'チェーン９番の時には取引先コードの関係ないマスターを読み込み直し
                strSQL = strSQL & vbCrLf & ",DNH_MSE_NM  = '" & Replace(LPsubReadMSE(CStr(drUpdated.Item("DNH_MSE_CD"))), "'", "''") & "' "
            Case Else
                ' Every mode other than 9 handles the name like the other columns, comparing the
                ' original and edited values.
                strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_MSE_NM", drOrigin, drUpdated, True, False, True)     '明細取引先名
        End Select
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_BUN_CD", drOrigin, drUpdated, True, False, True)         '部門コード
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_DEN_KBN", drOrigin, drUpdated, True, False, True)        '伝票区分
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_TRI_NM1", drOrigin, drUpdated, True, False, True)        '取引先名１
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_TRI_NM2", drOrigin, drUpdated, True, False, True)        '取引先名２
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_TRI_NM3", drOrigin, drUpdated, True, False, True)        '取引先名３
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_HAT_DT", drOrigin, drUpdated, False, False, True)        '発行日
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_BIN", drOrigin, drUpdated, True, False, True)            '便
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_URI_KBN", drOrigin, drUpdated, True, False, True)        '売上区分
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_BIKO", drOrigin, drUpdated, True, False, True)           '備考
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_CHR1", drOrigin, drUpdated, True, False, True)       '（ＣＨＡＲ型）予備１
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_CHR2", drOrigin, drUpdated, True, False, True)       '（ＣＨＡＲ型）予備２
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_CHR3", drOrigin, drUpdated, True, False, True)       '（ＣＨＡＲ型）予備３
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_CHR4", drOrigin, drUpdated, True, False, True)       '（ＣＨＡＲ型）予備４
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_CHR5", drOrigin, drUpdated, True, False, True)       '（ＣＨＡＲ型）予備５
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_NUM1", drOrigin, drUpdated, False, False, True)      '（数値型）予備１
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_NUM2", drOrigin, drUpdated, False, False, True)      '（数値型）予備２
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_NUM3", drOrigin, drUpdated, False, False, True)      '（数値型）予備３
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_NUM4", drOrigin, drUpdated, False, False, True)      '（数値型）予備４
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_FIL_NUM5", drOrigin, drUpdated, False, False, True)      '（数値型）予備５
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_TNH_DT", drOrigin, drUpdated, False, False, True)        '担当者変更履歴
        ' The delete flag is handled like any other column. DNH_ADD_KBN and DNH_ADD_DT never
        ' appear in this SET list, so an update leaves a row's registration stamp as it was.
        strSQL = strSQL & LPstrEditUpdSQL(blnUpdFlg, "DNH_DEL_F", drOrigin, drUpdated, False, False, True)         '削除Ｆ
        ' All eight key values come from drOrigin, so the row is found as it was read even if
        ' drUpdated changes those columns. The delete statement uses the same eight columns with
        ' the same arguments.
        strSQL = strSQL & vbCrLf & "WHERE DNH_SYA_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_SYA_CD"), True, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_BST_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_BST_CD"), True, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_GRP_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_GRP_CD"), True, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_MSE_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_MSE_CD"), True, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_TRI_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_TRI_CD"), True, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_NOU_DT  = " & LPstrEditSQL(drOrigin.Item("DNH_NOU_DT"), False, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_DEN_NO  = " & LPstrEditSQL(drOrigin.Item("DNH_DEN_NO"), True, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_DEN_EDA = " & LPstrEditSQL(drOrigin.Item("DNH_DEN_EDA"), False, False, "")
        'データ更新Ｆセット
        blnUpdated = blnUpdFlg            '更新対象Ｆｾｯﾄ

        LPstrSQLDNHUpd = strSQL                 '編集結果返送
    End Function

    '++++++++++++++++++++++++++++++++++++++++
    '-- 一般行情報用SQL作成
    '　　機能：一般行情報用削除SQL作成
    '++++++++++++++++++++++++++++++++++++++++
    Private Function LPstrSQLDNHDel(ByRef drOrigin As DataRow) As String
        '-- ローカル変数定義
        Dim strSQL As String                '編集用SQL文字列

        ' The row is removed outright. DNH_DEL_F is not consulted or set, and the key values come
        ' from drOrigin exactly as in the update's WHERE clause.
        strSQL = "DELETE FROM ITTDNH"
        strSQL = strSQL & vbCrLf & "WHERE DNH_SYA_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_SYA_CD"), True, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_BST_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_BST_CD"), True, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_GRP_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_GRP_CD"), True, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_MSE_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_MSE_CD"), True, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_TRI_CD  = " & LPstrEditSQL(drOrigin.Item("DNH_TRI_CD"), True, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_NOU_DT  = " & LPstrEditSQL(drOrigin.Item("DNH_NOU_DT"), False, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_DEN_NO  = " & LPstrEditSQL(drOrigin.Item("DNH_DEN_NO"), True, False, "")
        strSQL = strSQL & vbCrLf & "AND   DNH_DEN_EDA = " & LPstrEditSQL(drOrigin.Item("DNH_DEN_EDA"), False, False, "")

        ' The statement is only returned here; the caller decides when to run it.
        LPstrSQLDNHDel = strSQL                 '編集結果返送

    End Function

End Class

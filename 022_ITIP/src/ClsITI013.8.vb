' Builds SQL statements as text for the ITTSSM and ITTSSH tables from a KSH header row and a KSM
' detail row, and returns them without running them. LPstrSQLSSMIns adds a new SSM line and
' LPstrSQLSSMUpd rewrites an existing one. LPstrSQLSSHUpd2 sets the status of SSH headers to '2'.
' Every value goes through LPstrEditSQL, which turns it into a SQL literal. The three builders
' share state: p_STRUpdateTime must hold a parsable time before they are called, and
' ITZ99Z.p_strChainCD decides whether the FIL_CHR5 column appears in both the insert and the
' update.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsITI013

    '---------------------------------------------------------------------------------------------------
    'DBに連携時刻を登録するため追加

    '---------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------
    'SSM/SQL作成
    '------------------------------------------------------------------------------------------
    Private Function LPstrSQLSSMIns(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String

        Dim txtNL As String = System.Environment.NewLine 'リターン
        Dim txtSQL As String = "" 'SQL文

        txtSQL = ""
        ' Columns are matched to the VALUES list by position only, so each column added here needs
        ' a value at the same position below. There are 31 base columns and 31 base values.
        txtSQL = "INSERT INTO ITTSSM("
        txtSQL = txtSQL & txtNL & " SSM_SYA_CD"
        txtSQL = txtSQL & txtNL & ",SSM_BST_CD"
        txtSQL = txtSQL & txtNL & ",SSM_MSE_CD"
        txtSQL = txtSQL & txtNL & ",SSM_TRI_CD"
        txtSQL = txtSQL & txtNL & ",SSM_SEI_CD"
        txtSQL = txtSQL & txtNL & ",SSM_NOU_DT"
        txtSQL = txtSQL & txtNL & ",SSM_DEN_NO"
        txtSQL = txtSQL & txtNL & ",SSM_REN_NO"
        txtSQL = txtSQL & txtNL & ",SSM_GYO_NO"
        txtSQL = txtSQL & txtNL & ",SSM_CMH_NO"
        txtSQL = txtSQL & txtNL & ",SSM_SJA_CD"
        txtSQL = txtSQL & txtNL & ",SSM_SJN_CD"
        txtSQL = txtSQL & txtNL & ",SSM_SSH_CD"
        txtSQL = txtSQL & txtNL & ",SSM_SHT_IRI"
        txtSQL = txtSQL & txtNL & ",SSM_SSH_KANA"
        txtSQL = txtSQL & txtNL & ",SSM_SIR_SU"
        txtSQL = txtSQL & txtNL & ",SSM_STN_SU"
        txtSQL = txtSQL & txtNL & ",SSM_STN_KBN"
        txtSQL = txtSQL & txtNL & ",SSM_SNS_GEN"
        txtSQL = txtSQL & txtNL & ",SSM_SNS_GAK"
        txtSQL = txtSQL & txtNL & ",SSM_SZI_KBN"
        txtSQL = txtSQL & txtNL & ",SSM_SZI_RIT"
        txtSQL = txtSQL & txtNL & ",SSM_SNO_CD"
        txtSQL = txtSQL & txtNL & ",SSM_SNO_NM"
        txtSQL = txtSQL & txtNL & ",SSM_SSI_SIT"
        txtSQL = txtSQL & txtNL & ",SSM_SSI_DT"
        txtSQL = txtSQL & txtNL & ",SSM_HTK_KBN"
        txtSQL = txtSQL & txtNL & ",SSM_HDK_KBN"
        txtSQL = txtSQL & txtNL & ",SSM_ADD_KBN"
        txtSQL = txtSQL & txtNL & ",SSM_ADD_DT"
        txtSQL = txtSQL & txtNL & ",SSM_DEL_F"

        '特定チェーン専用
        If ITZ99Z.p_strChainCD = CStr(4902220000005L) Then
            txtSQL = txtSQL & txtNL & ",SSM_FIL_CHR5"
        End If

        txtSQL = txtSQL & txtNL & ") VALUES ("

        ' The key columns up to REN_NO come from the header row drH. From GYO_NO on, the values
        ' come from the detail row drUpdated.
        txtSQL = txtSQL & txtNL & "  " & LPstrEditSQL(drH.Item("KSH_SYA_CD"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drH.Item("KSH_BST_CD"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drH.Item("KSH_MSE_CD"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drH.Item("KSH_TRI_CD"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drH.Item("KSH_SEI_CD"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drH.Item("KSH_NOU_DT"), False, True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drH.Item("KSH_DEN_NO"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drH.Item("KSH_REN_NO"), True)
        ' Numeric columns passed with blnReplace=True become 0 when the source is DBNull, not
        ' NULL.
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_GYO_NO"), False, True)
        ' The shared counter is written out directly with ToString and does not go through
        ' LPstrEditSQL, so it is always a number and never NULL.
        txtSQL = txtSQL & txtNL & ", " & p_intCMHNO.ToString
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_JAN_CD"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_KJN_CD"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_SHO_CD"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_IRISU"), False, True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_SHO_KANA"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_SU"), False, True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_JTN_SU"), False, True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_HTN_KBN"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_NSK_GEN"), False, True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_NSK_GAK"), False, True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_ZEI_KBN"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_ZEI_RIT"), False, True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_NOK_CD"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_NOK_NM"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_SIH_SIT"), True)
        txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_SIH_DT"), False, True)
        ' These are fixed values for HTK_KBN '0', HDK_KBN '1', ADD_KBN 2, ADD_DT and DEL_F 0. They
        ' do not depend on the row.
        txtSQL = txtSQL & txtNL & ", '0'"
        txtSQL = txtSQL & txtNL & ", '1'"
        txtSQL = txtSQL & txtNL & ", " & 2
        ' Any quote in the update time is doubled, so the text cannot close the literal early. The
        ' same shared time is the stamp written by LPstrSQLSSMUpd.
        txtSQL = txtSQL & txtNL & ",'" & Replace(p_STRUpdateTime, "'", "''") & "' "
        txtSQL = txtSQL & txtNL & ", " & 0

        '特定チェーン専用
        If ITZ99Z.p_strChainCD = CStr(4902220000005L) Then
            txtSQL = txtSQL & txtNL & ", " & LPstrEditSQL(drUpdated.Item("KSM_FIL_CHR5"), True)
        End If

        txtSQL = txtSQL & txtNL & ")"

        'SQL文返送
        LPstrSQLSSMIns = txtSQL
    End Function
    '------------------------------------------------------------------------------------------
    'SSHUpd2(SSH 状態区分を"2"：キャンセル or 変更 or 削除(キャンセル時のみ）)/SQL作成
    '(i)前提 動作ファイル内にKSH 振替データのKSM　SSMに存在しないデータをMAXキーで書き込み済みで
    '        KSMデータの実数(キャンセルされていないもの)がSSMにあるものとして処理を行っている
    '------------------------------------------------------------------------------------------
    Private Function LPstrSQLSSHUpd2() As String

        Dim txtNL As String = System.Environment.NewLine 'リターン
        Dim txtSQL As String = "" 'SQL文

        txtSQL = ""
        ' The join matches on seven header key columns and has no line number, so one matching KSH
        ' header marks every joined SSH row.
        txtSQL = "      UPDATE ITTSSH "
        txtSQL = txtSQL & txtNL & " INNER JOIN ITTKSH "
        txtSQL = txtSQL & txtNL & "     ON  ITTKSH.KSH_SYA_CD  = ITTSSH.SSH_SYA_CD"
        txtSQL = txtSQL & txtNL & "     AND ITTKSH.KSH_BST_CD  = ITTSSH.SSH_BST_CD"
        txtSQL = txtSQL & txtNL & "     AND ITTKSH.KSH_MSE_CD  = ITTSSH.SSH_MSE_CD"
        txtSQL = txtSQL & txtNL & "     AND ITTKSH.KSH_TRI_CD  = ITTSSH.SSH_TRI_CD"
        txtSQL = txtSQL & txtNL & "     AND ITTKSH.KSH_SEI_CD  = ITTSSH.SSH_SEI_CD"
        txtSQL = txtSQL & txtNL & "     AND ITTKSH.KSH_NOU_DT  = ITTSSH.SSH_NOU_DT"
        txtSQL = txtSQL & txtNL & "     AND ITTKSH.KSH_DEN_NO  = ITTSSH.SSH_DEN_NO"
        txtSQL = txtSQL & txtNL & " SET "
        txtSQL = txtSQL & txtNL & " ITTSSH.SSH_JYO_KBN = '2'"
        'Ｇ機能対応:書き込みを行った時刻のレコードを「変更・キャンセル」としてマーキングする(次工程フィルタのため)。
        txtSQL = txtSQL & txtNL & " WHERE (FORMAT(ITTKSH.KSH_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'"
        txtSQL = txtSQL & txtNL & " OR     FORMAT(ITTKSH.KSH_UPD_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "')"
        ' KSH headers with TEI_KBN '0' are left out, even when their time stamp matches.
        txtSQL = txtSQL & txtNL & " AND ITTKSH.KSH_TEI_KBN <> '0'"

        'SQL文返送
        LPstrSQLSSHUpd2 = txtSQL
    End Function

    '------------------------------------------------------------------------------------------
    'SSM Upd作成 Upd
    '------------------------------------------------------------------------------------------
    Private Function LPstrSQLSSMUpd(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String

        Dim txtNL As String = System.Environment.NewLine 'リターン
        Dim txtSQL As String = "" '設定するSQL文

        txtSQL = ""
        ' Only the detail columns are overwritten. The key columns, REN_NO, CMH_NO and SJN_CD stay
        ' as they were inserted.
        txtSQL = "      UPDATE ITTSSM SET "

        txtSQL = txtSQL & txtNL & " SSM_SJA_CD     = " & LPstrEditSQL(drUpdated.Item("KSM_JAN_CD"), True)
        txtSQL = txtSQL & txtNL & ",SSM_SSH_CD     = " & LPstrEditSQL(drUpdated.Item("KSM_SHO_CD"), True)
        txtSQL = txtSQL & txtNL & ",SSM_SHT_IRI    = " & LPstrEditSQL(drUpdated.Item("KSM_IRISU"), False, True)
        txtSQL = txtSQL & txtNL & ",SSM_SSH_KANA   = " & LPstrEditSQL(drUpdated.Item("KSM_SHO_KANA"), True)
        txtSQL = txtSQL & txtNL & ",SSM_SIR_SU     = " & LPstrEditSQL(drUpdated.Item("KSM_SU"), False, True)
        txtSQL = txtSQL & txtNL & ",SSM_STN_SU     = " & LPstrEditSQL(drUpdated.Item("KSM_JTN_SU"), False, True)
        txtSQL = txtSQL & txtNL & ",SSM_STN_KBN    = " & LPstrEditSQL(drUpdated.Item("KSM_HTN_KBN"), True)
        txtSQL = txtSQL & txtNL & ",SSM_SNS_GEN    = " & LPstrEditSQL(drUpdated.Item("KSM_NSK_GEN"), False, True)
        txtSQL = txtSQL & txtNL & ",SSM_SNS_GAK    = " & LPstrEditSQL(drUpdated.Item("KSM_NSK_GAK"), False, True)
        txtSQL = txtSQL & txtNL & ",SSM_SZI_KBN    = " & LPstrEditSQL(drUpdated.Item("KSM_ZEI_KBN"), True)
        txtSQL = txtSQL & txtNL & ",SSM_SZI_RIT    = " & LPstrEditSQL(drUpdated.Item("KSM_ZEI_RIT"), False, True)
        txtSQL = txtSQL & txtNL & ",SSM_SNO_CD     = " & LPstrEditSQL(drUpdated.Item("KSM_NOK_CD"), True)
        txtSQL = txtSQL & txtNL & ",SSM_SNO_NM     = " & LPstrEditSQL(drUpdated.Item("KSM_NOK_NM"), True)
        ' Here SSI_SIT is passed as a non-string value, so it is written without quotes, and a
        ' null becomes 0.
        txtSQL = txtSQL & txtNL & ",SSM_SSI_SIT    = " & LPstrEditSQL(drUpdated.Item("KSM_SIH_SIT"), False, True)
        txtSQL = txtSQL & txtNL & ",SSM_SSI_DT     = " & LPstrEditSQL(drUpdated.Item("KSM_SIH_DT"), False, True)
        ' UPD_KBN 2 and the shared update time play the same role as ADD_KBN and ADD_DT in the
        ' insert.
        txtSQL = txtSQL & txtNL & ",SSM_UPD_KBN    = " & 2
        txtSQL = txtSQL & txtNL & ",SSM_UPD_DT     ='" & Replace(p_STRUpdateTime, "'", "''") & "'"
        ' The delete flag is copied from the detail row, and a null becomes 0.
        txtSQL = txtSQL & txtNL & ",SSM_DEL_F      = " & LPstrEditSQL(drUpdated.Item("KSM_DEL_F"), False, True)

        '特定チェーン専用
        If ITZ99Z.p_strChainCD = CStr(4902220000005L) Then
            txtSQL = txtSQL & txtNL & ",SSM_FIL_CHR5  = " & LPstrEditSQL(drUpdated.Item("KSM_FIL_CHR5"), True)
        End If

        ' All eight key values, GYO_NO included, come from the detail row. The statement changes
        ' only the one SSM line whose keys all match, or none if no line matches.
        txtSQL = txtSQL & txtNL & " WHERE SSM_SYA_CD = " & LPstrEditSQL(drUpdated.Item("KSM_SYA_CD"), True)
        txtSQL = txtSQL & txtNL & " AND   SSM_BST_CD = " & LPstrEditSQL(drUpdated.Item("KSM_BST_CD"), True)
        txtSQL = txtSQL & txtNL & " AND   SSM_MSE_CD = " & LPstrEditSQL(drUpdated.Item("KSM_MSE_CD"), True)
        txtSQL = txtSQL & txtNL & " AND   SSM_TRI_CD = " & LPstrEditSQL(drUpdated.Item("KSM_TRI_CD"), True)
        txtSQL = txtSQL & txtNL & " AND   SSM_SEI_CD = " & LPstrEditSQL(drUpdated.Item("KSM_SEI_CD"), True)
        txtSQL = txtSQL & txtNL & " AND   SSM_NOU_DT = " & LPstrEditSQL(drUpdated.Item("KSM_NOU_DT"), False, True)
        txtSQL = txtSQL & txtNL & " AND   SSM_DEN_NO = " & LPstrEditSQL(drUpdated.Item("KSM_DEN_NO"), True)
        txtSQL = txtSQL & txtNL & " AND   SSM_GYO_NO = " & LPstrEditSQL(drUpdated.Item("KSM_GYO_NO"), False, True)

        '設定SQL文返送
        LPstrSQLSSMUpd = txtSQL
    End Function
    '---------------------------------------------------------------------------------------------------
    ' 引数 1 つの形(.2 .3 .9 が使う): 値が文字列なら引用符で囲み、数値はそのまま
    Private Function LPstrEditSQL(ByRef objCol As Object) As String
        ' DBNull is not a String, so a null value reaches the two-argument overload with blnString
        ' False and blnReplace False, and the result is the literal NULL.
        Return LPstrEditSQL(objCol, TypeOf objCol Is String)
    End Function
    Private Function LPstrEditSQL(ByRef objCol As Object, _
                              ByVal blnString As Boolean, _
                              Optional ByVal blnReplace As Boolean = False, _
                              Optional ByVal txtDefault As String = "") As String

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'カラム編集（SQL）
        '
        'カラムがNULLの時に戻される値を置き換えるかどうか指定できます
        '
        'INPUT   : カラム値,String型かどうか,置き換えるかどうか,置き換える値
        'RETURN  : SQL用データ
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        If IsDBNull(objCol) Then
            ' For a DBNull value, blnReplace chooses between a substitute value and NULL. Non-null
            ' values ignore both blnReplace and txtDefault.
            If blnReplace = True Then
                If blnString = True Then
                    ' A string column with no default becomes '' here, not NULL.
                    LPstrEditSQL = "'" & txtDefault & "'"
                Else
                    ' A numeric substitute falls back to "0". For example, KSM_SU null with
                    ' (False, True) gives 0.
                    If txtDefault = String.Empty Then
                        LPstrEditSQL = "0"
                    Else
                        ' A numeric default is inserted exactly as given, with no quoting or
                        ' checking.
                        LPstrEditSQL = txtDefault
                    End If
                End If
            Else
                LPstrEditSQL = "NULL"
            End If
            Exit Function
        End If

        Dim objColTemp As Object
        ' Every non-null value, numeric ones included, is converted to text first, so the result
        ' is always a string fragment.
        objColTemp = CStr(objCol)

        If blnString = True Then
            ' Quotes are doubled before the value is wrapped. For example, O'NEIL becomes
            ' 'O''NEIL'.
            objColTemp = Replace(objColTemp, "'", "''") 'シングルクォーテーションの置き換え

            LPstrEditSQL = "'" & objColTemp & "'"
        Else
            ' The text of a non-string value is inserted without quotes or escaping.
            LPstrEditSQL = objColTemp
        End If
    End Function

    '---------------------------------------------------------------------------------------------------
    'UPD文のSET句の要素作成
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
                                   ByVal strColName As String, _
                                   ByVal strColName2 As String, _
                                   ByRef dr As DataRow, _
                                   ByVal blnString As Boolean, _
                                   Optional ByVal blnComma As Boolean = True) As String

        ' A column is left out of the SET clause (empty result) when it is DBNull, when it is
        ' blank or spaces-only for strings, or when it is zero for numbers.
        If IsDBNull(dr.Item(strColName)) Then
            LPstrEditUpdSQL = String.Empty
            Exit Function
        End If

        If blnString = True Then
            If Trim(CType(dr.Item(strColName), String)) = String.Empty Then
                LPstrEditUpdSQL = String.Empty
                Exit Function
            End If
        Else
            ' Val returns 0 for text that does not start with a number, so such values are also
            ' skipped. This also means the function cannot set a column to 0.
            If Val(dr.Item(strColName)) = 0 Then
                LPstrEditUpdSQL = String.Empty
                Exit Function
            End If
        End If

        Dim txtNL As String = System.Environment.NewLine 'リターン
        Dim txtStr As String = String.Empty

        ' The first element of a SET clause has no leading comma. For example, with blnComma True,
        ' value 5 and strColName2 "SSM_SIR_SU", the result is a newline followed by ",SSM_SIR_SU =
        ' 5".
        If blnComma = True Then
            txtStr = txtNL & ","
        Else
            txtStr = txtNL
        End If
        ' The value goes through LPstrEditSQL with blnReplace False. It is never null at this
        ' point, so only quoting and escaping apply.
        txtStr = txtStr & strColName2 & " = " & LPstrEditSQL(dr.Item(strColName), blnString)

        ' The flag is only ever set to True here. The caller must clear it before building a
        ' clause and can then check it to see whether any element was added.
        blnUpdated = True
        LPstrEditUpdSQL = txtStr
    End Function

End Class

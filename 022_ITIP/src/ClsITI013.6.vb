' Builds the text of one UPDATE statement for the ITTSSH table from a DataRow whose KSH_ columns
' map onto SSH_ columns, passing almost every value through LPstrEditSQL with per-column flags.
' The status codes SSH_SHO_KBN and SSH_JYO_KBN are chosen from KSH_TEI_KBN and the blnsai
' argument. Both update-time columns take the shared field p_STRUpdateTime as it stands at call
' time. Two extra columns are set only for one chain code, and the row is located by seven key
' columns. Option Strict Off lets the code compare the DataRow's Object values directly with
' strings.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ITZP

Partial Public Class ClsITI013

    ''********************************************************************************
    ''*  機能      : UPDATE文生成処理
    ''*  返り値    : UPDATE文
    ''*  機能説明  : ITTSSHテーブルを更新する文を作成する
    ''********************************************************************************
    Private Function LPstrSQLSSHUpd(ByRef drUpdated As DataRow, ByRef blnsai As Boolean) As String
        'UPDATE文生成処理
        Dim STR_CRLF, STR_UPD As String

        ' Every clause starts on a new line. The first SET item has no leading comma and each
        ' later one starts with ",", so the column list stays valid however many optional items
        ' follow.
        STR_CRLF = vbCrLf

        'ITTSSH(出荷ヘッダ)に登録する
        STR_UPD = ""
        '/* UPDATE              */
        STR_UPD = "      UPDATE ITTSSH "
        '/* SET                 */
        STR_UPD = STR_UPD & STR_CRLF & " SET "
        '/* 出荷日             */
        STR_UPD = STR_UPD & STR_CRLF & " ITTSSH.SSH_SHT_DT    = " & LPstrEditSQL(drUpdated("KSH_HAT_DT"), False, True, "")
        '/* 出荷時刻             */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SJU_DT    = " & LPstrEditSQL(drUpdated("KSH_JUR_DT"), False, True, "")
        '/* 出荷時取区分         */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_STO_KBN   = " & LPstrEditSQL(drUpdated("KSH_TOK_KBN"), True, False, "")
        '/* 出荷時機器コード     */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SKI_CD    = " & LPstrEditSQL(drUpdated("KSH_KIK_CD"), True, False, "")
        '/* 出荷時メッセージ     */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SMSG      = " & LPstrEditSQL(drUpdated("KSH_MSG"), True, False, "")
        '/* 出荷時伝票№コード */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SKD_NO    = " & LPstrEditSQL(drUpdated("KSH_KDN_NO"), True, False, "")
        '/* 出荷時停区分         */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_STE_KBN   = " & LPstrEditSQL(drUpdated("KSH_TEI_KBN"), True, False, "")
        '/* 出荷時納品区分       */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SND_KBN   = " & LPstrEditSQL(drUpdated("KSH_NDN_KBN"), True, False, "")
        '/* 出荷時ルート区分     */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SRO_KBN   = " & LPstrEditSQL(drUpdated("KSH_ROT_KBN"), True, False, "")
        '/* 請求書発行メッセージ */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SNS_MSG   = " & LPstrEditSQL(drUpdated("KSH_NSK_MSG"), True, False, "")
        '/* 請求書出日           */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SSI_DT    = " & LPstrEditSQL(drUpdated("KSH_SIM_DT"), False, True, "")
        '/* 請求書発行金額       */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SNG_GOU   = " & LPstrEditSQL(drUpdated("KSH_NGK_GOU"), False, True, "")
        '/* 請求書発行先カナ     */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SSI_KANA  = " & LPstrEditSQL(drUpdated("KSH_SEI_KANA"), True, False, "")
        '/* 請求書発行先名       */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SSI_NM    = " & LPstrEditSQL(drUpdated("KSH_SEI_NM"), True, False, "")
        '/* 請求書完納先カナ     */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SSE_KANA  = " & LPstrEditSQL(drUpdated("KSH_MSE_KANA"), True, False, "")
        '/* 請求書完納先名       */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SSE_NM    = " & LPstrEditSQL(drUpdated("KSH_MSE_NM"), True, False, "")
        '/* 請求書発行先コード   */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SSI_CD    = " & LPstrEditSQL(drUpdated("KSH_HSI_CD"), True, False, "")
        '/* 納品書納品先コード   */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SNS_CD    = " & LPstrEditSQL(drUpdated("KSH_NNS_CD"), True, False, "")
        '/* 納品書納品先カナ     */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SNS_KANA  = " & LPstrEditSQL(drUpdated("KSH_NOS_KANA"), True, False, "")
        '/* 納品書納品先名       */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SNS_NM    = " & LPstrEditSQL(drUpdated("KSH_NOS_NM"), True, False, "")
        '/* 停止、消してたものがある*/
        If drUpdated("KSH_TEI_KBN") <> "0" Then
            '/* 処理区分             */
            STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SHO_KBN   = '1'"
            '/* 出荷状態区分         */
            STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_JYO_KBN   = '2'"
        Else
            ' Reached only when KSH_TEI_KBN is "0". The other branch sends every value other than
            ' "0" to '1'/'2' without looking at blnsai. Traced: with KSH_TEI_KBN "0" and blnsai
            ' True, SHO becomes '0' and JYO becomes '1'. With blnsai False they become '1' and
            ' '0'. With KSH_TEI_KBN "1", they become '1' and '2' either way.
            If blnsai Then
                '/* 処理区分             */
                STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SHO_KBN   = '0'"
                '/* 出荷状態区分         */
                STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_JYO_KBN   = '1'"
            Else
                '/* 処理区分             */
                STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SHO_KBN   = '1'"
                '/* 出荷状態区分         */
                STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_JYO_KBN   = '0'"
            End If
        End If
        '/* 納品書納品日         */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_FIL_NUM1  = " & LPstrEditSQL(drUpdated("KSH_NOU_DT"), False, True, "")
        '/* 連券№                 */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_FIL_CHR1  = " & LPstrEditSQL(drUpdated("KSH_REN_NO"), True, False, "")

        '/* 出荷更新日時         */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_SJN_DT    ='" & p_STRUpdateTime & "'"

        '/* 連動更新区分         */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_UPD_KBN   = " & CStr(2L)
        '/* 出荷更新日時         */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_UPD_DT    ='" & p_STRUpdateTime & "'"


        'カスタマイズされた↓↓↓
        '/* DEL_F               */
        STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_DEL_F     = " & LPstrEditSQL(drUpdated("KSH_DEL_F"), False, True, "")

        ' Only when ITZ99Z.p_strChainCD equals this fixed code are SSH_FIL_CHR4 and SSH_FIL_CHR5
        ' added, so the statement's column list depends on that shared value. For SSH_FIL_CHR4,
        ' the four LPstrEditSQL results for KSH_FIL_NUM1 to KSH_FIL_NUM4 are joined back to back
        ' with no separator. The assigned text is their plain concatenation.
        If ITZ99Z.p_strChainCD = CStr(4902220000005L) Then
            '/* 数量               */
            STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_FIL_CHR4  = " & LPstrEditSQL(drUpdated("KSH_FIL_NUM1"), True, True, "") & LPstrEditSQL(drUpdated("KSH_FIL_NUM2"), True, True, "") & LPstrEditSQL(drUpdated("KSH_FIL_NUM3"), True, True, "") & LPstrEditSQL(drUpdated("KSH_FIL_NUM4"), True, True, "")
            '/* メモ               */
            STR_UPD = STR_UPD & STR_CRLF & ",ITTSSH.SSH_FIL_CHR5  = " & LPstrEditSQL(drUpdated("KSH_FIL_CHR5"), True, False, "")
        End If

        '/* WHERE               */
        STR_UPD = STR_UPD & STR_CRLF & " WHERE ITTSSH.SSH_SYA_CD   = " & LPstrEditSQL(drUpdated("KSH_SYA_CD"), True, False, "")
        ' Each key condition is ANDed, so only a row matching all seven KSH_ key values is
        ' updated. If any one differs, the statement matches nothing, and this function does not
        ' check that.
        STR_UPD = STR_UPD & STR_CRLF & " AND   ITTSSH.SSH_BST_CD   = " & LPstrEditSQL(drUpdated("KSH_BST_CD"), True, False, "")
        STR_UPD = STR_UPD & STR_CRLF & " AND   ITTSSH.SSH_MSE_CD   = " & LPstrEditSQL(drUpdated("KSH_MSE_CD"), True, False, "")
        STR_UPD = STR_UPD & STR_CRLF & " AND   ITTSSH.SSH_TRI_CD   = " & LPstrEditSQL(drUpdated("KSH_TRI_CD"), True, False, "")
        STR_UPD = STR_UPD & STR_CRLF & " AND   ITTSSH.SSH_SEI_CD   = " & LPstrEditSQL(drUpdated("KSH_SEI_CD"), True, False, "")
        ' KSH_NOU_DT appears both here as a key and in SET as SSH_FIL_NUM1, with the same flags.
        ' The value used to find the row is therefore also copied into that column.
        STR_UPD = STR_UPD & STR_CRLF & " AND   ITTSSH.SSH_NOU_DT   = " & LPstrEditSQL(drUpdated("KSH_NOU_DT"), False, True, "")
        STR_UPD = STR_UPD & STR_CRLF & " AND   ITTSSH.SSH_DEN_NO   = " & LPstrEditSQL(drUpdated("KSH_DEN_NO"), True, False, "")
        ' Only the SQL text is returned. Execution and any row-count check are left to the caller.
        LPstrSQLSSHUpd = STR_UPD

    End Function

End Class

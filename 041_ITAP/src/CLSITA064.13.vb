' Builds SQL text for the ITTDNH header table from DataRow objects and returns it without running
' it. The update builder compares an original row with an edited row column by column through
' LPstrEditUpdSQL and reports through its ByRef flag whether any compared column differed. The
' delete builder needs only the original row. Both locate the target row by the same eight key
' columns, always read from the original row, so the two key lists must be kept in step when a key
' column is added or removed.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports System.Data.SqlClient

Imports ITOP.CLSITOPDB
Imports ITOP.MSGBOX
Imports ITOP.CMNMOD

Partial Public Class CLSITA064
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------
    '○ 機能　： ＳＱＬ文作成処理（伝票ヘッダ UPDATE ※内訳部分の変動チェック無し）
    '
    '○ 引数　： ARG1  : 更新有無フラグ(True:更新有り、False:更新無し）
    '           ARG2  : 更新前レコード（Key値共通）
    '           ARG3  : 更新後レコード（Key値共通）
    '
    '○ 戻り値：　作成ＳＱＬ文
    '
    '○ 備考　：
    '-------------------------------------------------------------------------------
    Private Function LPstrSQLDNHUpd(ByRef blnUpdated As Boolean, ByRef drOrigin As DataRow, ByRef drUpdated As DataRow) As String

        Dim strBuf As String                     '文字列バッファ
        ' Starts False and is handed to every LPstrEditUpdSQL call; only its value after the last
        ' call is copied to blnUpdated, so the fixed assignments at the top never affect it.
        Dim blnVariation As Boolean

        Const C_CR_LF As String = vbCr & vbLf        'デバッグ用に改行を付加する
        blnVariation = False

        '//UPDATEヘッダ部
        strBuf = "UPDATE ITTDNH SET" & C_CR_LF & " DNH_JTS_DT  = '" & strNow & "'"
        ' These assignments are written on every update whatever the comparison finds: four date
        ' columns are cleared to NULL, DNH_UPD_KBN becomes 1, and DNH_JTS_DT and DNH_UPD_DT both
        ' take the same strNow text, so the two stamps always match.
        strBuf = strBuf & C_CR_LF & ",DNH_PCK_DT  = " & "NULL"
        strBuf = strBuf & C_CR_LF & ",DNH_DHK_DT  = " & "NULL"
        strBuf = strBuf & C_CR_LF & ",DNH_SHK_DT  = " & "NULL"
        strBuf = strBuf & C_CR_LF & ",DNH_SHH_DT  = " & "NULL"
        strBuf = strBuf & C_CR_LF & ",DNH_UPD_KBN = " & "1"
        strBuf = strBuf & C_CR_LF & ",DNH_UPD_DT  = '" & strNow & "'"

        '//UPDATE項目部
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_SYA_CD", drOrigin, drUpdated, True, False, True)
        ' Each column gets one call with both rows, and the last two flags are False, True for
        ' every column. The key columns are also passed, so an edited key value can appear in the
        ' SET part while the WHERE part still finds the row by its old key.
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_BST_CD", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_GRP_CD", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_MSE_CD", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_TRI_CD", drOrigin, drUpdated, True, False, True)
        ' The first flag is False for DNH_NOU_DT, DNH_DEN_EDA, DNH_CMH_NO, DNH_HAT_DT, DNH_TNH_DT,
        ' DNH_DEL_F and the DNH_FIL_NUM columns, and True for the others; the WHERE part uses the
        ' same choice for NOU_DT and DEN_EDA, so keep them aligned.
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_NOU_DT", drOrigin, drUpdated, False, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_DEN_NO", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_DEN_EDA", drOrigin, drUpdated, False, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_CMH_NO", drOrigin, drUpdated, False, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_DAT_KBN", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_SYA_NM", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_BST_NM", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_GRP_NM", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_MSE_NM", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_BUN_CD", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_DEN_KBN", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_TRI_NM1", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_TRI_NM2", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_TRI_NM3", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_HAT_DT", drOrigin, drUpdated, False, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_BIN", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_URI_KBN", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_BIKO", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_FIL_CHR1", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_FIL_CHR2", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_FIL_CHR3", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_FIL_CHR4", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_FIL_CHR5", drOrigin, drUpdated, True, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_FIL_NUM1", drOrigin, drUpdated, False, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_FIL_NUM2", drOrigin, drUpdated, False, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_FIL_NUM3", drOrigin, drUpdated, False, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_FIL_NUM4", drOrigin, drUpdated, False, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_FIL_NUM5", drOrigin, drUpdated, False, False, True)
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_TNH_DT", drOrigin, drUpdated, False, False, True)
        ' A new header column must be added to this block, before the WHERE part, so that its
        ' assignment stays inside the SET list.
        strBuf = strBuf & LPstrEditUpdSQL(blnVariation, "DNH_DEL_F", drOrigin, drUpdated, False, False, True)

        '//UPDATE検索キー部
        strBuf = strBuf & C_CR_LF & "WHERE DNH_SYA_CD  = " & LPstrEditSQL(drOrigin("DNH_SYA_CD"), True, False, "")
        ' Key values come from drOrigin, not drUpdated, so the statement targets the row as it was
        ' stored before editing. For example, if the edited row carries a new DNH_DEN_NO, the
        ' condition still uses the old number and the update reaches the existing row.
        strBuf = strBuf & C_CR_LF & "AND   DNH_BST_CD  = " & LPstrEditSQL(drOrigin("DNH_BST_CD"), True, False, "")
        strBuf = strBuf & C_CR_LF & "AND   DNH_GRP_CD  = " & LPstrEditSQL(drOrigin("DNH_GRP_CD"), True, False, "")
        strBuf = strBuf & C_CR_LF & "AND   DNH_MSE_CD  = " & LPstrEditSQL(drOrigin("DNH_MSE_CD"), True, False, "")
        strBuf = strBuf & C_CR_LF & "AND   DNH_TRI_CD  = " & LPstrEditSQL(drOrigin("DNH_TRI_CD"), True, False, "")
        strBuf = strBuf & C_CR_LF & "AND   DNH_NOU_DT  = " & LPstrEditSQL(drOrigin("DNH_NOU_DT"), False, False, "")
        strBuf = strBuf & C_CR_LF & "AND   DNH_DEN_NO  = " & LPstrEditSQL(drOrigin("DNH_DEN_NO"), True, False, "")
        strBuf = strBuf & C_CR_LF & "AND   DNH_DEN_EDA = " & LPstrEditSQL(drOrigin("DNH_DEN_EDA"), False, False, "")

        ' Set only here, after every comparison has run, so a caller sees True when at least one
        ' compared column differed; the returned text is a full UPDATE either way.
        blnUpdated = blnVariation             '変動有無

        ' The caller decides from blnUpdated whether to execute this text.
        Return strBuf
    End Function

    '-------------------------------------------------------------------------------
    '○ 機能　： ＳＱＬ文作成処理（伝票ヘッダ DELETE）
    '
    '○ 引数　： ARG1  : 削除対象レコード
    '
    '○ 戻り値：　作成ＳＱＬ文
    '
    '○ 備考　：
    '-------------------------------------------------------------------------------
    Private Function LPstrSQLDNHDel(ByRef drOrigin As DataRow) As String

        Dim strBuf As String             '文字列バッファ

        ' The line breaks are whitespace to SQL, so the statement runs the same with or without
        ' them.
        Const C_CR_LF As String = vbCr & vbLf      'デバッグ用に改行を付加する

        'DELETEヘッダ部
        strBuf = "DELETE FROM ITTDNH"

        'DELETE検索キー部
        strBuf = strBuf & C_CR_LF & "WHERE DNH_SYA_CD  = " & LPstrEditSQL(drOrigin("DNH_SYA_CD"), True, False, "")
        ' These eight conditions must match the WHERE part of the update builder column for
        ' column, so both statements address the same row.
        strBuf = strBuf & C_CR_LF & "AND   DNH_BST_CD  = " & LPstrEditSQL(drOrigin("DNH_BST_CD"), True, False, "")
        strBuf = strBuf & C_CR_LF & "AND   DNH_GRP_CD  = " & LPstrEditSQL(drOrigin("DNH_GRP_CD"), True, False, "")
        strBuf = strBuf & C_CR_LF & "AND   DNH_MSE_CD  = " & LPstrEditSQL(drOrigin("DNH_MSE_CD"), True, False, "")
        strBuf = strBuf & C_CR_LF & "AND   DNH_TRI_CD  = " & LPstrEditSQL(drOrigin("DNH_TRI_CD"), True, False, "")
        strBuf = strBuf & C_CR_LF & "AND   DNH_NOU_DT  = " & LPstrEditSQL(drOrigin("DNH_NOU_DT"), False, False, "")
        strBuf = strBuf & C_CR_LF & "AND   DNH_DEN_NO  = " & LPstrEditSQL(drOrigin("DNH_DEN_NO"), True, False, "")
        strBuf = strBuf & C_CR_LF & "AND   DNH_DEN_EDA = " & LPstrEditSQL(drOrigin("DNH_DEN_EDA"), False, False, "")

        ' Only the statement text is returned; it is executed outside this method.
        Return strBuf
    End Function


End Class

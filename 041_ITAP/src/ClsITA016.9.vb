' Builds the text of two INSERT statements, one for the returns detail table ITTHPM and one for
' the payment header table ITTSHH, and returns it as a string for the caller to run. Each value
' comes from a DataRow column passed through LPstrEditSQL, apart from fixed kind codes and audit
' columns. The detail builder takes its key columns from the header row drH and its line columns
' from drUpdated. Under chain mode 3 it trims the shop code and slip number. Both builders stamp
' the add and update columns with 2 and strReceive and set the delete flag to 0.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA016

    '2015.4.29 返品明細のINSERT用SQLを作成する。
    Private Function LPstrSQLDNMIns_Henpin(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String
        ' strSQL is built by repeated concatenation with a CRLF between items. The line breaks
        ' only lay out the text, and each value after the first carries its own leading comma so
        ' the list stays valid.
        Dim strSQL As String
        Dim CRLF As String = vbCrLf

        strSQL = "INSERT INTO ITTHPM("
        strSQL = strSQL & CRLF & "HPM_REC_KBN"
        strSQL = strSQL & CRLF & ", HPM_DAT_KBN"
        strSQL = strSQL & CRLF & ", HPM_SYA_CD"
        strSQL = strSQL & CRLF & ", HPM_TRI_CD"
        strSQL = strSQL & CRLF & ", HPM_MSE_CD"
        strSQL = strSQL & CRLF & ", HPM_DEN_NO"
        strSQL = strSQL & CRLF & ", HPM_HEN_DT"
        strSQL = strSQL & CRLF & ", HPM_GYO_NO"
        strSQL = strSQL & CRLF & ", HPM_JAN_CD"
        strSQL = strSQL & CRLF & ", HPM_SHO_NM"
        strSQL = strSQL & CRLF & ", HPM_RTN_JURYO"
        strSQL = strSQL & CRLF & ", HPM_RTN_SU"
        strSQL = strSQL & CRLF & ", HPM_GEN_TAN"
        strSQL = strSQL & CRLF & ", HPM_BAI_TAN"
        strSQL = strSQL & CRLF & ", HPM_GEN_GAK"
        strSQL = strSQL & CRLF & ", HPM_BAI_GAK"
        strSQL = strSQL & CRLF & ", HPM_TRI_HIN"
        strSQL = strSQL & CRLF & ", HPM_SHO_KKK"
        strSQL = strSQL & CRLF & ", HPM_SIGN"
        strSQL = strSQL & CRLF & ", HPM_FIL_CHR1"
        strSQL = strSQL & CRLF & ", HPM_FIL_CHR2"
        strSQL = strSQL & CRLF & ", HPM_FIL_CHR3"
        strSQL = strSQL & CRLF & ", HPM_FIL_CHR4"
        strSQL = strSQL & CRLF & ", HPM_FIL_CHR5"
        strSQL = strSQL & CRLF & ", HPM_FIL_NUM1"
        strSQL = strSQL & CRLF & ", HPM_FIL_NUM2"
        strSQL = strSQL & CRLF & ", HPM_FIL_NUM3"
        strSQL = strSQL & CRLF & ", HPM_FIL_NUM4"
        strSQL = strSQL & CRLF & ", HPM_FIL_NUM5"
        strSQL = strSQL & CRLF & ", HPM_ADD_KBN"
        strSQL = strSQL & CRLF & ", HPM_ADD_DT"
        strSQL = strSQL & CRLF & ", HPM_UPD_KBN"
        strSQL = strSQL & CRLF & ", HPM_UPD_DT"
        strSQL = strSQL & CRLF & ", HPM_DEL_F"
        strSQL = strSQL & CRLF & ") VALUES ("
        ' Values are matched to columns by position only, so any column added, removed or moved
        ' above needs the same change here; there are 34 columns and 34 values. 'D' and '04' are
        ' fixed record and data kind codes for every row built.
        strSQL = strSQL & CRLF & "'D'"
        strSQL = strSQL & CRLF & ", '04'"
        ' Company, customer, shop, slip number and return date come from the header row drH, not
        ' drUpdated, so every detail line built for one header shares these keys.
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drH.Item("HPH_SYA_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drH.Item("HPH_TRI_CD"))
        ' Under chain mode 3 only the last 3 characters of the shop code are kept, e.g. "01234"
        ' becomes "234"; a code of 3 or fewer characters passes whole. Other modes store it as it
        ' is.
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & CRLF & ", " & LPstrEditSQL(Right(drH("HPH_MSE_CD"), 3))
            Case Else
                strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drH.Item("HPH_MSE_CD"))
        End Select
        ' The same mode check applies to the slip number, keeping its last 7 characters, e.g.
        ' "0000012345678" becomes "2345678".
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL = strSQL & CRLF & ", " & LPstrEditSQL(Right(drH("HPH_DEN_NO"), 7))
            Case Else
                strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drH.Item("HPH_DEN_NO"))
        End Select
        ' The date is passed with False as a second argument, like the filler numbers below,
        ' unlike the code columns, which use the one-argument form.
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drH.Item("HPH_HEN_DT"), False)
        ' From here on, line values come from drUpdated under its own HPM_ column names.
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_GYO_NO"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_JAN_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_SHO_NM"))
        ' Weight, quantity, unit prices and amounts add a third argument True, which the filler
        ' numbers below do not pass.
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_RTN_JURYO"), False, True)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_RTN_SU"), False, True)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_GEN_TAN"), False, True)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_BAI_TAN"), False, True)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_GEN_GAK"), False, True)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_BAI_GAK"), False, True)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_TRI_HIN"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_SHO_KKK"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_SIGN"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_FIL_CHR1"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_FIL_CHR2"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_FIL_CHR3"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_FIL_CHR4"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_FIL_CHR5"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_FIL_NUM1"), False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_FIL_NUM2"), False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_FIL_NUM3"), False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_FIL_NUM4"), False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated.Item("HPM_FIL_NUM5"), False)
        ' 2 goes to both the add and update kind columns. strReceive is quoted straight into both
        ' date columns without LPstrEditSQL, so it must already be in a form the database accepts
        ' for those columns. 0 goes to the delete flag.
        strSQL = strSQL & CRLF & ", 2"
        strSQL = strSQL & CRLF & ",'" & strReceive & "'"
        strSQL = strSQL & CRLF & ", 2"
        strSQL = strSQL & CRLF & ",'" & strReceive & "'"
        strSQL = strSQL & CRLF & ", 0"
        strSQL = strSQL & CRLF & ") "
        Return strSQL
    End Function
    '2015.4.10 支払ヘッダのINSERT用SQLを作成する。
    Private Function LPstrSQLDNHIns_Shiharai(ByRef drUpdated As DataRow) As String
        Dim strSQL As String
        Dim CRLF As String = vbCrLf

        ' The payment header statement has 23 columns and 23 positional values. All data values
        ' come from the single drUpdated row, which already uses SHH_ column names.
        strSQL = "INSERT INTO ITTSHH("
        strSQL = strSQL & CRLF & "SHH_REC_KBN"
        strSQL = strSQL & CRLF & ", SHH_DAT_KBN"
        strSQL = strSQL & CRLF & ", SHH_SYA_CD"
        strSQL = strSQL & CRLF & ", SHH_TRI_CD"
        strSQL = strSQL & CRLF & ", SHH_KIKAN_ST"
        strSQL = strSQL & CRLF & ", SHH_KIKAN_ED"
        strSQL = strSQL & CRLF & ", SHH_FIL_CHR1"
        strSQL = strSQL & CRLF & ", SHH_FIL_CHR2"
        strSQL = strSQL & CRLF & ", SHH_FIL_CHR3"
        strSQL = strSQL & CRLF & ", SHH_FIL_CHR4"
        strSQL = strSQL & CRLF & ", SHH_FIL_CHR5"
        strSQL = strSQL & CRLF & ", SHH_FIL_NUM1"
        strSQL = strSQL & CRLF & ", SHH_FIL_NUM2"
        strSQL = strSQL & CRLF & ", SHH_FIL_NUM3"
        strSQL = strSQL & CRLF & ", SHH_FIL_NUM4"
        strSQL = strSQL & CRLF & ", SHH_FIL_NUM5"
        strSQL = strSQL & CRLF & ", SHH_JRL_DT"
        strSQL = strSQL & CRLF & ", SHH_SHL_DT"
        strSQL = strSQL & CRLF & ", SHH_ADD_KBN"
        strSQL = strSQL & CRLF & ", SHH_ADD_DT"
        strSQL = strSQL & CRLF & ", SHH_UPD_KBN"
        strSQL = strSQL & CRLF & ", SHH_UPD_DT"
        strSQL = strSQL & CRLF & ", SHH_DEL_F"
        strSQL = strSQL & CRLF & ") VALUES ("
        ' Fixed record kind 'H' and data kind '12' for every header built.
        strSQL = strSQL & CRLF & "'H'"
        strSQL = strSQL & CRLF & ", '12'"
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_SYA_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_TRI_CD"))
        ' The period start and end pass False, False as extra arguments, as do the five filler
        ' numbers below.
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_KIKAN_ST"), False, False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_KIKAN_ED"), False, False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_FIL_CHR1"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_FIL_CHR2"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_FIL_CHR3"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_FIL_CHR4"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_FIL_CHR5"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_FIL_NUM1"), False, False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_FIL_NUM2"), False, False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_FIL_NUM3"), False, False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_FIL_NUM4"), False, False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("SHH_FIL_NUM5"), False, False)
        ' The two date columns SHH_JRL_DT and SHH_SHL_DT are always inserted as NULL by this
        ' builder.
        strSQL = strSQL & CRLF & ", NULL"
        strSQL = strSQL & CRLF & ", NULL"
        ' The audit columns match the detail insert: kind 2 and strReceive for add and update, and
        ' delete flag 0.
        strSQL = strSQL & CRLF & ", 2"
        strSQL = strSQL & CRLF & ",'" & strReceive & "'"
        strSQL = strSQL & CRLF & ", 2"
        strSQL = strSQL & CRLF & ",'" & strReceive & "'"
        strSQL = strSQL & CRLF & ", 0"
        strSQL = strSQL & CRLF & ") "
        Return strSQL
    End Function
End Class

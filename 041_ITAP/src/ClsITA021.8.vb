' Builds the text of SQL UPDATE statements for a delivery slip header table (ITTDNH) and its
' detail table (ITTDNM). Each statement is keyed from drOrigin, and selected columns are compared
' against drUpdated. Both functions stamp fixed columns with the shared strNow value, then call
' LPstrEditUpdSQL once per compared column. LPstrEditUpdSQL appends a SET fragment and sets a
' ByRef flag, which is handed back as blnUpdated alongside the statement. strNow must already hold
' the intended timestamp before either function runs.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports ITZP
Imports ITYP
Imports ITOP

Partial Public Class ClsITA021
    Inherits System.Windows.Forms.Form

#Region "サブルーチン"

#Region "SQL生成関数"

    ''' <summary>
    ''' 納品書出力管理SQL(UPDATE)生成
    ''' </summary>
    ''' <param name="blnUpdated">データ更新フラグ(Ref 出力)</param>
    ''' <param name="drOrigin">更新元(納品書出力ヘッダ)データ行</param>
    ''' <param name="drUpdated">更新先(納品書出力管理)データ行</param>
    ''' <returns>生成SQL文字列</returns>
    ''' <remarks></remarks>
    Private Function LPstrSQLDNHUpd(ByRef blnUpdated As Boolean, _
                                ByRef drOrigin As DataRow, _
                                ByRef drUpdated As DataRow) As String

        ' A locally declared Boolean starts as False on every call, so no earlier result carries
        ' into this one.
        Dim blnEdited As Boolean

        LPstrSQLDNHUpd = ""
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & "UPDATE ITTDNH SET"
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & " DNH_JTS_DT  = '" & strNow & "'"

        ' These four date columns are cleared on every header update, whatever the two rows hold.
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & ",DNH_PCK_DT  = NULL"
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & ",DNH_DHK_DT  = NULL"
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & ",DNH_SHK_DT  = NULL"
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & ",DNH_SHH_DT  = NULL"

        ' The literal 2 goes into DNH_UPD_KBN, and DNH_UPD_DT reuses strNow, so it matches
        ' DNH_JTS_DT within one statement.
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & ",DNH_UPD_KBN = 2"
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & ",DNH_UPD_DT  = '" & strNow & "'"

        ' DNH_TNH_DT is the only compared column here, so blnEdited reflects this one call; its
        ' fragment follows the fixed SET items.
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & LPstrEditUpdSQL(blnEdited, "DNH_TNH_DT", drOrigin, drUpdated, False, False, True)

        ' The key reads DNM_-prefixed columns from drOrigin; these eight values are the same ones
        ' that open the WHERE in LPstrSQLDNMUpd, so both statements address the same slip.
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & "WHERE DNH_SYA_CD  = " & LPstrEditSQL(drOrigin("DNM_SYA_CD"), True, False)
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & "AND   DNH_BST_CD  = " & LPstrEditSQL(drOrigin("DNM_BST_CD"), True, False)
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & "AND   DNH_GRP_CD  = " & LPstrEditSQL(drOrigin("DNM_GRP_CD"), True, False)
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & "AND   DNH_MSE_CD  = " & LPstrEditSQL(drOrigin("DNM_MSE_CD"), True, False)
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & "AND   DNH_TRI_CD  = " & LPstrEditSQL(drOrigin("DNM_TRI_CD"), True, False)
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & "AND   DNH_NOU_DT  = " & LPstrEditSQL(drOrigin("DNM_NOU_DT"), False, False)
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & "AND   DNH_DEN_NO  = " & LPstrEditSQL(drOrigin("DNM_DEN_NO"), True, False)
        LPstrSQLDNHUpd = LPstrSQLDNHUpd & vbCrLf & "AND   DNH_DEN_EDA = " & LPstrEditSQL(drOrigin("DNM_DEN_EDA"), False, False)

        ' The string is returned either way; the fixed SET items keep it a complete UPDATE even
        ' when no compared column contributed.
        blnUpdated = blnEdited

    End Function

    ''' <summary>
    ''' 納品書出力管理SQL(UPDATE)生成
    ''' </summary>
    ''' <param name="blnUpdated">データ更新フラグ(Ref 出力)</param>
    ''' <param name="drOrigin">更新元(納品書出力明細)データ行</param>
    ''' <param name="drUpdated">更新先(納品書出力管理)データ行</param>
    ''' <returns>生成SQL文字列</returns>
    ''' <remarks></remarks>
    Private Function LPstrSQLDNMUpd(ByRef blnUpdated As Boolean, _
                                ByRef drOrigin As DataRow, _
                                ByRef drUpdated As DataRow) As String

        Dim blnEdited As Boolean

        blnEdited = False
        LPstrSQLDNMUpd = "UPDATE ITTDNM SET "
        ' The detail stamps mirror the header ones, with shared strNow and an update division of
        ' 2, but no date columns are cleared here.
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & " DNM_JTS_DT  = '" & strNow & "'"
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & ",DNM_UPD_KBN = 2"
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & ",DNM_UPD_DT  = '" & strNow & "'"

        ' Quantity, unit price and amount columns are each compared in the same way, and all of
        ' them write to the same blnEdited.
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(blnEdited, "DNM_HTN_SU", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(blnEdited, "DNM_SU", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(blnEdited, "DNM_GEN_TAN", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(blnEdited, "DNM_BAI_TAN", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(blnEdited, "DNM_GEN_GAK", drOrigin, drUpdated, False, False, True)

        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(blnEdited, "DNM_BAI_GAK", drOrigin, drUpdated, False, False, True)

        ' DNM_KPN_RYU is the only compared column passed True as the first option flag.
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(blnEdited, "DNM_KPN_RYU", drOrigin, drUpdated, True, False, True)

        ' DNM_IRISU is compared only when ITZ99Z.p_intChainMod is 8; for any other value it stays
        ' out of the SET list and cannot touch blnEdited.
        Select Case ITZ99Z.p_intChainMod
            Case 8
                LPstrSQLDNMUpd = LPstrSQLDNMUpd & LPstrEditUpdSQL(blnEdited, "DNM_IRISU", drOrigin, drUpdated, False, False, True)

        End Select

        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & "WHERE DNM_SYA_CD  = " & LPstrEditSQL(drOrigin("DNM_SYA_CD"), True, False)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & "AND   DNM_BST_CD  = " & LPstrEditSQL(drOrigin("DNM_BST_CD"), True, False)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & "AND   DNM_GRP_CD  = " & LPstrEditSQL(drOrigin("DNM_GRP_CD"), True, False)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & "AND   DNM_MSE_CD  = " & LPstrEditSQL(drOrigin("DNM_MSE_CD"), True, False)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & "AND   DNM_TRI_CD  = " & LPstrEditSQL(drOrigin("DNM_TRI_CD"), True, False)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & "AND   DNM_NOU_DT  = " & LPstrEditSQL(drOrigin("DNM_NOU_DT"), False, False)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & "AND   DNM_DEN_NO  = " & LPstrEditSQL(drOrigin("DNM_DEN_NO"), True, False)
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & "AND   DNM_DEN_EDA = " & LPstrEditSQL(drOrigin("DNM_DEN_EDA"), False, False)
        ' DNM_GYO_NO is a ninth key column beyond the header's eight, so this statement narrows to
        ' the detail line with that number.
        LPstrSQLDNMUpd = LPstrSQLDNMUpd & vbCrLf & "AND   DNM_GYO_NO  = " & LPstrEditSQL(drOrigin("DNM_GYO_NO"), True, False)

        blnUpdated = blnEdited

    End Function

#End Region

#Region "初期値を設定する"

#End Region

#End Region

#Region "変数定数宣言"

#Region " サブルーチンで使用する変数　&　定数 "

#End Region

#End Region

End Class

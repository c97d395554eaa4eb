' Builds the INSERT statements for one header row in ITTNHH and one detail row in ITTNHM by string
' concatenation. Each statement draws on a DataRow with DNH_/DNM_ columns, the shared strNow
' timestamp, the session codes on ITZ99Z and the form's input controls. LPblnSelectCheck requires
' both the cboMSE and cboBUMON selections to be filled. Text values go through LPstrSqlText before
' they are quoted, and quantities go through LPdecOpeRound. GetBindTrn_KPN turns a KPN_RYU code
' into a "code:name" label taken from the sub-configuration dataset.
Imports ITZP
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Public Class ClsITOPIP011
    Inherits System.Windows.Forms.Form

#Region "フィールド"

#End Region
#Region "メソッド"
    '-------------------------------------------------------------------------------
    '   機能：検索項目に入力されている項目をチェックする
    '   引数：なし
    '   戻値：正常：True、異常：False
    '-------------------------------------------------------------------------------
    Private Function LPblnSelectCheck() As Boolean

        ' Trimming makes a selection of only spaces count as empty, and either empty combo fails
        ' the whole check.
        If Trim(cboMSE.Text) = String.Empty Or Trim(cboBUMON.Text) = String.Empty Then
            'ASNデータ対象の抽出条件は、すべて選択して下さい
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "ASNデータ対象の抽出条件は、すべて選択して下さい", Me.Text)
            ' Message 93 is already shown at this point, so the caller only has to test the
            ' Boolean result.
            Return False
        End If
        Return True

    End Function
    '-------------------------------------------------------------------------------
    '   機能：ITTNHHに該当するレコードが存在しない時の
    '         インサート文作成
    '   引数：drcTemp IN データ行
    '   戻値：インサート文
    '-------------------------------------------------------------------------------
    Private Function strSQLInsNHH(ByRef drcTemp As DataRow) As String
        Dim strSQL As String

        ' The column list and the VALUES list are parallel, so adding, removing or reordering a
        ' column needs the matching change in the values below.
        strSQL = "INSERT INTO ITTNHH("
        strSQL = strSQL & vbCrLf & " NHH_SYA_CD"
        strSQL = strSQL & vbCrLf & ",NHH_TRI_CD"
        strSQL = strSQL & vbCrLf & ",NHH_NOU_DT"
        strSQL = strSQL & vbCrLf & ",NHH_MSE_CD"
        strSQL = strSQL & vbCrLf & ",NHH_BUN_CD"
        strSQL = strSQL & vbCrLf & ",NHH_KEY_DATE"
        strSQL = strSQL & vbCrLf & ",NHH_NOU_TIME"
        strSQL = strSQL & vbCrLf & ",NHH_SHK_DT"
        strSQL = strSQL & vbCrLf & ",NHH_SHK_TIME"
        strSQL = strSQL & vbCrLf & ",NHH_TTL_KONSU"
        strSQL = strSQL & vbCrLf & ",NHH_TTL_HTNSU"
        strSQL = strSQL & vbCrLf & ",NHH_TTL_SU"
        strSQL = strSQL & vbCrLf & ",NHH_TRN_METHD"
        strSQL = strSQL & vbCrLf & ",NHH_HTN_SU"
        strSQL = strSQL & vbCrLf & ",NHH_SU"
        strSQL = strSQL & vbCrLf & ",NHH_TRI_NM"
        strSQL = strSQL & vbCrLf & ",NHH_MSE_NM"
        strSQL = strSQL & vbCrLf & ",NHH_KON_NO"
        strSQL = strSQL & vbCrLf & ",NHH_SHK_KONSU"
        strSQL = strSQL & vbCrLf & ",NHH_SWK_CD"
        strSQL = strSQL & vbCrLf & ",NHH_KON_HTNSU"
        strSQL = strSQL & vbCrLf & ",NHH_KON_SOSU"
        strSQL = strSQL & vbCrLf & ",NHH_KSIZ_TATE"
        strSQL = strSQL & vbCrLf & ",NHH_KSIZ_YOKO"
        strSQL = strSQL & vbCrLf & ",NHH_KSIZ_TAKA"
        strSQL = strSQL & vbCrLf & ",NHH_KON_JURYO"
        strSQL = strSQL & vbCrLf & ",NHH_CASE_KBN"
        strSQL = strSQL & vbCrLf & ",NHH_NHL_DT"
        strSQL = strSQL & vbCrLf & ",NHH_KGL_DT"
        strSQL = strSQL & vbCrLf & ",NHH_SKL_DT"
        strSQL = strSQL & vbCrLf & ",NHH_ASNK_DT"
        strSQL = strSQL & vbCrLf & ",NHH_ASNS_DT"
        strSQL = strSQL & vbCrLf & ",NHH_ADD_KBN"
        strSQL = strSQL & vbCrLf & ",NHH_ADD_DT"
        strSQL = strSQL & vbCrLf & ",NHH_UPD_KBN"
        strSQL = strSQL & vbCrLf & ",NHH_UPD_DT"
        strSQL = strSQL & vbCrLf & ",NHH_DEL_F"
        strSQL = strSQL & vbCrLf & ") VALUES ("
        strSQL = strSQL & vbCrLf & " '" & ITZ99Z.p_strChainCD & "'"
        strSQL = strSQL & vbCrLf & ",'" & ITZ99Z.p_strVenderCD & "'"
        ' DNH_TNH_DT goes in unquoted here as a number, whereas strSQLInsNHM quotes the same
        ' field.
        strSQL = strSQL & vbCrLf & "," & drcTemp("DNH_TNH_DT")
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(drcTemp("DNH_MSE_CD")) & "'"
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(drcTemp("DNH_BUN_CD")) & "'"
        ' The same strNow value is written to NHH_KEY_DATE, NHH_ASNK_DT, NHH_ADD_DT and
        ' NHH_UPD_DT, so all timestamps on the row agree.
        strSQL = strSQL & vbCrLf & ",'" & strNow & "'"
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(Trim(txtNOU_TIME.Text)) & "'"
        ' The picker date is formatted as yyyyMMdd and converted with CLng, giving an eight-digit
        ' number rather than a date literal.
        strSQL = strSQL & vbCrLf & "," & CLng(Format(dtpSyukkabi.Value, "yyyyMMdd"))
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(Trim(txtSyukkaTime.Text)) & "'"
        ' The total package count is the case count plus the box count, for example 3 cases and 2
        ' boxes give 5. The two counts are also stored separately in NHH_HTN_SU and NHH_SU.
        strSQL = strSQL & vbCrLf & "," & (Convert.ToDouble(numCase_SU.ValueText) + Convert.ToDouble(numHako_SU.ValueText))
        strSQL = strSQL & vbCrLf & ",0"
        strSQL = strSQL & vbCrLf & ",0"
        strSQL = strSQL & vbCrLf & ",''"
        strSQL = strSQL & vbCrLf & "," & Convert.ToDouble(numCase_SU.ValueText)
        strSQL = strSQL & vbCrLf & "," & Convert.ToDouble(numHako_SU.ValueText)
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(Trim(CStr(drcTemp("DNH_TRI_NM")))) & "'"
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(Trim(CStr(drcTemp("DNH_MSE_NM")))) & "'"
        ' NHH_KON_NO receives this fixed literal, and NHH_SHK_KONSU is fixed at 1.
        strSQL = strSQL & vbCrLf & ",'11111111111111111111'"
        strSQL = strSQL & vbCrLf & ",1"
        strSQL = strSQL & vbCrLf & ",''"
        strSQL = strSQL & vbCrLf & ",0"
        strSQL = strSQL & vbCrLf & ",0"
        ' numHIGH feeds NHH_KSIZ_TAKA and numCase_JR feeds NHH_KON_JURYO. These numbers are
        ' emitted unquoted.
        strSQL = strSQL & vbCrLf & "," & Convert.ToDouble(numTATE.ValueText)
        strSQL = strSQL & vbCrLf & "," & Convert.ToDouble(numYOKO.ValueText)
        strSQL = strSQL & vbCrLf & "," & Convert.ToDouble(numHIGH.ValueText)
        strSQL = strSQL & vbCrLf & "," & Convert.ToDouble(numCase_JR.ValueText)
        strSQL = strSQL & vbCrLf & ",''"
        ' NHH_NHL_DT, NHH_KGL_DT and NHH_SKL_DT start as NULL, then NHH_ASNK_DT gets strNow while
        ' NHH_ASNS_DT stays NULL.
        strSQL = strSQL & vbCrLf & ", NULL"
        strSQL = strSQL & vbCrLf & ", NULL"
        strSQL = strSQL & vbCrLf & ", NULL"
        strSQL = strSQL & vbCrLf & ",'" & strNow & "'"
        strSQL = strSQL & vbCrLf & ", NULL"
        ' The new row is marked with add and update kind 1 and delete flag 0.
        strSQL = strSQL & vbCrLf & ", 1"
        strSQL = strSQL & vbCrLf & ",'" & strNow & "'"
        strSQL = strSQL & vbCrLf & ", 1"
        strSQL = strSQL & vbCrLf & ",'" & strNow & "'"
        strSQL = strSQL & vbCrLf & ", 0"
        strSQL = strSQL & vbCrLf & ") "

        Return strSQL

    End Function
    '-------------------------------------------------------------------------------
    '   機能：ITTNHMに該当するレコードが存在しない時の
    '         インサート文作成
    '   引数：drUpdated IN データ行、mode IN 区分(0・1)
    '   戻値：インサート文
    '-------------------------------------------------------------------------------
    Private Function strSQLInsNHM(ByRef drUpdated As DataRow, ByVal mode As Integer) As String
        Dim strSQL As String

        ' mode changes only NHM_KPN_FLG, NHM_SYU_SU and NHM_KPN_SU; every other value comes from
        ' the row or is a constant.
        strSQL = "INSERT INTO ITTNHM("
        strSQL = strSQL & vbCrLf & " NHM_SYA_CD"
        strSQL = strSQL & vbCrLf & ",NHM_TRI_CD"
        strSQL = strSQL & vbCrLf & ",NHM_NOU_DT"
        strSQL = strSQL & vbCrLf & ",NHM_MSE_CD"
        strSQL = strSQL & vbCrLf & ",NHM_BUN_CD"
        strSQL = strSQL & vbCrLf & ",NHM_DEN_NO"
        strSQL = strSQL & vbCrLf & ",NHM_GYO_NO"
        strSQL = strSQL & vbCrLf & ",NHM_KPN_FLG"
        strSQL = strSQL & vbCrLf & ",NHM_JAN_CD"
        strSQL = strSQL & vbCrLf & ",NHM_SHO_NM"
        strSQL = strSQL & vbCrLf & ",NHM_H_JAN_CD"
        strSQL = strSQL & vbCrLf & ",NHM_S_JAN_CD"
        strSQL = strSQL & vbCrLf & ",NHM_HAT_DT"
        strSQL = strSQL & vbCrLf & ",NHM_IRISU"
        strSQL = strSQL & vbCrLf & ",NHM_HTN_SU"
        strSQL = strSQL & vbCrLf & ",NHM_SU"
        strSQL = strSQL & vbCrLf & ",NHM_SYU_SU"
        strSQL = strSQL & vbCrLf & ",NHM_GEN_TAN"
        strSQL = strSQL & vbCrLf & ",NHM_BAI_TAN"
        strSQL = strSQL & vbCrLf & ",NHM_GEN_KEI"
        strSQL = strSQL & vbCrLf & ",NHM_BAI_KEI"
        strSQL = strSQL & vbCrLf & ",NHM_KPN_SU"
        strSQL = strSQL & vbCrLf & ",NHM_KPN_RYU"
        strSQL = strSQL & vbCrLf & ",NHM_HAT_KBN"
        strSQL = strSQL & vbCrLf & ",NHM_DEN_KBN"
        strSQL = strSQL & vbCrLf & ",NHM_URI_KBN"
        strSQL = strSQL & vbCrLf & ",NHM_SHO_KBN"
        strSQL = strSQL & vbCrLf & ",NHM_SHO_RITU"
        strSQL = strSQL & vbCrLf & ",NHM_ADD_KBN"
        strSQL = strSQL & vbCrLf & ",NHM_ADD_DT"
        strSQL = strSQL & vbCrLf & ",NHM_UPD_KBN"
        strSQL = strSQL & vbCrLf & ",NHM_UPD_DT"
        strSQL = strSQL & vbCrLf & ",NHM_DEL_F"
        strSQL = strSQL & vbCrLf & ") VALUES ("
        strSQL = strSQL & vbCrLf & " '" & ITZ99Z.p_strChainCD & "'"
        strSQL = strSQL & vbCrLf & ",'" & ITZ99Z.p_strVenderCD & "'"
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(drUpdated("DNH_TNH_DT")) & "'"
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(drUpdated("DNH_MSE_CD")) & "'"
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(drUpdated("DNH_BUN_CD")) & "'"
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(drUpdated("DNH_DEN_NO")) & "'"
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(drUpdated("DNM_GYO_NO")) & "'"
        ' mode must be 0 or 1, because only those cases append a value here and in the later
        ' Select blocks, keeping the VALUES list the same length as the column list.
        Select Case mode
            Case 0
                strSQL = strSQL & vbCrLf & ",'0'"
            Case 1
                strSQL = strSQL & vbCrLf & ",'1'"
        End Select

        With ITZ99Z.p_ITZ09A
            ' The JAN code is written to both NHM_JAN_CD and NHM_H_JAN_CD, and NHM_S_JAN_CD gets
            ' an empty string.
            strSQL = strSQL & vbCrLf & ",'" & .ReSNGL(CStr(drUpdated("DNM_JAN_CD"))) & "'"
            strSQL = strSQL & vbCrLf & ",'" & .ReSNGL(CStr(drUpdated("DNM_SHO_NM"))) & "'"
            strSQL = strSQL & vbCrLf & ",'" & .ReSNGL(CStr(drUpdated("DNM_JAN_CD"))) & "'"
        End With

        strSQL = strSQL & vbCrLf & ",''"
        strSQL = strSQL & vbCrLf & "," & drUpdated("DNH_HAT_DT")
        strSQL = strSQL & vbCrLf & "," & drUpdated("DNM_IRISU")
        strSQL = strSQL & vbCrLf & "," & drUpdated("DNM_HTN_SU")

        ' DNM_TEI_SU is stored in NHM_SU after truncation through case 10 of LPdecOpeRound, so
        ' 12.7 becomes 12.
        strSQL = strSQL & vbCrLf & "," & LPdecOpeRound(CDec(drUpdated("DNM_TEI_SU")), 0, 10)
        ' In mode 0 the truncated DNM_SU becomes NHM_SYU_SU; in mode 1 that quantity is 0.
        Select Case mode
            Case 0
                strSQL = strSQL & vbCrLf & "," & LPdecOpeRound(CDec(drUpdated("DNM_SU")), 0, 10)
            Case 1
                strSQL = strSQL & vbCrLf & ",0"

        End Select

        strSQL = strSQL & vbCrLf & "," & drUpdated("DNM_GEN_TAN")
        strSQL = strSQL & vbCrLf & "," & drUpdated("DNM_BAI_TAN")
        ' The amount columns DNM_GEN_GAK and DNM_BAI_GAK feed the NHM_GEN_KEI and NHM_BAI_KEI
        ' totals.
        strSQL = strSQL & vbCrLf & "," & drUpdated("DNM_GEN_GAK")
        strSQL = strSQL & vbCrLf & "," & drUpdated("DNM_BAI_GAK")
        ' Mode 0 writes KPN_SU as 0. Mode 1 reads a KPN_SU column from the row, so that column
        ' must exist there. Both modes copy DNM_KPN_RYU.
        Select Case mode
            Case 0
                strSQL = strSQL & vbCrLf & ",0"
                strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(drUpdated("DNM_KPN_RYU")) & "'"
            Case 1
                strSQL = strSQL & vbCrLf & "," & LPdecOpeRound(CDec(drUpdated("KPN_SU")), 0, 10)

                strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(drUpdated("DNM_KPN_RYU")) & "'"
        End Select

        ' NHM_HAT_KBN is always the literal 5, and DNH_DEN_KBN fills both NHM_DEN_KBN and
        ' NHM_URI_KBN.
        strSQL = strSQL & vbCrLf & ",'" & "5" & "'"
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(drUpdated("DNH_DEN_KBN")) & "'"
        strSQL = strSQL & vbCrLf & ",'" & LPstrSqlText(drUpdated("DNH_DEN_KBN")) & "'"
        strSQL = strSQL & vbCrLf & ",0"
        strSQL = strSQL & vbCrLf & ",0"
        strSQL = strSQL & vbCrLf & ", 1"
        strSQL = strSQL & vbCrLf & ",'" & strNow & "'"
        strSQL = strSQL & vbCrLf & ", 1"
        strSQL = strSQL & vbCrLf & ",'" & strNow & "'"
        strSQL = strSQL & vbCrLf & ", 0"
        strSQL = strSQL & vbCrLf & ") "

        Return strSQL

    End Function

    ''' <summary>
    ''' Concatenating with String.Empty turns Nothing or DBNull into an empty string before ReSNGL,
    ''' so null columns become '' in the SQL.
    ''' </summary>
    Private Function LPstrSqlText(ByVal objValue As Object) As String
        Return ITZ99Z.p_ITZ09A.ReSNGL(CStr(String.Empty & objValue))
    End Function
    '-------------------------------------------------------------------------------
    '   機能   :区分値(KPN_RYU)から「区分値:名称」を取得する
    '   引数   :(I)区分値
    '   戻り値 :「区分値:名称」(該当なしの時は区分値)
    '-------------------------------------------------------------------------------
    Private Function GetBindTrn_KPN(ByVal KPN_NUM As String) As String
        Dim Cnt As Integer
        Dim strRESULT As String = String.Empty
        Dim rowsData() As DataRow

        Cnt = 0

        ' The key is put inside a DataTable filter expression, so single quotes in it are doubled
        ' to keep the expression valid.
        rowsData = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select _
                    ("Kubun = 'ITTDNM' and Key1 = 'KPN_RYU' and key2 = '" & CStr(String.Empty & KPN_NUM).Replace("'", "''") & "'")

        If rowsData.Length > 0 Then
            ' Each matching row overwrites strRESULT, so with several matches the last one wins.
            ' For Key2 "01" with Value "A", the result is "01:A".
            For Cnt = rowsData.GetLowerBound(0) To rowsData.GetUpperBound(0)

                strRESULT = rowsData(Cnt)("Key2")
                strRESULT = strRESULT & ":"
                strRESULT = strRESULT & rowsData(Cnt)("Value")
            Next
        End If

        ' A matched row always yields at least ":", so an empty result means no match, and the
        ' code is returned unchanged.
        If strRESULT = String.Empty Then
            GetBindTrn_KPN = KPN_NUM
        Else
            GetBindTrn_KPN = strRESULT
        End If

    End Function

    ''' <summary>
    ''' Codes 1, 2 and 3 delegate to ITOPIP777 with intDec digits. Code 10 ignores intDec and
    ''' applies Fix, which truncates toward zero, so -2.7 gives -2.
    ''' </summary>
    Private Function LPdecOpeRound(ByVal decPara As Decimal, ByVal intDec As Integer, ByVal intRoundOperation As Integer) As Decimal
        '「切り捨て」
        Select Case intRoundOperation
            Case 1
                LPdecOpeRound = ITOPIP777.RoundDown(decPara, intDec)
                Exit Function
                '「四捨五入」
            Case 2
                LPdecOpeRound = ITOPIP777.Round(decPara, intDec)
                Exit Function
                '「切り上げ」
            Case 3
                LPdecOpeRound = ITOPIP777.RoundUp(decPara, intDec)
                Exit Function
                '「小数点以下切り捨て」
            Case 10
                LPdecOpeRound = Fix(decPara)
                Exit Function
            ' Any unlisted code behaves like code 1.
            Case Else
                LPdecOpeRound = ITOPIP777.RoundDown(decPara, intDec)
                Exit Function
        End Select
    End Function
#End Region
End Class

' Purges old order data for the current chain and vendor codes held in ITZ99Z, deleting child
' detail rows before their header rows, then master rows flagged as deleted, then operation logs.
' The second SubmitDelete covers a different set of tables. Both SubmitDelete overloads optionally
' finish with LP_OutSideDB, which opens a second database named in system configuration and
' deletes from tables listed there. The cutoff fields strDataSave and strLogSave must be set by
' the caller as slash dates. The first delete step of each path rewrites strDataSave in place into
' yyyyMMdd digits, and every later step builds its SQL from that rewritten value, so the steps
' must run in the order shown.
Imports System.Data.OleDb
Imports ITOP

''' <summary>
''' Holds two cutoff strings shared by all steps; the caller assigns them before calling
''' SubmitDelete, and the delete steps overwrite them with their digit-only form, so one instance
''' holds the stripped value after a run.
''' </summary>
Public Class ClsITF022
    '********************************************************************************
    '*　@機能：  削除（戻し処理付）クラスメイン
    '********************************************************************************

    '基底クラスのインスタンス
    Dim ITZ99Z As ITZP.ClsITZ99Z

    'テーブルクラス
    Dim ITF099 As ClsITF099

    '***************************************************************
    '変数宣言(Global)
    '***************************************************************
    '削除基準日
    Public strDataSave As String
    '操作ログ保存基準日
    Public strLogSave As String


    '***************************************************************
    '変換処理(Public)
    '***************************************************************
    '******************************************************************************
    ' 機能      : ｺﾝｽﾄﾗｸﾀ
    ' 返り値    :
    ' 機能説明  :
    ' 備考      :
    '******************************************************************************
    Public Sub New()
        '基底クラスのインスタンスを生成
        ITZ99Z = New ITZP.ClsITZ99Z(False)

        'テーブルクラス
        ITF099 = New ClsITF099
    End Sub

    '******************************************************************************
    ' 機能      : ｺﾝｽﾄﾗｸﾀ
    ' 返り値    :
    ' 機能説明  :
    ' 備考      :
    '******************************************************************************
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                   ByRef paraITF099 As ClsITF099)

        '基底クラスのインスタンスを生成
        ITZ99Z = paraITZ99Z

        'テーブルクラス
        ITF099 = paraITF099
    End Sub

    '******************************************************************************
    ' 機能      : 削除処理（発注データ削除あり）
    ' 返り値    : 削除処理OK:True
    '           : 削除処理NG:False
    ' 機能説明  :
    ' 備考      :
    '******************************************************************************
    Public Function SubmitDelete(ByVal strNow As String) As Boolean

        ' Runs before any stripping, so CDate still sees the slash form. When the cutoff is on or
        ' before 1980/01/01, it is always earlier than today too, so this refuses only those very
        ' old or empty-date cutoffs; any later cutoff passes through.
        If #1/1/1980# >= CDate(strDataSave) And CDate(strDataSave) < CDate(Format(CDate(strNow), "yyyy/MM/dd")) Then
            Return False
        End If

        '自動発注仮登録データの削除
        If Not LP_JyDelete("") Then
            ' Must run first: besides purging ITTDNM/ITTDNH, it converts strDataSave to yyyyMMdd,
            ' and LP_OutSideDB below relies on that converted value.
            Return False
        End If

        '発注マスタの削除
        If Not LP_MstDelete("") Then
            ' An empty mode removes only master rows whose delete flag is non-zero.
            Return False
        End If

        '操作ログデータの削除
        If Not LP_LogDelete("") Then
            ' Uses strLogSave, not strDataSave, as its cutoff, and converts that field in place
            ' the same way.
            Return False
        End If

        'DB消し込み
        If Not LP_OutSideDB() Then
            ' No transaction is opened here, so a False from this or any earlier step leaves the
            ' deletions already executed in place.
            Return False
        End If

        Return True
    End Function

    '******************************************************************************
    ' 機能      : 削除処理（発注データ削除あり）
    ' 返り値    : 削除処理OK:True
    '           : 削除処理NG:False
    ' 機能説明  :
    ' 備考      :
    '******************************************************************************
    Public Function SubmitDelete(ByVal strNow As String, ByVal strNSK As String) As Boolean

        ' Same guard as the other overload, again evaluated on the slash-form cutoff.
        If #1/1/1980# >= CDate(strDataSave) And CDate(strDataSave) < CDate(Format(CDate(strNow), "yyyy/MM/dd")) Then
            Return False
        End If
        '自動発注仮登録データの削除
        If Not LP_JyDelete_Nsk("") Then
            ' Converts strDataSave to yyyyMMdd; LP_SyDelete and LP_SiDelete do not convert it
            ' themselves and need this to run before them.
            Return False
        End If

        '酒屋発注済データの削除
        If Not LP_SyDelete("") Then
            ' Deletes the ITTSSM and ITTSSS detail rows and then the ITTSSH headers, using the
            ' already converted cutoff.
            Return False
        End If

        '卸発注済データの削除
        If Not LP_SiDelete("") Then
            ' Deletes the ITTKSM detail rows and then the ITTKSH headers, again depending on the
            ' earlier conversion.
            Return False
        End If

        '操作ログデータの削除
        If Not LP_LogDelete("") Then
            Return False
        End If

        'DB消し込み
        Select Case ITZ99Z.p_intChainMod
            ' On this path the external database purge runs only when the chain mode is 10; any
            ' other mode skips it and the method still returns True.
            Case 10
                If Not LP_OutSideDB() Then
                    Return False
                End If
        End Select

        Return True
    End Function

    '******************************************************************************
    ' 機能      : 削除処理（発注データ削除あり）
    ' 返り値    : 削除処理OK:True
    '           : 削除処理NG:False
    ' 機能説明  :
    ' 備考      :
    '******************************************************************************
    Public Function SubmitDeleteAll() As Boolean


    End Function

    '******************************************************************************
    ' 機能      : 自動発注処理データの削除処理
    ' 返り値    : 削除処理OK:True
    '           : 削除処理NG:False
    ' 機能説明  :
    ' 備考      :
    '******************************************************************************
    Private Function LP_JyDelete(ByVal strMode As String) As Boolean

        Dim strSQL As String
        Dim objDS As New DataSet("tempDS")
        Dim objDT As New DataTable
        Dim objDR As DataRow
        Dim objDC As DataColumn
        Dim i As Integer
        ' These hold the previous row's values until the column loop overwrites them, because they
        ' are declared once for the whole method.
        Dim strSyaCD, strGrpCD, strTriCD, strMseCD, strDenCd As String
        Dim intEda As Integer
        Dim strNouDT As Long

        ' InStr is 1-based and Remove is 0-based, so InStr-1 points at the first "/" itself; two
        ' passes remove both slashes and Mid keeps eight characters, turning a zero-padded
        ' yyyy/MM/dd into yyyyMMdd. This needs two slashes in the value and fails on a value that
        ' has already been converted.
        strDataSave = strDataSave.Remove(InStr(strDataSave, "/") - 1, 1)
        strDataSave = strDataSave.Remove(InStr(strDataSave, "/") - 1, 1)
        strDataSave = Mid(strDataSave, 1, 8)
        ' **********************************************************************
        ' 目的 : 指定グループに該当する発注者情報を取得する
        ' **********************************************************************
        strSQL = ""
        ' The order of this select list matters: the column loop below assigns values by position,
        ' so the first seven columns must stay in this order.
        strSQL = strSQL & "SELECT DNH_SYA_CD,DNH_GRP_CD,DNH_TRI_CD,DNH_MSE_CD," & vbCrLf
        strSQL = strSQL & " DNH_DEN_NO,DNH_DEN_EDA,DNH_NOU_DT,DNH_ADD_DT,DNH_SHS_DT" & vbCrLf
        strSQL = strSQL & "FROM ITTDNH " & vbCrLf
        strSQL = strSQL & "WHERE DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        strSQL = strSQL & "AND   DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' " & vbCrLf
        ' Only the literal "ALL" drops the cutoff; every caller here passes "", so only rows with
        ' a delivery date up to the cutoff are picked.
        If strMode <> "ALL" Then
            strSQL = strSQL & "AND   DNH_NOU_DT IS NOT NULL " & vbCrLf
            ' The cutoff goes in unquoted, so the delivery date column is compared as a number, as
            ' in 20240131 <= yyyyMMdd digits.
            strSQL = strSQL & "AND   DNH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        ' The rows land in the data set's first table; if the query fails and no table exists,
        ' Tables(0) throws inside the Try below and the method returns False.
        ITZ99Z.p_ITZ09D.OpenDataSet(objDS, "tempDT", strSQL)
        Try
            ' With no matching headers there are also no details or headers to delete, so success
            ' is returned before any DELETE runs.
            If objDS.Tables(0).Rows.Count = 0 Then
                '該当データなし
                Return True
            End If
        Catch ex As Exception
            ' The full exception goes to a message box, and the short message is written to the
            ' log along with the class and method name.
            MsgBox(ex.ToString)
            ITZ99Z.WriteLog(New String() {"ClsITF022", "LP_JyDelete", ex.Message})
            Return False
        End Try

        ' 不要となるデータを削除する。
        For Each objDT In objDS.Tables

            ' Each selected header row yields one DELETE on the detail table, keyed by that
            ' header's full key.
            For Each objDR In objDT.Rows
                '-----------------------------------------------------------------------
                ' 品目毎に登録内容をレコードに設定する
                '-----------------------------------------------------------------------
                i = 0
                For Each objDC In objDT.Columns
                    ' A database null is DBNull, not Nothing, so this test is always true and i
                    ' counts every column; positions line up one-to-one with the select list.
                    If Not objDR(objDC) Is Nothing Then
                        i = i + 1
                        ' Positions 8 and 9 (add and send dates) match no case and are read but
                        ' ignored.
                        Select Case i
                            Case 1
                                strSyaCD = CType(objDR(objDC), String)
                            Case 2
                                strGrpCD = CType(objDR(objDC), String)
                            Case 3
                                strTriCD = CType(objDR(objDC), String)
                            Case 4
                                strMseCD = CType(objDR(objDC), String)
                            Case 5
                                strDenCd = CType(objDR(objDC), String)
                            Case 6
                                intEda = CType(objDR(objDC), Integer)
                            Case 7
                                ' The IS NOT NULL filter keeps DBNull out of this Long cast in the
                                ' normal mode; in "ALL" mode a null delivery date would make CType
                                ' throw here, outside the Try.
                                strNouDT = CType(objDR(objDC), Long)
                        End Select
                    End If
                Next
                '-----------------------------------------------------------------------
                ' 自動発注仮登録データ（明細）の削除
                '-----------------------------------------------------------------------
                strSQL = "DELETE FROM ITTDNM " & vbCrLf
                ' Text key parts go through SqlText so that embedded quotes are doubled, while the
                ' branch number and delivery date are written as bare numbers.
                strSQL = strSQL & " WHERE ITTDNM.DNM_SYA_CD = '" & SqlText(strSyaCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDNM.DNM_GRP_CD = '" & SqlText(strGrpCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDNM.DNM_TRI_CD = '" & SqlText(strTriCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDNM.DNM_MSE_CD = '" & SqlText(strMseCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDNM.DNM_DEN_NO = '" & SqlText(strDenCd) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDNM.DNM_DEN_EDA = " & CStr(intEda) & vbCrLf
                strSQL = strSQL & " AND   ITTDNM.DNM_NOU_DT = " & CStr(strNouDT) & vbCrLf

                ' The loop stops at the first failed delete, and detail rows removed for earlier
                ' headers stay removed.
                If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                    Return False
                End If
            Next
        Next

        ' The data set is released before the header delete; the header rows no longer need to be
        ' read by then.
        objDS.Dispose()
        objDS = Nothing
        System.GC.Collect()

        '-----------------------------------------------------------------------
        ' 自動発注仮登録データ（ヘッダ）の削除
        '-----------------------------------------------------------------------
        strSQL = "DELETE FROM ITTDNH " & vbCrLf
        ' The WHERE here repeats the SELECT's filter, so the headers removed are exactly those
        ' whose details were just deleted.
        strSQL = strSQL & "WHERE DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        strSQL = strSQL & "AND   DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' " & vbCrLf
        If strMode <> "ALL" Then
            strSQL = strSQL & "AND   DNH_NOU_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL & "AND   DNH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            Return False
        End If

        Return True
    End Function

    '******************************************************************************
    ' 機能      : 自動発注処理データの削除処理
    ' 返り値    : 削除処理OK:True
    '           : 削除処理NG:False
    ' 機能説明  :
    ' 備考      :
    '******************************************************************************
    Private Function LP_JyDelete_Nsk(ByVal strMode As String) As Boolean

        Dim strSQL As String
        Dim objDS As New DataSet("tempDS")
        Dim objDT As New DataTable
        Dim objDR As DataRow
        Dim objDC As DataColumn
        Dim i As Integer
        Dim strSyaCD, strGrpCD, strTriCD, strMSECD, strSEICD, strDENNO, strRENNO As String
        Dim strNOUDT As Integer

        ' Same in-place conversion of strDataSave as in LP_JyDelete; this method is the one that
        ' converts the cutoff on the second SubmitDelete path.
        strDataSave = strDataSave.Remove(InStr(strDataSave, "/") - 1, 1)
        strDataSave = strDataSave.Remove(InStr(strDataSave, "/") - 1, 1)
        strDataSave = Mid(strDataSave, 1, 8)
        ' **********************************************************************
        ' 目的 : 指定グループに該当する発注者情報を取得する
        ' **********************************************************************
        strSQL = ""
        ' The position-based loop depends on this order: BST_CD is read into strGrpCD and the
        ' delivery date comes sixth.
        strSQL = strSQL & "SELECT DSH_SYA_CD,DSH_BST_CD,DSH_MSE_CD,DSH_SEI_CD," & vbCrLf
        strSQL = strSQL & " DSH_TRI_CD,DSH_NOU_DT,DSH_DEN_NO,DSH_REN_NO,DSH_SHS_DT,DSH_ADD_DT " & vbCrLf
        strSQL = strSQL & "FROM ITTDSH " & vbCrLf
        strSQL = strSQL & "WHERE DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        strSQL = strSQL & "AND   DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' " & vbCrLf
        If strMode <> "ALL" Then
            strSQL = strSQL & "AND   DSH_NOU_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL & "AND   DSH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        ITZ99Z.p_ITZ09D.OpenDataSet(objDS, "tempDT", strSQL)
        Try
            ' Zero matching headers returns True with no deletes; a failed query is caught here
            ' the same way as in LP_JyDelete.
            If objDS.Tables(0).Rows.Count = 0 Then
                '該当データなし
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            ITZ99Z.WriteLog(New String() {"ClsITF022", "LP_JyDelete_Nsk", ex.Message})
            Return False
        End Try

        ' 不要となるデータを削除する。
        For Each objDT In objDS.Tables

            For Each objDR In objDT.Rows
                '-----------------------------------------------------------------------
                ' 品目毎に登録内容をレコードに設定する
                '-----------------------------------------------------------------------
                i = 0
                For Each objDC In objDT.Columns
                    If Not objDR(objDC) Is Nothing Then
                        i = i + 1
                        Select Case i
                            Case 1
                                strSyaCD = CType(objDR(objDC), String)
                            Case 2
                                strGrpCD = CType(objDR(objDC), String)
                            Case 3
                                strMSECD = CType(objDR(objDC), String)
                            Case 4
                                strSEICD = CType(objDR(objDC), String)
                            Case 5
                                strTriCD = CType(objDR(objDC), String)
                            Case 6
                                ' The delivery date is cast to Integer here; an eight-digit
                                ' yyyyMMdd value fits in Int32.
                                strNOUDT = CType(objDR(objDC), Integer)
                            Case 7
                                strDENNO = CType(objDR(objDC), String)
                            Case 8
                                strRENNO = CType(objDR(objDC), String)
                        End Select
                    End If
                Next
                '-----------------------------------------------------------------------
                ' 自動発注仮登録データ（明細）の削除
                '-----------------------------------------------------------------------
                strSQL = "DELETE FROM ITTDSM " & vbCrLf
                ' Keyed by all eight selected key columns of the header, with BST_CD taken from
                ' the second column.
                strSQL = strSQL & " WHERE ITTDSM.DSM_SYA_CD = '" & SqlText(strSyaCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDSM.DSM_BST_CD = '" & SqlText(strGrpCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDSM.DSM_MSE_CD = '" & SqlText(strMSECD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDSM.DSM_SEI_CD = '" & SqlText(strSEICD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDSM.DSM_TRI_CD = '" & SqlText(strTriCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDSM.DSM_NOU_DT = " & CStr(strNOUDT) & vbCrLf
                strSQL = strSQL & " AND   ITTDSM.DSM_DEN_NO = '" & SqlText(strDENNO) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDSM.DSM_REN_NO = '" & SqlText(strRENNO) & "' " & vbCrLf

                ' Each header has two child tables, ITTDSM and then ITTDSS; a failure on either
                ' stops the whole method.
                If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                    Return False
                End If
                '-----------------------------------------------------------------------
                ' 自動発注仮登録データ（明細）の削除
                '-----------------------------------------------------------------------
                strSQL = "DELETE FROM ITTDSS " & vbCrLf
                strSQL = strSQL & " WHERE ITTDSS.DSS_SYA_CD = '" & SqlText(strSyaCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDSS.DSS_BST_CD = '" & SqlText(strGrpCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDSS.DSS_MSE_CD = '" & SqlText(strMSECD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDSS.DSS_SEI_CD = '" & SqlText(strSEICD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDSS.DSS_TRI_CD = '" & SqlText(strTriCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDSS.DSS_NOU_DT = " & CStr(strNOUDT) & vbCrLf
                strSQL = strSQL & " AND   ITTDSS.DSS_DEN_NO = '" & SqlText(strDENNO) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTDSS.DSS_REN_NO = '" & SqlText(strRENNO) & "' " & vbCrLf

                ' If the ITTDSM delete for this header has already succeeded and this one fails,
                ' that ITTDSM deletion stays in place.
                If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                    Return False
                End If
            Next
        Next

        objDS.Dispose()
        objDS = Nothing
        System.GC.Collect()

        '-----------------------------------------------------------------------
        ' 自動発注仮登録データ（ヘッダ）の削除
        '-----------------------------------------------------------------------
        strSQL = "DELETE FROM ITTDSH " & vbCrLf
        ' Runs once after every header's children are gone, using the same filter as the SELECT.
        strSQL = strSQL & "WHERE DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        strSQL = strSQL & "AND   DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' " & vbCrLf
        If strMode <> "ALL" Then
            strSQL = strSQL & "AND   DSH_NOU_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL & "AND   DSH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            Return False
        End If

        Return True
    End Function

    '******************************************************************************
    ' 機能      : 酒屋発注済データの削除処理
    ' 返り値    : 削除処理OK:True
    '           : 削除処理NG:False
    ' 機能説明  :
    ' 備考      :
    '******************************************************************************
    Private Function LP_SyDelete(ByVal strMode As String) As Boolean
        ' Unlike the two methods before it, this one does not convert strDataSave; it expects
        ' LP_JyDelete_Nsk to have already left it as yyyyMMdd digits.
        Dim strSQL As String
        Dim objDS As New DataSet("tempDS")
        Dim objDT As New DataTable
        Dim objDR As DataRow
        Dim objDC As DataColumn
        Dim i As Integer
        Dim strSyaCD, strGrpCD, strTriCD, strMSECD, strSEICD, strDENNO, strRENNO As String
        Dim strNOUDT As Integer

        ' **********************************************************************
        ' 目的 : 指定グループに該当する発注者情報を取得する
        ' **********************************************************************
        strSQL = ""
        ' Same column layout as ITTDSH, so the same position mapping below applies.
        strSQL = strSQL & "SELECT SSH_SYA_CD,SSH_BST_CD,SSH_MSE_CD,SSH_SEI_CD," & vbCrLf
        strSQL = strSQL & " SSH_TRI_CD,SSH_NOU_DT,SSH_DEN_NO,SSH_REN_NO,SSH_SHS_DT,SSH_ADD_DT " & vbCrLf
        strSQL = strSQL & "FROM ITTSSH " & vbCrLf
        strSQL = strSQL & "WHERE SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        strSQL = strSQL & "AND   SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' " & vbCrLf
        If strMode <> "ALL" Then
            strSQL = strSQL & "AND   SSH_NOU_DT IS NOT NULL " & vbCrLf
            ' The cutoff is concatenated unquoted; it must already be digits, because a slash form
            ' here would be read as arithmetic or would fail.
            strSQL = strSQL & "AND   SSH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        ITZ99Z.p_ITZ09D.OpenDataSet(objDS, "tempDT", strSQL)
        Try
            If objDS.Tables(0).Rows.Count = 0 Then
                '該当データなし
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            ITZ99Z.WriteLog(New String() {"ClsITF022", "LP_SyDelete", ex.Message})
            Return False
        End Try

        ' 不要となるデータを削除する。
        For Each objDT In objDS.Tables

            For Each objDR In objDT.Rows
                '-----------------------------------------------------------------------
                ' 品目毎に登録内容をレコードに設定する
                '-----------------------------------------------------------------------
                i = 0
                For Each objDC In objDT.Columns
                    If Not objDR(objDC) Is Nothing Then
                        i = i + 1
                        Select Case i
                            Case 1
                                strSyaCD = CType(objDR(objDC), String)
                            Case 2
                                strGrpCD = CType(objDR(objDC), String)
                            Case 3
                                strMSECD = CType(objDR(objDC), String)
                            Case 4
                                strSEICD = CType(objDR(objDC), String)
                            Case 5
                                strTriCD = CType(objDR(objDC), String)
                            Case 6
                                ' Position six is the delivery date, cast to Integer for the
                                ' numeric match in the child deletes.
                                strNOUDT = CType(objDR(objDC), Integer)
                            Case 7
                                strDENNO = CType(objDR(objDC), String)
                            Case 8
                                strRENNO = CType(objDR(objDC), String)
                        End Select
                    End If
                Next
                '-----------------------------------------------------------------------
                ' 自動発注仮登録データ（明細）の削除
                '-----------------------------------------------------------------------
                strSQL = "DELETE FROM ITTSSM " & vbCrLf
                ' Deletes the first child table of the current ITTSSH row, keyed by its eight key
                ' columns.
                strSQL = strSQL & " WHERE ITTSSM.SSM_SYA_CD = '" & SqlText(strSyaCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTSSM.SSM_BST_CD = '" & SqlText(strGrpCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTSSM.SSM_MSE_CD = '" & SqlText(strMSECD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTSSM.SSM_SEI_CD = '" & SqlText(strSEICD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTSSM.SSM_TRI_CD = '" & SqlText(strTriCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTSSM.SSM_NOU_DT = " & CStr(strNOUDT) & vbCrLf
                strSQL = strSQL & " AND   ITTSSM.SSM_DEN_NO = '" & SqlText(strDENNO) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTSSM.SSM_REN_NO = '" & SqlText(strRENNO) & "' " & vbCrLf

                If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                    Return False
                End If
                '-----------------------------------------------------------------------
                ' 自動発注仮登録データ（明細）の削除
                '-----------------------------------------------------------------------
                strSQL = "DELETE FROM ITTSSS " & vbCrLf
                ' Second child table for the same header; both have to be removed before the
                ' headers are deleted.
                strSQL = strSQL & " WHERE ITTSSS.SSS_SYA_CD = '" & SqlText(strSyaCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTSSS.SSS_BST_CD = '" & SqlText(strGrpCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTSSS.SSS_MSE_CD = '" & SqlText(strMSECD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTSSS.SSS_SEI_CD = '" & SqlText(strSEICD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTSSS.SSS_TRI_CD = '" & SqlText(strTriCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTSSS.SSS_NOU_DT = " & CStr(strNOUDT) & vbCrLf
                strSQL = strSQL & " AND   ITTSSS.SSS_DEN_NO = '" & SqlText(strDENNO) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTSSS.SSS_REN_NO = '" & SqlText(strRENNO) & "' " & vbCrLf

                If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                    Return False
                End If
            Next
        Next

        objDS.Dispose()
        objDS = Nothing
        System.GC.Collect()

        '-----------------------------------------------------------------------
        ' 自動発注仮登録データ（ヘッダ）の削除
        '-----------------------------------------------------------------------
        strSQL = "DELETE FROM ITTSSH " & vbCrLf
        ' Removes the headers whose children were deleted above, using the same filter as the
        ' SELECT.
        strSQL = strSQL & "WHERE SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        strSQL = strSQL & "AND   SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' " & vbCrLf
        If strMode <> "ALL" Then
            strSQL = strSQL & "AND   SSH_NOU_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL & "AND   SSH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            Return False
        End If

        Return True
    End Function

    '******************************************************************************
    ' 機能      : 卸発注済データの削除処理
    ' 返り値    : 削除処理OK:True
    '           : 削除処理NG:False
    ' 機能説明  :
    ' 備考      :
    '******************************************************************************
    Private Function LP_SiDelete(ByVal strMode As String) As Boolean
        Dim strSQL As String
        Dim objDS As New DataSet("tempDS")
        Dim objDT As New DataTable
        Dim objDR As DataRow
        Dim objDC As DataColumn
        Dim i As Integer
        Dim strSyaCD, strGrpCD, strTriCD, strMSECD, strSEICD, strDENNO, strRENNO As String
        Dim strNOUDT As Integer

        ' **********************************************************************
        ' 目的 : 指定グループに該当する発注者情報を取得する
        ' **********************************************************************
        strSQL = ""
        ' This select has only nine columns (no send date), but the first eight keep the same
        ' order, so the mapping is unchanged.
        strSQL = strSQL & "SELECT KSH_SYA_CD,KSH_BST_CD,KSH_MSE_CD,KSH_SEI_CD," & vbCrLf
        strSQL = strSQL & " KSH_TRI_CD,KSH_NOU_DT,KSH_DEN_NO,KSH_REN_NO,KSH_ADD_DT " & vbCrLf
        strSQL = strSQL & "FROM ITTKSH " & vbCrLf
        strSQL = strSQL & "WHERE KSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        strSQL = strSQL & "AND   KSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' " & vbCrLf
        If strMode <> "ALL" Then
            strSQL = strSQL & "AND   KSH_NOU_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL & "AND   KSH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        ITZ99Z.p_ITZ09D.OpenDataSet(objDS, "tempDT", strSQL)
        Try
            If objDS.Tables(0).Rows.Count = 0 Then
                '該当データなし
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            ITZ99Z.WriteLog(New String() {"ClsITF022", "LP_SiDelete", ex.Message})
            Return False
        End Try

        ' 不要となるデータを削除する。
        For Each objDT In objDS.Tables

            For Each objDR In objDT.Rows
                '-----------------------------------------------------------------------
                ' 品目毎に登録内容をレコードに設定する
                '-----------------------------------------------------------------------
                i = 0
                For Each objDC In objDT.Columns
                    If Not objDR(objDC) Is Nothing Then
                        i = i + 1
                        Select Case i
                            Case 1
                                strSyaCD = CType(objDR(objDC), String)
                            Case 2
                                strGrpCD = CType(objDR(objDC), String)
                            Case 3
                                strMSECD = CType(objDR(objDC), String)
                            Case 4
                                strSEICD = CType(objDR(objDC), String)
                            Case 5
                                strTriCD = CType(objDR(objDC), String)
                            Case 6
                                strNOUDT = CType(objDR(objDC), Integer)
                            Case 7
                                strDENNO = CType(objDR(objDC), String)
                            Case 8
                                strRENNO = CType(objDR(objDC), String)
                        End Select
                    End If
                Next
                '-----------------------------------------------------------------------
                ' 自動発注仮登録データ（明細）の削除
                '-----------------------------------------------------------------------
                strSQL = "DELETE FROM ITTKSM " & vbCrLf
                ' ITTKSH has a single child table, ITTKSM, deleted by the same eight-part key.
                strSQL = strSQL & " WHERE ITTKSM.KSM_SYA_CD = '" & SqlText(strSyaCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTKSM.KSM_BST_CD = '" & SqlText(strGrpCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTKSM.KSM_MSE_CD = '" & SqlText(strMSECD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTKSM.KSM_SEI_CD = '" & SqlText(strSEICD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTKSM.KSM_TRI_CD = '" & SqlText(strTriCD) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTKSM.KSM_NOU_DT = " & CStr(strNOUDT) & vbCrLf
                strSQL = strSQL & " AND   ITTKSM.KSM_DEN_NO = '" & SqlText(strDENNO) & "' " & vbCrLf
                strSQL = strSQL & " AND   ITTKSM.KSM_REN_NO = '" & SqlText(strRENNO) & "' " & vbCrLf

                ' Stops at the first failed delete; details removed for earlier headers are not
                ' restored.
                If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                    Return False
                End If
            Next
        Next

        objDS.Dispose()
        objDS = Nothing
        System.GC.Collect()

        '-----------------------------------------------------------------------
        ' 自動発注仮登録データ（ヘッダ）の削除
        '-----------------------------------------------------------------------
        strSQL = "DELETE FROM ITTKSH " & vbCrLf
        ' Runs after all detail rows for the selected headers have been processed.
        strSQL = strSQL & "WHERE KSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        strSQL = strSQL & "AND   KSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' " & vbCrLf
        If strMode <> "ALL" Then
            strSQL = strSQL & "AND   KSH_NOU_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL & "AND   KSH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            Return False
        End If

        Return True
    End Function
    '******************************************************************************
    ' 機能      : 発注マスタの削除処理
    ' 返り値    : 削除処理OK:True
    '           : 削除処理NG:False
    ' 機能説明  :
    ' 備考      :
    '******************************************************************************
    Private Function LP_MstDelete(ByVal strMode As String) As Boolean

        ' Master rows are not date-based; the only filter beyond chain and vendor is the delete
        ' flag.
        Dim strSQL As String = ""
        '発注マスタ
        strSQL = strSQL & "DELETE FROM ITMSHO " & vbCrLf
        strSQL = strSQL & "WHERE SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        strSQL = strSQL & "AND   SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' " & vbCrLf
        If strMode <> "ALL" Then
            ' Non-zero delete flags mark rows for removal; rows with a flag of 0 are kept unless
            ' the mode is "ALL".
            strSQL = strSQL & "AND   SHO_DEL_F <> 0 " & vbCrLf
        End If

        ' If ITMSHO fails, ITMMSE is not touched.
        If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            Return False
        End If

        '発注マスタ_仲卸明細 
        strSQL = ""
        ' The second master table is cleared using the same chain, vendor and flag rule.
        strSQL = strSQL & "DELETE FROM ITMMSE " & vbCrLf
        strSQL = strSQL & "WHERE MSE_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        strSQL = strSQL & "AND   MSE_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' " & vbCrLf
        If strMode <> "ALL" Then
            strSQL = strSQL & "AND   MSE_DEL_F <> 0 " & vbCrLf
        End If

        ' The method's result is the outcome of this second delete, since the first one already
        ' returned on failure.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            Return True
        Else
            Return False
        End If

    End Function

    '******************************************************************************
    ' 機能      : 発注マスタの削除処理
    ' 返り値    : 削除処理OK:True
    '           : 削除処理NG:False
    ' 機能説明  :
    ' 備考      :
    '******************************************************************************
    Private Function LP_MstDelete_Nsk(ByVal strMode As String) As Boolean

        Dim strSQL As String

        ' Unlike LP_MstDelete, this version wraps its single ITMSHO delete in a transaction on the
        ' shared connection object, so the caller must not already hold one open on it.
        ITZ99Z.p_ITZ09D.BeginTrans()

        '発注マスタ
        strSQL = ""
        strSQL = strSQL & "DELETE FROM ITMSHO " & vbCrLf
        strSQL = strSQL & "WHERE SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbCrLf
        strSQL = strSQL & "AND   SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' " & vbCrLf
        If strMode <> "ALL" Then
            strSQL = strSQL & "AND   SHO_DEL_F <> 0 " & vbCrLf
        End If

        ' A successful delete commits and a failed one rolls back, so either the whole delete
        ' takes effect or none of it does.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

    End Function

    '******************************************************************************
    ' 機能      : 操作ログ（本部用）の削除
    ' 返り値    : 削除処理OK:True
    '           : 削除処理NG:False
    ' 機能説明  :
    ' 備考      :
    '******************************************************************************
    Private Function LP_LogDelete(ByVal strMode As String) As Boolean

        Dim strSQL As String
        Dim intRet As Integer

        '-----------------------------------------------------------------------
        ' 操作ログ削除処理
        '-----------------------------------------------------------------------
        strLogSave = strLogSave.Remove(InStr(strLogSave, "/") - 1, 1)
        ' Together with the line above and Mid below, this turns a yyyy/MM/dd log cutoff into
        ' yyyyMMdd; it changes the strLogSave field itself.
        strLogSave = strLogSave.Remove(InStr(strLogSave, "/") - 1, 1)
        strLogSave = Mid(strLogSave, 1, 8)
        strSQL = ""
        strSQL = strSQL & "DELETE FROM ITCOPH " & vbCrLf
        ' In "ALL" mode the statement has no WHERE, and the operation log is not scoped by chain
        ' or vendor in either mode.
        If strMode <> "ALL" Then
            strSQL = strSQL & "WHERE   OPH_ADD_DT is not null " & vbCrLf
            ' Both sides are compared as yyyyMMdd text, and for equal-length digit strings text
            ' order matches date order.
            strSQL = strSQL & "AND   FORMAT(OPH_ADD_DT,'yyyyMMdd') <= '" & SqlText(strLogSave) & "'" & vbCrLf
        End If

        ' If the first log table fails, the second one is left as it is.
        If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            Return False
        End If

        strSQL = ""
        ' The second log table follows the same cutoff rule as ITCOPH, using its own add-date
        ' column.
        strSQL = strSQL & "DELETE FROM ITCCMH " & vbCrLf
        If strMode <> "ALL" Then
            strSQL = strSQL & "WHERE   CMH_ADD_DT is not null " & vbCrLf
            strSQL = strSQL & "AND   FORMAT(CMH_ADD_DT,'yyyyMMdd') <= '" & SqlText(strLogSave) & "'" & vbCrLf
        End If

        ' The result reflects only this delete, since a failure of the first one has already
        ' returned False.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Does nothing and reports success unless an external path and a list of tables are
    ''' configured. Otherwise it builds a second ITO context that copies this context's settings but
    ''' points at the external database, then deletes old rows from each listed table. It reads
    ''' strDataSave, which has to be in yyyyMMdd form by the time it runs.
    ''' </summary>
    Public Function LP_OutSideDB() As Boolean
        Dim itzdb As ClsITO99Z
        Dim strDBPath As String
        Dim dr() As DataRow
        Dim strFind As String
        ' Stays True when no delete runs, so an empty table list counts as success.
        Dim flg As Boolean = True
        Dim aryList() As String
        Dim voCheck() As String

        Dim i As Integer
        '外部DBパス
        Dim strOutDBPath As String
        ' Starts at 0 and counts the configured tables as they are added to the two arrays.
        Dim voNum As Integer

        dr = Nothing

        'INIより読込み
        strFind = "KUBUN='OUT_DBPATH'"
        ' Looks up the external database path in the loaded system configuration rows; a missing
        ' or blank path means there is nothing to purge.
        dr = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strFind)

        If dr.Length > 0 Then
            strDBPath = dr(0).Item("VALUE")
            If Trim(strDBPath) = String.Empty Then
                itzdb = Nothing
                Return True
            End If
            strOutDBPath = strDBPath
        Else
            itzdb = Nothing
            Return True
        End If

        dr = Nothing
        ' Each DATADEL/NAME row names one table to purge, processed in KEY1 order.
        dr = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select("KUBUN='DATADEL' and KEY2='NAME'", "KEY1 asc")

        If dr.Length > 0 Then
            For i = dr.GetLowerBound(0) To dr.GetUpperBound(0)
                strDBPath = dr(i).Item("VALUE")

                ' A blank date column on any row ends the whole method with True, even for rows
                ' already collected, before any delete has run.
                If Trim(strDBPath) = String.Empty Then
                    itzdb = Nothing
                    Return True
                End If

                ' Each pass grows the arrays to voNum+2 slots, so one trailing slot always stays
                ' Nothing; with two config rows the arrays end up with indices 0 to 2 and slot 2
                ' is empty.
                ReDim Preserve aryList(voNum + 1)
                ReDim Preserve voCheck(voNum + 1)

                ' Key3 holds the table name and VALUE holds the date column specification, kept at
                ' the same index.
                aryList(voNum) = dr(i).Item("Key3")
                voCheck(voNum) = strDBPath

                voNum = voNum + 1

            Next
        Else
            itzdb = Nothing
            Return True
        End If

        ' The new context starts with its own default connection; the settings below are copied
        ' from ITZ99Z so that the deletes use the same chain, vendor and mode.
        itzdb = New ITOP.ClsITO99Z(False)

        '-----------------------------------
        'DBパス
        itzdb.p_ITZ09A = ITZ99Z.p_ITZ09A
        '操作ログ
        itzdb.p_ITZ09B = ITZ99Z.p_ITZ09B
        'SSS時刻情報
        itzdb.p_ITZ09C = ITZ99Z.p_ITZ09C
        'システム環境情報
        itzdb.p_ITZ09E = ITZ99Z.p_ITZ09E
        'デバック
        itzdb.blnDebug = ITZ99Z.blnDebug
        'ITTMRフラグ
        itzdb.blnITTMR = ITZ99Z.blnITTMR
        '試作店仮対応フラグ
        itzdb.BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
        '酒屋別仲卸コードフラグ
        itzdb.MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED
        'HTTPLIB情報
        itzdb.p_HTTPLIB = ITZ99Z.p_HTTPLIB
        '業態機能情報
        itzdb.p_intChainMod = ITZ99Z.p_intChainMod
        '出力済フラグ
        itzdb.p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted
        '酒屋情報
        itzdb.p_strChainCD = ITZ99Z.p_strChainCD
        '酒屋名
        itzdb.p_strChainNM = ITZ99Z.p_strChainNM
        'EXCEL1パス(Reportフォルダ)
        itzdb.p_strReportPath = ITZ99Z.p_strReportPath
        'EXCEL2パス(Schemaフォルダ)
        itzdb.p_strSchemaPath = ITZ99Z.p_strSchemaPath
        'システム環境
        itzdb.p_strSysEnv = ITZ99Z.p_strSysEnv
        '酒屋コード
        itzdb.p_strVenderCD = ITZ99Z.p_strVenderCD
        '酒屋名称
        itzdb.p_strVenderNM = ITZ99Z.p_strVenderNM
        'バージョン番号
        itzdb.p_strVerNo = ITZ99Z.p_strVerNo
        'バージョン
        itzdb.p_strVersion = ITZ99Z.p_strVersion
        'ReportExcelパス
        itzdb.REPORTFLD = ITZ99Z.REPORTFLD
        '発注書ソートキー
        itzdb.SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY
        ' The default connection made by the constructor is closed before it is replaced with one
        ' to the external path.
        itzdb.p_ITZ09D.p_oleCon.Close()
        '本来の接続先DBパスで接続を作成
        itzdb.p_ITZ09D = Nothing

        ' From here on, every Execute on itzdb runs against the external database, not the main
        ' one.
        itzdb.p_ITZ09D = New ITOP.ClsITO09D(strOutDBPath, False)
        itzdb.p_strDBPath = strOutDBPath

        ' This helper is rebuilt on the new connection so that it does not keep the old one.
        itzdb.p_ITZ09G = New ITOP.ClsITO09G( _
        itzdb.p_ITZ09D, _
        itzdb.p_strChainCD, _
        itzdb.p_strVenderCD)

        '配列の最後までループで回す
        For i = aryList.GetLowerBound(0) To aryList.GetUpperBound(0)
            ' Trim of Nothing gives "", so the empty trailing slot and blank table names are
            ' skipped.
            If Trim(aryList(i)) <> "" Then
                Dim sql As String
                sql = ""
                sql += "DELETE FROM " & aryList(i) & " " & vbCrLf
                ' A colon after the first character marks a numeric date column: "COL:x" becomes
                ' "WHERE COL <= yyyyMMdd", with the cutoff unquoted.
                If voCheck(i).IndexOf(":") > 0 Then
                    sql += "WHERE " & voCheck(i).Split(":")(0) & " <= " & strDataSave & vbCrLf

                Else

                    ' Without a colon, the column is treated as a date and formatted to yyyyMMdd
                    ' text, then compared with the quoted cutoff.
                    sql += "WHERE FORMAT(" & voCheck(i) & ",'yyyyMMdd') <= '" & SqlText(strDataSave) & "'" & vbCrLf
                End If
                ' In chain mode 8 the delete is also limited to this chain and vendor, using
                ' column names built from the table name's last three letters.
                If (itzdb.p_intChainMod = 8) Then
                    ' For a table named ITTDNH, Right gives "DNH", producing DNH_SYA_CD and
                    ' DNH_TRI_CD.
                    sql += " AND " & Right(aryList(i), 3).ToUpper & "_SYA_CD = '" & itzdb.p_strChainCD & "'"
                    sql += " AND " & Right(aryList(i), 3).ToUpper & "_TRI_CD = '" & itzdb.p_strVenderCD & "'"
                End If
                ' The first failed delete ends the loop, and tables after it are not purged.
                flg = itzdb.p_ITZ09D.Execute(sql)
                If flg = False Then
                    Exit For

                End If

            End If

        Next
        ' The external connection is closed on both success and failure, since the loop always
        ' exits to this point.
        itzdb.p_ITZ09D.p_oleCon.Close()
        itzdb = Nothing
        ' Returns the outcome of the last delete attempted: False only if a delete failed.
        If flg = True Then
            Return True
        Else
            Return False
        End If

    End Function

    '******************************************************************************
    ' 機能      : SQL文字列リテラル用の値変換
    ' 返り値    : 単一引用符を二重化した文字列
    '******************************************************************************
    Private Function SqlText(ByVal value As String) As String
        ' Nothing is returned as it is, and concatenating it into SQL gives an empty literal ''.
        If value Is Nothing Then
            Return value
        End If
        ' Doubling each quote keeps the value inside its literal, so a'b becomes a''b.
        Return value.Replace("'", "''")
    End Function
End Class

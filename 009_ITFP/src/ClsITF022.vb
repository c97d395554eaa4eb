' Purges old slip data, flagged master rows, log rows and configured tables in an external
' database for the chain and vendor codes held by ITZ99Z, once a caller has set strDataSave and
' strLogSave as slash-separated dates. Each SubmitDelete overload first rejects a cutoff on or
' before 1975/01/01 that lies before today, then runs the delete steps in a fixed order and
' returns False at the first step that fails. The slip steps select header rows up to the cutoff
' delivery date, delete the matching detail rows header by header, and then delete the headers
' with one statement. The first slip step rewrites strDataSave from yyyy/MM/dd to yyyyMMdd in
' place, and the later steps that use it rely on that form, while LP_LogDelete does the same
' rewrite for strLogSave. All SQL goes through ITZ99Z.p_ITZ09D except in LP_OutSideDB, which opens
' its own connection to an external database path read from the system configuration.
Imports ITZP.ClsITZ99Z
Imports ITBP
Imports ITYP

Public Class ClsITF022
    ''' <summary>
    ''' Supplies the chain code, vendor code, chain mode, the p_ITZ09D database object, the system
    ''' configuration dataset and WriteLog used by every step below.
    ''' </summary>
    Dim ITZ99Z As ITZP.ClsITZ99Z
    Dim ITF099 As ClsITF099

    '伝票削除(変換用）条件　初期化処理をしない
    Public strDataSave As String    'データ削除日
    ''' <summary>
    ''' Same slash form as strDataSave; LP_LogDelete rewrites it to yyyyMMdd before using it as the
    ''' log cutoff.
    ''' </summary>
    Public strLogSave As String    'ログ削除日

    '''<summary>
    'コンストラクタ
    '''</summary>
    '''<remarks></remarks>
    Public Sub New()
        ' Builds fresh helper objects, so chain code, vendor code and connection come from
        ' whatever ClsITZ99Z sets up by itself.
        ITZ99Z = New ITZP.ClsITZ99Z()
        ITF099 = New ClsITF099()
    End Sub
    '''<summary>
    'コンストラクタ
    '''</summary>
    '''<remarks></remarks>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        ' Shares the caller's objects, so this instance deletes through the caller's p_ITZ09D
        ' connection and uses its chain and vendor codes.
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
    End Sub
    '''<summary>
    '''データ削除処理をコントロールするモジュール。
    '''</summary>
    '''<remarks></remarks>
    Public Function SubmitDelete(ByVal strNow As String) As Boolean
        '削除

        '2000年問題処理（１９７５年以前発注分をカットする）
        If System.DateTime.Compare(CType("1975/01/01", DateTime), CType(strDataSave, DateTime)) >= 0 And System.DateTime.Compare(CType(strDataSave, DateTime), CType(Format(CType(strNow, DateTime), "yyyy/MM/dd"), DateTime)) < 0 Then
            ' Reached only when strDataSave is on or before 1975/01/01 and also earlier than the
            ' date part of strNow; e.g. strDataSave "1970/01/01" with strNow "2024/03/15 10:00"
            ' makes both tests true, so nothing is deleted. Since And does not short-circuit, both
            ' strings are converted and an unparsable one throws here.
            Return False
        Else
            '１．実績データの削除処理
            '更新可能とみなすシェア再計算後の
            '該当納品日以前の伝票を消してしまう

            If Not LP_JyDelete("") Then Return False
            ' LP_JyDelete has already rewritten strDataSave to yyyyMMdd, which LP_OutSideDB below
            ' concatenates into its SQL, so LP_JyDelete must stay first.
            If Not LP_MstDelete("") Then Return False
            ' Uses strLogSave, which it converts itself, so its position does not depend on the
            ' slip steps.
            If Not LP_LogDelete("") Then Return False
            ' Returns True without deleting anything when no external database path or table list
            ' is configured.
            If Not LP_OutSideDB() Then Return False

            ' Success only when every step returned True; a step that fails stops the chain, and
            ' steps after it are not run.
            Return True
        End If
    End Function
    ''' <summary>
    ''' Same 1975 cutoff check as the other overload, but runs the DSH, SSH and KSH slip deletes
    ''' instead of the DNH slip and master deletes.
    ''' </summary>
    Public Function SubmitDelete(ByVal strNow As String, ByVal strVALDANIX As String) As Boolean
        '削除

        '2000年問題処理（１９７５年以前発注分をカットする）
        If System.DateTime.Compare(CType("1975/01/01", DateTime), CType(strDataSave, DateTime)) >= 0 And System.DateTime.Compare(CType(strDataSave, DateTime), CType(Format(CType(strNow, DateTime), "yyyy/MM/dd"), DateTime)) < 0 Then
            ' Same outcome as the other overload: a cutoff on or before 1975/01/01 that precedes
            ' today deletes nothing.
            Return False
        Else
            '１．実績データの削除処理
            '更新可能とみなすシェア再計算後の
            '該当納品日以前の伝票を消してしまう

            If Not LP_JyDelete_Valdanix("") Then Return False
            ' LP_SyDelete and LP_SiDelete do not convert strDataSave themselves. They depend on
            ' LP_JyDelete_Valdanix having turned it into yyyyMMdd first, so this order must stay.
            If Not LP_SyDelete("") Then Return False
            If Not LP_SiDelete("") Then Return False

            ' Needs only strLogSave, so it can follow the slip steps in any order.
            If Not LP_LogDelete("") Then Return False

            ' The external database purge runs only for chain mode 10; every other mode finishes
            ' after the log delete.
            Select Case ITZ99Z.p_intChainMod
                Case 10
                    If Not LP_OutSideDB() Then Return False
                Case Else
            End Select

            Return True
        End If
    End Function
    Public Function SubmitDeleteAll() As Boolean

    End Function

    ''' <summary>
    ''' Removes DNH slips: selects the qualifying ITTDNH headers, deletes each header's ITTDNM
    ''' detail rows, then deletes the headers. Every caller in this class passes an empty mode, so
    ''' the delivery-date cutoff is applied; "ALL" would drop it and take every header for the chain
    ''' and vendor.
    ''' </summary>
    Private Function LP_JyDelete(ByVal strMode As String) As Boolean
        Dim strMaxSQL, strDelSQL As String
        Dim intRecCnt As Integer = 0
        Dim rsMax As New DataSet("tempDS")
        Dim ds As DataTable = New DataTable()
        Dim myRow As DataRow
        Dim myCol As DataColumn

        Dim strSyaCD As String
        Dim strGrpCD As String
        Dim strTriCD As String
        Dim strMseCD As String
        Dim strDenNo As String
        Dim intDenEda As Integer
        Dim lngNouDt As Long

        Dim cntS As Integer

        '処理区分は"moE"限定となっている。
        '伝票区分毎の導入日と削除対象とする伝票がずれるため。
        strDataSave = strDataSave.Remove(InStr(strDataSave, "/") - 1, 1)
        ' With the line above, removes the first two slashes from strDataSave and keeps at most
        ' eight characters: "2024/03/15 10:00" becomes "20240315". Month and day must be two
        ' digits, because "2024/3/5" ends as "202435". With fewer than two slashes, InStr returns
        ' 0 and Remove gets -1, which throws.
        strDataSave = strDataSave.Remove(InStr(strDataSave, "/") - 1, 1)
        strDataSave = Mid(strDataSave, 1, 8)

        strMaxSQL = ""
        ' Column order matters: the row loop below assigns values by position, so reordering these
        ' columns changes which variable receives which key.
        strMaxSQL = strMaxSQL & "SELECT DNH_SYA_CD,DNH_GRP_CD,DNH_TRI_CD,DNH_MSE_CD," & vbCrLf
        strMaxSQL = strMaxSQL & " DNH_DEN_NO,DNH_DEN_EDA,DNH_NOU_DT,DNH_ADD_DT,DNH_SHS_DT" & vbCrLf
        strMaxSQL = strMaxSQL & "FROM ITTDNH " & vbCrLf
        strMaxSQL = strMaxSQL & "WHERE DNH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strMaxSQL = strMaxSQL & "AND   DNH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "' " & vbCrLf

        If strMode <> "ALL" Then
            '納品日が納品導入日以前の伝票
            strMaxSQL = strMaxSQL & "AND   DNH_NOU_DT IS NOT NULL " & vbCrLf
            ' The cutoff is appended without quotes, so DNH_NOU_DT is compared as a number, e.g.
            ' DNH_NOU_DT <= 20240315.
            strMaxSQL = strMaxSQL & "AND   DNH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        ITZ99Z.p_ITZ09D.OpenDataSet(rsMax, "tempDT", strMaxSQL)

        Try
            ' Tables(0) throws if OpenDataSet left no table; the catch shows, logs and returns
            ' False. An empty result returns True at once, skipping the header delete, which would
            ' match nothing under the same filter.
            If rsMax.Tables(0).Rows.Count = 0 Then
                Return True
            End If
        Catch exp As Exception
            MsgBox(exp.ToString)
            ITZ99Z.WriteLog("ClsITF022", "LP_JyDelete", exp.Message)
            Return False
        End Try

        '最大件数分ループする
        For Each ds In rsMax.Tables
            '配列内容を取得
            For Each myRow In ds.Rows
                ' cntS restarts for each row, so the Select Case maps column positions 1 to 7 to
                ' SYA_CD through NOU_DT. ADD_DT and SHS_DT at positions 8 and 9 are read but not
                ' kept.
                cntS = 0
                For Each myCol In ds.Columns
                    If myRow.Item(myCol) Is Nothing Then
                    Else
                        cntS += 1
                        'Getした内容によって変数格納
                        Select Case cntS
                            Case 1
                                strSyaCD = myRow.Item(myCol)
                            Case 2
                                strGrpCD = myRow.Item(myCol)
                            Case 3
                                strTriCD = myRow.Item(myCol)
                            Case 4
                                strMseCD = myRow.Item(myCol)
                            Case 5
                                strDenNo = myRow.Item(myCol)
                            Case 6
                                intDenEda = myRow.Item(myCol)
                            Case 7
                                lngNouDt = myRow.Item(myCol)

                        End Select
                    End If

                Next

                ' One detail delete per header, keyed on all seven header values; e.g. a header
                ' with DEN_EDA 1 and NOU_DT 20240301 removes only ITTDNM rows with those exact
                ' values.
                strDelSQL = "DELETE FROM ITTDNM " & vbCrLf
                strDelSQL = strDelSQL & " WHERE ITTDNM.DNM_SYA_CD = '" & LP_SqlStr(strSyaCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDNM.DNM_GRP_CD = '" & LP_SqlStr(strGrpCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDNM.DNM_TRI_CD = '" & LP_SqlStr(strTriCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDNM.DNM_MSE_CD = '" & LP_SqlStr(strMseCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDNM.DNM_DEN_NO = '" & LP_SqlStr(strDenNo) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDNM.DNM_DEN_EDA = " & intDenEda & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDNM.DNM_NOU_DT = " & lngNouDt & vbCrLf
                '実行
                If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
                Else
                    ' Stops at the first failed detail delete and skips the header delete, so
                    ' headers whose details were partly removed remain and can be selected again
                    ' on a later run.
                    Return False
                End If
            Next

        Next

        ' The header snapshot is no longer needed once all details are gone; it is released before
        ' the header delete.
        rsMax.Dispose()
        rsMax = Nothing
        System.GC.Collect()

        ' Headers go last and use the same filter as the SELECT, so they target the headers whose
        ' details were just removed.
        strDelSQL = "DELETE FROM ITTDNH " & vbCrLf
        strDelSQL = strDelSQL & "WHERE DNH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strDelSQL = strDelSQL & "AND   DNH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "' " & vbCrLf
        If strMode <> "ALL" Then
            strDelSQL = strDelSQL & "AND   DNH_NOU_DT IS NOT NULL " & vbCrLf
            strDelSQL = strDelSQL & "AND   DNH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Same pattern as LP_JyDelete for ITTDSH headers, but each header drives two detail deletes,
    ''' ITTDSM then ITTDSS, and the key has eight parts including BST_CD, SEI_CD and REN_NO.
    ''' </summary>
    Private Function LP_JyDelete_Valdanix(ByVal strMode As String) As Boolean
        Dim strMaxSQL, strDelSQL As String
        Dim intRecCnt As Integer = 0
        Dim rsMax As New DataSet("tempDS")
        Dim ds As DataTable = New DataTable()
        Dim myRow As DataRow
        Dim myCol As DataColumn

        Dim strSyaCD As String
        Dim strBstCD As String
        Dim strMseCD As String
        Dim strSeiCD As String
        Dim strTriCD As String
        Dim strNouDT As Integer
        Dim strDenNO As String
        Dim strRenNO As String

        Dim cntS As Integer

        '処理区分は"moE"限定となっている。
        '伝票区分毎の導入日と削除対象とする伝票がずれるため。
        strDataSave = strDataSave.Remove(InStr(strDataSave, "/") - 1, 1)
        ' Same in-place conversion as in LP_JyDelete; LP_SyDelete and LP_SiDelete then use the
        ' converted strDataSave directly.
        strDataSave = strDataSave.Remove(InStr(strDataSave, "/") - 1, 1)
        strDataSave = Mid(strDataSave, 1, 8)

        strMaxSQL = ""
        strMaxSQL = strMaxSQL & "SELECT DSH_SYA_CD,DSH_BST_CD,DSH_MSE_CD,DSH_SEI_CD," & vbCrLf
        ' Positions 1 to 8 feed the key variables below; DSH_SHS_DT and DSH_ADD_DT at the end are
        ' not used.
        strMaxSQL = strMaxSQL & " DSH_TRI_CD,DSH_NOU_DT,DSH_DEN_NO,DSH_REN_NO,DSH_SHS_DT,DSH_ADD_DT " & vbCrLf
        strMaxSQL = strMaxSQL & "FROM ITTDSH " & vbCrLf
        strMaxSQL = strMaxSQL & "WHERE DSH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strMaxSQL = strMaxSQL & "AND   DSH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "' " & vbCrLf

        If strMode <> "ALL" Then
            '納品日が納品導入日以前の伝票
            strMaxSQL = strMaxSQL & "AND   DSH_NOU_DT IS NOT NULL " & vbCrLf
            ' Compared as a number, e.g. DSH_NOU_DT <= 20240315.
            strMaxSQL = strMaxSQL & "AND   DSH_NOU_DT <= " & strDataSave & vbCrLf
        End If




        ITZ99Z.p_ITZ09D.OpenDataSet(rsMax, "tempDT", strMaxSQL)

        Try
            If rsMax.Tables(0).Rows.Count = 0 Then
                Return True
            End If
        Catch exp As Exception
            MsgBox(exp.ToString)
            ITZ99Z.WriteLog("ClsITF022", "LP_JyDelete_Valdanix", exp.Message)
            Return False
        End Try

        '最大件数分ループする
        For Each ds In rsMax.Tables
            '配列内容を取得
            For Each myRow In ds.Rows
                ' Position 6 goes to strNouDT, which is an Integer, so the delivery date is
                ' written into the delete SQL without quotes, while position 8 goes to strRenNO
                ' and is quoted.
                cntS = 0
                For Each myCol In ds.Columns
                    If myRow.Item(myCol) Is Nothing Then
                    Else
                        cntS = cntS + 1
                        'Getした内容によって変数格納
                        Select Case cntS
                            Case 1
                                strSyaCD = myRow.Item(myCol)
                            Case 2
                                strBstCD = myRow.Item(myCol)
                            Case 3
                                strMseCD = myRow.Item(myCol)
                            Case 4
                                strSeiCD = myRow.Item(myCol)
                            Case 5
                                strTriCD = myRow.Item(myCol)
                            Case 6
                                strNouDT = myRow.Item(myCol)
                            Case 7
                                strDenNO = myRow.Item(myCol)
                            Case 8
                                strRenNO = myRow.Item(myCol)

                        End Select
                    End If


                Next

                strDelSQL = "DELETE FROM ITTDSM " & vbCrLf
                strDelSQL = strDelSQL & " WHERE ITTDSM.DSM_SYA_CD = '" & LP_SqlStr(strSyaCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSM.DSM_BST_CD = '" & LP_SqlStr(strBstCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSM.DSM_MSE_CD = '" & LP_SqlStr(strMseCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSM.DSM_SEI_CD = '" & LP_SqlStr(strSeiCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSM.DSM_TRI_CD = '" & LP_SqlStr(strTriCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSM.DSM_NOU_DT = " & strNouDT & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSM.DSM_DEN_NO = '" & LP_SqlStr(strDenNO) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSM.DSM_REN_NO = '" & LP_SqlStr(strRenNO) & "' " & vbCrLf

                If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
                Else
                    ' A failed ITTDSM delete stops the run before ITTDSS and before any header
                    ' delete.
                    Return False
                End If

                ' Uses the same eight key values as the ITTDSM delete above.
                strDelSQL = "DELETE FROM ITTDSS " & vbCrLf
                strDelSQL = strDelSQL & " WHERE ITTDSS.DSS_SYA_CD = '" & LP_SqlStr(strSyaCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSS.DSS_BST_CD = '" & LP_SqlStr(strBstCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSS.DSS_MSE_CD = '" & LP_SqlStr(strMseCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSS.DSS_SEI_CD = '" & LP_SqlStr(strSeiCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSS.DSS_TRI_CD = '" & LP_SqlStr(strTriCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSS.DSS_NOU_DT = " & strNouDT & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSS.DSS_DEN_NO = '" & LP_SqlStr(strDenNO) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTDSS.DSS_REN_NO = '" & LP_SqlStr(strRenNO) & "' " & vbCrLf


                If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
                Else
                    Return False
                End If

            Next

        Next

        rsMax.Dispose()
        rsMax = Nothing
        System.GC.Collect()


        ' Runs only after every header's detail rows were deleted, with the same filter as the
        ' SELECT.
        strDelSQL = "DELETE FROM ITTDSH " & vbCrLf
        strDelSQL = strDelSQL & "WHERE DSH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strDelSQL = strDelSQL & "AND   DSH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "' " & vbCrLf
        If strMode <> "ALL" Then
            strDelSQL = strDelSQL & "AND   DSH_NOU_DT IS NOT NULL " & vbCrLf
            strDelSQL = strDelSQL & "AND   DSH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Same pattern for ITTSSH headers with details in ITTSSM and ITTSSS. It does not convert
    ''' strDataSave, so it gets the yyyyMMdd form only when called after LP_JyDelete_Valdanix.
    ''' </summary>
    Private Function LP_SyDelete(ByVal strMode As String) As Boolean
        Dim strMaxSQL, strDelSQL As String
        Dim intRecCnt As Integer = 0
        Dim rsMax As New DataSet("tempDS")
        Dim ds As DataTable = New DataTable()
        Dim myRow As DataRow
        Dim myCol As DataColumn

        Dim strSyaCD As String
        Dim strBstCD As String
        Dim strMseCD As String
        Dim strSeiCD As String
        Dim strTriCD As String
        Dim strNouDT As Integer
        Dim strDenNO As String
        Dim strRenNO As String

        Dim cntS As Integer

        strMaxSQL = ""
        strMaxSQL = strMaxSQL & "SELECT SSH_SYA_CD,SSH_BST_CD,SSH_MSE_CD,SSH_SEI_CD," & vbCrLf
        strMaxSQL = strMaxSQL & " SSH_TRI_CD,SSH_NOU_DT,SSH_DEN_NO,SSH_REN_NO,SSH_SHS_DT,SSH_ADD_DT " & vbCrLf
        strMaxSQL = strMaxSQL & "FROM ITTSSH " & vbCrLf
        strMaxSQL = strMaxSQL & "WHERE SSH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strMaxSQL = strMaxSQL & "AND   SSH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "' " & vbCrLf

        If strMode <> "ALL" Then
            '納品日が納品導入日以前の伝票
            strMaxSQL = strMaxSQL & "AND   SSH_NOU_DT IS NOT NULL " & vbCrLf
            ' Numeric comparison against the already converted cutoff, e.g. SSH_NOU_DT <=
            ' 20240315.
            strMaxSQL = strMaxSQL & "AND   SSH_NOU_DT <= " & strDataSave & vbCrLf
        End If


        ITZ99Z.p_ITZ09D.OpenDataSet(rsMax, "tempDT", strMaxSQL)

        Try
            If rsMax.Tables(0).Rows.Count = 0 Then
                Return True
            End If
        Catch exp As Exception
            MsgBox(exp.ToString)
            ITZ99Z.WriteLog("ClsITF022", "LP_SyDelete", exp.Message)
            Return False
        End Try

        '最大件数分ループする
        For Each ds In rsMax.Tables
            '配列内容を取得
            For Each myRow In ds.Rows
                ' Positions 1 to 8 map to SYA_CD through REN_NO, as in the SELECT; SHS_DT and
                ' ADD_DT are ignored.
                cntS = 0
                For Each myCol In ds.Columns
                    If myRow.Item(myCol) Is Nothing Then
                    Else
                        cntS += 1
                        'Getした内容によって変数格納
                        Select Case cntS
                            Case 1
                                strSyaCD = myRow.Item(myCol)
                            Case 2
                                strBstCD = myRow.Item(myCol)
                            Case 3
                                strMseCD = myRow.Item(myCol)
                            Case 4
                                strSeiCD = myRow.Item(myCol)
                            Case 5
                                strTriCD = myRow.Item(myCol)
                            Case 6
                                strNouDT = myRow.Item(myCol)
                            Case 7
                                strDenNO = myRow.Item(myCol)
                            Case 8
                                strRenNO = myRow.Item(myCol)

                        End Select
                    End If
                Next

                ' Both detail tables are cleared for a header before the next header is processed;
                ' a failure in either returns False and leaves all headers in place.
                strDelSQL = "DELETE FROM ITTSSM " & vbCrLf
                strDelSQL = strDelSQL & " WHERE ITTSSM.SSM_SYA_CD = '" & LP_SqlStr(strSyaCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSM.SSM_BST_CD = '" & LP_SqlStr(strBstCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSM.SSM_MSE_CD = '" & LP_SqlStr(strMseCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSM.SSM_SEI_CD = '" & LP_SqlStr(strSeiCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSM.SSM_TRI_CD = '" & LP_SqlStr(strTriCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSM.SSM_NOU_DT = " & strNouDT & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSM.SSM_DEN_NO = '" & LP_SqlStr(strDenNO) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSM.SSM_REN_NO = '" & LP_SqlStr(strRenNO) & "' " & vbCrLf

                If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
                Else
                    Return False
                End If

                strDelSQL = "DELETE FROM ITTSSS " & vbCrLf
                strDelSQL = strDelSQL & " WHERE ITTSSS.SSS_SYA_CD = '" & LP_SqlStr(strSyaCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSS.SSS_BST_CD = '" & LP_SqlStr(strBstCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSS.SSS_MSE_CD = '" & LP_SqlStr(strMseCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSS.SSS_SEI_CD = '" & LP_SqlStr(strSeiCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSS.SSS_TRI_CD = '" & LP_SqlStr(strTriCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSS.SSS_NOU_DT = " & strNouDT & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSS.SSS_DEN_NO = '" & LP_SqlStr(strDenNO) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTSSS.SSS_REN_NO = '" & LP_SqlStr(strRenNO) & "' " & vbCrLf


                If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
                Else
                    Return False
                End If
            Next


        Next

        rsMax.Dispose()
        rsMax = Nothing
        System.GC.Collect()

        ' Same filter as the SELECT, so only the headers just processed are removed.
        strDelSQL = "DELETE FROM ITTSSH " & vbCrLf
        strDelSQL = strDelSQL & "WHERE SSH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strDelSQL = strDelSQL & "AND   SSH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "' " & vbCrLf
        If strMode <> "ALL" Then
            strDelSQL = strDelSQL & "AND   SSH_NOU_DT IS NOT NULL " & vbCrLf
            strDelSQL = strDelSQL & "AND   SSH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Same pattern for ITTKSH headers with a single detail table, ITTKSM, and it also relies on
    ''' strDataSave already being in yyyyMMdd form.
    ''' </summary>
    Private Function LP_SiDelete(ByVal strMode As String) As Boolean
        Dim strMaxSQL, strDelSQL As String
        Dim intRecCnt As Integer = 0
        Dim rsMax As New DataSet("tempDS")
        Dim ds As DataTable = New DataTable()
        Dim myRow As DataRow
        Dim myCol As DataColumn

        Dim strSyaCD As String
        Dim strBstCD As String
        Dim strMseCD As String
        Dim strSeiCD As String
        Dim strTriCD As String
        Dim strNouDT As Integer
        Dim strDenNO As String
        Dim strRenNO As String

        Dim cntS As Integer

        strMaxSQL = ""
        strMaxSQL = strMaxSQL & "SELECT KSH_SYA_CD,KSH_BST_CD,KSH_MSE_CD,KSH_SEI_CD," & vbCrLf
        ' This SELECT has no SHS_DT column, but positions 1 to 8 still line up with the key
        ' variables.
        strMaxSQL = strMaxSQL & " KSH_TRI_CD,KSH_NOU_DT,KSH_DEN_NO,KSH_REN_NO,KSH_ADD_DT " & vbCrLf
        strMaxSQL = strMaxSQL & "FROM ITTKSH " & vbCrLf
        strMaxSQL = strMaxSQL & "WHERE KSH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strMaxSQL = strMaxSQL & "AND   KSH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "' " & vbCrLf

        If strMode <> "ALL" Then
            '納品日が納品導入日以前の伝票
            strMaxSQL = strMaxSQL & "AND   KSH_NOU_DT IS NOT NULL " & vbCrLf
            strMaxSQL = strMaxSQL & "AND   KSH_NOU_DT <= " & strDataSave & vbCrLf
        End If


        ITZ99Z.p_ITZ09D.OpenDataSet(rsMax, "tempDT", strMaxSQL)

        Try
            If rsMax.Tables(0).Rows.Count = 0 Then
                Return True
            End If
        Catch exp As Exception
            MsgBox(exp.ToString)
            ITZ99Z.WriteLog("ClsITF022", "LP_SiDelete", exp.Message)
            Return False
        End Try

        '最大件数分ループする
        For Each ds In rsMax.Tables
            '配列内容を取得
            For Each myRow In ds.Rows
                cntS = 0
                For Each myCol In ds.Columns
                    If myRow.Item(myCol) Is Nothing Then
                    Else
                        cntS += 1
                        'Getした内容によって変数格納
                        Select Case cntS
                            Case 1
                                strSyaCD = myRow.Item(myCol)
                            Case 2
                                strBstCD = myRow.Item(myCol)
                            Case 3
                                strMseCD = myRow.Item(myCol)
                            Case 4
                                strSeiCD = myRow.Item(myCol)
                            Case 5
                                strTriCD = myRow.Item(myCol)
                            Case 6
                                strNouDT = myRow.Item(myCol)
                            Case 7
                                strDenNO = myRow.Item(myCol)
                            Case 8
                                strRenNO = myRow.Item(myCol)

                        End Select
                    End If
                Next

                ' One detail delete per header; a failure returns False before the ITTKSH header
                ' delete.
                strDelSQL = "DELETE FROM ITTKSM " & vbCrLf
                strDelSQL = strDelSQL & " WHERE ITTKSM.KSM_SYA_CD = '" & LP_SqlStr(strSyaCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTKSM.KSM_BST_CD = '" & LP_SqlStr(strBstCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTKSM.KSM_MSE_CD = '" & LP_SqlStr(strMseCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTKSM.KSM_SEI_CD = '" & LP_SqlStr(strSeiCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTKSM.KSM_TRI_CD = '" & LP_SqlStr(strTriCD) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTKSM.KSM_NOU_DT = " & strNouDT & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTKSM.KSM_DEN_NO = '" & LP_SqlStr(strDenNO) & "' " & vbCrLf
                strDelSQL = strDelSQL & " AND   ITTKSM.KSM_REN_NO = '" & LP_SqlStr(strRenNO) & "' " & vbCrLf

                If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
                Else
                    Return False
                End If

            Next


        Next

        rsMax.Dispose()
        rsMax = Nothing
        System.GC.Collect()

        ' Removes the headers only after all their ITTKSM rows were deleted.
        strDelSQL = "DELETE FROM ITTKSH " & vbCrLf
        strDelSQL = strDelSQL & "WHERE KSH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strDelSQL = strDelSQL & "AND   KSH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "' " & vbCrLf
        If strMode <> "ALL" Then
            strDelSQL = strDelSQL & "AND   KSH_NOU_DT IS NOT NULL " & vbCrLf
            strDelSQL = strDelSQL & "AND   KSH_NOU_DT <= " & strDataSave & vbCrLf
        End If

        If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Clears master rows for the chain and vendor, first ITMSHO then ITMMSE. With an empty mode
    ''' only rows whose DEL_F is non-zero go; "ALL" removes every row for the chain and vendor. No
    ''' date is involved.
    ''' </summary>
    Private Function LP_MstDelete(ByVal strMode As String) As Boolean
        Dim strDelSQL As String

        strDelSQL = ""
        strDelSQL = strDelSQL & "DELETE FROM ITMSHO " & vbCrLf
        strDelSQL = strDelSQL & "WHERE SHO_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strDelSQL = strDelSQL & "AND   SHO_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "' " & vbCrLf
        If strMode <> "ALL" Then
            ' Any non-zero DEL_F qualifies, e.g. 1 or -1; rows with 0 stay.
            strDelSQL = strDelSQL & "AND   SHO_DEL_F <> 0 " & vbCrLf
        End If


        '実行
        If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then

        Else
            ' A failed ITMSHO delete returns before ITMMSE is touched.
            Return False
        End If

        strDelSQL = ""
        strDelSQL = strDelSQL & "DELETE FROM ITMMSE " & vbCrLf
        strDelSQL = strDelSQL & "WHERE MSE_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strDelSQL = strDelSQL & "AND   MSE_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "' " & vbCrLf
        If strMode <> "ALL" Then
            ' Same flag rule as for ITMSHO.
            strDelSQL = strDelSQL & "AND   MSE_DEL_F <> 0 " & vbCrLf
        End If
        '実行
        If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Deletes ITMSHO rows with the same rule as LP_MstDelete, but inside a transaction on
    ''' p_ITZ09D: a failed delete rolls back, a successful one commits, and ITMMSE is not touched.
    ''' </summary>
    Private Function LP_MstDelete_Valdanix(ByVal strMode As String) As Boolean
        'トランザクション開始
        ITZ99Z.p_ITZ09D.BeginTrans()

        Dim strDelSQL As String

        strDelSQL = ""
        strDelSQL = strDelSQL & "DELETE FROM ITMSHO " & vbCrLf
        strDelSQL = strDelSQL & "WHERE SHO_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "' " & vbCrLf
        strDelSQL = strDelSQL & "AND   SHO_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "' " & vbCrLf
        If strMode <> "ALL" Then
            strDelSQL = strDelSQL & "AND   SHO_DEL_F <> 0 " & vbCrLf
        End If

        '実行
        If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
        Else
            'if the execution fail, rollback and return false
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

        'if the execution successful, commit and return true
        ITZ99Z.p_ITZ09D.CommitTrans()
        Return True


    End Function
    ''' <summary>
    ''' Deletes ITCOPH and ITCCMH rows whose ADD_DT day is on or before strLogSave, converting
    ''' strLogSave to yyyyMMdd first; with "ALL" the WHERE is dropped and both tables are emptied.
    ''' </summary>
    Private Function LP_LogDelete(ByVal strMode As String) As Boolean

        Dim strDelSQL As String

        '処理区分は"moE"限定となっている。
        '伝票区分毎の導入日と削除対象とする伝票がずれるため。

        strLogSave = strLogSave.Remove(InStr(strLogSave, "/") - 1, 1)
        ' Same conversion as for strDataSave: "2024/01/31" becomes "20240131", and a value with
        ' fewer than two slashes makes Remove throw.
        strLogSave = strLogSave.Remove(InStr(strLogSave, "/") - 1, 1)
        strLogSave = Mid(strLogSave, 1, 8)

        strDelSQL = ""
        strDelSQL = strDelSQL & "DELETE FROM ITCOPH " & vbCrLf

        If strMode <> "ALL" Then
            strDelSQL = strDelSQL & "WHERE   OPH_ADD_DT is not null " & vbCrLf
            ' Both sides are eight-digit yyyyMMdd text, so string order equals date order: an
            ' ADD_DT of 2024/01/30 gives '20240130' <= '20240131' and is deleted.
            strDelSQL = strDelSQL & "AND   FORMAT(OPH_ADD_DT,'yyyyMMdd') <= '" & LP_SqlStr(strLogSave) & "'" & vbCrLf
        End If

        '実行
        If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then

        Else
            Return False
        End If

        strDelSQL = ""
        ' Runs only if the ITCOPH delete succeeded; its result becomes the method's result.
        strDelSQL = strDelSQL & "DELETE FROM ITCCMH " & vbCrLf

        If strMode <> "ALL" Then
            '3ヶ月以前のメール履歴を削除する
            strDelSQL = strDelSQL & "WHERE   CMH_ADD_DT is not null " & vbCrLf
            strDelSQL = strDelSQL & "AND   FORMAT(CMH_ADD_DT,'yyyyMMdd') <= '" & LP_SqlStr(strLogSave) & "'" & vbCrLf
        End If

        '実行
        If ITZ99Z.p_ITZ09D.Execute(strDelSQL) = True Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Purges tables in an external database named in the system configuration. A missing or blank
    ''' OUT_DBPATH, no DATADEL/NAME rows, or any such row with a blank VALUE means nothing is
    ''' deleted and True is returned. Uses strDataSave as it stands, so it must run after a step
    ''' that converted it to yyyyMMdd.
    ''' </summary>
    Function LP_OutSideDB() As Boolean
        '-----------------------------------------------------------------------------------------------------
        '内部変数定義
        Dim ITZ015 As ITOP.ClsITO99Z
        Dim UpdRows() As DataRow
        Dim strOUT_DBPATH As String
        Dim strKey1 As String
        Dim FilRows() As DataRow
        Dim strSQL2 As String
        Dim strDBPath As String
        Dim i As Integer
        Dim intCNT As Integer
        Dim strOUTTBLNM() As String
        Dim strOUTWHERE() As String
        Dim blnExec As Boolean = True
        '-----------------------------------------------------------------------------------------------------
        FilRows = Nothing
        strKey1 = "KUBUN='OUT_DBPATH'"
        ' p_dsSysConf is filtered with DataTable.Select; only the first OUT_DBPATH row counts.
        FilRows = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strKey1)
        If FilRows.Length > 0 Then
            strOUT_DBPATH = FilRows(0).Item("VALUE")
            If Trim(strOUT_DBPATH) = String.Empty Then
                ITZ015 = Nothing
                Return True
            End If
            strDBPath = strOUT_DBPATH
        Else
            ITZ015 = Nothing
            Return True
        End If

        FilRows = Nothing

        ' Each DATADEL row with KEY2 'NAME' names a table in Key3 and, in VALUE, the date column
        ' to filter on; KEY1 sets the processing order.
        FilRows = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select("KUBUN='DATADEL' and KEY2='NAME'", "KEY1 asc")

        If FilRows.Length > 0 Then
            For i = FilRows.GetLowerBound(0) To FilRows.GetUpperBound(0)
                strOUT_DBPATH = FilRows(i).Item("VALUE")
                ' One blank VALUE cancels the whole purge, including tables from rows already
                ' collected.
                If Trim(strOUT_DBPATH) = String.Empty Then
                    ITZ015 = Nothing
                    Return True
                End If
                ' Each pass grows the arrays to one slot beyond the filled ones: after two rows
                ' the bounds are 0 to 2 and slot 2 is Nothing, which the Trim check in the delete
                ' loop skips.
                ReDim Preserve strOUTTBLNM(intCNT + 1)
                ReDim Preserve strOUTWHERE(intCNT + 1)
                strOUTTBLNM(intCNT) = FilRows(i).Item("Key3")
                strOUTWHERE(intCNT) = strOUT_DBPATH
                intCNT = intCNT + 1
            Next
        Else
            ITZ015 = Nothing
            Return True
        End If

        ' A separate ClsITO99Z is built so the external database gets its own connection while
        ' ITZ99Z keeps the main one.
        ITZ015 = New ITOP.ClsITO99Z()

        With ITZ015
            ' Copies the main object's settings, including chain code, vendor code and chain mode,
            ' which the delete loop reads back through the With block.
            .p_ITZ09A = ITZ99Z.p_ITZ09A
            .p_ITZ09B = ITZ99Z.p_ITZ09B
            .p_ITZ09C = ITZ99Z.p_ITZ09C
            .p_ITZ09E = ITZ99Z.p_ITZ09E
            .blnDebug = ITZ99Z.blnDebug
            .blnITTMR = ITZ99Z.blnITTMR
            .BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
            .MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED
            .p_HTTPLIB = ITZ99Z.p_HTTPLIB
            .p_intChainMod = ITZ99Z.p_intChainMod
            .p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted
            .p_strChainCD = ITZ99Z.p_strChainCD
            .p_strChainNM = ITZ99Z.p_strChainNM
            .p_strReportPath = ITZ99Z.p_strReportPath
            .p_strSchemaPath = ITZ99Z.p_strSchemaPath
            .p_strSysEnv = ITZ99Z.p_strSysEnv

            .p_strVenderCD = ITZ99Z.p_strVenderCD
            .p_strVenderNM = ITZ99Z.p_strVenderNM
            .p_strVerNo = ITZ99Z.p_strVerNo
            .p_strVersion = ITZ99Z.p_strVersion
            .REPORTFLD = ITZ99Z.REPORTFLD
            .SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY
            ' The new object's default connection is closed before p_ITZ09D is replaced with one
            ' opened on strDBPath.
            .p_ITZ09D.p_oleCon.Close()
            .p_ITZ09D = Nothing
            .p_ITZ09D = New ITOP.ClsITO09D(strDBPath, False)
            .p_strDBPath = strDBPath
            .p_ITZ09G = New ITOP.ClsITO09G(.p_ITZ09D, .p_strChainCD, .p_strVenderCD)
            For i = strOUTTBLNM.GetLowerBound(0) To strOUTTBLNM.GetUpperBound(0)
                ' Skips the empty trailing slot left by ReDim Preserve as well as rows with a
                ' blank table name.
                If Trim(strOUTTBLNM(i)) <> "" Then
                    strSQL2 = ""
                    strSQL2 = strSQL2 & "DELETE FROM " & strOUTTBLNM(i) & " " & vbCrLf
                    If strOUTWHERE(i).IndexOf(":") > 0 Then
                        ' A VALUE with a colon after its first character is treated as a column
                        ' holding a numeric date: "ABC_DT:X" gives WHERE ABC_DT <= 20240315.
                        strSQL2 = strSQL2 & "WHERE " & strOUTWHERE(i).Split(":")(0) & " <= " & strDataSave & "" & vbCrLf
                    Else
                        ' Without such a colon the whole VALUE is a date column formatted to
                        ' yyyyMMdd and compared as text, e.g. FORMAT(ABC_DT,'yyyyMMdd') <=
                        ' '20240315'; a VALUE starting with a colon also takes this branch.
                        strSQL2 = strSQL2 & "WHERE FORMAT(" & strOUTWHERE(i) & ",'yyyyMMdd') <= '" & LP_SqlStr(strDataSave) & "'" & vbCrLf
                    End If

                    If .p_intChainMod = 8 Then
                        ' In chain mode 8 the column prefix is the table name's last three
                        ' characters in upper case: table "ittabc" filters ABC_SYA_CD and
                        ' ABC_TRI_CD.
                        strSQL2 = strSQL2 & " AND " & Microsoft.VisualBasic.Right(strOUTTBLNM(i), 3).ToUpper & "_SYA_CD = '" & LP_SqlStr(.p_strChainCD) & "'"
                        strSQL2 = strSQL2 & " AND " & Microsoft.VisualBasic.Right(strOUTTBLNM(i), 3).ToUpper & "_TRI_CD = '" & LP_SqlStr(.p_strVenderCD) & "'"
                    End If

                    blnExec = .p_ITZ09D.Execute(strSQL2)
                    ' The first failed delete ends the loop; later tables are left untouched, but
                    ' the connection is still closed below.
                    If blnExec = False Then Exit For

                End If
            Next

            .p_ITZ09D.p_oleCon.Close()
        End With

        ITZ015 = Nothing

        ' Reports the result of the last delete executed, which is False only when the loop
        ' stopped on a failure.
        If blnExec = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Callers wrap the result in single quotes, so "A'B" becomes the literal 'A''B'; numeric
    ''' values such as NOU_DT and the converted cutoff are concatenated without it.
    ''' </summary>
    Private Function LP_SqlStr(ByVal strValue As String) As String
        'SQL文字列リテラル用にシングルクォートを重ねる
        Return Replace(strValue, "'", "''")
    End Function
End Class

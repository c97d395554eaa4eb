' Writes billing-style rows into the ITTSKH table from a DataRowCollection handed in beforehand,
' and deletes ITTSKH rows for one shop and period. A caller first passes rows to SetDRC2DR, then
' InsertWork2DB opens a transaction, deletes rows matching the key of the first held row, inserts
' every held row, and commits only if all statements succeed. DeleteDB deletes by the shared chain
' code, a shop code and a period in its own transaction. Text values go through LPstrEditSQL for
' quoting. Database calls go through ITO99Z, which only the two-argument constructor sets.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Public Class ClsITOPF023
    '共通クラス
    Dim ITZ99Z As ITZP.ClsITZ99Z
    Dim ITO99Z As ITOP.ClsITO99Z

    Dim myDataRow() As DataRow
    Dim myDataRowColl As DataRowCollection

    ''' <summary>
    ''' Holds the construction time as "yyyy/MM/dd HH:mm:ss", set by the two-argument constructor.
    ''' </summary>
    Dim UpdateTime As String
    Dim strTime As String

    ''' <summary>
    ''' Builds its own ITZ99Z and leaves ITO99Z unset, so InsertWork2DB and DeleteDB need an
    ''' instance made with the two-argument constructor.
    ''' </summary>
    Public Sub New()
        Dim flgWk As Boolean
        ITZ99Z = New ITZP.ClsITZ99Z(flgWk)
    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)

        ITZ99Z = paraITZ99Z

    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)

        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z

        UpdateTime = Date.Now.ToString
        ' A year shorter than four characters means the current culture uses a non-Western
        ' calendar, so GetSeireki converts the date using the loaded configuration table. The
        ' slicing then assumes an eight-digit yyyyMMdd result: for example, "20240105 13:45:30"
        ' becomes "2024/01/05 13:45:30", with Mid(…, 9, 11) carrying the space and time.
        If Format(CDate(UpdateTime), "yyyy").Length < 4 Then
            strTime = ITZ99Z.p_ITZ09B.GetSeireki(Format(CDate(UpdateTime), "yyyyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            strTime = strTime & " " & Format(CDate(UpdateTime), "HH:mm:ss")
            strTime = Mid(strTime, 1, 4) & "/" & Mid(strTime, 5, 2) & "/" & Mid(strTime, 7, 2) & Mid(strTime, 9, 11)
        Else
            strTime = Format(CDate(UpdateTime), "yyyy/MM/dd HH:mm:ss")
        End If
        UpdateTime = strTime
    End Sub

    ''' <summary>
    ''' Returns False for an empty collection and keeps any rows stored earlier. Otherwise it keeps
    ''' a reference to the collection, which DelMakeSQL and InsMakeSQL read by index.
    ''' </summary>
    Public Function SetDRC2DR(ByVal paraDrc As DataRowCollection) As Boolean
        If paraDrc.Count = 0 Then
            Return False
        End If
        myDataRowColl = paraDrc
        Return True
    End Function

    Public Function InsertWork2DB(Optional ByVal DelFlg As Boolean = False) As Boolean
        Dim RCnt As Integer
        Dim flgUpdated As Boolean = True

        ' The delete and all inserts share one transaction, so a failure part-way through leaves
        ' the table as it was before the call.
        ITO99Z.p_ITZ09D.BeginTrans()

        '請求データ削除
        If ITO99Z.p_ITZ09D.Execute(DelMakeSQL) = False Then
            ITO99Z.p_ITZ09D.RollbackTrans()
            MsgBox("データ削除で失敗しました", MsgBoxStyle.Exclamation, "請求データ作成処理")
            Return False
        End If

        ' Stops at the first failed insert; later rows are not attempted, and the whole batch
        ' including the delete is rolled back.
        For RCnt = 0 To myDataRowColl.Count - 1
            '請求データ格納SQL作成
            If ITO99Z.p_ITZ09D.Execute(InsMakeSQL(RCnt)) = False Then
                flgUpdated = False
                Exit For
            End If
        Next

        If flgUpdated = True Then
            ITO99Z.p_ITZ09D.CommitTrans()
        Else
            ITO99Z.p_ITZ09D.RollbackTrans()
            MsgBox("格納処理で失敗しました", MsgBoxStyle.Exclamation, "請求データ作成処理")
            Return False
        End If

        Return True

    End Function

    '2009.03.16要件No.230
    Public Function DeleteDB(ByVal paraMse As String, ByVal paraKikanS As String, ByVal paraKikanE As String) As Boolean
        ' The transaction is opened before the period check, so the rollback branch also closes it
        ' when a period value is rejected.
        ITO99Z.p_ITZ09D.BeginTrans()

        Dim strDelSQL As String

        '2009.06.02要件No.230(メールバックの修正)
        strDelSQL = " DELETE FROM ITTSKH WHERE SKH_SYA_CD ='" & _
                    Replace(ITZ99Z.p_strChainCD, "'", "''") & "' "
        strDelSQL = strDelSQL & " AND SKH_MSE_CD='" & Replace(paraMse, "'", "''") & "' "
        ' Period values are appended without quotes. The IsNumeric tests below run before Execute,
        ' and AndAlso skips the delete entirely if either value is not numeric.
        strDelSQL = strDelSQL & " AND SKH_KIKAN_ST=" & paraKikanS & " AND SKH_KIKAN_ED=" & paraKikanE

        '請求データ削除
        If IsNumeric(paraKikanS) AndAlso IsNumeric(paraKikanE) AndAlso ITO99Z.p_ITZ09D.Execute(strDelSQL) = True Then
            ITO99Z.p_ITZ09D.CommitTrans()
        Else
            ITO99Z.p_ITZ09D.RollbackTrans()
            MsgBox("削除処理で失敗しました", MsgBoxStyle.Exclamation, "請求データ作成処理")
            Return False
        End If

        'OKの場合のみ
        Return True

    End Function

    ''' <summary>
    ''' Builds one INSERT for the row at Dataindex. The 20 column names and the 20 values must stay
    ''' in the same order, because the values are positional.
    ''' </summary>
    Public Function InsMakeSQL(ByVal Dataindex As Integer) As String

        Const cm_KaringCma = ","

        Const cm_KaningeLine As String = vbCrLf

        Dim strSQL As String
        '請求データ格納SQL作成
        strSQL = " INSERT INTO ITTSKH (" & cm_KaningeLine
        strSQL = strSQL & "SKH_SYA_CD," & cm_KaningeLine
        strSQL = strSQL & "SKH_MSE_CD," & cm_KaningeLine
        strSQL = strSQL & "SKH_TRI_CD," & cm_KaningeLine
        strSQL = strSQL & "SKH_KIKAN_ST," & cm_KaningeLine
        strSQL = strSQL & "SKH_KIKAN_ED," & cm_KaningeLine
        strSQL = strSQL & "SKH_DEN_NO," & cm_KaningeLine
        strSQL = strSQL & "SKH_SEQ_NO," & cm_KaningeLine
        strSQL = strSQL & "SKH_DAT_KBN," & cm_KaningeLine
        strSQL = strSQL & "SKH_DEN_KBN," & cm_KaningeLine
        strSQL = strSQL & "SKH_URI_KBN," & cm_KaningeLine
        strSQL = strSQL & "SKH_SYA_NM," & cm_KaningeLine
        strSQL = strSQL & "SKH_MSE_NM," & cm_KaningeLine
        strSQL = strSQL & "SKH_SIME_DT," & cm_KaningeLine
        strSQL = strSQL & "SKH_KEN_DT," & cm_KaningeLine
        strSQL = strSQL & "SKH_HAT_DT," & cm_KaningeLine
        strSQL = strSQL & "SKH_BUMON_CD," & cm_KaningeLine
        strSQL = strSQL & "SKH_KOU_CD," & cm_KaningeLine
        strSQL = strSQL & "SKH_SK_GAK," & cm_KaningeLine
        strSQL = strSQL & "SKH_SHO_GAK " & cm_KaningeLine
        strSQL = strSQL & ",SKH_SK_KBN " & cm_KaningeLine

        strSQL = strSQL & " ) VALUES (" & cm_KaningeLine
        strSQL = strSQL & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_SYA_CD"), True) & cm_KaningeLine
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_MSE_CD"), True) & cm_KaningeLine
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_TRI_CD"), True) & cm_KaningeLine
        ' The period and sequence columns are appended raw, without LPstrEditSQL, so they must
        ' already hold numeric values.
        strSQL = strSQL & "," & myDataRowColl(Dataindex).Item("SKH_KIKAN_ST") & cm_KaningeLine
        strSQL = strSQL & "," & myDataRowColl(Dataindex).Item("SKH_KIKAN_ED") & cm_KaningeLine
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_DEN_NO"), True) & cm_KaningeLine
        strSQL = strSQL & "," & myDataRowColl(Dataindex).Item("SKH_SEQ_NO") & cm_KaningeLine
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_DAT_KBN"), True) & cm_KaningeLine
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_DEN_KBN"), True) & cm_KaningeLine
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_URI_KBN"), True) & cm_KaningeLine
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_SYA_NM"), True) & cm_KaningeLine
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_MSE_NM"), True) & cm_KaningeLine

        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_SIME_DT"), True) & cm_KaningeLine

        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_KEN_DT"), True) & cm_KaningeLine
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_HAT_DT"), True) & cm_KaningeLine
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_BUMON_CD"), True) & cm_KaningeLine
        '部門補正
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_KOU_CD"), True) & cm_KaningeLine
        ' The amount columns are passed with blnString True, so they are sent as quoted text, or
        ' as NULL when DBNull.
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_SK_GAK"), True) & cm_KaningeLine
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_SHO_GAK"), True) & cm_KaningeLine
        strSQL = strSQL & cm_KaringCma & LPstrEditSQL(myDataRowColl(Dataindex).Item("SKH_SK_KBN"), True) & cm_KaningeLine
        strSQL = strSQL & " ) "

        Return strSQL

    End Function

    ''' <summary>
    ''' Builds the delete key only from row 0. This assumes every held row shares the same chain,
    ''' shop, partner and period values. It needs at least one row, which a True result from
    ''' SetDRC2DR guarantees.
    ''' </summary>
    Public Function DelMakeSQL() As String

        Const cm_KaningeLine As String = vbCrLf
        Dim strSQL As String
        '請求データ削除用SQL作成
        strSQL = " DELETE FROM ITTSKH " & cm_KaningeLine
        strSQL = strSQL & " WHERE SKH_SYA_CD = " & LPstrEditSQL(myDataRowColl(0).Item("SKH_SYA_CD"), True) & cm_KaningeLine
        strSQL = strSQL & " AND SKH_MSE_CD = " & LPstrEditSQL(myDataRowColl(0).Item("SKH_MSE_CD"), True) & cm_KaningeLine
        strSQL = strSQL & " AND SKH_TRI_CD = " & LPstrEditSQL(myDataRowColl(0).Item("SKH_TRI_CD"), True) & cm_KaningeLine
        strSQL = strSQL & " AND SKH_KIKAN_ST = " & myDataRowColl(0).Item("SKH_KIKAN_ST") & cm_KaningeLine
        strSQL = strSQL & " AND SKH_KIKAN_ED = " & myDataRowColl(0).Item("SKH_KIKAN_ED") & cm_KaningeLine


        Return strSQL

    End Function

    ''' <summary>
    ''' Turns a column value into an SQL literal. For DBNull with blnReplace False it returns NULL.
    ''' With blnReplace True it returns the quoted default for text, otherwise txtDefault or "0"
    ''' when txtDefault is empty. For a non-null value, text mode doubles single quotes and wraps
    ''' the result in quotes, so ab'c becomes 'ab''c'; otherwise it returns CStr of the value. Every
    ''' call in this class passes blnString True and leaves blnReplace False.
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String

        ' Both constants are the single quote, used both as the escape character and as the
        ' delimiter.
        Const lc_Hyphen As String = "'"
        Const lc_Ken As String = "'"

        Dim WK_objChar As Object

        If IsDBNull(objCol) = True Then
            If blnReplace = True Then
                If blnString = True Then
                    Return lc_Hyphen & txtDefault & lc_Hyphen
                ElseIf txtDefault = String.Empty Then
                    Return "0"
                Else
                    Return txtDefault
                End If
            Else
                Return "NULL"
            End If
        Else
            WK_objChar = CStr(objCol)
        End If

        If blnString = True Then
            WK_objChar = Replace(WK_objChar, lc_Hyphen, lc_Hyphen & lc_Hyphen)
            Return lc_Ken & WK_objChar & lc_Ken
        Else
            Return CStr(WK_objChar)
        End If

    End Function

End Class

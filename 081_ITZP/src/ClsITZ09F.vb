''' <summary>
''' Writes audit rows to two tables: ITCOPH for operations and ITCCMH for communication runs. Each
''' row is one SQL INSERT committed in its own transaction. The database, configuration and date
''' helpers come in through the constructor and are shared by both write methods. Configuration
''' supplies the history level and the table used for year conversion. Both methods format
''' timestamps the same way and return False when a transaction step fails.
''' </summary>
Public Class ClsITZ09F

  ' 操作履歴のレベル(WriteOPHistory の第1引数)。開始・終了は他の画面と同じ 2
  Public Enum OpeKbn
    StartProcess = 2
    EndProcess = 2
  End Enum
  Public Enum strOPE_PRG_KBN
    STR_OPE_PRG_KBN_START = 2
  End Enum

  Private objITZ09D As ClsITZ09D
  Private objITZ09E As ClsITZ09E
  Private objITZ09B As ClsITZ09B
  Public Sub New(ByRef objDB As ClsITZ09D, ByRef objConf As ClsITZ09E, ByVal objDate As ClsITZ09B)
    objITZ09D = objDB
    objITZ09E = objConf
    objITZ09B = objDate
  End Sub

  ''' <summary>
  ''' Returns True without writing anything when the configured level filters out nFinalStatusKBN,
  ''' so a skipped row cannot be told apart from a written one.
  ''' </summary>
  Public Function WriteOPHistory(ByVal nFinalStatusKBN As Integer, _
                                 ByVal Cd1 As String, _
                                 ByVal Cd2 As String, _
                                 ByVal Cd3 As String, _
                                 ByVal Cd4 As String, _
                                 ByVal strDispName As String, _
                                 ByVal strOPDetails As String) As Boolean
    Dim strSQL As String
    Dim dsiRow As DataRow()
    Dim intLev As Integer

    Dim strDateTime As String
    Dim blnRet As Boolean

    With objITZ09E
      ' If the OPTION/HISTORY/LEVEL entry is not found, intLev stays 0 and matches no case below,
      ' so every status is written. A non-numeric VALUE also becomes 0 through Val.
      If .GetConfInfo("OPTION", "HISTORY", "LEVEL", .p_dsiTeranConf.Tables(0), dsiRow) = True Then
        intLev = Val(dsiRow(0).Item("VALUE"))
      End If
    End With

    ' Level 1 writes only status 1, level 2 writes statuses 1 and 2, and level 3 or any other
    ' value writes all of them. For example, level 1 with status 2 returns True at once.
    Select Case intLev

      Case 1
        If nFinalStatusKBN <> 1 Then
          Return True
        End If

      Case 2
        If nFinalStatusKBN <> 1 And nFinalStatusKBN <> 2 Then
          Return True
        End If

      Case 3
    End Select


    strDateTime = Now.ToString
    ' When the culture's four-digit year pattern gives fewer than four characters, the date is
    ' rebuilt from a yyMMdd string passed through objITZ09B, and the time is appended after a
    ' space.
    If Format(Date.Now, "yyyy").Length < 4 Then
      strDateTime = objITZ09B.EditDateSrash(Mid(objITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), objITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
    Else
      strDateTime = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
    End If


    ' No column list is given, so the value order must match ITCOPH's column order. Single quotes
    ' in text are doubled to keep them inside the literals.
    strSQL = "INSERT INTO ITCOPH" & vbCrLf
    strSQL &= "VALUES(" & vbCrLf
    strSQL &= "'" & strDateTime & "'," & vbCrLf
    strSQL &= "'" & Replace(Cd1, "'", "''") & "'," & vbCrLf
    strSQL &= "'" & Replace(Cd2, "'", "''") & "'," & vbCrLf
    strSQL &= "'" & Replace(Cd3, "'", "''") & "'," & vbCrLf
    strSQL &= "'" & Replace(Cd4, "'", "''") & "'," & vbCrLf
    strSQL &= "'" & Replace(strDispName, "'", "''") & "'," & vbCrLf
    strSQL &= "'" & Replace(strOPDetails, "'", "''") & "')"


    ' Begin, execute and commit run in that order. A failed execute or commit is rolled back and
    ' reported as False.
    blnRet = objITZ09D.BeginTrans

    If blnRet = False Then
      Return False
    End If

    blnRet = objITZ09D.Execute(strSQL)

    If blnRet = False Then
      Call objITZ09D.RollbackTrans
      Return False
    End If

    blnRet = objITZ09D.CommitTrans

    If blnRet = False Then
      Call objITZ09D.RollbackTrans
      Return False
    End If

    Return True

  End Function

  Public Function WriteCMHistory(ByVal datStart As Date, _
                                  ByVal datEnd As Date, _
                                  ByVal intKanriNO As Integer, _
                                  ByVal strConID As String, _
                                  ByVal strSenterNM As String, _
                                  ByVal strSyaCD As String, _
                                  ByVal strSyaNM As String, _
                                  ByVal strToriCD As String, _
                                  ByVal strToriNM As String, _
                                  ByVal strSendReceive As String, _
                                  ByVal strCompleteCD As String, _
                                  ByVal intCount As Integer, _
                                  ByVal strRereceive As String) As Boolean
    Dim strSQL As String
    Dim strOPDateTime As String
    Dim blnRet As Boolean


    strOPDateTime = Now.ToString
    If Format(Date.Now, "yyyy").Length < 4 Then
      strOPDateTime = objITZ09B.EditDateSrash(Mid(objITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), objITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
    Else
      strOPDateTime = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
    End If


    Dim strStart As String
    Dim strEnd As String

    ' The branch is chosen by the current date's year format, not by datStart or datEnd, so both
    ' are formatted the same way as the operation time.
    If Format(Date.Now, "yyyy").Length < 4 Then
      strStart = objITZ09B.EditDateSrash(Mid(objITZ09B.GetSeireki(Format(datStart, "yyMMdd"), objITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(datStart, "HH:mm:ss")
      strEnd = objITZ09B.EditDateSrash(Mid(objITZ09B.GetSeireki(Format(datEnd, "yyMMdd"), objITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(datEnd, "HH:mm:ss")
    Else
      strStart = Format(datStart, "yyyy/MM/dd HH:mm:ss")
      strEnd = Format(datEnd, "yyyy/MM/dd HH:mm:ss")
    End If

    ' Value order must match ITCCMH's columns. intKanriNO and intCount go in unquoted, and every
    ' other value is quoted text with doubled quotes.
    strSQL = "INSERT INTO ITCCMH" & vbCrLf
    strSQL &= "VALUES(" & vbCrLf
    strSQL &= "'" & strOPDateTime & "'," & vbCrLf
    strSQL &= "'" & strStart & "'," & vbCrLf
    strSQL &= "'" & strEnd & "'," & vbCrLf
    strSQL &= " " & intKanriNO.ToString & " ," & vbCrLf
    strSQL &= "'" & Replace(strConID, "'", "''") & "'," & vbCrLf
    strSQL &= "'" & Replace(strSenterNM, "'", "''") & "'," & vbCrLf
    strSQL &= "'" & Replace(strSyaCD, "'", "''") & "'," & vbCrLf
    strSQL &= "'" & Replace(strSyaNM, "'", "''") & "'," & vbCrLf
    strSQL &= "'" & Replace(strToriCD, "'", "''") & "'," & vbCrLf
    strSQL &= "'" & Replace(strToriNM, "'", "''") & "'," & vbCrLf
    strSQL &= "'" & Replace(strSendReceive, "'", "''") & "'," & vbCrLf
    strSQL &= "'" & Replace(strCompleteCD, "'", "''") & "'," & vbCrLf
    strSQL &= " " & intCount.ToString & " ," & vbCrLf
    strSQL &= "'" & Replace(strRereceive, "'", "''") & "')"


    Dim result As Boolean

    result = objITZ09D.BeginTrans()
    If result = False Then
      Return False
    End If
    result = objITZ09D.Execute(strSQL)
    If result = False Then
      objITZ09D.RollbackTrans()
      Return False
    End If
    result = objITZ09D.CommitTrans()
    If result = False Then
      objITZ09D.RollbackTrans()
      Return False
    End If

    Return True
  End Function
End Class

''' <summary>
''' Builds SQL value literals and UPDATE SET fragments from DataRow columns. LPstrEditSQL turns one
''' value into a literal, and LPstrEditUpdSQL calls it for one column only when the original and
''' updated rows differ. Callers concatenate the returned fragments, and blnComma decides whether a
''' fragment starts with a separating comma.
''' </summary>
Public Class clsITOPF900

   '** sqlinsert,sqlupdateを作成する関数群

   '******************************************************************
   '   機能      : SQL更新文字列編集
   '
   '   返り値    :
   '   機能説明  :
   '   備考      :
   '******************************************************************
   Public Function LPstrEditSQL _
                     (ByRef objCol As Object, _
                      ByVal blnString As Boolean, _
                      Optional ByVal blnReplace As Boolean = False) As String

      Dim strColEdit As String

      ' DBNull becomes NULL, or becomes '' for strings and 0 otherwise when blnReplace is set.
      If IsDBNull(objCol) Then

         If blnReplace Then
            If blnString Then
               strColEdit = "''"
            Else
               strColEdit = "0"
            End If
         Else
            strColEdit = "NULL"
         End If

      Else
         Dim strCol As Object = CStr(objCol)

         If blnString Then
            ' Embedded quotes are doubled so the literal stays intact, so it's becomes 'it''s'.
            strColEdit = "'" & Replace(CStr(strCol), "'", "''") & "'"
         Else
            ' Non-string values are inserted as their unquoted text.
            strColEdit = strCol
         End If
      End If

      Return strColEdit
   End Function


   '******************************************************************
   '   機能      : SQL更新文字列編集
   '               (UPDATE句用)
   '
   '   返り値    :
   '   機能説明  :
   '               Origin Update
   '                  Origin    Update            LPstrEditUpdSQL
   '                 Null      Null                  string.empty
   '                 Null      Update                set update
   '                 Origin    Null                  null set
   '                 Origin    Update                一致
   '                  一致     なし                  -
   '                  不一致 なし                  -
   '   備考     : blnUpdated  実際に値が更新されたときは、True
   '                          環境整備項目の対象項目チェック用に使用
   '
   '*****************************************************************************
   Public Function LPstrEditUpdSQL _
                     (ByRef blnUpdated As Boolean, _
                      ByVal strColName As String, _
                      ByRef drOrigin As DataRow, _
                      ByRef drUpdated As DataRow, _
                      ByVal blnString As Boolean, _
                      Optional ByVal blnReplace As Boolean = False, _
                      Optional ByVal blnComma As Boolean = True) As String

      ' Both null means no change, so an empty string is returned and blnUpdated is left
      ' untouched.
      If IsDBNull(drOrigin(strColName)) And _
         IsDBNull(drUpdated(strColName)) Then
         Return String.Empty

      ElseIf Not IsDBNull(drOrigin(strColName)) And _
             Not IsDBNull(drUpdated(strColName)) Then
             ' Both values present and equal also means no change, and a differing pair falls
             ' through to build the fragment.
             If drOrigin(strColName) = drUpdated(strColName) Then
             Return String.Empty
         End If
      End If

      '実際に値が更新される場合
      'Origin:値あり or Update:値あり
      'Origin:値あり AND Update:値なし
      'Origin:値なし AND Update:値あり

      Dim strEditUpdSQL As String = vbNewLine

      If blnComma Then
         strEditUpdSQL = strEditUpdSQL & ","
      End If

      ' For example, column NAME updated to abc with blnString and blnComma True yields a new line
      ' followed by ,NAME = 'abc'.
      strEditUpdSQL = strEditUpdSQL & strColName & " = "

      Dim strColEdit As String

      strColEdit = LPstrEditSQL(drUpdated(strColName), blnString, blnReplace)
      strEditUpdSQL = strEditUpdSQL & strColEdit

      ' blnUpdated is only ever set True here and never reset, so one flag can collect changes
      ' across several column calls.
      blnUpdated = True

      Return strEditUpdSQL

   End Function
End Class

' The code reads a text stream line by line, decides each line's record kind from an identifier,
' and parses it into DataRow fields through a converter object for that kind.
' LPblnConvert_Shiharai drives the loop. It sends every parse through LPblnConvData, which picks
' fixed-width or CSV parsing from p_strFormat, and then hands rows to LPblnSetWork_Shiharai,
' LPblnSetWork_Shiharai_T or LPblnUpdWork_Shiharai for staging. The LPblnUpdWork family copies
' trailer values onto rows already staged whose ADD_KBN or UPD_KBN column equals a counter, so
' those counters link trailers to the rows they close. Any failure shows a message and returns
' False, which ends the read.
Option Strict Off
Option Explicit On
Imports ITZP

Partial Public Class ClsITA016

    ''' <summary>
    ''' Returns True when the stream ends or a blank line is met. It returns False at the first
    ''' failed conversion, failed transfer or unknown identifier; rows already added to ds tables by
    ''' earlier records stay there.
    ''' </summary>
    Private Function LPblnConvert_Shiharai(ByRef rd As System.IO.StreamReader, _
                                           ByRef ds As DataSet) As Boolean
        Dim strDtReadLine As String
        Dim i As Long
        Dim strIdtSign As String
        Dim strIdtSignBack As String
        Dim j As Long
        Dim k As Long
        Dim drR As DataRow
        Dim dtDR As DataRow
        Dim dtDS As DataRow
        Dim dtDT As DataRow
        Dim strFH As String
        Dim strDH As String
        Dim strHO As String
        Dim strDM As String
        Dim strMO As String
        Dim strDT As String
        Dim strFT As String
        Dim strFH_USE As String
        Dim strDH_USE As String
        Dim strHO_USE As String
        Dim strDM_USE As String
        Dim strMO_USE As String
        Dim strDT_USE As String
        Dim strFT_USE As String

        ' Identifiers are fetched once from aryCol before the loop, so each line is matched
        ' against these cached strings rather than looked up again.
        strFH = CType(aryCol("FH"), structRec).strIdent
        strDH = CType(aryCol("DH"), structRec).strIdent
        strHO = CType(aryCol("HO"), structRec).strIdent
        strDM = CType(aryCol("DM"), structRec).strIdent
        strMO = CType(aryCol("MO"), structRec).strIdent
        strDT = CType(aryCol("DT"), structRec).strIdent
        strFT = CType(aryCol("FT"), structRec).strIdent

        ' Usage flags are trimmed so that padded values still match the case-insensitive
        ' "YES"/"NO" compares below.
        strFH_USE = CType(aryCol("FH"), structRec).strUsage.Trim
        strDH_USE = CType(aryCol("DH"), structRec).strUsage.Trim
        strHO_USE = CType(aryCol("HO"), structRec).strUsage.Trim
        strDM_USE = CType(aryCol("DM"), structRec).strUsage.Trim
        strMO_USE = CType(aryCol("MO"), structRec).strUsage.Trim
        strDT_USE = CType(aryCol("DT"), structRec).strUsage.Trim
        strFT_USE = CType(aryCol("FT"), structRec).strUsage.Trim

        ' These scratch rows are created once and reused for every record; NewRow does not add
        ' them to their tables. drR is never reset, so its fields carry over to later records
        ' unless a new record overwrites them. dtDT collects data-header and data-trailer fields,
        ' and dtDS collects file-trailer fields.
        drR = ds.Tables("ITTSHHM").NewRow
        dtDR = ds.Tables("ITTSHHM").NewRow
        dtDS = ds.Tables("ITTSHHM").NewRow
        dtDT = ds.Tables("ITTSHHT").NewRow

        ' The key columns are seeded so they are not DBNull before the first record fills them.
        drR("SHH_SYA_CD") = String.Empty
        drR("SHH_TRI_CD") = String.Empty
        drR("SHH_KIKAN_ST") = 0
        drR("SHH_KIKAN_ED") = 0

        dtDT("SHT_SYA_CD") = String.Empty
        dtDT("SHT_TRI_CD") = String.Empty
        dtDT("SHT_KIKAN_ST") = 0
        dtDT("SHT_KIKAN_ED") = 0

        ' Peek gives -1 at end of stream, which ends the loop; a blank line also ends it with
        ' True, and any lines after it are ignored.
        Do While rd.Peek() > -1

            '1行読込
            strDtReadLine = rd.ReadLine

            If strDtReadLine = String.Empty Then
                Exit Do
            End If

            'レコードカウント
            i = i + 1

            'レコード識別がファイル上にある場合の処理（CSVの場合は読込後)
            If p_strFormat = "FIXED" Then       'FIXEDの場合
                ' In fixed format the identifier sits at 1-based position intIdtPos for intIdtLen
                ' characters. With intIdtPos = 1 and intIdtLen = 2, for example, Substring(0, 2)
                ' takes the first two characters. A line shorter than that makes Substring throw.
                strIdtSign = strDtReadLine.Substring((intIdtPos - 1), intIdtLen)
                If strIdtSign = strDT And strIdtSignBack = String.Empty Then
                End If
                If strIdtSign = strDH And strIdtSignBack = strDH Then

                End If
            Else
                ' In CSV mode every line gets the data-record identifier, so it goes to the first
                ' Case below whose identifier equals that value.
                strIdtSign = strDM
            End If

            ' Cases are tested in order and the first match wins. If two record kinds share one
            ' identifier string, the later Case can never be reached.
            Select Case strIdtSign

                Case strFH      '### ファイルヘッダ ###

                    ' Headers are parsed only when their usage flag is YES. k counts file headers;
                    ' it is passed with staged data rows and later used by the file trailer to
                    ' find those rows.
                    If String.Compare(strFH_USE, "YES", True) = 0 Then
                        'データ変換
                        If Not LPblnConvData(strDtReadLine, objConfFH, drR) Then Return False

                        'データの移送
                        k = k + 1
                    End If

                ' Data headers are parsed with no usage check, into both drR and dtDT, so that the
                ' data trailer row also carries the header's fields. j counts data headers and
                ' tags rows staged under each one.
                Case strDH      '### データヘッダ ###

                    'データ変換
                    If Not LPblnConvData(strDtReadLine, objConfDH, drR) Then Return False
                    ' This is the same parse into the trailer scratch row, so the fields
                    ' LPblnSetWork_Shiharai_T receives include the header's.
                    If Not LPblnConvData(strDtReadLine, objConfDH, dtDT) Then Return False

                    'データの移送
                    j = j + 1

                Case strHO      '### ヘッダオプション ###

                    If String.Compare(strHO_USE, "YES", True) = 0 Then
                        'データ変換
                        If Not LPblnConvData(strDtReadLine, objConfHO, drR) Then Return False
                    End If

                ' The data record is parsed into drR on top of the header fields already there. It
                ' is staged here only when the detail-option flag is NO; with any other flag
                ' value, nothing is staged for this record.
                Case strDM      '### データ ###

                    'データ変換
                    If Not LPblnConvData(strDtReadLine, objConfDM, drR) Then Return False

                    'データの移送
                    If String.Compare(strMO_USE, "NO", True) = 0 Then
                        'DYNATMと連携していない場合、明細数を可変にする。
                        If Not LPblnSetWork_Shiharai(drR, ds.Tables("ITTSHH"), ds.Tables("ITTSHM"), j, k) Then Return False
                    End If

                ' Detail options are only merged into drR and are not staged by this branch.
                Case strMO      '### 明細オプション ###

                    If String.Compare(strMO_USE, "YES", True) = 0 Then
                        'データ変換
                        If Not LPblnConvData(strDtReadLine, objConfMO, drR) Then Return False
                    End If

                ' The data trailer is parsed into dtDT, which already holds the current data
                ' header's fields, and is staged with counter j.
                Case strDT      '### データトレーラ ###

                    If String.Compare(strDT_USE, "YES", True) = 0 Then
                        'データ変換
                        If Not LPblnConvData(strDtReadLine, objConfDT, dtDT) Then Return False

                        'データの移送
                        If Not LPblnSetWork_Shiharai_T(dtDT, ds.Tables("ITTSHH"), ds.Tables("ITTSHT"), j) Then Return False
                    End If

                ' File trailer fields are parsed into dtDS and copied onto the staged rows tagged
                ' with k. Passing False makes the match use the UPD_KBN columns.
                Case strFT      '### ファイルトレーラ ###

                    If String.Compare(strFT_USE, "YES", True) = 0 Then
                        'データ変換
                        If Not LPblnConvData(strDtReadLine, objConfFT, dtDS) Then Return False

                        'データの移送
                        If Not LPblnUpdWork_Shiharai(dtDS, ds.Tables("ITTSHH"), ds.Tables("ITTSHM"), k, False) Then Return False

                        ' Without file headers, k is not advanced by FH, so it is advanced after
                        ' each trailer instead. Starting at 0, the first trailer updates rows
                        ' matched on 0 and k becomes 1 for the next group. With file headers, the
                        ' first FH makes k = 1 and the trailer matches 1.
                        If String.Compare(strFH_USE, "NO", True) = 0 Then
                            k = k + 1
                        End If
                    End If

                ' i is the 1-based count of lines read, including this one, so the message shows
                ' which record holds the unknown identifier.
                Case Else
                    Dim strMSG As String    'メッセージ
                    strMSG = "不正なレコード識別区分が設定されています。" & vbCrLf
                    strMSG = strMSG & "レコード番号 = " & i.ToString & vbCrLf
                    strMSG = strMSG & "レコード識別 = " & strIdtSign
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMSG, "ClsITA016")
                    Return False
            End Select

            strIdtSignBack = strIdtSign
        Loop

        Return True

    End Function

    ''' <summary>
    ''' The format test is an exact string compare with "FIXED"; any other value, including a
    ''' different letter case, selects CSV parsing. The initial True is always replaced by the
    ''' converter's own result.
    ''' </summary>
    Private Function LPblnConvData(ByVal strRec As String, _
                                   ByRef ITZ09H As ClsITZ09H, _
                                   ByRef dr As DataRow) As Boolean

        LPblnConvData = True
        If p_strFormat = "FIXED" Then
            LPblnConvData = ITZ09H.ConvData(strRec, dr)
        Else
            LPblnConvData = ITZ09H.ConvDataCSV(strRec, dr)
        End If

    End Function

    ''' <summary>
    ''' Copies the non-null fields of a trailer row onto every header and detail row tagged with
    ''' lngCount. blnD picks the ADD_KBN columns when True and the UPD_KBN columns when False.
    ''' drInput must have a column named like each column of both tables, because it is indexed by
    ''' those names.
    ''' </summary>
    Private Function LPblnUpdWork(ByRef drInput As DataRow, _
                                  ByRef dtDNH As DataTable, _
                                  ByRef dtDNM As DataTable, _
                                  ByVal lngCount As Long, _
                                  ByVal blnD As Boolean) As Boolean

        Dim dtR As DataRow
        Dim drW As DataRow
        Dim col As DataColumn
        Dim Key As String
        Dim DRS() As DataRow

        If blnD Then
            Key = "DNH_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            Key = "DNH_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        ' If no header row carries the tag, the method fails before any row is touched. The header
        ' rows are updated before the detail rows are checked, so a failure on the details leaves
        ' the header changes in place.
        DRS = dtDNH.Select(Key)
        If DRS.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", "ClsITA016")
            Return False
        End If
        For i As Integer = 0 To DRS.GetUpperBound(0)
            dtR = DRS(i)
            For Each col In dtDNH.Columns
                ' DBNull fields are skipped so that a trailer only overwrites values it actually
                ' supplies and leaves the rest of each row intact.
                If Not IsDBNull(drInput(col.ColumnName)) Then
                    dtR(col.ColumnName) = drInput(col.ColumnName)
                End If
            Next
        Next
        If blnD Then
            Key = "DNM_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            Key = "DNM_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        DRS = dtDNM.Select(Key)
        If DRS.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", "ClsITA016")
            Return False
        End If
        For i As Integer = 0 To DRS.GetUpperBound(0)
            drW = DRS(i)
            For Each col In dtDNM.Columns
                If Not IsDBNull(drInput(col.ColumnName)) Then
                    drW(col.ColumnName) = drInput(col.ColumnName)
                End If
            Next
        Next

        LPblnUpdWork = True

    End Function

    ''' <summary>
    ''' Works like LPblnUpdWork on a single JRH table, with no detail table. It fails when no row
    ''' carries the tag.
    ''' </summary>
    Private Function LPblnUpdWork_Jyuryo(ByRef drInput As DataRow, _
                                  ByRef dtDNH As DataTable, _
                                  ByVal lngCount As Long, _
                                  ByVal blnD As Boolean) As Boolean

        Dim dtR As DataRow
        Dim col As DataColumn
        Dim Key As String
        Dim DRS() As DataRow

        If blnD Then
            Key = "JRH_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            Key = "JRH_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        DRS = dtDNH.Select(Key)
        If DRS.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", "ClsITA016")
            Return False
        End If
        For i As Integer = 0 To DRS.GetUpperBound(0)
            dtR = DRS(i)
            For Each col In dtDNH.Columns
                If Not IsDBNull(drInput(col.ColumnName)) Then
                    dtR(col.ColumnName) = drInput(col.ColumnName)
                End If
            Next
        Next


        LPblnUpdWork_Jyuryo = True

    End Function


    ''' <summary>
    ''' Works like LPblnUpdWork, using the HPH header and HPM detail tag columns.
    ''' </summary>
    Private Function LPblnUpdWork_Henpin(ByRef drInput As DataRow, _
                                         ByRef dtDNH As DataTable, _
                                         ByRef dtDNM As DataTable, _
                                         ByVal lngCount As Long, _
                                         ByVal blnD As Boolean) As Boolean

        Dim dtR As DataRow
        Dim drW As DataRow
        Dim col As DataColumn
        Dim Key As String
        Dim DRS() As DataRow

        If blnD Then
            Key = "HPH_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            Key = "HPH_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        DRS = dtDNH.Select(Key)
        If DRS.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", "ClsITA016")
            Return False
        End If
        For i As Integer = 0 To DRS.GetUpperBound(0)
            dtR = DRS(i)
            For Each col In dtDNH.Columns
                If Not IsDBNull(drInput(col.ColumnName)) Then
                    dtR(col.ColumnName) = drInput(col.ColumnName)
                End If
            Next
        Next
        If blnD Then
            Key = "HPM_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            Key = "HPM_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        DRS = dtDNM.Select(Key)
        If DRS.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", "ClsITA016")
            Return False
        End If
        For i As Integer = 0 To DRS.GetUpperBound(0)
            drW = DRS(i)
            For Each col In dtDNM.Columns
                If Not IsDBNull(drInput(col.ColumnName)) Then
                    drW(col.ColumnName) = drInput(col.ColumnName)
                End If
            Next
        Next

        LPblnUpdWork_Henpin = True

    End Function

    ''' <summary>
    ''' Works like LPblnUpdWork, using the SHH/SHM tag columns. The file-trailer branch above calls
    ''' it with blnD False.
    ''' </summary>
    Private Function LPblnUpdWork_Shiharai(ByRef drInput As DataRow, _
                                           ByRef dtDNH As DataTable, _
                                           ByRef dtDNM As DataTable, _
                                           ByVal lngCount As Long, _
                                           ByVal blnD As Boolean) As Boolean

        Dim dtR As DataRow
        Dim drW As DataRow
        Dim col As DataColumn
        Dim Key As String
        Dim DRS() As DataRow

        If blnD Then
            Key = "SHH_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            Key = "SHH_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        DRS = dtDNH.Select(Key)
        If DRS.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", "ClsITA016")
            Return False
        End If
        For i As Integer = 0 To DRS.GetUpperBound(0)
            dtR = DRS(i)
            For Each col In dtDNH.Columns
                If Not IsDBNull(drInput(col.ColumnName)) Then
                    dtR(col.ColumnName) = drInput(col.ColumnName)
                End If
            Next
        Next
        If blnD Then
            Key = "SHM_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            Key = "SHM_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        DRS = dtDNM.Select(Key)
        If DRS.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", "ClsITA016")
            Return False
        End If
        For i As Integer = 0 To DRS.GetUpperBound(0)
            drW = DRS(i)
            For Each col In dtDNM.Columns
                If Not IsDBNull(drInput(col.ColumnName)) Then
                    drW(col.ColumnName) = drInput(col.ColumnName)
                End If
            Next
        Next

        LPblnUpdWork_Shiharai = True

    End Function

    ''' <summary>
    ''' Merges the header part of drInput into dtDNH, matched on seven key columns, and always
    ''' appends a new dtDNM detail row under that header. lngD and lngF are written into both rows
    ''' as the ADD_KBN and UPD_KBN tags that LPblnUpdWork later selects on.
    ''' </summary>
    Private Function LPblnSetWork(ByRef drInput As DataRow, _
                            ByRef dtDNH As DataTable, _
                            ByRef dtDNM As DataTable, _
                            ByVal lngD As Long, _
                            ByVal lngF As Long) As Boolean

        Dim DRS() As DataRow
        Dim dtR As DataRow
        Dim drW As DataRow
        Dim col As DataColumn
        Dim strWhere As String

        ' LPstrEditSQL formats each key value for the filter expression; DNH_NOU_DT is the only
        ' key passed with False as the second argument.
        strWhere = "      DNH_SYA_CD = " & LPstrEditSQL(drInput("DNH_SYA_CD"), True, False, "")
        strWhere = strWhere & " AND DNH_BST_CD = " & LPstrEditSQL(drInput("DNH_BST_CD"), True, False, "")
        strWhere = strWhere & " AND DNH_GRP_CD = " & LPstrEditSQL(drInput("DNH_GRP_CD"), True, False, "")
        strWhere = strWhere & " AND DNH_MSE_CD = " & LPstrEditSQL(drInput("DNH_MSE_CD"), True, False, "")
        strWhere = strWhere & " AND DNH_TRI_CD = " & LPstrEditSQL(drInput("DNH_TRI_CD"), True, False, "")
        strWhere = strWhere & " AND DNH_NOU_DT = " & LPstrEditSQL(drInput("DNH_NOU_DT"), False, False, "")
        strWhere = strWhere & " AND DNH_DEN_NO = " & LPstrEditSQL(drInput("DNH_DEN_NO"), True, False, "")

        ' When several header rows match, only the first is updated; when none match, a new row is
        ' added to the table before its fields are filled.
        DRS = dtDNH.Select(strWhere)
        If DRS.GetLength(0) = 0 Then
            dtR = dtDNH.NewRow
            dtDNH.Rows.Add(dtR)
        Else
            dtR = DRS(0)
        End If



        For Each col In dtDNH.Columns
            If Not IsDBNull(drInput(col.ColumnName)) Then
                dtR(col.ColumnName) = drInput(col.ColumnName)
            End If
        Next

        ' Empty or zero defaults keep the key columns non-null, so later selects on these keys and
        ' the key copy into the detail row see real values.
        If IsDBNull(dtR("DNH_SYA_CD")) Then dtR("DNH_SYA_CD") = String.Empty
        If IsDBNull(dtR("DNH_BST_CD")) Then dtR("DNH_BST_CD") = String.Empty
        If IsDBNull(dtR("DNH_GRP_CD")) Then dtR("DNH_GRP_CD") = String.Empty
        If IsDBNull(dtR("DNH_MSE_CD")) Then dtR("DNH_MSE_CD") = String.Empty
        If IsDBNull(dtR("DNH_TRI_CD")) Then dtR("DNH_TRI_CD") = String.Empty
        If IsDBNull(dtR("DNH_NOU_DT")) Then dtR("DNH_NOU_DT") = 0
        If IsDBNull(dtR("DNH_DEN_NO")) Then dtR("DNH_DEN_NO") = String.Empty

        ' The tags are overwritten on every call, so a header that later details reuse ends up
        ' with the latest counter values.
        dtR("DNH_ADD_KBN") = lngD
        dtR("DNH_UPD_KBN") = lngF

        ' A new detail row is added on every call, so the same input staged twice gives two detail
        ' rows.
        drW = dtDNM.NewRow
        dtDNM.Rows.Add(drW)

        For Each col In dtDNM.Columns
            If Not IsDBNull(drInput(col.ColumnName)) Then
                drW(col.ColumnName) = drInput(col.ColumnName)
            End If
        Next

        ' The detail key is copied from the header after the defaults above, so it always matches
        ' its header and is never DBNull.
        drW("DNM_SYA_CD") = dtR("DNH_SYA_CD")
        drW("DNM_BST_CD") = dtR("DNH_BST_CD")
        drW("DNM_GRP_CD") = dtR("DNH_GRP_CD")
        drW("DNM_MSE_CD") = dtR("DNH_MSE_CD")
        drW("DNM_TRI_CD") = dtR("DNH_TRI_CD")
        drW("DNM_NOU_DT") = dtR("DNH_NOU_DT")
        drW("DNM_DEN_NO") = dtR("DNH_DEN_NO")
        drW("DNM_ADD_KBN") = lngD
        drW("DNM_UPD_KBN") = lngF


        LPblnSetWork = True

    End Function

End Class

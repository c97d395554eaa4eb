' Reads a line-based text file into DataSet tables, with one routine each for the ITTDNH/ITTDNM,
' ITTJRH and ITTHPH/ITTHPM targets. Each routine takes each line's record identifier and matches
' it against the identifiers configured in aryCol under the keys FH, DH, HO, DM, MO, DT and FT. It
' then passes the line to LPblnConvData together with the matching objConf layout. Converted
' fields build up in one reused work row, which the LPblnSetWork helpers write out, while DT and
' FT values go to separate rows that the LPblnUpdWork helpers apply to rows already written. Any
' failing helper or unknown identifier stops the read and returns False.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITEP
Imports ITYP

Partial Public Class ClsITA016

    ''' <summary>
    ''' Returns True when reading ends at end of stream or at a blank line, and False at the first
    ''' line that fails. The work rows come from ITTDNHM, while the output goes to ITTDNH and ITTDNM
    ''' through LPblnSetWork and LPblnUpdWork, which are given the running header and file counts so
    ''' they can group rows.
    ''' </summary>
    Private Function LPblnConvert(ByRef rd As System.IO.StreamReader, ByRef ds As DataSet) As Boolean
        Dim strMsg As String
        Dim strRec As String
        Dim lngRecCnt As Long = 0
        Dim lngHeadCnt As Long = 0
        Dim lngFileCnt As Long = 0
        Dim strIdent As String
        Dim drWork As DataRow
        Dim drDT As DataRow
        Dim drFT As DataRow
        Dim strIdtFH As String
        Dim strIdtDH As String
        Dim strIdtHO As String
        Dim strIdtDM As String
        Dim strIdtMO As String
        Dim strIdtDT As String
        Dim strIdtFT As String
        Dim strUseFH As String
        Dim strUseDH As String
        Dim strUseHO As String
        Dim strUseDM As String
        Dim strUseMO As String
        Dim strUseDT As String
        Dim strUseFT As String

        ' The configured identifier for each record kind is read once, before the loop, so every
        ' line is compared against the same fixed set.
        strIdtFH = CType(aryCol("FH"), structRec).strIdent
        strIdtDH = CType(aryCol("DH"), structRec).strIdent
        strIdtHO = CType(aryCol("HO"), structRec).strIdent
        strIdtDM = CType(aryCol("DM"), structRec).strIdent
        strIdtMO = CType(aryCol("MO"), structRec).strIdent
        strIdtDT = CType(aryCol("DT"), structRec).strIdent
        strIdtFT = CType(aryCol("FT"), structRec).strIdent

        ' Usage flags are trimmed here and later compared with ignoreCase True, so " yes" and
        ' "Yes" both count as YES. The DH and DM flags are read but no branch checks them.
        strUseFH = CType(aryCol("FH"), structRec).strUsage.Trim()
        strUseDH = CType(aryCol("DH"), structRec).strUsage.Trim()
        strUseHO = CType(aryCol("HO"), structRec).strUsage.Trim()
        strUseDM = CType(aryCol("DM"), structRec).strUsage.Trim()
        strUseMO = CType(aryCol("MO"), structRec).strUsage.Trim()
        strUseDT = CType(aryCol("DT"), structRec).strUsage.Trim()
        strUseFT = CType(aryCol("FT"), structRec).strUsage.Trim()

        ' Three separate rows are made from the same table layout. DT and FT lines are converted
        ' into their own rows so that trailer fields do not overwrite the header and detail values
        ' gathered in drWork. None of these rows is added to a table in this method.
        drWork = ds.Tables("ITTDNHM").NewRow()
        drDT = ds.Tables("ITTDNHM").NewRow()
        drFT = ds.Tables("ITTDNHM").NewRow()

        ' The key fields start as empty strings and 0 rather than the row's defaults, so a detail
        ' written before any header has set them still carries defined key values.
        drWork("DNH_SYA_CD") = String.Empty
        drWork("DNH_BST_CD") = String.Empty
        drWork("DNH_GRP_CD") = String.Empty
        drWork("DNH_MSE_CD") = String.Empty
        drWork("DNH_TRI_CD") = String.Empty
        drWork("DNH_NOU_DT") = 0
        drWork("DNH_DEN_NO") = String.Empty

        ' A blank line ends the read just like end of stream, so lines after the first empty one
        ' are never processed.
        Do While rd.Peek() > -1
            strRec = rd.ReadLine()
            If strRec = String.Empty Then
                Exit Do
            End If
            ' Counts only non-blank lines, and is used solely to report the failing record's
            ' position.
            lngRecCnt += 1

            ' The configured position is 1-based. For example, intIdtPos 3 and intIdtLen 2 give
            ' Substring(2, 2), which is the third and fourth characters. A line shorter than
            ' intIdtPos + intIdtLen - 1 characters makes Substring throw.
            If p_strFormat = "FIXED" Then
                strIdent = strRec.Substring(intIdtPos - 1, intIdtLen)
            Else
                ' Outside FIXED format there is no identifier column, so every line is handled as
                ' a DM record.
                strIdent = strIdtDM
            End If

            ' Cases are tested in order and the first equal identifier wins. If two record kinds
            ' are configured with the same identifier, the later one is never reached.
            Select Case strIdent
                Case strIdtFH
                    ' When FH usage is not YES, FH lines are skipped without error and the file
                    ' count is not advanced here.
                    If String.Compare(strUseFH, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfFH, drWork) Then
                            Return False
                        End If
                        lngFileCnt += 1
                    End If
                Case strIdtDH
                    ' DH lines are always converted into drWork whatever their usage flag, and
                    ' each one advances the header count passed to the later write and update
                    ' calls.
                    If Not LPblnConvData(strRec, objConfDH, drWork) Then
                        Return False
                    End If
                    lngHeadCnt += 1
                Case strIdtHO
                    If String.Compare(strUseHO, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfHO, drWork) Then
                            Return False
                        End If
                    End If
                Case strIdtDM
                    If Not LPblnConvData(strRec, objConfDM, drWork) Then
                        Return False
                    End If
                    ' With MO usage NO, each DM line is itself a complete detail and is written at
                    ' once. With MO usage YES, writing waits for the MO line. If the flag is
                    ' neither YES nor NO, neither branch writes.
                    If String.Compare(strUseMO, "NO", True) = 0 Then
                        If Not LPblnSetWork(drWork, ds.Tables("ITTDNH"), ds.Tables("ITTDNM"), lngHeadCnt, lngFileCnt) Then
                            Return False
                        End If
                    End If
                Case strIdtMO
                    ' MO fields are added to the same drWork already filled by the preceding DM
                    ' line, so one written detail combines both lines.
                    If String.Compare(strUseMO, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfMO, drWork) Then
                            Return False
                        End If
                        If Not LPblnSetWork(drWork, ds.Tables("ITTDNH"), ds.Tables("ITTDNM"), lngHeadCnt, lngFileCnt) Then
                            Return False
                        End If
                    End If
                Case strIdtDT
                    If String.Compare(strUseDT, "YES", True) = 0 Then
                        ' The DT update is keyed by the header count with True, so it applies to
                        ' the header group just read.
                        If Not LPblnConvData(strRec, objConfDT, drDT) Then
                            Return False
                        End If
                        If Not LPblnUpdWork(drDT, ds.Tables("ITTDNH"), ds.Tables("ITTDNM"), lngHeadCnt, True) Then
                            Return False
                        End If
                    End If
                Case strIdtFT
                    If String.Compare(strUseFT, "YES", True) = 0 Then
                        ' The FT update is keyed by the file count with False, in the same way
                        ' that the DT update uses the header count.
                        If Not LPblnConvData(strRec, objConfFT, drFT) Then
                            Return False
                        End If
                        If Not LPblnUpdWork(drFT, ds.Tables("ITTDNH"), ds.Tables("ITTDNM"), lngFileCnt, False) Then
                            Return False
                        End If
                        ' Without FH lines, the FT line closes a file instead. For example, rows
                        ' of the first file carry file count 0, and after its FT the count becomes
                        ' 1 for the next file. With FH in use, the first FH raises the count to 1
                        ' before any data line.
                        If String.Compare(strUseFH, "NO", True) = 0 Then
                            lngFileCnt += 1
                        End If
                    End If
                Case Else
                    ' An identifier matching no configured kind is reported with its record number
                    ' and identifier text through message 91, and the read stops.
                    strMsg = "不正なレコード識別区分が設定されています。" & vbCrLf
                    strMsg = strMsg & "レコード番号 = " & lngRecCnt.ToString() & vbCrLf
                    strMsg = strMsg & "レコード識別 = " & strIdent
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMsg, "ClsITA016")
                    Return False
            End Select
        Loop

        Return True
    End Function

    ''' <summary>
    ''' Follows the same loop as LPblnConvert but writes only to ITTJRH, and LPblnSetWork_Jyuryo
    ''' takes no file count. A write happens on each DH line, and again on each MO line when MO
    ''' usage is YES. DM lines only fill the work row.
    ''' </summary>
    Private Function LPblnConvert_Jyuryo(ByRef rd As System.IO.StreamReader, ByRef ds As DataSet) As Boolean
        Dim strMsg As String
        Dim strRec As String
        Dim lngRecCnt As Long = 0
        Dim lngHeadCnt As Long = 0
        Dim lngFileCnt As Long = 0
        Dim strIdent As String
        Dim drWork As DataRow
        Dim drDT As DataRow
        Dim drFT As DataRow
        Dim strIdtFH As String
        Dim strIdtDH As String
        Dim strIdtHO As String
        Dim strIdtDM As String
        Dim strIdtMO As String
        Dim strIdtDT As String
        Dim strIdtFT As String
        Dim strUseFH As String
        Dim strUseDH As String
        Dim strUseHO As String
        Dim strUseDM As String
        Dim strUseMO As String
        Dim strUseDT As String
        Dim strUseFT As String

        strIdtFH = CType(aryCol("FH"), structRec).strIdent
        strIdtDH = CType(aryCol("DH"), structRec).strIdent
        strIdtHO = CType(aryCol("HO"), structRec).strIdent
        strIdtDM = CType(aryCol("DM"), structRec).strIdent
        strIdtMO = CType(aryCol("MO"), structRec).strIdent
        strIdtDT = CType(aryCol("DT"), structRec).strIdent
        strIdtFT = CType(aryCol("FT"), structRec).strIdent

        strUseFH = CType(aryCol("FH"), structRec).strUsage.Trim()
        strUseDH = CType(aryCol("DH"), structRec).strUsage.Trim()
        strUseHO = CType(aryCol("HO"), structRec).strUsage.Trim()
        strUseDM = CType(aryCol("DM"), structRec).strUsage.Trim()
        strUseMO = CType(aryCol("MO"), structRec).strUsage.Trim()
        strUseDT = CType(aryCol("DT"), structRec).strUsage.Trim()
        strUseFT = CType(aryCol("FT"), structRec).strUsage.Trim()

        ' Work rows use the ITTJRH layout itself, and their key fields need no branch or group
        ' columns.
        drWork = ds.Tables("ITTJRH").NewRow()
        drDT = ds.Tables("ITTJRH").NewRow()
        drFT = ds.Tables("ITTJRH").NewRow()

        drWork("JRH_SYA_CD") = String.Empty
        drWork("JRH_MSE_CD") = String.Empty
        drWork("JRH_TRI_CD") = String.Empty
        drWork("JRH_NOU_DT") = 0
        drWork("JRH_DEN_NO") = String.Empty

        Do While rd.Peek() > -1
            strRec = rd.ReadLine()
            If strRec = String.Empty Then
                Exit Do
            End If
            lngRecCnt += 1

            If p_strFormat = "FIXED" Then
                strIdent = strRec.Substring(intIdtPos - 1, intIdtLen)
            Else
                strIdent = strIdtDM
            End If

            Select Case strIdent
                Case strIdtFH
                    If String.Compare(strUseFH, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfFH, drWork) Then
                            Return False
                        End If
                        lngFileCnt += 1
                    End If
                Case strIdtDH
                    If Not LPblnConvData(strRec, objConfDH, drWork) Then
                        Return False
                    End If
                    lngHeadCnt += 1
                    ' The header count is raised before the write, so the first DH line is written
                    ' with count 1, the value later DT updates use for the same group.
                    If Not LPblnSetWork_Jyuryo(drWork, ds.Tables("ITTJRH"), lngHeadCnt) Then
                        Return False
                    End If
                Case strIdtHO
                    If String.Compare(strUseHO, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfHO, drWork) Then
                            Return False
                        End If
                    End If
                Case strIdtDM
                    ' Unlike the other two routines, DM never triggers a write here, whatever the
                    ' MO flag is.
                    If Not LPblnConvData(strRec, objConfDM, drWork) Then
                        Return False
                    End If
                Case strIdtMO
                    If String.Compare(strUseMO, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfMO, drWork) Then
                            Return False
                        End If
                        ' The MO write reuses the current header count, so it targets the same
                        ' group as the preceding DH write.
                        If Not LPblnSetWork_Jyuryo(drWork, ds.Tables("ITTJRH"), lngHeadCnt) Then
                            Return False
                        End If
                    End If
                Case strIdtDT
                    If String.Compare(strUseDT, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfDT, drDT) Then
                            Return False
                        End If
                        ' The DT update is keyed by header count with True, matching the count
                        ' stored by the DH and MO writes.
                        If Not LPblnUpdWork_Jyuryo(drDT, ds.Tables("ITTJRH"), lngHeadCnt, True) Then
                            Return False
                        End If
                    End If
                Case strIdtFT
                    If String.Compare(strUseFT, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfFT, drFT) Then
                            Return False
                        End If
                        ' File trailers update the stored rows by file count, as slip trailers
                        ' do by header count.
                        If Not LPblnUpdWork_Jyuryo(drFT, ds.Tables("ITTJRH"), lngFileCnt, False) Then
                            Return False
                        End If
                        ' As in LPblnConvert, with FH unused the FT line advances the file count
                        ' for the next file.
                        If String.Compare(strUseFH, "NO", True) = 0 Then
                            lngFileCnt += 1
                        End If
                    End If
                Case Else
                    strMsg = "不正なレコード識別区分が設定されています。" & vbCrLf
                    strMsg = strMsg & "レコード番号 = " & lngRecCnt.ToString() & vbCrLf
                    strMsg = strMsg & "レコード識別 = " & strIdent
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMsg, "ClsITA016")
                    Return False
            End Select
        Loop

        Return True
    End Function

    ''' <summary>
    ''' Mirrors LPblnConvert step for step for returned goods, building rows in the ITTHPHM layout
    ''' and writing them to ITTHPH and ITTHPM through the _Henpin helpers. The MO flag decides
    ''' whether DM or MO lines trigger the write, in the same way.
    ''' </summary>
    Private Function LPblnConvert_Henpin(ByRef rd As System.IO.StreamReader, ByRef ds As DataSet) As Boolean
        Dim strMsg As String
        Dim strRec As String
        Dim lngRecCnt As Long = 0
        Dim lngHeadCnt As Long = 0
        Dim lngFileCnt As Long = 0
        Dim strIdent As String
        Dim drWork As DataRow
        Dim drDT As DataRow
        Dim drFT As DataRow
        Dim strIdtFH As String
        Dim strIdtDH As String
        Dim strIdtHO As String
        Dim strIdtDM As String
        Dim strIdtMO As String
        Dim strIdtDT As String
        Dim strIdtFT As String
        Dim strUseFH As String
        Dim strUseDH As String
        Dim strUseHO As String
        Dim strUseDM As String
        Dim strUseMO As String
        Dim strUseDT As String
        Dim strUseFT As String

        strIdtFH = CType(aryCol("FH"), structRec).strIdent
        strIdtDH = CType(aryCol("DH"), structRec).strIdent
        strIdtHO = CType(aryCol("HO"), structRec).strIdent
        strIdtDM = CType(aryCol("DM"), structRec).strIdent
        strIdtMO = CType(aryCol("MO"), structRec).strIdent
        strIdtDT = CType(aryCol("DT"), structRec).strIdent
        strIdtFT = CType(aryCol("FT"), structRec).strIdent

        strUseFH = CType(aryCol("FH"), structRec).strUsage.Trim()
        strUseDH = CType(aryCol("DH"), structRec).strUsage.Trim()
        strUseHO = CType(aryCol("HO"), structRec).strUsage.Trim()
        strUseDM = CType(aryCol("DM"), structRec).strUsage.Trim()
        strUseMO = CType(aryCol("MO"), structRec).strUsage.Trim()
        strUseDT = CType(aryCol("DT"), structRec).strUsage.Trim()
        strUseFT = CType(aryCol("FT"), structRec).strUsage.Trim()

        drWork = ds.Tables("ITTHPHM").NewRow()
        drDT = ds.Tables("ITTHPHM").NewRow()
        drFT = ds.Tables("ITTHPHM").NewRow()

        drWork("HPH_SYA_CD") = String.Empty
        drWork("HPH_MSE_CD") = String.Empty
        drWork("HPH_TRI_CD") = String.Empty
        ' Here the date key is HPH_HEN_DT rather than a delivery date. It starts at 0 like the
        ' other routines' date keys.
        drWork("HPH_HEN_DT") = 0
        drWork("HPH_DEN_NO") = String.Empty

        Do While rd.Peek() > -1
            strRec = rd.ReadLine()
            If strRec = String.Empty Then
                Exit Do
            End If
            lngRecCnt += 1

            If p_strFormat = "FIXED" Then
                strIdent = strRec.Substring(intIdtPos - 1, intIdtLen)
            Else
                strIdent = strIdtDM
            End If

            Select Case strIdent
                Case strIdtFH
                    If String.Compare(strUseFH, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfFH, drWork) Then
                            Return False
                        End If
                        lngFileCnt += 1
                    End If
                Case strIdtDH
                    If Not LPblnConvData(strRec, objConfDH, drWork) Then
                        Return False
                    End If
                    lngHeadCnt += 1
                Case strIdtHO
                    If String.Compare(strUseHO, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfHO, drWork) Then
                            Return False
                        End If
                    End If
                Case strIdtDM
                    If Not LPblnConvData(strRec, objConfDM, drWork) Then
                        Return False
                    End If
                    ' With MO usage NO, each DM line is written at once with the current header
                    ' and file counts.
                    If String.Compare(strUseMO, "NO", True) = 0 Then
                        If Not LPblnSetWork_Henpin(drWork, ds.Tables("ITTHPH"), ds.Tables("ITTHPM"), lngHeadCnt, lngFileCnt) Then
                            Return False
                        End If
                    End If
                Case strIdtMO
                    If String.Compare(strUseMO, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfMO, drWork) Then
                            Return False
                        End If
                        If Not LPblnSetWork_Henpin(drWork, ds.Tables("ITTHPH"), ds.Tables("ITTHPM"), lngHeadCnt, lngFileCnt) Then
                            Return False
                        End If
                    End If
                Case strIdtDT
                    If String.Compare(strUseDT, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfDT, drDT) Then
                            Return False
                        End If
                        If Not LPblnUpdWork_Henpin(drDT, ds.Tables("ITTHPH"), ds.Tables("ITTHPM"), lngHeadCnt, True) Then
                            Return False
                        End If
                    End If
                Case strIdtFT
                    If String.Compare(strUseFT, "YES", True) = 0 Then
                        If Not LPblnConvData(strRec, objConfFT, drFT) Then
                            Return False
                        End If
                        ' The file-level update is keyed by the file count with False, while the
                        ' DT update above is keyed by the header count with True.
                        If Not LPblnUpdWork_Henpin(drFT, ds.Tables("ITTHPH"), ds.Tables("ITTHPM"), lngFileCnt, False) Then
                            Return False
                        End If
                        If String.Compare(strUseFH, "NO", True) = 0 Then
                            lngFileCnt += 1
                        End If
                    End If
                Case Else
                    strMsg = "不正なレコード識別区分が設定されています。" & vbCrLf
                    strMsg = strMsg & "レコード番号 = " & lngRecCnt.ToString() & vbCrLf
                    strMsg = strMsg & "レコード識別 = " & strIdent
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMsg, "ClsITA016")
                    Return False
            End Select
        Loop

        ' Reached at end of stream or at the first blank line, once every line read has matched a
        ' configured identifier and every helper has succeeded.
        Return True
    End Function
End Class
